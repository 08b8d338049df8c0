' Holds the results a SOAP web service returns for cancelling and for certifying a CFDI, as plain
' classes that XmlSerializer reads from and writes to the service's xsd namespace. Each public
' property only reads or writes its private backing field, so all behaviour comes from the
' serialization attributes. Reference types marked IsNullable are written as xsi:nil elements when
' Nothing, and byte arrays travel as base64 text. Each value-type field is paired with a Specified
' flag that XmlSerializer checks before writing the value and sets after reading it.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace solucionfactible

    ''' <summary>
    ''' Result of a cancellation request. Each instance carries a single uuid together with its
    ''' message and two status values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CFDIResultadoCancelacion

        Private mensajeField As String

        Private statusField As Integer

        ''' <summary>
        ''' Stays False until code sets it or a status element is read, so a newly built object
        ''' leaves status out of its XML even after status is assigned.
        ''' </summary>
        Private statusFieldSpecified As Boolean

        Private statusUUIDField As String

        Private uuidField As String

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(value As String)
                Me.mensajeField = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Integer with no IsNullable, so a response without a status element leaves it at 0.
        ''' Check statusSpecified before treating 0 as a real code.
        ''' </summary>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(value As Integer)
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML. XmlSerializer pairs it with status through the
        ''' Specified name suffix.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set(value As Boolean)
                Me.statusFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' A status for the UUID kept apart from the numeric status and stored as text, so no
        ''' numeric conversion is applied.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property statusUUID() As String
            Get
                Return Me.statusUUIDField
            End Get
            Set(value As String)
                Me.statusUUIDField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(value As String)
                Me.uuidField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Result of a certification request. It carries the certified document bytes and QR bytes, the
    ''' text fields cadenaOriginal, selloSAT, certificadoSAT and versionTFD, a stamp date, and the
    ''' same uuid, status and mensaje as the cancellation result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd")> _
    Public Class CFDIResultadoCertificacion

        Private cadenaOriginalField As String

        Private certificadoSATField As String

        ''' <summary>
        ''' Holds the raw bytes after base64 decoding. It is Nothing when the element is nil or
        ''' absent.
        ''' </summary>
        Private cfdiTimbradoField() As Byte

        ''' <summary>
        ''' Nullable, so an xsi:nil element maps to Nothing instead of a default Date.
        ''' </summary>
        Private fechaTimbradoField As System.Nullable(Of Date)

        ''' <summary>
        ''' fechaTimbrado is written only when this is True. If it is True and the value is Nothing,
        ''' the element is written as nil.
        ''' </summary>
        Private fechaTimbradoFieldSpecified As Boolean

        Private mensajeField As String

        Private qrCodeField() As Byte

        Private selloSATField As String

        Private statusField As Integer

        Private statusFieldSpecified As Boolean

        Private uuidField As String

        Private versionTFDField As String

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property cadenaOriginal() As String
            Get
                Return Me.cadenaOriginalField
            End Get
            Set(value As String)
                Me.cadenaOriginalField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property certificadoSAT() As String
            Get
                Return Me.certificadoSATField
            End Get
            Set(value As String)
                Me.certificadoSATField = value
            End Set
        End Property

        ''' <summary>
        ''' Example: the three bytes 0x01 0x02 0x03 are written as the text AQID and read back as
        ''' the same three bytes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public Property cfdiTimbrado() As Byte()
            Get
                Return Me.cfdiTimbradoField
            End Get
            Set(value As Byte())
                Me.cfdiTimbradoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property fechaTimbrado() As System.Nullable(Of Date)
            Get
                Return Me.fechaTimbradoField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.fechaTimbradoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property fechaTimbradoSpecified() As Boolean
            Get
                Return Me.fechaTimbradoFieldSpecified
            End Get
            Set(value As Boolean)
                Me.fechaTimbradoFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set(value As String)
                Me.mensajeField = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same base64 handling as cfdiTimbrado. The bytes pass through unchanged, and no
        ''' image decoding happens here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=True)> _
        Public Property qrCode() As Byte()
            Get
                Return Me.qrCodeField
            End Get
            Set(value As Byte())
                Me.qrCodeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property selloSAT() As String
            Get
                Return Me.selloSATField
            End Get
            Set(value As String)
                Me.selloSATField = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same rule as the cancellation result: it is written only when
        ''' statusSpecified is True, and it stays 0 after reading a response that has no status.
        ''' </summary>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set(value As Integer)
                Me.statusField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set(value As Boolean)
                Me.statusFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set(value As String)
                Me.uuidField = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as a string, so deserialization does no version parsing or checking.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property versionTFD() As String
            Get
                Return Me.versionTFDField
            End Get
            Set(value As String)
                Me.versionTFDField = value
            End Set
        End Property
    End Class

End Namespace
