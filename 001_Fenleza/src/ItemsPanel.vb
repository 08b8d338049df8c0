Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Items step of a workflow line: its tool bar concludes the step (StateChanged, then
''' ProcessFinished returns to the activity list).
''' </summary>
Public Class ItemsPanel
    Inherits UserControl

    Public Delegate Sub StateChangedHandler(ByVal Paso As Byte, ByRef Estado As flEstadoPaso, ByVal Fecha As Date, ByVal ProgramarAgenda As Boolean)

    Public Event StateChanged As StateChangedHandler
    Public Event CloseRequest(ByVal Modificado As Boolean)
    Public Event ProcessFinished()

    Private ReadOnly Barra As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Private WithEvents btnConcluir As New ToolStripButton("Concluir")
    Private ReadOnly lblEtiqueta As New Label With {.Dock = DockStyle.Fill}
    Private mLinea As clsLineaFlujoTrabajo

    Public Sub New()
        Barra.Items.Add(btnConcluir)
        Me.Controls.Add(lblEtiqueta)
        Me.Controls.Add(Barra)
    End Sub

    Public Sub LoadWorkflowLine(ByVal Editable As Boolean, ByVal LineaFlujoTrabajo As clsLineaFlujoTrabajo, ByVal TipoObjeto As dcTipoObjeto, ByVal SoloLectura As Boolean)
        mLinea = LineaFlujoTrabajo
        lblEtiqueta.Text = AppGlobals.Variables.MostrarTipoActividad(LineaFlujoTrabajo.TipoActividad) & vbCrLf & LineaFlujoTrabajo.EtiquetaAgenda
        ApplyLockState(Editable And Not SoloLectura)
    End Sub

    Public Sub ApplyLockState(ByVal Habilitar As Boolean)
        btnConcluir.Enabled = Habilitar And mLinea IsNot Nothing
    End Sub

    Public Function GetToolBar() As ToolStrip
        Return Barra
    End Function

    ''' <summary>
    ''' True when a line is loaded, so the activity window can save and close.
    ''' </summary>
    Public Function RequestClose() As Boolean
        Return mLinea IsNot Nothing
    End Function

    Public Sub ClearCurrentLine()
        mLinea = Nothing
        lblEtiqueta.Text = String.Empty
        btnConcluir.Enabled = False
    End Sub

    Private Sub btnConcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConcluir.Click
        Dim Estado As flEstadoPaso = flEstadoPaso.Autorizado
        btnConcluir.Enabled = False
        RaiseEvent StateChanged(1, Estado, AppGlobals.Connection.HoraServidor(), False)
        RaiseEvent ProcessFinished()
    End Sub

End Class
