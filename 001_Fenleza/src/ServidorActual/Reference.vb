' Client proxy for a SOAP web service with one operation, ServidorActual, which sends a string and
' returns a string either synchronously or through an event-based asynchronous call. The
' constructor takes the endpoint from application settings and turns on default credentials only
' when that endpoint is localhost on port 1024 or higher. The shadowed Url and
' UseDefaultCredentials properties track whether credentials were chosen explicitly. Moving from a
' local to a remote URL therefore clears the automatic setting but leaves a caller's choice alone.
' Async results travel from InvokeAsync to OnServidorActualOperationCompleted, which wraps them in
' ServidorActualCompletedEventArgs and raises ServidorActualCompleted.
Namespace ServidorActual

    <System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://www.service.example/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Created on the first async call and reused by later ones.
        ''' </summary>
        Private ServidorActualOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only while default credentials were switched on automatically for a local
        ''' endpoint. Any set through the UseDefaultCredentials property makes it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New

            Me.Url = My.MySettings.Default.Fenleza_localhost_Service

            ' For a non-local endpoint the flag is set to True, so later Url changes never alter
            ' credentials.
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event ServidorActualCompleted As ServidorActualCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.service.example/ServidorActual", RequestNamespace:="http://www.service.example/", ResponseNamespace:="http://www.service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ServidorActual(ByVal Contra As String) As String
            ' Invoke returns the response parts, and element 0 holds the string result.
            Dim results() As Object = Me.Invoke("ServidorActual", New Object() {Contra})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ServidorActualAsync(ByVal Contra As String)
            Me.ServidorActualAsync(Contra, Nothing)
        End Sub

        Public Overloads Sub ServidorActualAsync(ByVal Contra As String, ByVal userState As Object)
            If (Me.ServidorActualOperationCompleted Is Nothing) Then
                Me.ServidorActualOperationCompleted = AddressOf Me.OnServidorActualOperationCompleted
            End If
            Me.InvokeAsync("ServidorActual", New Object() {Contra}, Me.ServidorActualOperationCompleted, userState)
        End Sub

        Private Sub OnServidorActualOperationCompleted(ByVal arg As Object)
            ' With no subscribers the completion is dropped without notice.
            If (Not (Me.ServidorActualCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServidorActualCompleted(Me, New ServidorActualCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A non-empty string that is not a valid absolute URI makes this constructor throw
            ' UriFormatException.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port 80 on localhost returns False, because only ports 1024 and above count as a
            ' local file-system service.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class ServidorActualCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Rethrows the call's error, or throws if the call was cancelled, before the
                ' result is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
