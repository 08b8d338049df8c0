' A small draggable note form that shows one user alert. Cargar must run before the form is used,
' because it fills the labels, the text and the hidden state (alert id and step state) from a data
' row. The pdf button asks for confirmation, advances the stored state, marks the alert as
' acknowledged in es_AlertasUsuarios and closes, which runs CloseNote for the same alert id. The
' mail button reloads the note text from the database.
Imports DrataLor.Estructuras

Public Class frm_acNota

    Private flEstadoActual As flEstadoPaso
    Private miIDActual As Long

    Public Sub New()
        InitializeComponent()
        ' bttCmnVer_Click has no Handles clause, so it is wired here instead.
        AddHandler bttCmnVer.Click, AddressOf bttCmnVer_Click
    End Sub

    Sub Cargar(ByVal Campo As DataRow)
        txtComentario.BackColor = Color.FromArgb(255, 238, 176, 179)
        Me.TransparencyKey = Color.White
        lblEvento.Tag = CLng(Campo("IDEvento"))
        lblEvento.Text = CStr(Campo("Evento"))
        lblFecha.Text = Functions.Formato(CDate(Campo("FechaAlerta")), tvTipoCampo.Fecha, 0, True, False)
        txtComentario.Text = CStr(Campo("Notas"))
        flEstadoActual = CByte(Campo("Estado"))
        miIDActual = CLng(Campo("IDAlerta"))
        bttCmnVer.Image = Functions.IconosGeneral8.Images(IconosGeneral8Nombres.Correo)
        bttPdf.Image = Functions.IconosGeneral8.Images(IconosGeneral8Nombres.pdf)
        ' Both action buttons appear only when the id kept in lblEvento.Tag equals the current
        ' user's ID.
        If CLng(lblEvento.Tag) = LicenseManager.CurrentUser.ID Then
            bttPdf.Show()
            bttCmnVer.Show()
        Else
            bttPdf.Hide()
            bttCmnVer.Hide()
        End If
    End Sub

    Private MouseX As Integer, MouseY As Integer
    ''' <summary>
    ''' While the left button is up, MouseX/MouseY record the cursor position in form coordinates,
    ''' and while it is held the form shifts by the difference. Example: the cursor at e.X=10 over a
    ''' control at Left=20 stores 30, and dragging to e.X=15 moves the form right by 15+20-30=5.
    ''' </summary>
    Private Sub mouseMoving(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelNota.MouseMove, txtComentario.MouseMove, lblEvento.MouseMove, lblFecha.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Left = Me.Left + e.X + DirectCast(sender, Control).Left - MouseX
            Me.Top = Me.Top + e.Y + DirectCast(sender, Control).Top - MouseY
        Else
            MouseX = e.X + DirectCast(sender, Control).Left
            MouseY = e.Y + DirectCast(sender, Control).Top
        End If
    End Sub

    Private Sub frm_acerca_creditos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseNote(miIDActual)
    End Sub

    Private Sub frm_acNota_Load(sender As Object, e As EventArgs) Handles Me.Load
        Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
    End Sub

#Region "Resuelta"
    Private Sub Resuelta(sender As System.Object, e As System.EventArgs) Handles bttPdf.Click
        Dim Mensaje As String
        Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, "Cuadro de Texto", 1, String.Empty)
        LastMsgBoxResult = MsgBox(Mensaje, _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Languages.MensajeTitulo)

        If LastMsgBoxResult = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Pendiente becomes Enviado and Pospuesto becomes Pendiente, while any other state is
        ' written back unchanged.
        Select Case flEstadoActual
            Case flEstadoPaso.Pendiente
                flEstadoActual = flEstadoPaso.Enviado
            Case flEstadoPaso.Pospuesto
                flEstadoActual = flEstadoPaso.Pendiente
        End Select

        Connection.Ejecutar("UPDATE es_AlertasUsuarios SET Estado=" & CStr(flEstadoActual) & _
                          ", Enterada=1, FechaEnterada=GETDATE() WHERE IDAlerta=" & CStr(miIDActual), False)
        ' Closing raises FormClosing, so CloseNote runs after the update.
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Key passed to Languages for window options and message text.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return "FrmAcNotaRecordatorio"
        End Get
    End Property

    ''' <summary>Shows the full text of the current note.</summary>
    Private Sub bttCmnVer_Click(ByVal sender As Object, ByVal e As EventArgs)
        CambiaNota(miIDActual, True)
    End Sub

    Private Sub CambiaNota(ByVal IDAlerta As Long, ByVal Detallado As Boolean)
        ' Reads only the first row, so an id with no matching row makes Rows(0) fail.
        Using Tabla As DataTable = Connection.Consultar("SELECT Notas From es_AlertasUsuarios WHERE IDAlerta=" & CStr(IDAlerta), True)
            Dim Campo As DataRow = Tabla.Rows(0)
            txtComentario.Text = CStr(Campo("Notas"))
        End Using
    End Sub
End Class
