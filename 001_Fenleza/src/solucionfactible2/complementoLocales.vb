' Defines the reply shapes that XmlSerializer reads and writes for the certification and
' cancellation service, all in the one XML namespace set by XmlTypeAttribute. CFDICertificacion
' and CFDICancelacion each wrap a message, a status code and an array of per-document results, of
' type CFDIResultadoCertificacion or CFDIResultadoCancelacion. Value-type members that may be
' missing from the XML pair with a Specified flag. The serializer writes such an element only when
' its flag is True and sets the flag when it reads the element, so callers should check the flag
' before trusting status or fechaTimbrado. Reference members are marked nullable, so Nothing
' travels as an element marked xsi:nil instead of being left out.
Namespace solucionfactible2
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd")>  _
    Public Class CFDICancelacion
        
        Private mensajeField As String
        
        ''' <summary>
        ''' Filled from repeated resultados elements with no wrapping element around them; three
        ''' resultados elements in a reply give an array of length 3.
        ''' </summary>
        Private resultadosField() As CFDIResultadoCancelacion
        
        ''' <summary>
        ''' Defaults to 0, so after reading a reply with no status element this still holds 0; only
        ''' statusFieldSpecified tells that apart from a real 0.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' Set to True by the serializer when it reads a status element; on writing, status is
        ''' emitted only if this is True, so code that assigns status must also set statusSpecified.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("resultados", IsNullable:=true)>  _
        Public Property resultados() As CFDIResultadoCancelacion()
            Get
                ' Returns the stored array itself, so changes made to its elements through this
                ' property show in this object.
                Return Me.resultadosField
            End Get
            Set
                Me.resultadosField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML; it only steers whether status is read
                ' or written.
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CFDICertificacion
        
        Private mensajeField As String
        
        ''' <summary>
        ''' Same layout as in CFDICancelacion, but each element is a certification result with its
        ''' own status, uuid and binary payloads.
        ''' </summary>
        Private resultadosField() As CFDIResultadoCertificacion
        
        Private statusField As Integer
        
        ''' <summary>
        ''' Same rule as in CFDICancelacion: without this flag set, status is left out when the
        ''' object is written.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("resultados", IsNullable:=true)>  _
        Public Property resultados() As CFDIResultadoCertificacion()
            Get
                Return Me.resultadosField
            End Get
            Set
                Me.resultadosField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CFDIResultadoCancelacion
        
        Private mensajeField As String
        
        ''' <summary>
        ''' Per-document status, read from its own element and independent of the container's
        ''' status.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' Check this before reading status; False after deserialization means the element was
        ''' absent and status is just the default 0.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        ''' <summary>
        ''' Strings need no Specified flag: a missing element leaves Nothing, and Nothing is written
        ''' as an xsi:nil element because of IsNullable.
        ''' </summary>
        Private statusUUIDField As String
        
        Private uuidField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property statusUUID() As String
            Get
                ' Kept as the raw element text; no parsing into a code happens here.
                Return Me.statusUUIDField
            End Get
            Set
                Me.statusUUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                ' Stored as given, with no format check on the identifier.
                Me.uuidField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com/xsd")>  _
    Public Class CFDIResultadoCertificacion
        
        Private cadenaOriginalField As String
        
        Private certificadoSATField As String
        
        ''' <summary>
        ''' Travels as base64Binary text and is decoded to bytes on read; a 3-byte array is written
        ''' as 4 base64 characters.
        ''' </summary>
        Private cfdiTimbradoField() As Byte
        
        ''' <summary>
        ''' Nullable(Of Date), so an element marked xsi:nil reads back as Nothing instead of failing
        ''' on an empty date.
        ''' </summary>
        Private fechaTimbradoField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Governs whether fechaTimbrado is written at all, following the same Specified rule as
        ''' status.
        ''' </summary>
        Private fechaTimbradoFieldSpecified As Boolean
        
        Private mensajeField As String
        
        ''' <summary>
        ''' Also base64Binary, decoded like cfdiTimbrado; Nothing is written as a nil element, not
        ''' as empty text.
        ''' </summary>
        Private qrCodeField() As Byte
        
        Private selloSATField As String
        
        Private statusField As Integer
        
        ''' <summary>
        ''' Same status and Specified pairing as in the container classes.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        Private uuidField As String
        
        Private versionTFDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property cadenaOriginal() As String
            Get
                Return Me.cadenaOriginalField
            End Get
            Set
                Me.cadenaOriginalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property certificadoSAT() As String
            Get
                Return Me.certificadoSATField
            End Get
            Set
                Me.certificadoSATField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property cfdiTimbrado() As Byte()
            Get
                Return Me.cfdiTimbradoField
            End Get
            Set
                Me.cfdiTimbradoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property fechaTimbrado() As System.Nullable(Of Date)
            Get
                Return Me.fechaTimbradoField
            End Get
            Set
                ' Assigning a date does not set fechaTimbradoSpecified; without that flag the
                ' serializer leaves the date out of the XML.
                Me.fechaTimbradoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fechaTimbradoSpecified() As Boolean
            Get
                Return Me.fechaTimbradoFieldSpecified
            End Get
            Set
                Me.fechaTimbradoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property mensaje() As String
            Get
                Return Me.mensajeField
            End Get
            Set
                Me.mensajeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property qrCode() As Byte()
            Get
                Return Me.qrCodeField
            End Get
            Set
                ' Replaces the whole array reference; no copy of the bytes is taken.
                Me.qrCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property selloSAT() As String
            Get
                Return Me.selloSATField
            End Get
            Set
                Me.selloSATField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property statusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                ' Must be True alongside a status value for that value to be sent when this object
                ' is serialized.
                Me.statusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property uuid() As String
            Get
                Return Me.uuidField
            End Get
            Set
                ' Plain string taken as-is from the element text, with no validation of its form.
                Me.uuidField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property versionTFD() As String
            Get
                Return Me.versionTFDField
            End Get
            Set
                ' Stored as given; nothing here compares it with any expected value.
                Me.versionTFDField = value
            End Set
        End Property
    End Class
End Namespace
