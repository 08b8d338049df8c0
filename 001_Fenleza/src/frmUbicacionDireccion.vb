' Shows a worker's stored location in an embedded web page and, in management mode, lets the user
' request a new address. LoadAddress first checks the stored license level, and only a Test40
' level builds the browser. It loads the embedded Fenleza.Editar.htm page with an EventosJava
' object exposed to the page script. The page's load-finished event restarts the timer, whose tick
' calls the page's Ubicacion function once. Coordinates sent back by the page overwrite _latitude
' and _longitude.
Imports System.IO
Imports objUbicacion
Imports System.Reflection

Public Class frmUbicacionDireccion

    Private oUbicacion As clsUbicacion.EventosJava
    Private NumTrabajador As Long
    Private NombreCortoUsuario As String

    ''' <summary>
    ''' A pair of zeros means "no location" throughout this form; any nonzero component counts as a
    ''' location.
    ''' </summary>
    Friend _latitude As Double, _longitude As Double

    Public Sub New()
        InitializeComponent()
        ' Attached by hand because the handler has no Handles clause.
        AddHandler Me.FormClosing, AddressOf frmUbicacionDireccion_FormClosing
    End Sub

    Friend Sub LoadAddress(ByVal pNumTrabajador As Long, ByVal pNombreCortoUsuario As String, ByVal pLatitud As Double, _
                       ByVal pLongitud As Double, ByVal pGestionUbicacion As Boolean)

        Me.NumTrabajador = pNumTrabajador
        Me.NombreCortoUsuario = pNombreCortoUsuario

        Me._latitude = pLatitud
        Me._longitude = pLongitud

        ' Applies when the license check fails; the other branch overrides it with
        ' pGestionUbicacion.
        Me.cmdCorreccion.Visible = _latitude <> 0 Or _longitude <> 0

        ' Any stored state other than Test40 blocks editing, and no browser is created.
        If StartupRegistry.ReadStoredState() <> StartupRegistry.LicenseLevel.Test40 Then
            If MsgBox("No permitimos la modificación de ubicaciones desde otra Aplicación diferente a 'Test40'" & vbCrLf & "¿Desea Abrir 'Test40'?", _
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ubicación") = MsgBoxResult.Yes Then
                ' If the save succeeds, the other program is started and End terminates this
                ' process at once, skipping normal form closing.
                If StartupRegistry.SaveState(StartupRegistry.LicenseLevel.Test40) Then

                    MsgBox("Se abre ventana de 'Test40'", MsgBoxStyle.Information, "Ubicación")

                    AppGlobals.Connection.Ejecutar("cmd /c start """ & LicenseManager.CurrentUser.ID & """ "".\Test40.exe""", False)

                    End

                Else
                    MsgBox("No encontramos 'Test40' en el equipo", MsgBoxStyle.Information, "Ubicación")
                End If
            End If

        Else

            ' With 0/0 and pGestionUbicacion False, only the label is shown and no page loads.
            ' With 0/0 and True, the page still loads and the next check replaces the label text.
            If _latitude = 0 And _longitude = 0 And pGestionUbicacion = False Then
                lblViendo.Text = "No hay ubicación."
            Else
                CargarUbicacion()
            End If

            If _latitude = 0 And _longitude = 0 And pGestionUbicacion = True Then
                lblViendo.Text = "No hay ubicación, contacte con el proveedor"
            End If

            ' Without management mode the dialog is view-only, with no confirm, cancel or
            ' correction buttons.
            Me.btnCancelar.Visible = pGestionUbicacion
            Me.btnObtenerdireccion.Visible = pGestionUbicacion
            Me.cmdCorreccion.Visible = pGestionUbicacion
        End If

    End Sub

    Private Sub CargarUbicacion()

        oUbicacion = New clsUbicacion.EventosJava

        AddHandler oUbicacion.eventoTerminarCarga, AddressOf TerminarCarga
        AddHandler oUbicacion.eventoObtenerUbicacion, AddressOf ObtenerUbicacion

        wb = New WebBrowser

        ' Set before the document loads so the page script can reach oUbicacion.
        wb.ObjectForScripting = oUbicacion

        wb.AllowWebBrowserDrop = False
        wb.Dock = DockStyle.Fill
        wb.Location = New System.Drawing.Point(0, 27)
        wb.MinimumSize = New System.Drawing.Size(20, 20)
        wb.Name = "wb"
        wb.ScrollBarsEnabled = False
        wb.Size = New System.Drawing.Size(248, 381)
        wb.TabIndex = 3

        Me.Controls.Add(Me.wb)

        wb.BringToFront()

        Dim sr As BinaryReader
        Dim strCadena As String
        Dim dataAssembly() As Byte
        Dim ln As Long

        sr = New BinaryReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Fenleza.Editar.htm"), System.Text.Encoding.UTF8)

        Try
            ln = sr.BaseStream.Length
            ' Sized from the stream length, so an empty resource gives a zero-length array and an
            ' empty page.
            ReDim dataAssembly(CInt(ln) - 1)
            sr.Read(dataAssembly, 0, dataAssembly.Length)
            strCadena = System.Text.Encoding.UTF8.GetString(dataAssembly)

            ' The page loads asynchronously, so no script can be invoked here; the page's
            ' load-finished event drives the timer instead.
            wb.DocumentText = strCadena

        Finally
            sr.Dispose()
        End Try

    End Sub

    Private Sub InvocarScript(ByVal Pantalla As String)
        Dim Parametros(0) As Object

        Parametros(0) = Pantalla

        wb.Document.InvokeScript("Ubicacion", Parametros)

    End Sub

    Private Function InvocarScriptString(ByVal Pantalla As String) As String
        Dim Parametros(0) As Object

        Parametros(0) = Pantalla

        InvocarScriptString = wb.Document.InvokeScript("Ubicacion", Parametros).ToString

    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first makes each tick produce exactly one script call.
        Me.Timer1.Stop()

        If Me._latitude <> 0 Or Me._longitude <> 0 Then
            ' Invariant culture keeps a dot as the decimal separator under any locale. For
            ' example, 40.5 and -3.25 become "Cargapuntos:dire:40.5/-3.25:validar:no".
            InvocarScript("Cargapuntos:dire:" & Me._latitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "/" & Me._longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & ":validar:no")
        Else
            InvocarScript("PedirCambioDir:dire:" + Me.NombreCortoUsuario + ":valida:no")
        End If
    End Sub

    ''' <summary>
    ''' Bound to btnObtenerdireccion, so this closes with OK and keeps the latest coordinates the
    ''' page reported.
    ''' </summary>
    Private Sub cmdCorreccion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnObtenerdireccion.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Stop then Start resets the interval, so repeated signals delay the single tick rather than
    ''' queueing several.
    ''' </summary>
    Public Sub TerminarCarga()
        Me.Timer1.Stop()
        Me.Timer1.Start()

    End Sub

    Public Sub ObtenerUbicacion(ByVal Ubicacion As String)
        Dim Cad() As String

        ' For example, "40.5/-3.25" yields 40.5 and -3.25. Without a slash nothing changes, and a
        ' non-numeric part makes Double.Parse throw.
        Cad = Split(Ubicacion, "/")

        If Cad.Length > 1 Then
            _latitude = Double.Parse(Cad(0), System.Globalization.CultureInfo.InvariantCulture)
            _longitude = Double.Parse(Cad(1), System.Globalization.CultureInfo.InvariantCulture)
        End If

    End Sub

    ''' <summary>
    ''' Bound to cmdCorreccion; it sends the same address-change request the timer sends when there
    ''' are no coordinates.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCorreccion.Click
        InvocarScript("PedirCambioDir:dire:" + Me.NombreCortoUsuario + ":valida:no")
    End Sub

    Private Sub frmUbicacionDireccion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The page script must not run once the window is closing.
        Me.Timer1.Stop()
    End Sub

End Class
