'''<summary>
''' Clase que regula el comportamiento de la aplicación
'''</summary>
Partial Friend Class MyWindowsApplication
    Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    ''' <summary>
    ''' Several copies may run at once, My.Settings is not saved on exit, and the application ends
    ''' only after every open form closes, not just the main form.
    ''' </summary>
    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = False
        Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
    End Sub


    Private Sub ComprobarRedEvent(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
        ' A reconnect is attempted only when the network drops while the connection is open.
        ' Because And evaluates both sides, FormManager.Connection must already exist when this
        ' event fires.
        If Not e.IsNetworkAvailable And FormManager.Connection.EstadoConexion = ConnectionState.Open Then
            FormManager.Connection.ReintentarConexion()
        End If
    End Sub

    Private Sub MyApp_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        'Finalizamos la aplicación
        RemoveHandler FormManager.Connection.Finalizar, AddressOf OnConnectionFinalizing
        ' The Finalizar handler was detached first, so if Finalizar is raised from here on, it no
        ' longer reaches OnConnectionFinalizing.
        FormManager.Languages.Dispose()
        FormManager.Connection.Dispose()
        FormManager.Functions.Terminar()
        FormManager.Connection = Nothing
        FormManager.Languages = Nothing
        FormManager.Functions = Nothing
        FormManager.General = Nothing
    End Sub

    Private Sub MyApp_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup


        ' The runtime version is compared as an exact string, so only that one version is refused;
        ' every other version continues.
        If Environment.Version.ToString = "2.0.50727.3053" Then
            MsgBox("Está utilizando una versión del Framework .NET inválida.", MsgBoxStyle.Information, "Open Clave")
            End
        End If

        'Indicamos los directorios con los que trabaja la aplicación
        FormManager.ActiveCompanyName = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Open Clave\"
        ' Both paths end in a backslash so they can be joined directly with file names.
        ' CreateDirectory below does nothing when a folder already exists.
        FormManager.ActiveBranchName = IO.Path.GetTempPath & "Open Clave\"

        'Nos aseguramos que estén creados
        IO.Directory.CreateDirectory(FormManager.ActiveCompanyName)
        IO.Directory.CreateDirectory(FormManager.ActiveBranchName)

        'Carpeta que contiene las imágenes de cara a posibles actualizaciones
        FormManager.ActiveUserName = My.Application.Info.DirectoryPath & "\Imagenes"

        'Creamos las clases
        FormManager.Connection = New DrataLor.clsConexion(My.Application.Info, True, FormManager.ActiveUserName, FormManager.ActiveCompanyName, FormManager.ActiveBranchName)
        FormManager.Languages = New DrataLor.clsIdiomas
        FormManager.Functions = New DrataLor.clsFunciones
        FormManager.Variables = New DrataLor.clsVariables

        ' Connection must be created above before Iniciar is called. The handler is attached only
        ' afterwards, so a Finalizar raised during Iniciar is not handled.
        FormManager.Connection.Iniciar("0.0.0.0", "Open Clave")
        AddHandler FormManager.Connection.Finalizar, AddressOf OnConnectionFinalizing

    End Sub

    Private Sub MyApp_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' The error is logged before the message is shown.
        LogErrores()
        Using oError As New DrataLor.clsError
            oError.MostrarMensaje(e)
        End Using
        e.ExitApplication = True
        End
    End Sub

    Public Sub OnConnectionFinalizing(ByVal sender As DrataLor.clsConexion)
        'guardamos las variables
        FormManager.Connection.GuardarVariablesUsuario()
        'Desconectamos
        Try
            ' User variables are saved before disconnecting. Any disconnect error is swallowed so
            ' that End is still reached.
            sender.Desconectar()
        Catch ex As Exception
        End Try
        End
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        ' frmEntrada is the main form. Under AfterAllFormsClose, closing it alone does not exit.
        Me.MainForm = My.Forms.frmEntrada
    End Sub
End Class
