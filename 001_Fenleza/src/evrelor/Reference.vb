' A SOAP client that sends stamping and cancellation requests to a web service, and a result type
' that the service's replies are deserialized into. Each operation has a blocking method that
' calls Invoke and casts the first result to tmResultado. Each operation also has a pair of Async
' overloads that call InvokeAsync, plus a private callback that turns the completion into a typed
' event. The constructor and the shadowed Url and UseDefaultCredentials properties share one flag.
' That flag decides whether default credentials that were switched on for a local endpoint are
' switched off again when the URL moves to a non-local host.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace evrelor
    
    ''' <summary>
    ''' The SOAP client for the "operacionSoap" binding. Transport, serialization and the async
    ''' machinery come from SoapHttpClientProtocol; this class adds typed operations and completion
    ''' events on top.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="operacionSoap", [Namespace]:="http://timbrado.example/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0")>  _
    Public Class operacion
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field is created on the first async call of its operation and
        ''' reused for every later call, so one delegate instance serves all pending calls of that
        ''' operation.
        ''' </summary>
        Private TimbradoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanceladoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Timbrado33OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Cancelado33OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays false only when the constructor itself switched default credentials on for a local
        ''' URL. Any assignment through the UseDefaultCredentials property sets it to true, and the
        ''' Url setter then leaves credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url property runs its setter. MyBase.Url is not a
            ' local address at this point, so the setter changes no credentials here.
            Me.Url = My.MySettings.Default.Fenleza_evrelor_operacion
            ' A local endpoint (port 1024 or above and a matching host) gets the caller's default
            ' credentials. The flag stays false so that a later move to a remote URL can switch
            ' them off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Switches the auto-enabled default credentials off only when moving from a local
                ' URL to a non-local one, and only if nobody set them explicitly. Example:
                ' construct with a local URL (credentials on, flag false), then set a remote URL,
                ' and credentials go off. If UseDefaultCredentials was assigned in between, the
                ' flag is true and the setting is kept. The write goes to MyBase so the flag stays
                ' false.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Marks the value as the caller's choice, so later Url changes never override it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The four events are raised only by the private completion callbacks, once per finished
        ''' async call of the matching operation, including failed or cancelled ones.
        ''' </summary>
        Public Event TimbradoCompleted As TimbradoCompletedEventHandler
        
        Public Event CanceladoCompleted As CanceladoCompletedEventHandler
        
        Public Event Timbrado33Completed As Timbrado33CompletedEventHandler
        
        Public Event Cancelado33Completed As Cancelado33CompletedEventHandler
        
        ''' <summary>
        ''' Blocking call. The byte-array arguments travel as base64 elements, and the wrapped
        ''' literal style puts all parameters inside one request element in the service namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/Timbrado", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbrado(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Usuario() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Contra() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal RFC() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso) As tmResultado
            ' Invoke looks up the SOAP method by the name it is given, so the string from
            ' StringDecoder.GetString must name a method of this class that carries the SOAP
            ' attribute. The object array must list the arguments in the same order as the
            ' parameters. A SOAP fault surfaces as an exception, not as a result.
            Dim results() As Object = Me.Invoke(StringDecoder.GetString(-943412657), New Object() {Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso})
            ' The return value arrives as element 0 of the results array.
            Return CType(results(0),tmResultado)
        End Function
        
        Public Overloads Sub TimbradoAsync(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso)
            ' Forwards with a Nothing userState. A caller that starts several overlapping calls
            ' then cannot tell their completions apart in the event arguments.
            Me.TimbradoAsync(Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso, Nothing)
        End Sub
        
        Public Overloads Sub TimbradoAsync(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal userState As Object)
            If (Me.TimbradoOperationCompleted Is Nothing) Then
                Me.TimbradoOperationCompleted = AddressOf Me.OnTimbradoOperationCompleted
            End If
            ' Uses the same operation name as the blocking Timbrado. InvokeAsync returns at once,
            ' and OnTimbradoOperationCompleted later receives the outcome through the cached
            ' callback.
            Me.InvokeAsync(StringDecoder.GetString(-943412657), New Object() {Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso}, Me.TimbradoOperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbradoOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completion, including any error, is silently dropped.
            If (Not (Me.TimbradoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array, the error, the cancelled flag and the caller's userState
                ' are handed unchanged to the typed event arguments, which expose the response.
                RaiseEvent TimbradoCompleted(Me, New TimbradoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels a stamped document. Besides the account bytes, it sends the certificate, the
        ''' private key and the key's password as base64 elements, together with the FolioSAT to
        ''' cancel.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/Cancelado", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cancelado(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Usuario() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Contra() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Certificado() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal LlavePrivada() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso) As tmResultado
            ' Ten arguments, which must stay in parameter order. The operation name comes from a
            ' different StringDecoder number than Timbrado's.
            Dim results() As Object = Me.Invoke(StringDecoder.GetString(-943547618), New Object() {Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso})
            Return CType(results(0),tmResultado)
        End Function
        
        Public Overloads Sub CanceladoAsync(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, ByVal Certificado() As Byte, ByVal LlavePrivada() As Byte, ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso)
            Me.CanceladoAsync(Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso, Nothing)
        End Sub
        
        Public Overloads Sub CanceladoAsync(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, ByVal Certificado() As Byte, ByVal LlavePrivada() As Byte, ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal userState As Object)
            If (Me.CanceladoOperationCompleted Is Nothing) Then
                Me.CanceladoOperationCompleted = AddressOf Me.OnCanceladoOperationCompleted
            End If
            ' Same argument array and operation name as the blocking Cancelado. Completion is
            ' routed to OnCanceladoOperationCompleted.
            Me.InvokeAsync(StringDecoder.GetString(-943547618), New Object() {Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso}, Me.CanceladoOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanceladoOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanceladoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanceladoCompleted(Me, New CanceladoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request as Timbrado plus TipoFolio, sent under its own SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/Timbrado33", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbrado33(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Usuario() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Contra() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal RFC() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio) As tmResultado
            ' The eight arguments in parameter order. TipoFolio is last.
            Dim results() As Object = Me.Invoke(StringDecoder.GetString(-943412644), New Object() {Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso, TipoFolio})
            Return CType(results(0),tmResultado)
        End Function
        
        Public Overloads Sub Timbrado33Async(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio)
            Me.Timbrado33Async(Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso, TipoFolio, Nothing)
        End Sub
        
        Public Overloads Sub Timbrado33Async(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal CFDi() As Byte, ByVal FolioAdministrativo As String, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio, ByVal userState As Object)
            If (Me.Timbrado33OperationCompleted Is Nothing) Then
                Me.Timbrado33OperationCompleted = AddressOf Me.OnTimbrado33OperationCompleted
            End If
            Me.InvokeAsync(StringDecoder.GetString(-943412644), New Object() {Usuario, Contra, RFC, CFDi, FolioAdministrativo, ModoPrueba, TipoProceso, TipoFolio}, Me.Timbrado33OperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbrado33OperationCompleted(ByVal arg As Object)
            If (Not (Me.Timbrado33CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Timbrado33Completed(Me, New Timbrado33CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request as Cancelado plus a trailing TipoFolio, with eleven arguments in all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/Cancelado33", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cancelado33(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Usuario() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Contra() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Certificado() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal LlavePrivada() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio) As tmResultado
            Dim results() As Object = Me.Invoke(StringDecoder.GetString(-943412625), New Object() {Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso, TipoFolio})
            Return CType(results(0),tmResultado)
        End Function
        
        Public Overloads Sub Cancelado33Async(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, ByVal Certificado() As Byte, ByVal LlavePrivada() As Byte, ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio)
            Me.Cancelado33Async(Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso, TipoFolio, Nothing)
        End Sub
        
        Public Overloads Sub Cancelado33Async(ByVal Usuario() As Byte, ByVal Contra() As Byte, ByVal RFC() As Byte, ByVal FolioSAT As String, ByVal FolioAdministrativo As String, ByVal Certificado() As Byte, ByVal LlavePrivada() As Byte, ByVal ContraLlave() As Byte, ByVal ModoPrueba As Boolean, ByVal TipoProceso As tmTipoProceso, ByVal TipoFolio As dcTipoFolio, ByVal userState As Object)
            If (Me.Cancelado33OperationCompleted Is Nothing) Then
                Me.Cancelado33OperationCompleted = AddressOf Me.OnCancelado33OperationCompleted
            End If
            ' Shares its operation name with the blocking Cancelado33. Completion goes through the
            ' cached Cancelado33OperationCompleted delegate.
            Me.InvokeAsync(StringDecoder.GetString(-943412625), New Object() {Usuario, Contra, RFC, FolioSAT, FolioAdministrativo, Certificado, LlavePrivada, ContraLlave, ModoPrueba, TipoProceso, TipoFolio}, Me.Cancelado33OperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelado33OperationCompleted(ByVal arg As Object)
            If (Not (Me.Cancelado33CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Cancelado33Completed(Me, New Cancelado33CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call that was started with this same userState object. Its
            ' completed event then arrives with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns false for Nothing or an empty string. The check uses reference equality with
        ''' String.Empty, not length. Any other value must parse as an absolute URI, or the Uri
        ''' constructor throws.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both conditions must hold. The port must be 1024 or higher, and the host must equal,
            ' case-insensitively, the string StringDecoder.GetString returns. Example: port 8080
            ' on that host gives true, while port 80 on the same host gives false.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, StringDecoder.GetString(-943718262), System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' The reply of all four operations. XmlSerializer fills it by matching element names to the
    ''' public properties, in the service namespace.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.example/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2046.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class tmResultado
        
        Private errorStatusField As String
        
        Private mensajeErrorField As String
        
        ''' <summary>
        ''' The byte-array properties are read from base64 elements. An element missing from the
        ''' reply leaves the property Nothing.
        ''' </summary>
        Private cadenaOriginalSATField() As Byte
        
        Private selloSATField() As Byte
        
        Private numeroCertificadoSATField As String
        
        ''' <summary>
        ''' Date is a value type, so a reply without this element leaves the default Date value, not
        ''' Nothing.
        ''' </summary>
        Private fechaTimbradoField As Date
        
        Private folioSATField As String
        
        Private versionTFDField As String
        
        Private acuseReciboField() As Byte
        
        Private documentoXMLTimbradoField() As Byte
        
        ''' <summary>
        ''' Serialized as a plain numeric element, not as base64, because it is a single Byte
        ''' without a DataType attribute.
        ''' </summary>
        Private tipoProveedorField As Byte
        
        Public Property ErrorStatus() As String
            Get
                Return Me.errorStatusField
            End Get
            Set
                Me.errorStatusField = value
            End Set
        End Property
        
        Public Property MensajeError() As String
            Get
                Return Me.mensajeErrorField
            End Get
            Set
                Me.mensajeErrorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property CadenaOriginalSAT() As Byte()
            Get
                Return Me.cadenaOriginalSATField
            End Get
            Set
                Me.cadenaOriginalSATField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property SelloSAT() As Byte()
            Get
                Return Me.selloSATField
            End Get
            Set
                Me.selloSATField = value
            End Set
        End Property
        
        Public Property NumeroCertificadoSAT() As String
            Get
                Return Me.numeroCertificadoSATField
            End Get
            Set
                Me.numeroCertificadoSATField = value
            End Set
        End Property
        
        Public Property FechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set
                Me.fechaTimbradoField = value
            End Set
        End Property
        
        Public Property FolioSAT() As String
            Get
                Return Me.folioSATField
            End Get
            Set
                Me.folioSATField = value
            End Set
        End Property
        
        Public Property VersionTFD() As String
            Get
                Return Me.versionTFDField
            End Get
            Set
                Me.versionTFDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property AcuseRecibo() As Byte()
            Get
                Return Me.acuseReciboField
            End Get
            Set
                Me.acuseReciboField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property DocumentoXMLTimbrado() As Byte()
            Get
                Return Me.documentoXMLTimbradoField
            End Get
            Set
                Me.documentoXMLTimbradoField = value
            End Set
        End Property
        
        Public Property TipoProveedor() As Byte
            Get
                Return Me.tipoProveedorField
            End Get
            Set
                Me.tipoProveedorField = value
            End Set
        End Property
    End Class
    
End Namespace
