' Declares a Windows Forms form, derived from frmDatos, whose constructor runs InitializeComponent
' before anything else on the instance. Its private fields hold the controls: a tool strip, top,
' middle and bottom panels with labels, two list views that each have one column header and their
' own buttons and labels, further numbered panels with buttons, labels, a date picker and a check
' box, and a DataGridView. Dispose releases the _components container only when called with
' disposing set to True and the container exists, and it does so before passing the call to the
' base form. ListColumnName starts as an empty string rather than Nothing.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_clHerramientas
    Inherits frmDatos

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _toolStripTop As System.Windows.Forms.ToolStrip
    Private _panelTop As System.Windows.Forms.Panel
    Private _labelTop As System.Windows.Forms.Label
    Private _panelMiddle As System.Windows.Forms.Panel
    Private _panelBottom As System.Windows.Forms.Panel
    Private _labelBottom As System.Windows.Forms.Label
    Private _labelStatus As System.Windows.Forms.Label
    Private _listViewFirst As System.Windows.Forms.ListView
    Private _columnHeaderFirst As System.Windows.Forms.ColumnHeader
    Private _buttonFirstA As System.Windows.Forms.Button
    Private _buttonFirstB As System.Windows.Forms.Button
    Private _buttonFirstC As System.Windows.Forms.Button
    Private _buttonFirstD As System.Windows.Forms.Button
    Private _labelFirstA As System.Windows.Forms.Label
    Private _buttonFirstE As System.Windows.Forms.Button
    Private _labelFirstB As System.Windows.Forms.Label
    Private _labelFirstC As System.Windows.Forms.Label
    Private _panelSecond As System.Windows.Forms.Panel
    Private _listViewSecond As System.Windows.Forms.ListView
    Private _columnHeaderSecond As System.Windows.Forms.ColumnHeader
    Private _buttonSecondA As System.Windows.Forms.Button
    Private _buttonSecondB As System.Windows.Forms.Button
    Private _buttonSecondC As System.Windows.Forms.Button
    Private _labelSecondA As System.Windows.Forms.Label
    Private _labelSecondB As System.Windows.Forms.Label
    Private _buttonSecondD As System.Windows.Forms.Button
    Private _labelSecondC As System.Windows.Forms.Label
    Private _labelSecondD As System.Windows.Forms.Label
    Private _panelThird As System.Windows.Forms.Panel
    Private _panelThirdInner As System.Windows.Forms.Panel
    Private _buttonThirdA As System.Windows.Forms.Button
    Private _labelThirdA As System.Windows.Forms.Label
    Private _buttonThirdB As System.Windows.Forms.Button
    Private _labelThirdB As System.Windows.Forms.Label
    Private _labelThirdC As System.Windows.Forms.Label
    Private _labelThirdD As System.Windows.Forms.Label
    Private _buttonThirdC As System.Windows.Forms.Button
    Private _panelFourth As System.Windows.Forms.Panel
    Private _labelFourthA As System.Windows.Forms.Label
    Private _labelFourthB As System.Windows.Forms.Label
    Private _panelFifth As System.Windows.Forms.Panel
    Private _labelFifth As System.Windows.Forms.Label
    Private _dateFifth As System.Windows.Forms.DateTimePicker
    Private _labelSixth As System.Windows.Forms.Label
    Private _panelSixth As System.Windows.Forms.Panel
    Private _checkSixth As System.Windows.Forms.CheckBox
    Private ListGrid As System.Windows.Forms.DataGridView
    Private ListColumnName As String = String.Empty
End Class
