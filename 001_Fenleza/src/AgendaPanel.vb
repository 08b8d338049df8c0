Imports DrataLor.Estructuras

''' <summary>
''' Schedules the agenda entry of an activity (clsConexion.ProgramarAgenda) for the current user.
''' </summary>
Public Class AgendaPanel
    Inherits UserControl

    Public Delegate Sub SavedHandler(ByVal Paso As Byte, ByRef Estado As flEstadoPaso, ByVal Fecha As Date, ByVal ProgramarAgenda As Boolean)

    Public Event Saved As SavedHandler
    Public Event Modified(ByVal Modificado As Boolean)
    Public Event Completed()
    Public Event AvisoCerrado()

    Friend WithEvents pnlMenuAcceso As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Private WithEvents btnProgramar As New ToolStripButton("Programar")
    Private WithEvents btnTerminar As New ToolStripButton("Terminar")
    Private WithEvents dtpFecha As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Dock = DockStyle.Top}
    Private ReadOnly lblEtiqueta As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 20}

    Private mEmpresa, mIndiceCliente, mIndiceObjeto As Long
    Private mTipoObjeto, mTipoDocumentoModelo, mTipoObjetoMostrar As dcTipoObjeto
    Private mEtiqueta As String = String.Empty

    Public Sub New()
        pnlMenuAcceso.Items.AddRange(New ToolStripItem() {btnProgramar, btnTerminar})
        Me.Controls.Add(dtpFecha)
        Me.Controls.Add(lblEtiqueta)
        Me.Controls.Add(pnlMenuAcceso)
        HabilitarEdicion(False)
    End Sub

    Public Sub CargarDatos(ByVal Empresa As Long, ByVal IndiceCliente As Long, ByVal IndiceProceso As Long, ByVal TipoObjeto As dcTipoObjeto,
                           ByVal IndiceObjeto As Long, ByVal Etiqueta As String, ByVal IndiceRevision As Long, ByVal TipoDocumentoModelo As dcTipoObjeto,
                           ByVal TipoObjetoMostrar As dcTipoObjeto, ByVal IndiceDocumentoModelo As Long, ByVal Padre As Form)
        mEmpresa = Empresa : mIndiceCliente = IndiceCliente : mTipoObjeto = TipoObjeto : mIndiceObjeto = IndiceObjeto
        mEtiqueta = Etiqueta : mTipoDocumentoModelo = TipoDocumentoModelo : mTipoObjetoMostrar = TipoObjetoMostrar
        lblEtiqueta.Text = Etiqueta
        dtpFecha.Value = AppGlobals.Connection.HoraServidor()
    End Sub

    Public Sub Cargar(ByVal Empresa As Long, ByVal IndiceCliente As Long, ByVal IndiceProceso As Long, ByVal TipoObjeto As dcTipoObjeto,
                      ByVal IndiceObjeto As Long, ByVal Etiqueta As String, ByVal IndiceRevision As Long, ByVal TipoDocumentoModelo As dcTipoObjeto,
                      ByVal TipoObjetoMostrar As dcTipoObjeto, ByVal IndiceDocumentoModelo As Long, ByVal Padre As Form)
        CargarDatos(Empresa, IndiceCliente, IndiceProceso, TipoObjeto, IndiceObjeto, Etiqueta, IndiceRevision, TipoDocumentoModelo, TipoObjetoMostrar, IndiceDocumentoModelo, Padre)
        HabilitarEdicion(True)
    End Sub

    Public Sub HabilitarEdicion(Optional ByVal Habilitar As Boolean = True)
        dtpFecha.Enabled = Habilitar
        btnProgramar.Enabled = Habilitar
    End Sub

    Public Sub EnfocarLista()
        AppGlobals.Functions.DarFoco(dtpFecha, False)
    End Sub

    Public Sub Limpiar()
        lblEtiqueta.Text = String.Empty
        mIndiceObjeto = 0
        HabilitarEdicion(False)
    End Sub

    Public Sub Terminar()
        Limpiar()
        RaiseEvent AvisoCerrado()
    End Sub

    Private Sub dtpFecha_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpFecha.ValueChanged
        If dtpFecha.Enabled Then RaiseEvent Modified(True)
    End Sub

    Private Sub btnProgramar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProgramar.Click
        If mIndiceObjeto = 0 Then Exit Sub
        AppGlobals.Connection.ProgramarAgenda(mEmpresa, mIndiceObjeto, mTipoObjeto, dtpFecha.Value, "[" & LicenseManager.CurrentUser.ID & "]", mEtiqueta, 1, mTipoDocumentoModelo, mTipoObjetoMostrar, mIndiceCliente)
        Dim Estado As flEstadoPaso = flEstadoPaso.Autorizado
        RaiseEvent Saved(1, Estado, dtpFecha.Value, True)
    End Sub

    Private Sub btnTerminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTerminar.Click
        RaiseEvent Completed()
        RaiseEvent AvisoCerrado()
    End Sub

End Class
