' Manages the main window's lifecycle and builds its workspace panels. On the first activation it
' hides the cover and starts the refresh timer, and it keeps the connection's focus flag in step
' with activation. On closing it asks the user through a modal dialog, can refuse the close, and
' otherwise tears down state before possibly reopening the entry form. On load it sets up the
' session, or disposes everything when the current user's ID is 0. AddWorkspace builds one hidden
' selector panel per container, whose items depend on permissions.
Imports DrataLor
Imports DrataLor.Estructuras
Imports System.Windows.Forms
Imports System.Drawing
Imports objContenidos
Imports objFichas
Imports objUbicacion
Imports System.Threading

Partial Public Class PrincipalPRIROLIX
    Inherits Form

#Region "Variables"

    Friend WithEvents _buttonToolTip As ToolTip
    Friend WithEvents _clipboardHelper As ResultsGridControl
    Friend WithEvents _statusLabel2 As Label
    Friend WithEvents _contentPanel2 As Panel
    Friend WithEvents _autoSaveTimer As System.Windows.Forms.Timer
    Friend WithEvents _leftSidePanel As Panel
    Friend WithEvents _bottomPanel2 As Panel
    Friend WithEvents _bottomBarPanel As Panel
    Friend WithEvents _idleTimer As System.Windows.Forms.Timer
    Friend WithEvents _footerPanel2 As Panel
    Friend WithEvents _sessionMonitor As ObjectListControl3
    Friend WithEvents _activityNotifier As ButtonListPanel
    Friend WithEvents _screenLayout As ObjectListControl2
    Friend WithEvents _closingTimer As System.Windows.Forms.Timer

#End Region

