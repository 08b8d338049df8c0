' Acts as a SOAP client over HTTP for a remote web service, offering each remote operation as a
' blocking method plus two event-based asynchronous overloads. A blocking call passes its
' arguments, in parameter order, to the base Invoke, which sends a wrapped document/literal
' request and returns the response parts; only the first part is read. An asynchronous call goes
' through InvokeAsync with a per-operation callback created on first use. That callback raises the
' matching Completed event only when a handler is attached. The endpoint comes from application
' settings, and the shadowed Url and UseDefaultCredentials properties share one flag: default
' credentials switch on by themselves for a local high-port endpoint and off again on a move to a
' remote one, unless the caller set them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace belrator
    
    ''' <summary>
    ''' Because the class inherits SoapHttpClientProtocol, one instance holds the URL, credentials
    ''' and pending asynchronous calls for all of its operations, and the binding attribute fixes
    ''' the XML namespace every request uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenciasSoap", [Namespace]:="http://www.ralmevel.com/")>  _
    Public Class Licencias
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each completion delegate is created the first time its Async overload runs and is then
        ''' reused by every later call of that operation. The same callback therefore serves many
        ''' outstanding requests, which are told apart only by the userState the base class passes
        ''' back.
        ''' </summary>
        Private VerificaLicenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActivarLicenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListadoArchivosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RevocarLicenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EstadoLicenciaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SerieActualizadaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DireccionServidorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FechaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes True once the credential setting counts as chosen, either by assigning
        ''' UseDefaultCredentials or because the endpoint was not local at construction. While it
        ''' stays False, the Url setter may turn default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than the base
            ' property.
            Me.Url = Global.ClaveCFG.My.MySettings.Default.ClaveCFG_mx_com_evrelor_www_Licencias
            ' Example: a localhost URL on port 8080 counts as local (8080 is at least 1024), so
            ' default credentials are switched on. A localhost URL with no port uses 80 and takes
            ' the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must stay after the previous line. The shadowed UseDefaultCredentials setter has
                ' just marked the flag True, and resetting it here records that the choice was
                ' automatic, so a later move to a remote Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint leaves credentials at the base default and locks them, so
                ' later Url changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this credential logic runs only when the property is
        ''' reached through a Licencias-typed reference. Code holding the instance as the base
        ''' protocol type sets the URL without it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold: the current
                ' URL is local, the credentials were set automatically, and the new URL is not
                ' local. Example: an instance built against localhost on port 5000 and then
                ' pointed at a remote host gets UseDefaultCredentials False, while moving it to
                ' another local high port keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays False and the
                    ' automatic choice remains reversible.
                    MyBase.UseDefaultCredentials = false
                End If
                ' When the first two conditions held, the new value was already parsed as a Uri
                ' above, so a relative or malformed string throws before the base URL changes.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning this property, even to the value it already has, counts as an explicit choice
        ''' and disables the automatic switching in the Url setter.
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
        
        ''' <summary>
        ''' Each Completed event reports one finished asynchronous call of its operation. Its
        ''' arguments are built from the Results, Error, Cancelled and UserState of the base
        ''' completion.
        ''' </summary>
        Public Event VerificaLicenciaCompleted As VerificaLicenciaCompletedEventHandler
        
        Public Event ActivarLicenciaCompleted As ActivarLicenciaCompletedEventHandler
        
        Public Event ListadoArchivosCompleted As ListadoArchivosCompletedEventHandler
        
        Public Event RevocarLicenciaCompleted As RevocarLicenciaCompletedEventHandler
        
        Public Event EstadoLicenciaCompleted As EstadoLicenciaCompletedEventHandler
        
        Public Event SerieActualizadaCompleted As SerieActualizadaCompletedEventHandler
        
        Public Event DireccionServidorCompleted As DireccionServidorCompletedEventHandler
        
        Public Event FechaCompleted As FechaCompletedEventHandler
        
        ''' <summary>
        ''' The base class finds this attribute by the method name passed to Invoke and takes the
        ''' SOAPAction header and wrapper namespaces from it, so that string must match this
        ''' method's name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/VerificaLicencia", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerificaLicencia(ByVal Cadena As String, ByVal Clave As String) As String
            ' Invoke blocks until the response arrives. A SOAP fault surfaces as a SoapException
            ' and a transport failure as a WebException, so callers see errors as exceptions,
            ' never as a special return value.
            Dim results() As Object = Me.Invoke("VerificaLicencia", New Object() {Cadena, Clave})
            ' A nil or missing return element converts to Nothing rather than failing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with a Nothing userState, so its completion cannot be matched to a
        ''' particular request by state.
        ''' </summary>
        Public Overloads Sub VerificaLicenciaAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.VerificaLicenciaAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub VerificaLicenciaAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            ' The delegate is cached so every outstanding VerificaLicencia request shares one
            ' callback instead of allocating a new one per call.
            If (Me.VerificaLicenciaOperationCompleted Is Nothing) Then
                Me.VerificaLicenciaOperationCompleted = AddressOf Me.OnVerificaLicenciaOperationCompleted
            End If
            ' Returns immediately. The base class later posts the callback to the synchronization
            ' context current when the call started, so in a UI application the Completed event
            ' runs on the UI thread.
            Me.InvokeAsync("VerificaLicencia", New Object() {Cadena, Clave}, Me.VerificaLicenciaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class posts, and the cast below relies on
        ''' that.
        ''' </summary>
        Private Sub OnVerificaLicenciaOperationCompleted(ByVal arg As Object)
            ' VerificaLicenciaCompletedEvent is the hidden delegate field Visual Basic declares
            ' for the event. With no subscriber the response is discarded, including any error it
            ' carried.
            If (Not (Me.VerificaLicenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VerificaLicenciaCompleted(Me, New VerificaLicenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as VerificaLicencia, with Cadena then Clave as the wrapper's children
        ''' and one string returned, but sent under its own action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/ActivarLicencia", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivarLicencia(ByVal Cadena As String, ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("ActivarLicencia", New Object() {Cadena, Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ActivarLicenciaAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.ActivarLicenciaAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub ActivarLicenciaAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            If (Me.ActivarLicenciaOperationCompleted Is Nothing) Then
                Me.ActivarLicenciaOperationCompleted = AddressOf Me.OnActivarLicenciaOperationCompleted
            End If
            Me.InvokeAsync("ActivarLicencia", New Object() {Cadena, Clave}, Me.ActivarLicenciaOperationCompleted, userState)
        End Sub
        
        Private Sub OnActivarLicenciaOperationCompleted(ByVal arg As Object)
            If (Not (Me.ActivarLicenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivarLicenciaCompleted(Me, New ActivarLicenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same Cadena and Clave request shape. Its asynchronous outcome is carried by the
        ''' ListadoArchivosCompletedEventArgs class below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/ListadoArchivos", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListadoArchivos(ByVal Cadena As String, ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("ListadoArchivos", New Object() {Cadena, Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ListadoArchivosAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.ListadoArchivosAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub ListadoArchivosAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            If (Me.ListadoArchivosOperationCompleted Is Nothing) Then
                Me.ListadoArchivosOperationCompleted = AddressOf Me.OnListadoArchivosOperationCompleted
            End If
            Me.InvokeAsync("ListadoArchivos", New Object() {Cadena, Clave}, Me.ListadoArchivosOperationCompleted, userState)
        End Sub
        
        Private Sub OnListadoArchivosOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListadoArchivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is forwarded unread, so an error or cancellation does not throw here.
                ' The exception is deferred until a handler reads Result.
                RaiseEvent ListadoArchivosCompleted(Me, New ListadoArchivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Follows the same two-string request and single-string response pattern under the
        ''' RevocarLicencia action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/RevocarLicencia", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RevocarLicencia(ByVal Cadena As String, ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("RevocarLicencia", New Object() {Cadena, Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RevocarLicenciaAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.RevocarLicenciaAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub RevocarLicenciaAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            If (Me.RevocarLicenciaOperationCompleted Is Nothing) Then
                Me.RevocarLicenciaOperationCompleted = AddressOf Me.OnRevocarLicenciaOperationCompleted
            End If
            Me.InvokeAsync("RevocarLicencia", New Object() {Cadena, Clave}, Me.RevocarLicenciaOperationCompleted, userState)
        End Sub
        
        Private Sub OnRevocarLicenciaOperationCompleted(ByVal arg As Object)
            If (Not (Me.RevocarLicenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RevocarLicenciaCompleted(Me, New RevocarLicenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Follows the same two-string request and single-string response pattern under the
        ''' EstadoLicencia action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/EstadoLicencia", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EstadoLicencia(ByVal Cadena As String, ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("EstadoLicencia", New Object() {Cadena, Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EstadoLicenciaAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.EstadoLicenciaAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub EstadoLicenciaAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            If (Me.EstadoLicenciaOperationCompleted Is Nothing) Then
                Me.EstadoLicenciaOperationCompleted = AddressOf Me.OnEstadoLicenciaOperationCompleted
            End If
            Me.InvokeAsync("EstadoLicencia", New Object() {Cadena, Clave}, Me.EstadoLicenciaOperationCompleted, userState)
        End Sub
        
        Private Sub OnEstadoLicenciaOperationCompleted(ByVal arg As Object)
            If (Not (Me.EstadoLicenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EstadoLicenciaCompleted(Me, New EstadoLicenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Follows the same two-string request and single-string response pattern under the
        ''' SerieActualizada action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/SerieActualizada", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SerieActualizada(ByVal Cadena As String, ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("SerieActualizada", New Object() {Cadena, Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SerieActualizadaAsync(ByVal Cadena As String, ByVal Clave As String)
            Me.SerieActualizadaAsync(Cadena, Clave, Nothing)
        End Sub
        
        Public Overloads Sub SerieActualizadaAsync(ByVal Cadena As String, ByVal Clave As String, ByVal userState As Object)
            If (Me.SerieActualizadaOperationCompleted Is Nothing) Then
                Me.SerieActualizadaOperationCompleted = AddressOf Me.OnSerieActualizadaOperationCompleted
            End If
            Me.InvokeAsync("SerieActualizada", New Object() {Cadena, Clave}, Me.SerieActualizadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnSerieActualizadaOperationCompleted(ByVal arg As Object)
            If (Not (Me.SerieActualizadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SerieActualizadaCompleted(Me, New SerieActualizadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only Clave, so the request wrapper carries a single child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/DireccionServidor", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DireccionServidor(ByVal Clave As String) As String
            Dim results() As Object = Me.Invoke("DireccionServidor", New Object() {Clave})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DireccionServidorAsync(ByVal Clave As String)
            Me.DireccionServidorAsync(Clave, Nothing)
        End Sub
        
        Public Overloads Sub DireccionServidorAsync(ByVal Clave As String, ByVal userState As Object)
            If (Me.DireccionServidorOperationCompleted Is Nothing) Then
                Me.DireccionServidorOperationCompleted = AddressOf Me.OnDireccionServidorOperationCompleted
            End If
            Me.InvokeAsync("DireccionServidor", New Object() {Clave}, Me.DireccionServidorOperationCompleted, userState)
        End Sub
        
        Private Sub OnDireccionServidorOperationCompleted(ByVal arg As Object)
            If (Not (Me.DireccionServidorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DireccionServidorCompleted(Me, New DireccionServidorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends no parameters and is the only operation here whose result is a Long instead of a
        ''' string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.ralmevel.com/Fecha", RequestNamespace:="http://www.ralmevel.com/", ResponseNamespace:="http://www.ralmevel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Fecha() As Long
            ' An upper bound of -1 creates a zero-length array, so the request wrapper is sent
            ' empty.
            Dim results() As Object = Me.Invoke("Fecha", New Object(-1) {})
            ' CType of a Nothing result to Long yields 0 rather than an error, so an absent value
            ' cannot be told apart from a real 0.
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub FechaAsync()
            Me.FechaAsync(Nothing)
        End Sub
        
        Public Overloads Sub FechaAsync(ByVal userState As Object)
            If (Me.FechaOperationCompleted Is Nothing) Then
                Me.FechaOperationCompleted = AddressOf Me.OnFechaOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking Fecha.
            Me.InvokeAsync("Fecha", New Object(-1) {}, Me.FechaOperationCompleted, userState)
        End Sub
        
        Private Sub OnFechaOperationCompleted(ByVal arg As Object)
            If (Not (Me.FechaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FechaCompleted(Me, New FechaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Targets the pending call started with this same userState. The base class then reports
        ''' it as cancelled, so the Completed event still fires and reading its Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' An unset URL counts as non-local without being parsed, so it never enables default
            ' credentials.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri requires an absolute URI. A relative or malformed string throws
            ' UriFormatException here, and the exception propagates to the constructor or the Url
            ' setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port or the scheme's default, so an http URL with no port
            ' yields 80 and fails this test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Carries the outcome of one asynchronous ListadoArchivos call. Its Friend constructor limits
    ''' creation to this assembly, where the completion callback builds it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ListadoArchivosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response parts from the base completion. They are read only after
        ''' RaiseExceptionIfNecessary passes.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled. Index 0 is therefore read only
                ' after a successful call.
                Me.RaiseExceptionIfNecessary
                ' Same conversion as the blocking ListadoArchivos: a nil return yields Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
