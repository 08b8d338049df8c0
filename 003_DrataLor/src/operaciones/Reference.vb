' Calls one remote SOAP operation, Operacion, which takes a string, an integer and a string and
' returns a string. The synchronous path sends the arguments through Invoke. The asynchronous path
' uses InvokeAsync, whose callback wraps the outcome in OperacionCompletedEventArgs and raises
' OperacionCompleted. The endpoint comes from application settings. Url and UseDefaultCredentials
' share a flag, so credentials switched on automatically for a local endpoint are switched off
' again when the URL moves elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace operaciones
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OperacionesSoap", [Namespace]:="http://www.evrelor.com.mx/")>  _
    Public Class Operaciones
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused by every later one.
        ''' </summary>
        Private OperacionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' While false, the Url setter may turn default credentials off; a caller setting
        ''' UseDefaultCredentials, or a non-local starting URL, sets it to true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.DrataLor_operaciones_Operaciones
            ' For a local endpoint, default credentials go on but the flag stays false, which
            ' marks them as automatic.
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
                ' The old URL is tested before it is replaced. Moving from localhost on port 8080
                ' to any non-local host, with no explicit choice made, turns default credentials
                ' off; any other change leaves them as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Set on the base property, so the flag stays false.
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
                ' After this, the Url setter never overrides the caller's choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event OperacionCompleted As OperacionCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.evrelor.com.mx/Operacion", RequestNamespace:="http://www.evrelor.com.mx/", ResponseNamespace:="http://www.evrelor.com.mx/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Operacion(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String) As String
            ' Invoke sends the arguments in this order and results(0) is the returned string; a
            ' failed call throws here instead of returning.
            Dim results() As Object = Me.Invoke("Operacion", New Object() {Contra, Tipo, Valor1})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub OperacionAsync(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String)
            Me.OperacionAsync(Contra, Tipo, Valor1, Nothing)
        End Sub
        
        Public Overloads Sub OperacionAsync(ByVal Contra As String, ByVal Tipo As Integer, ByVal Valor1 As String, ByVal userState As Object)
            If (Me.OperacionOperationCompleted Is Nothing) Then
                Me.OperacionOperationCompleted = AddressOf Me.OnOperacionOperationCompleted
            End If
            ' userState is the value CancelAsync must be given to cancel this call, and it comes
            ' back in the event arguments.
            Me.InvokeAsync("Operacion", New Object() {Contra, Tipo, Valor1}, Me.OperacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnOperacionOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the call's outcome is dropped.
            If (Not (Me.OperacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OperacionCompleted(Me, New OperacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only a host named localhost, in any letter case, on port 1024 or above counts as
            ' local. Localhost on port 80, or a numeric loopback host, returns false.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class OperacionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so Result never returns a value from
                ' a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
