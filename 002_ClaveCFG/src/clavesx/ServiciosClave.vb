' Declares the handler delegate for an operation-completed event, taking the sender and its
' completion arguments.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace clavesx

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>
    Public Delegate Sub OperacionCompletedEventHandler(ByVal sender As Object, ByVal e As OperacionCompletedEventArgs)

End Namespace
