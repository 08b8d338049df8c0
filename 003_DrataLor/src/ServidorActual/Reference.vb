' SOAP client for one remote operation, ServidorActual, which sends one string and returns one
' string, either synchronously or asynchronously. The endpoint URL is read from application
' settings when the client is constructed. For a local endpoint (host localhost, port 1024 or
' above), the constructor turns default credentials on automatically. Changing Url to a non-local
' address turns them off again, but only if the caller never set UseDefaultCredentials.
' Asynchronous results arrive through the ServidorActualCompleted event, whose Result throws if
' the call failed or was cancelled.
Option Strict On
Option Explicit On


Namespace ServidorActual

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://www.proveedor.example/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Private ServidorActualOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Records whether UseDefaultCredentials was set by the caller. The Url setter reverts the
        ''' constructor's automatic choice only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            Me.Url = Global.DrataLor.My.MySettings.Default.DrataLor_ServidorActual_Service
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
                ' Sets MyBase directly so the explicit flag stays False. Example: moving from a
                ' local endpoint to a remote one, with credentials never set by the caller, turns
                ' default credentials off for the new host.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment through this property, even one that repeats the current value, marks the
        ''' choice as explicit.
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

        Public Event ServidorActualCompleted As ServidorActualCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.proveedor.example/ServidorActual", RequestNamespace:="http://www.proveedor.example/", ResponseNamespace:="http://www.proveedor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ServidorActual(ByVal Contra As String) As String
            ' Invoke returns the response values in order, and the single String return value is
            ' element 0.
            Dim results() As Object = Me.Invoke("ServidorActual", New Object() {Contra})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ServidorActualAsync(ByVal Contra As String)
            Me.ServidorActualAsync(Contra, Nothing)
        End Sub

        ''' <summary>
        ''' The callback delegate is created on the first call and reused afterwards. userState
        ''' travels to the completed event and is the key CancelAsync uses to pick a pending call.
        ''' </summary>
        Public Overloads Sub ServidorActualAsync(ByVal Contra As String, ByVal userState As Object)
            If (Me.ServidorActualOperationCompleted Is Nothing) Then
                Me.ServidorActualOperationCompleted = AddressOf Me.OnServidorActualOperationCompleted
            End If
            Me.InvokeAsync("ServidorActual", New Object() {Contra}, Me.ServidorActualOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the asynchronous call finishes. With no subscribers, nothing is raised and the
        ''' result is dropped; otherwise the untyped arguments are repackaged as typed event args.
        ''' </summary>
        Private Sub OnServidorActualOperationCompleted(ByVal arg As Object)
            If (Not (Me.ServidorActualCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServidorActualCompleted(Me, New ServidorActualCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' An empty or Nothing URL counts as not local. A non-empty string that is not a valid
        ''' absolute URI makes New Uri throw. The host comparison ignores case, and ports below
        ''' 1024, including the default 80, are not treated as local.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class ServidorActualCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Values returned by the SOAP call; only element 0 is read.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' RaiseExceptionIfNecessary throws when the call failed or was cancelled, so Result can be
        ''' read only after a successful call.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