#Region "Formas"

    Private Sub OnActivated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The _coverDismissed guard makes the cover hide and the timer start run once, although
        ' Activated fires on every return to the window.
        If Not _coverDismissed Then
            AppGlobals.Connection.OcultarPortada()

            _coverDismissed = True

            RefreshTimer.Start()
        End If

        ' Set true on each activation and reset by OnDeactivated, so the flag tracks whether this
        ' window has focus.
        AppGlobals.Connection.EstadoFoco = True

    End Sub

    Private Sub OnDeactivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        AppGlobals.Connection.EstadoFoco = False

    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Defaults to 1. Only the value 2 reopens frmEntrada after teardown.
        Dim lOpcionReinicio As Byte = 1

        ' A minimized owner is restored and activated so the modal closing dialog appears over a
        ' visible window.
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Maximized
            Activate()
        End If

        Using lForma As New frmCerrarSistema
            lForma.Cargar()
            lForma.ShowDialog(Me)

            ' A result of 3 cancels the close. Any other value is kept as the restart option; for
            ' example, 2 leads to frmEntrada being shown at the end.
            Select Case lForma.Resultado
                Case 3
                    e.Cancel = True
                    Exit Sub
                Case Else
                    lOpcionReinicio = lForma.Resultado
            End Select
        End Using

        ' The application-wide check can still refuse the close after the user has confirmed it.
        If Not AppGlobals.CanCloseApplication() Then
            e.Cancel = True

            Exit Sub
        End If

        ' The close is blocked only when a sync exists, is unfinished and has a current message ID
        ' above 0. A finished sync or an ID of 0 lets closing continue.
        If Not MailSync Is Nothing Then
            If Not MailSync._finished Then
                If MailSync._currentMessageId > 0 Then
                    MsgBox(StringDecoder.GetString(-943710825), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

                    e.Cancel = True

                    EventoProcesarCorreoServidor(2, True, False)

                    Exit Sub
                End If
            End If
        End If

        ' The closing timer runs for the whole teardown and is stopped just before the optional
        ' restart.
        _closingTimer.Start()

        AppGlobals.DisposeAllTrackers()
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me)
        AppGlobals.Functions.Avanzar()

        ' Window options are saved while the form still holds its layout, before Hide and
        ' BorrarTodo clear it.
        AppGlobals.Languages.GuardarOpcionesVentana(Me, 1)

        Me.Hide()

        AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943710777))

        BorrarTodo()

        ' The main-form reference on the connection is cleared only after the form's contents are
        ' removed.
        AppGlobals.Connection.EstablecerFormaPrincipal(Nothing)

        AppGlobals.Functions.TerminarProgreso()

        AppGlobals.Connection.GuardarBitacora(dcTipoObjeto.grEscritorio, 0, 0, String.Empty, 0, grTipoBitacora.Salida)

        AppGlobals.Connection.GuardarVariablesUsuario()

        AppGlobals.Functions.LimpiarMemoria()

        AppGlobals.Connection.CerrarEspera()

        _closingTimer.Stop()

        If lOpcionReinicio = 2 Then
            My.Forms.frmEntrada.Show()
        End If
    End Sub

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A user ID of 0 disposes the connection and the form, and none of the setup below runs.
        If LicenseManager.CurrentUser.ID = 0 Then
            AppGlobals.Connection.Dispose()

            Me.Dispose()
        Else
            Using lTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943710726), True)
                ' Reads the first row, so the query must return at least one row. A value above 0,
                ' for example 1, sets IsBackupRunning to True.
                AppGlobals.IsBackupRunning = (CType(lTabla.Rows(0)(StringDecoder.GetString(-943711212)), Int64) > 0)
            End Using

            ' The form is registered with the connection before user variables and window options
            ' are loaded.
            AppGlobals.Connection.EstablecerFormaPrincipal(Me)
            AppGlobals.Connection.CargarVariablesUsuario()

            AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Name, True, True, Nothing, True, Nothing)

            Me.Text = StringDecoder.GetString(-943711200) & LicenseManager.CurrentUser.Nombre & StringDecoder.GetString(-943711179) & AppGlobals.Connection.NombreConexion

            ' On an implementation server, the toolbar turns red.
            If AppGlobals.Connection.ServidorImplementacion Then
                ToolbarPanel.BackColor = Color.Red
            End If
            ApplyMainLayout()
        End If
    End Sub

    ''' <summary>
    ''' Creates a hidden selector panel for one container. The panel's name ends with the container
    ''' ID and its Tag holds the ID, so other code can find it and show it. Selected items are
    ''' routed to RunObjectAction.
    ''' </summary>
    Private Sub AddWorkspace(ByVal Contenedor As Long)
        Dim lMostrador As New ObjectSelectorPanel

        With lMostrador
            .ApplyColors(1, Color.Transparent, Color.Black, AppGlobals.ColorPalette.FondoMarco, AppGlobals.ColorPalette.TextoMarco)

            .Name = StringDecoder.GetString(-943711153) & CStr(Contenedor)
            .Tag = Contenedor
            .Dock = DockStyle.Fill
            .Hide()

            .AddItemSelectedListener(New ObjectSelectorPanel.ItemSelectedHandler(AddressOf RunObjectAction))
        End With

        pnl_CtnMostrador.Controls.Add(lMostrador)

        ' Container -1 gets an empty panel. Any other container gets up to seven items, each gated
        ' by its own permission check against that container.
        If Contenedor <> -1 Then
            If LicenseManager.HasPermission(StringDecoder.GetString(-943711147), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943711106), dcTipoObjeto.clavGrupoCatalogosSistema, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943711099), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943711057), dcTipoObjeto.clavGrupoBusquedasSimples, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943711056), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943711011), dcTipoObjeto.clavGrupoAdministracion, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943711000), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943710990), dcTipoObjeto.clavGrupoReportes, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943710459), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943710420), dcTipoObjeto.clavHerramientas, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943710402), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943710376), dcTipoObjeto.clavVisorFormulario, String.Empty, False, String.Empty, 0, 0)
            End If

            If LicenseManager.HasPermission(StringDecoder.GetString(-943710378), Contenedor) Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943710352), dcTipoObjeto.clavAreasMundo, String.Empty, False, String.Empty, 0, 0)
            End If

            ' This last item depends on the account being verified, not on a container permission.
            If Me.AccountVerified Then
                lMostrador.AddObjectItem(StringDecoder.GetString(-943710324), dcTipoObjeto.clavPlantillas, String.Empty, False, String.Empty, 0, 0)
            End If
        End If
    End Sub

#End Region

End Class
