' Wraps one remote SOAP operation, Operacion, which takes a string, an integer and a string and
' returns a string. It can be called synchronously through Invoke, or asynchronously with the
' outcome delivered by the OperacionCompleted event inside an OperacionCompletedEventArgs. The
' constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share one flag. Default credentials switched on automatically
' for a localhost endpoint are switched off again when the Url moves to a non-local address,
' unless the caller set them explicitly.
Namespace clavesx

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class OperacionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Response array captured from the async invocation; Result reads only element 0.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As String
        Get
            ' Throws when the call failed or was cancelled, so the cast below runs only for a
            ' completed call.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="operacionesSoap", [Namespace]:="http://operaciones.example/")>  _
Public Class operaciones
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    Private OperacionOperationCompleted As System.Threading.SendOrPostCallback

    ''' <summary>
    ''' True once the credential setting counts as the caller's choice, which stops the Url setter
    ''' from changing it.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean

    Public Sub New()
        MyBase.New
        Me.Url = Global.ClaveCFG.My.MySettings.Default.ClaveCFG_clavesx_operaciones
        ' Example: a settings Url on localhost port 8080 turns default credentials on and leaves
        ' the flag False, so a later move to a remote Url can undo it. Any other Url sets the flag
        ' True.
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
            ' MyBase.Url is still the old address here, so credentials are turned off only on a
            ' move from a local to a non-local endpoint while the automatic setting stands.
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
            ' Any explicit assignment, even of the current value, pins the setting against later
            ' Url changes.
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property

    Public Event OperacionCompleted As OperacionCompletedEventHandler

    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://operaciones.example/Operacion", RequestNamespace:="http://operaciones.example/", ResponseNamespace:="http://operaciones.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function Operacion(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String) As String
        ' The array order Contra, Tipo, Valor1 must match the service's wrapped request; the first
        ' returned element is the string answer.
        Dim results() As Object = Me.Invoke("Operacion", New Object() {Contra, Tipo, Valor1})
        Return CType(results(0),String)
    End Function

    Public Overloads Sub OperacionAsync(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String)
        Me.OperacionAsync(Contra, Tipo, Valor1, Nothing)
    End Sub

    Public Overloads Sub OperacionAsync(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String, ByVal userState As Object)
        ' The completion delegate is created on first use and reused for every later async call.
        If (Me.OperacionOperationCompleted Is Nothing) Then
            Me.OperacionOperationCompleted = AddressOf Me.OnOperacionOperationCompleted
        End If
        Me.InvokeAsync("Operacion", New Object() {Contra, Tipo, Valor1}, Me.OperacionOperationCompleted, userState)
    End Sub

    Private Sub OnOperacionOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the completion, including any error, is dropped.
        If (Not (Me.OperacionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent OperacionCompleted(Me, New OperacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' userState selects which pending call to cancel.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub

    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A malformed url makes the Uri constructor throw UriFormatException, which reaches the
        ' constructor or the Url setter.
        Dim wsUri As System.Uri = New System.Uri(url)
        ' Example: localhost:8080 gives True, localhost:80 gives False because the port is below
        ' 1024; the host match ignores case.
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class
End Namespace
