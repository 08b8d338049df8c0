' Acts as a SOAP 1.1 client proxy for a remote web service whose operations take account
' credentials plus document, identifier or certificate data and return a typed result object.
' Every operation has two forms. The blocking form calls Invoke with the operation name and an
' argument array, then casts the first returned value. The event-based form calls InvokeAsync with
' a per-operation callback, created on first use, that later raises the matching Completed event.
' The endpoint comes from application settings at construction, and the shadowed Url and
' UseDefaultCredentials properties share one flag, so default credentials switched on for a
' localhost endpoint are switched off when the URL moves elsewhere, unless the caller set them
' directly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace solucionfactible
    
    ''' <summary>
    ''' Inheriting SoapHttpClientProtocol supplies the HTTP transport, XML serialization and
    ''' event-based async machinery; this class only maps each remote operation onto Invoke or
    ''' InvokeAsync, with request and response wrappers in the same namespace as the binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TimbradoSoap11Binding", [Namespace]:="http://timbrado.ws.cfdi.solucionfactible.com")>  _
    Public Class Timbrado
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one field per asynchronous operation; each stays Nothing until the
        ''' first Async call for its operation creates it, and that delegate is then reused by every
        ''' later call of the same operation.
        ''' </summary>
        Private cancelarPorNotaCreditoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelarViaCSDAlmacenadoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private enviarSolicitudCancelacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private timbrarBase64OperationCompleted As System.Threading.SendOrPostCallback
        
        Private timbrarOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelarBase64OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials through the shadowed property,
        ''' or when the constructor found a non-local URL; only while it is False may the Url setter
        ''' turn default credentials off by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, which examines the previous
            ' base URL before storing this one.
            Me.Url = My.MySettings.Default.Fenleza_solucionfactible_Timbrado
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The assignment just above went through the shadowed property and so set the flag
                ' to True; resetting it here marks the credentials as an automatic choice that the
                ' Url setter may undo. Swapping these two lines would leave the flag True.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint is treated as already configured, so later URL changes
                ' never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving the proxy off a localhost endpoint also withdraws
        ''' default credentials that were enabled automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False; going
                    ' through the shadowed setter would record this as a caller choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored only after the check, because the check needs the previous
                ' value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment by the caller, True or False, is
        ''' recorded as explicit and from then on protected from the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event cancelarPorNotaCreditoCompleted As cancelarPorNotaCreditoCompletedEventHandler
        
        '''<remarks/>
        Public Event cancelarViaCSDAlmacenadoCompleted As cancelarViaCSDAlmacenadoCompletedEventHandler
        
        '''<remarks/>
        Public Event cancelarCompleted As cancelarCompletedEventHandler
        
        '''<remarks/>
        Public Event enviarSolicitudCancelacionCompleted As enviarSolicitudCancelacionCompletedEventHandler
        
        '''<remarks/>
        Public Event timbrarBase64Completed As timbrarBase64CompletedEventHandler
        
        '''<remarks/>
        Public Event timbrarCompleted As timbrarCompletedEventHandler
        
        '''<remarks/>
        Public Event cancelarBase64Completed As cancelarBase64CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:cancelarPorNotaCredito", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelarPorNotaCredito(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal uuid As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal derCertCSD() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal derKeyCSD() As Byte, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal contrasenaCSD As String) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDIResultadoCertificacion
            ' Invoke looks up this method by the name in the string and serializes the array in
            ' order against its parameters, so adding, removing or reordering a parameter needs
            ' the same change here. The two byte arrays travel as base64Binary text.
            Dim results() As Object = Me.Invoke("cancelarPorNotaCredito", New Object() {usuario, password, uuid, derCertCSD, derKeyCSD, contrasenaCSD})
            ' The wrapped response carries one nullable return element, so results(0) can be
            ' Nothing, and the cast then gives Nothing instead of failing.
            Return CType(results(0),CFDIResultadoCertificacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub cancelarPorNotaCreditoAsync(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String)
            ' The overload without state passes Nothing as userState; calls made this way cannot
            ' be told apart in the Completed event or cancelled one by one.
            Me.cancelarPorNotaCreditoAsync(usuario, password, uuid, derCertCSD, derKeyCSD, contrasenaCSD, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub cancelarPorNotaCreditoAsync(ByVal usuario As String, ByVal password As String, ByVal uuid As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String, ByVal userState As Object)
            ' The callback does not depend on the arguments, so it is built once and shared by all
            ' calls of this operation.
            If (Me.cancelarPorNotaCreditoOperationCompleted Is Nothing) Then
                Me.cancelarPorNotaCreditoOperationCompleted = AddressOf Me.OncancelarPorNotaCreditoOperationCompleted
            End If
            ' InvokeAsync returns at once; the result or error arrives later through the callback,
            ' which is posted to the synchronization context current at the time of the call, such
            ' as the UI thread in a forms application.
            Me.InvokeAsync("cancelarPorNotaCredito", New Object() {usuario, password, uuid, derCertCSD, derKeyCSD, contrasenaCSD}, Me.cancelarPorNotaCreditoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a queued cancelarPorNotaCredito call finishes and forwards its outcome to
        ''' event subscribers.
        ''' </summary>
        Private Sub OncancelarPorNotaCreditoOperationCompleted(ByVal arg As Object)
            ' cancelarPorNotaCreditoCompletedEvent is the hidden backing field VB creates for the
            ' event; when nobody has subscribed, no event args are built and the outcome is
            ' dropped.
            If (Not (Me.cancelarPorNotaCreditoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged; a handler
                ' should check Error and Cancelled first, since a failed or cancelled call brings
                ' back no result from the service.
                RaiseEvent cancelarPorNotaCreditoCompleted(Me, New cancelarPorNotaCreditoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:cancelarViaCSDAlmacenado", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelarViaCSDAlmacenado(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal rfcEmisor As String, <System.Xml.Serialization.XmlElementAttribute("uuids", IsNullable:=true)> ByVal uuids() As String) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICancelacion
            ' Each string in uuids becomes its own element named uuids, with no enclosing list
            ' element. Unlike the other cancel operations, this one sends no certificate or key
            ' data, only rfcEmisor beside the credentials.
            Dim results() As Object = Me.Invoke("cancelarViaCSDAlmacenado", New Object() {usuario, password, rfcEmisor, uuids})
            ' This operation returns CFDICancelacion, not the CFDIResultadoCertificacion of
            ' cancelarPorNotaCredito; the cast type must follow the return type declared on the
            ' method.
            Return CType(results(0),CFDICancelacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub cancelarViaCSDAlmacenadoAsync(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal uuids() As String)
            Me.cancelarViaCSDAlmacenadoAsync(usuario, password, rfcEmisor, uuids, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub cancelarViaCSDAlmacenadoAsync(ByVal usuario As String, ByVal password As String, ByVal rfcEmisor As String, ByVal uuids() As String, ByVal userState As Object)
            ' Same lazy creation as for cancelarPorNotaCredito; the field is specific to this
            ' operation, so callbacks of different operations never mix.
            If (Me.cancelarViaCSDAlmacenadoOperationCompleted Is Nothing) Then
                Me.cancelarViaCSDAlmacenadoOperationCompleted = AddressOf Me.OncancelarViaCSDAlmacenadoOperationCompleted
            End If
            Me.InvokeAsync("cancelarViaCSDAlmacenado", New Object() {usuario, password, rfcEmisor, uuids}, Me.cancelarViaCSDAlmacenadoOperationCompleted, userState)
        End Sub
        
        Private Sub OncancelarViaCSDAlmacenadoOperationCompleted(ByVal arg As Object)
            ' Without subscribers to cancelarViaCSDAlmacenadoCompleted, a finished call leaves no
            ' trace on this object.
            If (Not (Me.cancelarViaCSDAlmacenadoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelarViaCSDAlmacenadoCompleted(Me, New cancelarViaCSDAlmacenadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:cancelar", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelar(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute("uuids", IsNullable:=true)> ByVal uuids() As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal derCertCSD() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal derKeyCSD() As Byte, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal contrasenaCSD As String) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICancelacion
            ' Like cancelarPorNotaCredito, but it takes a uuids array, so several identifiers go
            ' in one request, and it returns CFDICancelacion.
            Dim results() As Object = Me.Invoke("cancelar", New Object() {usuario, password, uuids, derCertCSD, derKeyCSD, contrasenaCSD})
            Return CType(results(0),CFDICancelacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub cancelarAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String)
            Me.cancelarAsync(usuario, password, uuids, derCertCSD, derKeyCSD, contrasenaCSD, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub cancelarAsync(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal derCertCSD() As Byte, ByVal derKeyCSD() As Byte, ByVal contrasenaCSD As String, ByVal userState As Object)
            If (Me.cancelarOperationCompleted Is Nothing) Then
                Me.cancelarOperationCompleted = AddressOf Me.OncancelarOperationCompleted
            End If
            ' The array order here must match the one in the blocking cancelar, since both are
            ' serialized against the same parameter list.
            Me.InvokeAsync("cancelar", New Object() {usuario, password, uuids, derCertCSD, derKeyCSD, contrasenaCSD}, Me.cancelarOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called once per finished cancelarAsync request; several requests may be pending at once,
        ''' and userState is what identifies each in the event.
        ''' </summary>
        Private Sub OncancelarOperationCompleted(ByVal arg As Object)
            If (Not (Me.cancelarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelarCompleted(Me, New cancelarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:enviarSolicitudCancelacion", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function enviarSolicitudCancelacion(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal solicitudCancelacion() As Byte) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICancelacion
            ' solicitudCancelacion is one byte array sent as base64Binary, with only usuario and
            ' password beside it.
            Dim results() As Object = Me.Invoke("enviarSolicitudCancelacion", New Object() {usuario, password, solicitudCancelacion})
            Return CType(results(0),CFDICancelacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub enviarSolicitudCancelacionAsync(ByVal usuario As String, ByVal password As String, ByVal solicitudCancelacion() As Byte)
            Me.enviarSolicitudCancelacionAsync(usuario, password, solicitudCancelacion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub enviarSolicitudCancelacionAsync(ByVal usuario As String, ByVal password As String, ByVal solicitudCancelacion() As Byte, ByVal userState As Object)
            ' Same lazily created, reused callback as the other operations.
            If (Me.enviarSolicitudCancelacionOperationCompleted Is Nothing) Then
                Me.enviarSolicitudCancelacionOperationCompleted = AddressOf Me.OnenviarSolicitudCancelacionOperationCompleted
            End If
            Me.InvokeAsync("enviarSolicitudCancelacion", New Object() {usuario, password, solicitudCancelacion}, Me.enviarSolicitudCancelacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnenviarSolicitudCancelacionOperationCompleted(ByVal arg As Object)
            If (Not (Me.enviarSolicitudCancelacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent enviarSolicitudCancelacionCompleted(Me, New enviarSolicitudCancelacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:timbrarBase64", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function timbrarBase64(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal cfdiBase64 As String, ByVal zip As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICertificacion
            ' zip is a Boolean value type with no IsNullable setting, so an element for it is
            ' always written; False is sent as false, not omitted.
            Dim results() As Object = Me.Invoke("timbrarBase64", New Object() {usuario, password, cfdiBase64, zip})
            Return CType(results(0),CFDICertificacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub timbrarBase64Async(ByVal usuario As String, ByVal password As String, ByVal cfdiBase64 As String, ByVal zip As Boolean, ByVal zipSpecified As Boolean)
            Me.timbrarBase64Async(usuario, password, cfdiBase64, zip, zipSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub timbrarBase64Async(ByVal usuario As String, ByVal password As String, ByVal cfdiBase64 As String, ByVal zip As Boolean, ByVal zipSpecified As Boolean, ByVal userState As Object)
            ' Created on the first timbrarBase64Async call and kept for the lifetime of this
            ' proxy.
            If (Me.timbrarBase64OperationCompleted Is Nothing) Then
                Me.timbrarBase64OperationCompleted = AddressOf Me.OntimbrarBase64OperationCompleted
            End If
            Me.InvokeAsync("timbrarBase64", New Object() {usuario, password, cfdiBase64, zip, zipSpecified}, Me.timbrarBase64OperationCompleted, userState)
        End Sub
        
        Private Sub OntimbrarBase64OperationCompleted(ByVal arg As Object)
            If (Not (Me.timbrarBase64CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the raw Results array; reading the CFDICertificacion out
                ' of it is left to the args type.
                RaiseEvent timbrarBase64Completed(Me, New timbrarBase64CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:timbrar", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function timbrar(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> ByVal cfdi() As Byte, ByVal zip As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICertificacion
            ' cfdi travels as base64Binary bytes, whereas timbrarBase64 takes the same content as
            ' an already encoded string; both return CFDICertificacion.
            Dim results() As Object = Me.Invoke("timbrar", New Object() {usuario, password, cfdi, zip})
            Return CType(results(0),CFDICertificacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub timbrarAsync(ByVal usuario As String, ByVal password As String, ByVal cfdi() As Byte, ByVal zip As Boolean, ByVal zipSpecified As Boolean)
            Me.timbrarAsync(usuario, password, cfdi, zip, zipSpecified, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub timbrarAsync(ByVal usuario As String, ByVal password As String, ByVal cfdi() As Byte, ByVal zip As Boolean, ByVal zipSpecified As Boolean, ByVal userState As Object)
            ' Same one-time creation; the callback holds a reference to this proxy.
            If (Me.timbrarOperationCompleted Is Nothing) Then
                Me.timbrarOperationCompleted = AddressOf Me.OntimbrarOperationCompleted
            End If
            Me.InvokeAsync("timbrar", New Object() {usuario, password, cfdi, zip, zipSpecified}, Me.timbrarOperationCompleted, userState)
        End Sub
        
        Private Sub OntimbrarOperationCompleted(ByVal arg As Object)
            If (Not (Me.timbrarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured when timbrarAsync was called, so handlers in a
                ' forms application can touch controls directly.
                RaiseEvent timbrarCompleted(Me, New timbrarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:cancelarBase64", RequestNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", ResponseNamespace:="http://timbrado.ws.cfdi.solucionfactible.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelarBase64(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal usuario As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal password As String, <System.Xml.Serialization.XmlElementAttribute("uuids", IsNullable:=true)> ByVal uuids() As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal derCertCSDBase64 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal derKeyCSDBase64 As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal contrasenaCSD As String) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> CFDICancelacion
            ' Mirrors cancelar, except that certificate and key arrive as strings rather than byte
            ' arrays, so the serializer writes them as given, with no base64Binary conversion.
            Dim results() As Object = Me.Invoke("cancelarBase64", New Object() {usuario, password, uuids, derCertCSDBase64, derKeyCSDBase64, contrasenaCSD})
            Return CType(results(0),CFDICancelacion)
        End Function
        
        '''<remarks/>
        Public Overloads Sub cancelarBase64Async(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal derCertCSDBase64 As String, ByVal derKeyCSDBase64 As String, ByVal contrasenaCSD As String)
            Me.cancelarBase64Async(usuario, password, uuids, derCertCSDBase64, derKeyCSDBase64, contrasenaCSD, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub cancelarBase64Async(ByVal usuario As String, ByVal password As String, ByVal uuids() As String, ByVal derCertCSDBase64 As String, ByVal derKeyCSDBase64 As String, ByVal contrasenaCSD As String, ByVal userState As Object)
            ' Same lazy callback creation as for cancelar, but in a separate field, so the two
            ' operations raise separate events.
            If (Me.cancelarBase64OperationCompleted Is Nothing) Then
                Me.cancelarBase64OperationCompleted = AddressOf Me.OncancelarBase64OperationCompleted
            End If
            Me.InvokeAsync("cancelarBase64", New Object() {usuario, password, uuids, derCertCSDBase64, derKeyCSDBase64, contrasenaCSD}, Me.cancelarBase64OperationCompleted, userState)
        End Sub
        
        Private Sub OncancelarBase64OperationCompleted(ByVal arg As Object)
            If (Not (Me.cancelarBase64CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards to cancelarBase64Completed only; subscribers of cancelarCompleted are
                ' not notified for this operation.
                RaiseEvent cancelarBase64Completed(Me, New cancelarBase64CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with the same userState object, unless it
            ' has already finished; calls started through overloads that pass Nothing share that
            ' state.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only when its host is localhost, in any letter case, and its port
        ''' is 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as non-local instead of reaching the Uri constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Any other string must parse as an absolute URI; a relative or malformed value makes
            ' the Uri constructor throw UriFormatException, which reaches the caller of the
            ' constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every other host or low port counts as non-local.
            Return false
        End Function
    End Class
    
End Namespace
