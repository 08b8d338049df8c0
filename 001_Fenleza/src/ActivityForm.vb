Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Window of a workflow step that asks for the date of the step (sampling schedule). Aceptar
''' raises EventoCerrandoForma with that date; closing any other way leaves the step pending.
''' </summary>
Public Class ActivityForm
    Inherits Form

    Public Delegate Sub CerrandoFormaHandler(ByVal Resultado As Byte, ByRef EstadoPaso As flEstadoPaso, ByVal FechaHora As DateTime, ByVal DocumentoCancelado As Boolean)

    Public Event EventoCerrandoForma As CerrandoFormaHandler

    Protected ReadOnly lblEtiqueta As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Protected ReadOnly dtpFecha As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Dock = DockStyle.Top}
    Private ReadOnly pnlBotones As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    Private ReadOnly btnCancelar As New Button With {.Text = "Cancelar", .AutoSize = True}
    Private ReadOnly btnAceptar As New Button With {.Text = "Aceptar", .AutoSize = True}
    Protected Linea As clsLineaFlujoTrabajo

    Public Sub New()
        Me.Size = New Size(360, 160)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        pnlBotones.Controls.AddRange(New Control() {btnCancelar, btnAceptar})
        Me.Controls.Add(dtpFecha)
        Me.Controls.Add(lblEtiqueta)
        Me.Controls.Add(pnlBotones)
        Me.AcceptButton = btnAceptar
        AddHandler btnCancelar.Click, Sub() Me.Close()
        AddHandler btnAceptar.Click, AddressOf Aceptar
    End Sub

    Public Property MostrarCancelar() As Boolean
        Get
            Return btnCancelar.Visible
        End Get
        Set(ByVal value As Boolean)
            btnCancelar.Visible = value
            Me.ControlBox = value
        End Set
    End Property

    Public Sub ConfigurarMuestreo(ByVal Editable As Boolean, ByVal LineaFlujoTrabajo As clsLineaFlujoTrabajo, ByVal SoloLectura As Boolean, ByVal TipoObjeto As dcTipoObjeto)
        Linea = LineaFlujoTrabajo
        Me.Text = AppGlobals.Variables.MostrarTipoActividad(LineaFlujoTrabajo.TipoActividad)
        lblEtiqueta.Text = LineaFlujoTrabajo.EtiquetaAgenda
        dtpFecha.Value = AppGlobals.Connection.HoraServidor()
        dtpFecha.Enabled = Editable And Not SoloLectura
    End Sub

    Public Sub MostrarFormaMuestreo()
        Me.Show()
        Me.Activate()
    End Sub

    Private Sub Aceptar(ByVal sender As Object, ByVal e As EventArgs)
        Dim Estado As flEstadoPaso = flEstadoPaso.Autorizado
        RaiseEvent EventoCerrandoForma(1, Estado, dtpFecha.Value, False)
        Me.Hide()
    End Sub

End Class
