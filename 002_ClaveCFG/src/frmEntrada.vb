Imports DrataLor.Estructuras.tvTipoCampo
Imports System.IO
Imports DrataLor.Estructuras
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports DrataLor
Public Class frmEntrada
    ''' <summary>
    ''' Counts failed logins for the life of this form and is never reset, so from the fourth
    ''' failure on, each failure waits five seconds before its message is shown.
    ''' </summary>
    Dim failedAttempts As Int32 = 0
    ''' <summary>
    ''' Activated fires every time the form regains focus; this flag limits the splash hiding and
    ''' auto-login to the first activation.
    ''' </summary>
    Dim activationHandled As Boolean = False
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Private Sub frmEntrada_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Load has already shown the splash and listed the connectors, so the silent login only
        ' starts once the form is fully set up.
        If Me.activationHandled = False Then
            Me.activationHandled = True

            FormManager.Connection.OcultarPortada()
            Call Me.AutoLogin()
        End If
    End Sub
    Private Sub frmEntrada_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While the update progress panel is showing, closing is refused so the download cannot be
        ' cut short by closing the window.
        If Me.ProgressPanel.Visible = True Then e.Cancel = True
    End Sub
    Private Sub frmEntrada_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim connector As DrataLor.Estructuras.celValores
        ' The last user name is restored, but the password is never restored.
        Me.UserTextBox.Text = FormManager.Connection.UltimoUsuario()
        Me.Text = StringResolver.Decode(-2072640215)
        Icon = FormManager.Connection.IconoConfiguracion
        ' If the connection type is rejected, the message is shown and End stops the whole process
        ' before the form is ever shown.
        If FormManager.Connection.ComprobarTipoConexion() = False Then
            MsgBox(StringResolver.Decode(-2072640136), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
            End
        End If
        FormManager.Connection.MostrarPortada()

        'Conectores
        Me.ConnectionsComboBox.Items.Clear()
        For Each connector In FormManager.Connection.ObtenerConectores(False)
            Me.ConnectionsComboBox.Items.Add(connector)
        Next
        Dim lastConnector As Int32 = FormManager.Connection.UltimoConector()
        ' Clamps a remembered index that no longer exists: with index 5 and three connectors it
        ' becomes 2; with no connectors it becomes -1, which leaves nothing selected and makes
        ' Connect fail.
        If lastConnector > Me.ConnectionsComboBox.Items.Count - 1 Then lastConnector = Me.ConnectionsComboBox.Items.Count - 1
        Me.ConnectionsComboBox.SelectedIndex = lastConnector

        Me.ShowProgress(False)
        ' Login always connects again from scratch, so the connection opened while loading is
        ' dropped here.
        FormManager.Connection.Desconectar()

        ' The version shown is the UTC last-write time of the running assembly's file, formatted
        ' as a date and time.
        Me.VersionLabel.Text = StringResolver.Decode(-2072640177) & FormManager.Functions.Formato(New FileInfo(Assembly.GetExecutingAssembly.Location).LastWriteTimeUtc, tvTipoCampo.FechaHora, 0, True, False)
    End Sub
    Private Sub CancelLoginButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelLoginButton.Click
        Me.Close()
        FormManager.Connection.CerrarEspera()
    End Sub
    Private Sub AcceptLoginButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptLoginButton.Click
        ' The result is not used here; Login itself reports a failed attempt to the user.
        Dim result As Boolean = Me.Login
    End Sub
    ''' <summary>
    ''' Result codes: 1 means no user matched, 0 means a session started, and 2 means the password
    ''' matched but StartSession refused. Only code 1 with a working connection counts as a failed
    ''' attempt and gets a message; a failed Connect shows nothing here.
    ''' </summary>
    Private Function Login() As Boolean
        Dim index As Int32
        Dim row As DataRow
        Dim result As Byte = 1
        Me.Enabled = False

        Dim connected As Boolean = Me.Connect

        If connected = True Then
            Using users As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072640068), True)
                For Each row In users.Rows
                    If CStr(row(StringResolver.Decode(-2072614519))) = SessionManager.EncodeText(Me.UserTextBox.Text) Then
                        ' The row's id seeds the scramble, so the same password gives different
                        ' stored bytes for different users, and the comparison must use the same
                        ' id.
                        Dim hash() As Byte = SessionManager.ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(SessionManager.EncodeText(Me.PasswordTextBox.Text)), CLng(row(StringResolver.Decode(-2072614484))))
                        Dim stored() As Byte = CType(row(StringResolver.Decode(-2072614497)), Byte())
                        ' A length mismatch skips to the next row with the same name, while the
                        ' first differing byte ends the whole search with result 1.
                        If hash.Length = stored.Length Then
                            For index = 0 To hash.Length - 1
                                If hash(index) <> stored(index) Then GoTo Salir
                            Next
                            result = Me.StartSession(CLng(row(StringResolver.Decode(-2072614484))))
                            Exit For
                        End If
                    End If
                Next
            End Using
        End If
Salir:
        ' Clearing happens only after StartSession, which still needs the password to download
        ' updates.
        Me.PasswordTextBox.Text = String.Empty

        If result = 1 And connected = True Then
            FormManager.Connection.Desconectar()
            Me.failedAttempts += 1
            If Me.failedAttempts > 3 Then Thread.Sleep(5000)
            MsgBox(StringResolver.Decode(-2072640122), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
        End If

        Me.Enabled = True
        ' Returns True only when StartSession returned 0.
        Return (result = 0)
    End Function
    ''' <summary>
    ''' StartSession remembers the user and connector first, then checks updates, version,
    ''' connection and user in that order. It returns 2 at the first refusal and 0 once the login
    ''' form closes.
    ''' </summary>
    Private Function StartSession(ByVal userId As Int64) As Byte
        FormManager.Connection.UltimoUsuario(Me.UserTextBox.Text)
        FormManager.Connection.UltimoConector(Me.ConnectionsComboBox.SelectedIndex)

        ' The update check runs only when SettingsKey equals this fixed value; AutoLogin can
        ' change SettingsKey.
        If FormManager.SettingsKey = StringResolver.Decode(-2072640055) Then
            Dim hasUpdates As Boolean = FormManager.Connection.ComprobarActualizaciones()

            If hasUpdates = True Then
                Me.ShowProgress(True)

                ' After a successful download, the connection is disposed, the splash is hidden
                ' and End stops the process. So the Return 2 below is reached only after a failed
                ' download.
                If FormManager.Connection.DescargarActualizaciones(Me.ProgressBar,
                                        Me.ProgressMessageLabel,
                                        Assembly.GetExecutingAssembly.Location,
                                        Assembly.GetExecutingAssembly.GetName.Name,
                                        Me.UserTextBox.Text,
                                        Me.PasswordTextBox.Text) = False Then
                    Me.ShowProgress(False)
                    Call MsgBox(StringResolver.Decode(-2072640057), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                Else
                    FormManager.Connection.Dispose()
                    FormManager.Connection.OcultarPortada()
                    End
                End If
                Return 2
            End If
        End If

        ' A failed version check disposes the connection and returns 2 without any message from
        ' this form.
        If FormManager.Connection.VerificarVersion(True) = False Then
            FormManager.Connection.Dispose()
            Return 2
        End If

        If SessionManager.IsConnectionOk() = False Then
            MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 55), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
            Return 2
        End If

        If SessionManager.LoadUser(userId) = True Then
            ' Any earlier main window is disposed so that only one exists after login.
            If FormManager.Home IsNot Nothing Then
                FormManager.Home.Dispose()
                FormManager.Home = Nothing
            End If
            ' With this switch and a server connection, no main window is created, yet the form
            ' still closes and StartSession returns 0.
            If Command().ToLower.Contains(StringResolver.Decode(-2072640491)) And FormManager.Connection.EsServidor = True Then
                ' The server window (ServerForm) is not in this copy.
            Else
                FormManager.Home = New MainForm
                FormManager.Home.Show()
                ' The session's record is kept once the main window is shown: a request to close
                ' the session shows frmAvisoCierre over it.
                Dim serverTime As Date = FormManager.Connection.HoraServidor()
                FormManager.EnsureWorkflowRecord(serverTime)
            End If
            Me.Close()
        Else
            Return 2
        End If
        Return 0
    End Function
    ReadOnly Property Nombre As String
        Get
            Return StringResolver.Decode(-2072640505)
        End Get
    End Property
    ''' <summary>
    ''' Creates a fixed default user when none exists. The scrambled password needs the user's id,
    ''' and the id is only read back after the first save, so the row is saved with a temporary 0
    ''' and then reloaded by id to store the real bytes.
    ''' </summary>
    Private Sub EnsureDefaultUser()
        Dim userId As Int64
        Using users As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072640405) & SessionManager.EncodeText(StringResolver.Decode(-2072640442)) & StringResolver.Decode(-2072640334), True)
            If users.Rows.Count = 0 Then
                Using newUsers As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072640357) & SessionManager.EncodeText(StringResolver.Decode(-2072640442)) & StringResolver.Decode(-2072640272), StringResolver.Decode(-2072640295), True, True)
                    Dim newRow As DataRow = newUsers.NewRow
                    newUsers.Rows.Add(newRow)
                    FormManager.Connection.ValoresPredeterminados(newUsers, newRow)
                    newRow(StringResolver.Decode(-2072614519)) = SessionManager.EncodeText(StringResolver.Decode(-2072640442))
                    ' A temporary value, replaced by the scrambled bytes in the second step once
                    ' the id is known.
                    newRow(StringResolver.Decode(-2072614497)) = 0
                    newRow(StringResolver.Decode(-2072616119)) = Now.Date
                    newRow(StringResolver.Decode(-2072623971)) = SessionManager.EncodeText(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072640310), 0))
                    newRow(StringResolver.Decode(-2072623977)) = 2
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072640295), True)
                    ' Read after Guardar, so the id is the one the row has once saved.
                    userId = CLng(newRow(StringResolver.Decode(-2072614484)))
                End Using
                Using savedUsers As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639685) & CStr(userId), StringResolver.Decode(-2072640295), True, True)
                    ' Rows(0) throws if the row just saved cannot be found by its id.
                    Dim savedRow As DataRow = savedUsers.Rows(0)
                    savedRow(StringResolver.Decode(-2072614497)) = SessionManager.ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(SessionManager.EncodeText(StringResolver.Decode(-2072639724))), userId)
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072640295), True)
                End Using
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Re-enables the form that Login disabled and pumps messages so the panel swap paints before a
    ''' long download; exactly one of the two panels is visible afterwards.
    ''' </summary>
    Private Sub ShowProgress(ByVal show As Boolean)
        Me.Enabled = True
        Me.Refresh()
        Application.DoEvents()
        Me.LoginPanel.Visible = show = False
        Me.ProgressPanel.Visible = show
    End Sub
    ''' <summary>
    ''' Order matters: the connection is applied to get the license key, then connected, languages
    ''' reloaded, the license validated, the security seed applied and the default user ensured. Any
    ''' failing step returns False without a message.
    ''' </summary>
    Private Function Connect() As Boolean
        If Me.ConnectionsComboBox.SelectedItem Is Nothing Then Return False
        SessionManager.LicenseKey = FormManager.Connection.AplicarConexion(CType(Me.ConnectionsComboBox.SelectedItem, DrataLor.Estructuras.celValores), 0)
        If FormManager.Connection.Conectar(True, False) <> DrataLor.Estructuras.enumEstadoConexion.Conectado Then Return False
        FormManager.Languages.BorrarTodo(True)
        FormManager.Languages.CargarConfiguracionGeneral()
        If SessionManager.ValidateLicense() = False Then Return False
        FormManager.Connection.Seguridad(SessionManager.LicenseSeed, 0)
        Me.EnsureDefaultUser()
        Return True
    End Function
    ''' <summary>The fields of a silent-login command line: user, password and optionally a database and its server.</summary>
    Friend Shared Function ParseLoginLine(ByVal line As String) As String()
        ' The line is Base64-decoded, unscrambled with a fixed number, read as UTF-8 and split on
        ' a separator. A line that is not valid Base64 throws here uncaught.
        Return Split(System.Text.Encoding.UTF8.GetString(SessionManager.UnscrambleBytes(Convert.FromBase64String(line), 12345678)), StringResolver.Decode(-2072639648))
    End Function
    Private Sub AutoLogin()
        ' Any of these three switches means the command line is not a login line, so no silent
        ' login is tried.
        If Command().ToLower.Contains(StringResolver.Decode(-2072640491)) Then Exit Sub
        If Command().ToLower.Contains(StringResolver.Decode(-2072639744)) Then Exit Sub
        If Command().ToLower.Contains(StringResolver.Decode(-2072639625)) Then Exit Sub

        If Command().Length > 0 Then
            Dim parts() As String = ParseLoginLine(Command())
            ' Fewer than two fields is ignored; three fields use only the user and password.
            If parts.Length < 2 Then Exit Sub
            Me.UserTextBox.Text = parts(0)
            Me.PasswordTextBox.Text = parts(1)

            ' Only exactly four fields switch the database and server, and the new SettingsKey
            ' also decides whether StartSession checks for updates.
            If parts.Length = 4 Then
                FormManager.SettingsKey = StringResolver.Decode(-2072639654) & parts(2)
                FormManager.Placeholder = parts(3)
                FormManager.Connection.CambiarBaseDatos(FormManager.SettingsKey, FormManager.Placeholder)
            End If

            Me.Hide()

            ' On success, StartSession has already closed the form or ended the process; on
            ' failure the hidden form is shown again for a manual login.
            If Me.Login = False Then Me.Show()
        End If
    End Sub
End Class
