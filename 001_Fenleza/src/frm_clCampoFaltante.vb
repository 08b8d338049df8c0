Imports DrataLor.Estructuras

''' <summary>
''' Lists the required fields a client still lacks (the text of ValidarCamposRequeridosProceso).
''' The caller shows it modeless and waits while Abierto; Reintentar asks it to check again.
''' </summary>
Public Class frm_clCampoFaltante
    Inherits Form

    Public Abierto As Boolean = True
    Public Reintentar As Boolean = False

    Private ReadOnly txtMensaje As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
    Private ReadOnly pnlBotones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    Private ReadOnly btnCerrar As New Button With {.Text = "Cerrar", .AutoSize = True}
    Private ReadOnly btnReintentar As New Button With {.Text = "Reintentar", .AutoSize = True}
    Private ReadOnly btnCliente As New Button With {.Text = "Cliente", .AutoSize = True}
    Private mIndiceCliente As Long
    Private mEmpresa As Long

    Public Sub New()
        Me.Text = "Campos faltantes"
        Me.Size = New Size(420, 300)
        Me.StartPosition = FormStartPosition.Manual
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        pnlBotones.Controls.AddRange(New Control() {btnCerrar, btnReintentar, btnCliente})
        Me.Controls.Add(txtMensaje)
        Me.Controls.Add(pnlBotones)
        AddHandler btnCerrar.Click, Sub() Me.Close()
        AddHandler btnReintentar.Click, Sub()
                                            Reintentar = True
                                            Me.Close()
                                        End Sub
        AddHandler btnCliente.Click, AddressOf AbrirCliente
        AddHandler Me.FormClosed, Sub() Abierto = False
    End Sub

    ''' <summary>
    ''' Mensaje holds one missing item per line. PermitirEditar shows the button that opens the
    ''' client's record so the fields can be completed there.
    ''' </summary>
    Public Sub Cargar(ByVal Mensaje As String, ByVal IndiceCliente As Long, ByVal Empresa As Long, ByVal PermitirEditar As Boolean)
        txtMensaje.Text = Mensaje.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        mIndiceCliente = IndiceCliente
        mEmpresa = Empresa
        btnCliente.Visible = PermitirEditar And IndiceCliente > 0
        Abierto = True
        Reintentar = False
    End Sub

    Private Sub AbrirCliente(ByVal sender As Object, ByVal e As EventArgs)
        AppGlobals.OpenFormInstance(0, "frmClCliente", mEmpresa, mIndiceCliente, 0, 0, 0, 0, dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

End Class
