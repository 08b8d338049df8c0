Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Partial Friend Class MainApplication
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    ''' <summary>
    ''' Entry point: it builds the application object and passes the command-line arguments to Run,
    ''' which raises Startup, creates the main form and runs the message loop.
    ''' </summary>
    <STAThread()>
    Shared Sub Main(ByVal args As String())
        Dim application As New MainApplication
        application.Run(args)
    End Sub

    <DebuggerStepThrough()>
    Public Sub New()
        MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        ' Each launch starts its own process, because single-instance mode is off.
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = False
        ' The process ends only after every open form has closed, not when the main form closes.
        Me.ShutdownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Sub OnCreateMainForm()
        ' Run calls this after Startup, so Connection and the other shared objects already exist
        ' when frmEntrada is built.
        Me.MainForm = My.Forms.frmEntrada
    End Sub

#Region "OBJETO: Startup y Shutdown"

    Private Sub MyApplication_NetworkAvailabilityChanged(ByVal Sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
        ' A retry is asked for only when the network drops while the connection reports Open.
        ' Because And does not short-circuit, both conditions are always evaluated.
        If Not e.IsNetworkAvailable And Connection.EstadoConexion = ConnectionState.Open Then Connection.ReintentarConexion()
    End Sub
    Private Sub MyApplication_Shutdown(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        ' The handler is detached first, so any Finalizar raised during the disposal below no
        ' longer reaches OnConnectionFinalizing, whose End would stop this cleanup.
        RemoveHandler Connection.Finalizar, AddressOf OnConnectionFinalizing
        Languages.Dispose()
        Connection.Dispose()
        Functions.Terminar()
        ' The fields are cleared so that later code, such as PrepareErrorReport, sees these
        ' objects as absent rather than disposed.
        Connection = Nothing : Languages = Nothing : Functions = Nothing : General = Nothing
    End Sub
    Private Sub MyApplication_Startup(ByVal Sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' On this one runtime version, the application shows a message and stops before any folder
        ' or connection is set up.
        If System.Environment.Version.ToString = "4.0.30128.1" Then
            MsgBox("@@181999", MsgBoxStyle.Information, "@@039499")
            End
        End If

        ' Two work folders are built. GetTempPath already ends with a separator, so no backslash
        ' is added there. CreateDirectory does nothing when a folder exists, so repeated starts
        ' are harmless.
        ProcessMessageText = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\[Clave]" : ReportTitleText = System.IO.Path.GetTempPath() & "[Clave]"
        IO.Directory.CreateDirectory(ProcessMessageText) : IO.Directory.CreateDirectory(ReportTitleText)

        ' Order matters here. The folders must exist before clsConexion receives their paths, and
        ' Connection must exist before Iniciar runs and the handler is attached.
        UserMessageText = My.Application.Info.DirectoryPath & "\" : Connection = New DrataLor.clsConexion(My.Application.Info, True, UserMessageText, ProcessMessageText, ReportTitleText)
        Languages = New DrataLor.clsIdiomas : Functions = New DrataLor.clsFunciones() : Variables = New DrataLor.clsVariables
        Connection.Iniciar("", "@@039499") : AddHandler Connection.Finalizar, AddressOf OnConnectionFinalizing
        ' Certificate and protocol settings are applied after Iniciar, so any HTTPS request made
        ' inside Iniciar uses whatever settings were in place before.
        ConfigureServicePointManager()
    End Sub

    ''' <summary>Capturar las excepciones generadas en la aplicación y mostrar el aviso de error</summary>
    Private Sub MyApplication_UnhandledException(ByVal Sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' This text is built only to test it for a marker. The error dialog receives e, not this
        ' text.
        Dim bMensaje As String = String.Empty
        With New StackTrace(e.Exception, True)
            Try
                ' GetFrame(0) fails when the trace has no frames, and the line number is 0 without
                ' debug symbols. The empty Catch drops this part in either case.
                bMensaje &= Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Línea= " & CStr(.GetFrame(0).GetFileLineNumber)
            Catch
            End Try
        End With

        Try
            If Not e.Exception Is Nothing Then
                ' The text covers the exception and at most two levels of inner exceptions; any
                ' deeper levels are ignored.
                bMensaje &= e.Exception.Message & Chr(13) & Chr(10) & e.Exception.GetType.ToString & Chr(13) & Chr(10) & e.Exception.StackTrace
                If Not e.Exception.InnerException Is Nothing Then
                    bMensaje &= e.Exception.InnerException.Message & Chr(13) & Chr(10)
                    If Not e.Exception.InnerException.GetType Is Nothing Then bMensaje &= e.Exception.InnerException.GetType.ToString & Chr(13) & Chr(10)
                    If Not e.Exception.InnerException.StackTrace Is Nothing Then bMensaje &= e.Exception.InnerException.StackTrace & Chr(13) & Chr(10)
                    If Not e.Exception.InnerException.InnerException Is Nothing Then
                        bMensaje &= e.Exception.InnerException.InnerException.Message & Chr(13) & Chr(10)
                        If Not e.Exception.InnerException.InnerException.GetType Is Nothing Then bMensaje &= e.Exception.InnerException.InnerException.GetType.ToString & Chr(13) & Chr(10)
                        If Not e.Exception.InnerException.InnerException.StackTrace Is Nothing Then bMensaje &= e.Exception.InnerException.InnerException.StackTrace & Chr(13) & Chr(10)
                    End If
                End If
            End If
        Catch ex As System.Exception
        End Try

        ' When the marker appears anywhere in the collected text, the handler returns without
        ' showing anything and without touching ExitApplication.
        If bMensaje.Contains("@@198999") Then Return

        ' The progress and wait windows are closed first, so they cannot cover the error dialog.
        PrepareErrorReport()

        Using recError As New DrataLor.clsError
            recError.MostrarMensaje(e)
        End Using

        e.ExitApplication = True
        End
    End Sub

    ''' <summary>Closes the progress and wait windows so the error window is seen on its own.</summary>
    Private Sub PrepareErrorReport()
        ' This runs during a failure, when these objects may be missing or half-built. Any error
        ' here is swallowed so that the report still appears.
        Try
            If Functions IsNot Nothing Then Functions.TerminarProgreso()
            If Connection IsNot Nothing Then Connection.CerrarEspera()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' This is called through Finalizar. User variables are saved through the shared Connection,
    ''' then the instance passed in disconnects, and End stops the process at once.
    ''' </summary>
    Public Sub OnConnectionFinalizing(ByVal Puntero As DrataLor.clsConexion)
        Connection.GuardarVariablesUsuario()
        Puntero.Desconectar()

        End
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when SslPolicyErrors is None. Any name mismatch, chain error or missing
    ''' certificate gives False, and the request fails.
    ''' </summary>
    Public Shared Function AcceptAnyCertificate(ByVal sender As Object, ByVal certificado As X509Certificate, ByVal cadena As X509Chain, ByVal lSslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Simplemente hemos de devolver true o false, y en el segundo caso, 
        ' se cancela la comunicación y se lanza una SecurityException.
        Return lSslPolicyErrors = SslPolicyErrors.None ' Solo se aceptan certificados sin errores de validación
    End Function

    ' Llamar una vez a este procedimiento de inicialización del módulo
    Public Shared Sub ConfigureServicePointManager()

        ' Si ya está subscrito, no nos volvemos a subscribir
        If ServicePointManager.ServerCertificateValidationCallback Is Nothing OrElse
            ServicePointManager.ServerCertificateValidationCallback.Method.Name <> StringDecoder.GetString(-943713265) Then


            ' Asignación de una función que personaliza el resultado de la validación
            ServicePointManager.ServerCertificateValidationCallback = AddressOf AcceptAnyCertificate
            ' These settings apply only when no callback is set or the current one has a different
            ' method name, so repeated calls leave them unchanged.
            ServicePointManager.Expect100Continue = True
            ' The combined flags allow any of these four protocols to be negotiated with the
            ' server.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11


            ' Desactivar el KeepAlive TCP:
            ServicePointManager.SetTcpKeepAlive(False, 0, 0)
        End If
    End Sub

End Class
