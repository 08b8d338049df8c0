' Defines the signature a method must have to be attached as a handler through the
' ServidorActualCompletedEventHandler delegate.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServidorActual
    
    ''' <summary>
    ''' A handler receives the object that raised the event as sender, and the event data as a
    ''' ServidorActualCompletedEventArgs in e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub ServidorActualCompletedEventHandler(ByVal sender As Object, ByVal e As ServidorActualCompletedEventArgs)
    
End Namespace
