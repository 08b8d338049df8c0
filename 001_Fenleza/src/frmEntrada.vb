''' <summary>
''' A login form that fills the connection list on load, restores the last user and connector, and
''' on first activation may sign in automatically from command-line data. A sign-in first runs
''' IniciarConexion to connect and validate the license. IniciarSesion then matches the encoded user
''' name and a transformed password against each stored user row. On a match, ComprobarUsuario
''' handles updates and version and license checks, then opens the main form. ProgramarBarra swaps
''' the main panel for the loading panel, and the form refuses to close while the loading panel is
''' visible.
''' </summary>
Public Class frmEntrada
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Counts failed logins for this form instance; once it exceeds 3, from the fourth failure on,
    ''' each failure waits 5 seconds before the message.
    ''' </summary>
    Private numIntentos As Integer = 0
    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the startup logic to
    ''' the first activation.
    ''' </summary>
    Private varIniciado As Boolean = False
    Private Sub frmEntrada_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not varIniciado Then
            varIniciado = True
            AppGlobals.Connection.OcultarPortada()
            AbrirAlIniciar()
        End If
    End Sub
    Private Sub frmEntrada_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The loading panel is visible only while ProgramarBarra(True) is in effect, which is
        ' during the update download in ComprobarUsuario.
        If panelCargando.Visible Then
            e.Cancel = True
        Else
            AppGlobals.Connection.OcultarPortada()
        End If
    End Sub
    Private Sub frmEntrada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUsuario.Text = AppGlobals.Connection.UltimoUsuario()
        Me.Text = Application.ProductName
        Me.Icon = AppGlobals.Connection.IconoAplicacion
        ' An incompatible connection type opens a page built from UserMessageText and ends the
        ' process.
        If Not AppGlobals.Connection.ComprobarTipoConexion() Then
            Process.Start(AppGlobals.UserMessageText & "/incompat.asp", "tipo_conexion")
            End
        End If
        If Not AppGlobals.IsReportMode Then
            AppGlobals.Connection.MostrarPortada()
        End If
        comboConexiones.Items.Clear()
        Dim varConector As DrataLor.Estructuras.celValores = Nothing
        For Each miValor As DrataLor.Estructuras.celValores In AppGlobals.Connection.ObtenerConectores(False)
            varConector = miValor
            comboConexiones.Items.Add(varConector)
        Next
        ' Clamp the saved index to the list; for example, a saved 5 with 3 items becomes 2. An
        ' empty list gives -1, which leaves nothing selected, so IniciarConexion returns False.
        Dim varI As Integer = AppGlobals.Connection.UltimoConector()
        If varI > comboConexiones.Items.Count - 1 Then varI = comboConexiones.Items.Count - 1
        comboConexiones.SelectedIndex = varI
        ProgramarBarra(False)
        ' Login always starts disconnected; IniciarConexion reconnects with the chosen connector.
        AppGlobals.Connection.Desconectar()
        ' The version shown is the last write time (UTC) of the running assembly file.
        Me.labelVersion.Text = "Versión: " & AppGlobals.Functions.Formato(New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).LastWriteTimeUtc, CType(13, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
        ' Later loads of this form skip MostrarPortada because of this flag.
        AppGlobals.IsReportMode = True
    End Sub
    Private Sub botonSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botonSalir.Click
        AppGlobals.Connection.CerrarEspera()
        Me.Close()
    End Sub
    Private Sub botonAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles botonAceptar.Click
        IniciarSesion()
    End Sub
    Private Function IniciarSesion() As Boolean
        ' Result codes: 1 means the user was not matched, 2 means the user matched but a later
        ' check failed, and 0 means success. Only 0 returns True.
        Dim varUsuario As Byte = 1
        Me.Enabled = False
        Dim miTabla As DataTable
        Dim uID() As Byte
        Dim varEstadoConexion As Boolean = IniciarConexion()
        ' A failed connection skips the lookup, and varEstadoConexion being False also suppresses
        ' the not-found message.
        If Not varEstadoConexion Then GoTo EscaparFalsos
        miTabla = AppGlobals.Connection.Consultar("ID,Nombre,Clave,Inicial", True)
        Try
            For Each miRow As DataRow In miTabla.Rows
                ' Stored names are encoded, so the typed name is encoded the same way before
                ' comparing.
                If CStr(miRow.Item("Nombre")) = LicenseManager.EncodeCipherText(txtUsuario.Text) Then
                    ' The password is encoded, turned into ASCII bytes and transformed with a
                    ' stream seeded by the row's ID, then compared byte by byte with Clave.
                    uID = LicenseManager.XorWithSeededStream(System.Text.ASCIIEncoding.ASCII.GetBytes(LicenseManager.EncodeCipherText(txtClave.Text)), CLng(miRow.Item("ID")))
                    Dim b = CType(miRow.Item("Clave"), Byte())
                    ' A length mismatch moves on to the next row. A byte mismatch jumps out with
                    ' varUsuario still 1, and the Finally block still disposes the table.
                    If uID.Length = b.Length Then
                        For i = 0 To uID.Length - 1
                            If uID(i) <> b(i) Then GoTo EscaparFalsos
                        Next
                        varUsuario = ComprobarUsuario(CLng(miRow.Item("ID")))
                        Exit For
                    End If
                End If
            Next
        Finally
            If Not (miTabla Is Nothing) Then miTabla.Dispose()
        End Try
EscaparFalsos:
        txtClave.Text = String.Empty
        If varUsuario = 1 And varEstadoConexion Then
            AppGlobals.Connection.Desconectar()
            numIntentos += 1
            If numIntentos > 3 Then System.Threading.Thread.Sleep(5000)
            MsgBox("No se ha encontrado su usuario en la base de datos." & vbCr & "Compruebe que ha introducido correctamente su nombre de usuario y su contraseña.", MsgBoxStyle.Information, "Inicio de sesión")
        End If
        Me.Enabled = True
        Return varUsuario = 0
    End Function
    Private Function ComprobarUsuario(ByVal vID As Long) As Byte
        ' The user name and connector are saved before the checks, so they are remembered even if
        ' a check fails.
        AppGlobals.Connection.UltimoUsuario(txtUsuario.Text)
        AppGlobals.Connection.UltimoConector(CType(comboConexiones.SelectedIndex, Integer))
        ' A successful download disposes the connection and ends the process; a failed one
        ' restores the main panel and returns 2.
        If AppGlobals.DefaultTitle = "99999999" AndAlso AppGlobals.Connection.ComprobarActualizaciones() Then
            ProgramarBarra(True)
            If Not AppGlobals.Connection.DescargarActualizaciones(barraProgreso, labelInfoProgreso, System.Reflection.Assembly.GetExecutingAssembly.Location, System.Reflection.Assembly.GetExecutingAssembly.GetName.Name, txtUsuario.Text, txtClave.Text) Then
                ProgramarBarra(False)
                MsgBox("Se ha producido un error al comprobar las actualizaciones.", MsgBoxStyle.Information, "Inicio de sesión")
                Return 2
            Else
                AppGlobals.Connection.Dispose()
                AppGlobals.Connection.OcultarPortada()
                End
                Return 2
            End If
        ElseIf Not AppGlobals.Connection.VerificarVersion(True) Then
            AppGlobals.Connection.Dispose()
            Return 2
        ElseIf Not LicenseManager.IsLicenseFileValid(AppGlobals.Connection) Then
            Dim varTexto As String = AppGlobals.Variables.MostrarSistema("has introducido una combinación de versiones de DrataLor y Clave no recomendada por Ixrinor", 55)
            MsgBox(varTexto, MsgBoxStyle.Information, "Inicio de sesión")
            Return 2
        Else
            ' On success, server time stamps the version and hash records, any previous main form
            ' is replaced, and this form closes.
            If LicenseManager.LoadUserSession(vID) Then
                Dim varFecha As DateTime = AppGlobals.Connection.HoraServidor()
                AppGlobals.CheckVersionRecord(varFecha, AppGlobals.Connection)
                AppGlobals.SaveSystemHashRecord(varFecha, AppGlobals.Connection)
                If Not (AppGlobals.MainForm Is Nothing) Then
                    AppGlobals.MainForm.Dispose()
                    AppGlobals.MainForm = Nothing
                End If
                AppGlobals.MainForm = New PrincipalPRIROLIX
                AppGlobals.MainForm.Show()
                Me.Close()
            Else
                Return 2
            End If
        End If
        Return 0
    End Function
    Public ReadOnly Property Nombre As String
        Get
            Return StringTable.GetString(-943671172)
        End Get
    End Property
    Private Sub ProgramarBarra(ByVal vBarra As Boolean)
        ' Re-enabling the form and pumping messages lets the panel switch repaint before a long
        ' operation.
        Me.Enabled = True
        Me.Refresh()
        Application.DoEvents()
        panelPrincipal.Visible = Not vBarra
        panelCargando.Visible = vBarra
    End Sub
    Private Function IniciarConexion() As Boolean
        If comboConexiones.SelectedItem Is Nothing Then Return False
        ' The selected connector's result becomes LicenseOwner, and only a Conectar result of 3
        ' counts as connected.
        LicenseManager.LicenseOwner = AppGlobals.Connection.AplicarConexion(CType(comboConexiones.SelectedItem, DrataLor.Estructuras.celValores), 0)
        If AppGlobals.Connection.Conectar(True, False) <> 3 Then Return False
        AppGlobals.Languages.BorrarTodo(True)
        AppGlobals.Languages.CargarConfiguracionGeneral()
        If Not LicenseManager.ValidateLicense() Then Return False
        AppGlobals.Connection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
        Return True
    End Function
    Private Sub AbrirAlIniciar()
        ' The checks are case-insensitive; these keywords skip auto-login and also leave
        ' IsAdminMode unchanged.
        If Command.ToLower.Contains("abrirdoc") Or Command.ToLower.Contains("pingcorreo") Then Exit Sub
        If Command.Length > 0 And Not AppGlobals.IsAdminMode Then
            ' The command line is Base64 text that is transformed, decoded as UTF-8 and split on
            ' commas into user and password. Exactly 4 fields also switch the database.
            Dim obj() As String = Split(System.Text.UTF8Encoding.UTF8.GetString(LicenseManager.XorWithSeededStreamReversed(Convert.FromBase64String(Command), 12345678)), ",")
            If obj.Length < 2 Then Exit Sub
            txtUsuario.Text = obj(0)
            txtClave.Text = obj(1)
            If obj.Length = 4 Then
                AppGlobals.DefaultTitle = "DBO." & obj(2)
                AppGlobals.BlankText = obj(3)
                AppGlobals.Connection.CambiarBaseDatos(AppGlobals.DefaultTitle, AppGlobals.BlankText)
            End If
            ' The form stays hidden during the login. On success ComprobarUsuario closes it; on
            ' failure it is shown again.
            Me.Hide()
            If Not IniciarSesion() Then Me.Show()
        End If
        ' This is reached only when the command line is empty or a login was attempted, and it
        ' makes later calls skip command-line login.
        AppGlobals.IsAdminMode = True
    End Sub
End Class
