' Data types for the replies of a stamping service's certification and cancellation calls, shaped
' for XmlSerializer in one XML namespace. Both classes have the same layout: a message, a status
' and a list of per-document results. Each one pairs an Integer status with a Specified flag, so
' the status element is optional on the wire.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

Namespace solucionfactible
    
    ''' <summary>
    ''' The reply to a cancellation request. Each entry of resultados is one
    ''' CFDIResultadoCancelacion.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd")>  _
    Public Class CFDICancelacion
        
        Private mensajeField As String
        
        Private resultadosField() As CFDIResultadoCancelacion
        
        Private statusField As Integer
        
        ''' <summary>
        ''' XmlSerializer writes status only when this flag is true, and sets it when status is
        ''' present while reading. Without it, a zero status could not be told apart from a missing
        ''' one.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        ''' <summary>
        ''' IsNullable makes a Nothing message appear as an element marked nil rather than being
        ''' left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Naming the element on an array property makes each result its own repeated "resultados"
        ''' element, with no wrapping parent element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("resultados", IsNullable:=true)>  _
        Public Property resultados() As CFDIResultadoCancelacion()
            Get
                Return Me.resultadosField
            End Get
            Set
                Me.resultadosField = value
            End Set
        End Property
        
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The reply to a certification request. It has the same shape as CFDICancelacion, but its
    ''' results are CFDIResultadoCertificacion items.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CFDICertificacion
        
        Private mensajeField As String
        
        Private resultadosField() As CFDIResultadoCertificacion
        
        Private statusField As Integer
        
        Private statusFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("resultados", IsNullable:=true)>  _
        Public Property resultados() As CFDIResultadoCertificacion()
            Get
                Return Me.resultadosField
            End Get
            Set
                Me.resultadosField = value
            End Set
        End Property
        
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not serialized itself. It only controls whether status is written, and records whether
        ''' status was read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
