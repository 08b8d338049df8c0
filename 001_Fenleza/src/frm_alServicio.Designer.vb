<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_alServicio
    Inherits frm_bsProductoServicio

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _labelReference As System.Windows.Forms.Label
    Private _checkAllowSale As System.Windows.Forms.CheckBox
    Private _panelFilters As System.Windows.Forms.Panel
    Private _labelSupplierName As System.Windows.Forms.Label
    Private _labelImage As System.Windows.Forms.Label
    Private _panelStatus As System.Windows.Forms.Panel
    Private _checkVisible As System.Windows.Forms.CheckBox
    Private _infoHelper As ButtonListPanel
    Private _checkPrintLabel As System.Windows.Forms.CheckBox
End Class
