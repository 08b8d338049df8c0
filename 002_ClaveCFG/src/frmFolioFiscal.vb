' Declares the controls of a form derived from frmDatos: labels, text boxes, panels, a tool strip,
' a two-column list view, buttons, check boxes, radio buttons, combo boxes and a DrataLor.ocxHTML
' control. The constructor builds them through InitializeComponent, a byte array starts empty, and
' Dispose frees the component container before passing disposal to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmFolioFiscal
    Inherits frmDatos

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _labelSelection As System.Windows.Forms.Label
    Private _textBoxTertiary As System.Windows.Forms.TextBox
    Private _labelTertiary As System.Windows.Forms.Label
    Private _panelFive As System.Windows.Forms.Panel
    Private _labelFive As System.Windows.Forms.Label
    Private _toolStripMain As System.Windows.Forms.ToolStrip
    Private _panelSix As System.Windows.Forms.Panel
    Private _listViewDetails As System.Windows.Forms.ListView
    Private _columnHeaderDetailOne As System.Windows.Forms.ColumnHeader
    Private _columnHeaderDetailTwo As System.Windows.Forms.ColumnHeader
    Private _buttonDetailOne As System.Windows.Forms.Button
    Private _buttonDetailTwo As System.Windows.Forms.Button
    Private _labelSix As System.Windows.Forms.Label
    Private _panelSeven As System.Windows.Forms.Panel
    Private _browserView As DrataLor.ocxHTML
    Private _panelEight As System.Windows.Forms.Panel
    Private _textEight As System.Windows.Forms.TextBox
    Private _labelEight As System.Windows.Forms.Label
    Private _panelNine As System.Windows.Forms.Panel
    Private _radioNine As System.Windows.Forms.RadioButton
    Private _checkBoxNine As System.Windows.Forms.CheckBox
    Private _checkBoxTen As System.Windows.Forms.CheckBox
    Private _checkBoxEleven As System.Windows.Forms.CheckBox
    Private _checkBoxTwelve As System.Windows.Forms.CheckBox
    Private _checkBoxThirteen As System.Windows.Forms.CheckBox
    Private _panelTen As System.Windows.Forms.Panel
    Private _labelTen As System.Windows.Forms.Label
    Private _labelEleven As System.Windows.Forms.Label
    Private _buttonThird As System.Windows.Forms.Button
    Private _panelEleven As System.Windows.Forms.Panel
    Private _comboEleven As System.Windows.Forms.ComboBox
    Private _labelTwelve As System.Windows.Forms.Label
    Private _labelThirteen As System.Windows.Forms.Label
    Private _panelTwelve As System.Windows.Forms.Panel
    Private _checkBoxFourteen As System.Windows.Forms.CheckBox
    Private _radioTen As System.Windows.Forms.RadioButton
    Private _panelThirteen As System.Windows.Forms.Panel
    Private _comboTwelve As System.Windows.Forms.ComboBox
    Private _labelFourteen As System.Windows.Forms.Label
    Private _radioEleven As System.Windows.Forms.RadioButton
    Private _checkBoxFifteen As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so reading its Length or looping over it
    ''' yields zero bytes instead of a null reference.
    ''' </summary>
    Dim _binaryContent() As Byte = {}

    ''' <summary>
    ''' The control fields have no initializers and stay Nothing until InitializeComponent assigns
    ''' them, so it must run before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' _components can be Nothing, and it is only disposed on explicit disposal, not from a
        ' finalizer, where managed objects may already be gone.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Called last so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
