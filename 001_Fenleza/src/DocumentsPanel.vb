Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Documentation step of a workflow line: shows the step and, when editing is enabled, saves it
''' with the server time through Saved.
''' </summary>
Public Class DocumentsPanel
    Inherits UserControl

    Public Delegate Sub SavedHandler(ByVal Paso As Byte, ByRef Estado As flEstadoPaso, ByVal Fecha As Date, ByVal ProgramarAgenda As Boolean)

    Public Event Saved As SavedHandler
    Public Event Modified(ByVal Modificado As Boolean)

    Private ReadOnly lblEtiqueta As New Label With {.Dock = DockStyle.Fill}
    Private WithEvents btnGuardar As New Button With {.Text = "Guardar", .Dock = DockStyle.Bottom, .Enabled = False}
    Private mLinea As clsLineaFlujoTrabajo

    Public Sub New()
        Me.Controls.Add(lblEtiqueta)
        Me.Controls.Add(btnGuardar)
    End Sub

    Public Sub CargarLinea(ByVal Editable As Boolean, ByVal LineaFlujoTrabajo As clsLineaFlujoTrabajo, ByVal SoloLectura As Boolean, ByVal TipoObjeto As dcTipoObjeto)
        mLinea = LineaFlujoTrabajo
        lblEtiqueta.Text = AppGlobals.Variables.MostrarTipoActividad(LineaFlujoTrabajo.TipoActividad) & vbCrLf & LineaFlujoTrabajo.EtiquetaAgenda
        btnGuardar.Enabled = False
    End Sub

    Public Sub HabilitarEdicion()
        btnGuardar.Enabled = mLinea IsNot Nothing
        RaiseEvent Modified(btnGuardar.Enabled)
    End Sub

    Public Sub Limpiar()
        mLinea = Nothing
        lblEtiqueta.Text = String.Empty
        btnGuardar.Enabled = False
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        Dim Estado As flEstadoPaso = flEstadoPaso.Autorizado
        btnGuardar.Enabled = False
        RaiseEvent Saved(1, Estado, AppGlobals.Connection.HoraServidor(), False)
    End Sub

End Class
