' Designer-generated half of a form derived from frmDatos that declares its panels, a text box and
' label for each field, a check box, a group of three radio buttons, a documentation control and a
' button, plus five private state fields. Construction runs the base constructor and then
' InitializeComponent, and Dispose releases the components container before handing off to the
' base class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEmpresa
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared Private without WithEvents, so Handles clauses cannot bind to them and
    ''' any event must be attached with AddHandler.
    ''' </summary>
    Private pnTitulo As System.Windows.Forms.Panel
    Private pnForma As System.Windows.Forms.Panel
    Private txtNmEmp As System.Windows.Forms.TextBox
    Private lbNmEmp As System.Windows.Forms.Label
    Private txtRFC As System.Windows.Forms.TextBox
    Private txtCdIFZ As System.Windows.Forms.TextBox
    Private txtRGPtr As System.Windows.Forms.TextBox
    Private txtNmEst As System.Windows.Forms.TextBox
    Private txtCdMrcpL As System.Windows.Forms.TextBox
    Private txtCdPs As System.Windows.Forms.TextBox
    Private txtColon As System.Windows.Forms.TextBox
    Private txtCll As System.Windows.Forms.TextBox
    Private txtExt As System.Windows.Forms.TextBox
    Private txtIntr As System.Windows.Forms.TextBox
    Private txtTlfn As System.Windows.Forms.TextBox
    Private txtFxnmr As System.Windows.Forms.TextBox
    Private lbDmc As System.Windows.Forms.Label
    Private lbCdIFZ As System.Windows.Forms.Label
    Private lbRGPtr As System.Windows.Forms.Label
    Private lbNmEst As System.Windows.Forms.Label
    Private lbCdMrcpL As System.Windows.Forms.Label
    Private lbPs As System.Windows.Forms.Label
    Private lbColon As System.Windows.Forms.Label
    Private lbCll As System.Windows.Forms.Label
    Private lbExt As System.Windows.Forms.Label
    Private lbIntr As System.Windows.Forms.Label
    Private lbTlfn As System.Windows.Forms.Label
    Private lbFxnmr As System.Windows.Forms.Label
    Private txtNmEmpCrt As System.Windows.Forms.TextBox
    Private lbNmEmpCrt As System.Windows.Forms.Label
    Private pnArbol As System.Windows.Forms.Panel
    Private pnFomulario As System.Windows.Forms.Panel
    Private chkSC As System.Windows.Forms.CheckBox
    Private gbTpInvntr As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Sitting together in gbTpInvntr, these radio buttons are mutually exclusive, so checking one
    ''' clears the other two.
    ''' </summary>
    Private rbInvntrNo As System.Windows.Forms.RadioButton
    Private rbInvntrPrdctrs As System.Windows.Forms.RadioButton
    Private rbInvntrClncrdrs As System.Windows.Forms.RadioButton
    Private txtRlvC1 As System.Windows.Forms.TextBox
    Private lbRlvC1 As System.Windows.Forms.Label
    Private txtRlvC2 As System.Windows.Forms.TextBox
    Private lbRlvC2 As System.Windows.Forms.Label
    Private txtRlvC3 As System.Windows.Forms.TextBox
    Private lbRlvC3 As System.Windows.Forms.Label
    Private txtRlvC4 As System.Windows.Forms.TextBox
    Private lbRlvC4 As System.Windows.Forms.Label
    Private pnUnd As System.Windows.Forms.Panel
    Private ocxDcmntcn As DrataLor.ocxDocumentacion
    Private _accessButton As System.Windows.Forms.Button

    ''' <summary>
    ''' The numeric fields start at 0 and _searchText starts as String.Empty, so a read before any
    ''' assignment never yields Nothing.
    ''' </summary>
    Private _fieldKind As Byte
    Private _searchText As String = String.Empty
    Private _secondaryId As Long
    Private _tertiaryId As Long
    Private _code As Long

    Public Sub New()
        ' The frmDatos constructor runs first, so anything the base form sets up already exists
        ' when InitializeComponent adds this form's controls.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the form holds no container-owned components, and
        ' disposing is False on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
