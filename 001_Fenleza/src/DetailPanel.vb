Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Note or message of a workflow line: Guardar records it through
''' clsLineaFlujoTrabajo.GenerarActividadNotaMensaje for the user in ctlRelacionado.Tag.
''' </summary>
Public Class DetailPanel
    Inherits UserControl

    Public Event Modified(ByVal Modificado As Boolean)
    Public Event Closed()
    Public Shadows Event EnabledChanged(ByVal Habilitado As Boolean)
    Public Event ctlFichasHabilitado(ByVal Habilitado As Boolean)
    Public Event ctlFichasModificando(ByVal Modificando As Boolean)
    Public Event GuardarCorrecto()
    Public Event ctlMostrarSoporte()

    Friend ReadOnly BarraImportantes As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Friend ReadOnly ctlCreador As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Friend ReadOnly ctlRelacionado As New Label With {.Dock = DockStyle.Top, .Height = 20, .Tag = 0L}
    Private WithEvents txtMensaje As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Private mLinea As clsLineaFlujoTrabajo
    Private mTipoActividad As acTipoActividad
    Private mIndiceRevision As Long
    Private mCargando As Boolean

    Public Sub New()
        Me.Controls.Add(txtMensaje)
        Me.Controls.Add(ctlRelacionado)
        Me.Controls.Add(ctlCreador)
        Me.Controls.Add(BarraImportantes)
    End Sub

    Public Sub CargarDatos(ByVal Empresa As Long, ByVal Indice As Long, ByVal IndiceCliente As Long, ByVal TipoInteresado As dcTipoObjeto,
                           ByVal TipoActividad As acTipoActividad, ByVal LineaFlujoTrabajo As clsLineaFlujoTrabajo,
                           ByVal IndiceObjetoRelacionar As Long, ByVal TipoObjetoRelacionar As dcTipoObjeto, ByVal TipoObjetoPropietario As dcTipoObjeto)
        mLinea = LineaFlujoTrabajo
        mTipoActividad = TipoActividad
        mIndiceRevision = Indice
        If Indice = 0 Then ctlCreador.Tag = LicenseManager.CurrentUser.ID
        Refrescar()
        HabilitarEdicion(Indice = 0)
    End Sub

    Public ReadOnly Property IndiceRevision() As Long
        Get
            Return mIndiceRevision
        End Get
    End Property

    Public Sub Refrescar()
        If ctlCreador.Tag IsNot Nothing Then ctlCreador.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(ctlCreador.Tag))
    End Sub

    Public Sub Modificar()
        HabilitarEdicion(True)
        RaiseEvent ctlFichasHabilitado(True)
    End Sub

    Private Sub HabilitarEdicion(ByVal Habilitar As Boolean)
        txtMensaje.ReadOnly = Not Habilitar
    End Sub

    ''' <summary>
    ''' Records the text, preceded by Etiqueta when given; False when there is no text or line.
    ''' </summary>
    Public Function Guardar(ByVal Etiqueta As String) As Boolean
        If txtMensaje.Text.Trim.Length = 0 OrElse mLinea Is Nothing Then Return False
        Dim Mensaje As String = If(String.IsNullOrEmpty(Etiqueta), txtMensaje.Text, Etiqueta & vbCrLf & txtMensaje.Text)
        mIndiceRevision = mLinea.GenerarActividadNotaMensaje(Mensaje, AppGlobals.Connection.HoraServidor(), CLng(ctlRelacionado.Tag), mTipoActividad, New Byte() {0, 0, 0})
        HabilitarEdicion(False)
        RaiseEvent GuardarCorrecto()
        RaiseEvent Closed()
        Return True
    End Function

    Public Sub EnfocarLista()
        AppGlobals.Functions.DarFoco(txtMensaje, False)
    End Sub

    Public Sub Borrar()
        mCargando = True
        txtMensaje.Clear()
        mCargando = False
        mLinea = Nothing
        mIndiceRevision = 0
    End Sub

    Public Sub Limpiar()
        Borrar()
    End Sub

    Private Sub txtMensaje_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMensaje.TextChanged
        If mCargando Then Exit Sub
        RaiseEvent ctlFichasModificando(True)
        RaiseEvent Modified(True)
    End Sub

End Class
