' Declares the controls and per-form state of a data-entry form derived from frmDatos, kept in a
' partial class so these fields sit apart from the form's behaviour. The constructor runs
' InitializeComponent first, because every control field here is Nothing until then. Dispose
' releases the component container and the separately held documentation form, then hands off to
' the base class.
Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_clCliente
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _componentContainer As System.ComponentModel.IContainer

    Private _panelSection01 As System.Windows.Forms.Panel
    Private _panelSection02 As System.Windows.Forms.Panel
    Private _textBoxInput01 As System.Windows.Forms.TextBox
    Private _labelCaption01 As System.Windows.Forms.Label
    Private _textBoxInput02 As System.Windows.Forms.TextBox
    Private _labelCaption02 As System.Windows.Forms.Label
    Private _textBoxInput03 As System.Windows.Forms.TextBox
    Private _labelCaption03 As System.Windows.Forms.Label
    Private _panelSection03 As System.Windows.Forms.Panel
    Private _radioOption01 As System.Windows.Forms.RadioButton
    Private _radioOption02 As System.Windows.Forms.RadioButton
    Private _textBoxInput04 As System.Windows.Forms.TextBox
    Private _textBoxInput05 As System.Windows.Forms.TextBox
    Private _labelCaption04 As System.Windows.Forms.Label
    Private _labelCaption05 As System.Windows.Forms.Label
    Private _panelSection04 As System.Windows.Forms.Panel
    Private _textBoxInput06 As System.Windows.Forms.TextBox
    Private _labelCaption06 As System.Windows.Forms.Label
    Private _checkOption01 As System.Windows.Forms.CheckBox
    Private _radioOption03 As System.Windows.Forms.RadioButton
    Private _radioOption04 As System.Windows.Forms.RadioButton
    Private _radioOption05 As System.Windows.Forms.RadioButton
    Private _radioOption06 As System.Windows.Forms.RadioButton
    Private _textBoxInput07 As System.Windows.Forms.TextBox
    Private _labelCaption07 As System.Windows.Forms.Label
    Private _captureFront As objCaptura.Captura
    Private _labelCaption08 As System.Windows.Forms.Label
    Private _textBoxInput08 As System.Windows.Forms.TextBox
    Private _labelCaption09 As System.Windows.Forms.Label
    Private _labelCaption10 As System.Windows.Forms.Label
    Private _captureBack As objCaptura.Captura
    Private _labelCaption11 As System.Windows.Forms.Label
    Private _labelCaption12 As System.Windows.Forms.Label
    Private _listViewRecords01 As System.Windows.Forms.ListView
    Private _columnHeaderRecords01 As System.Windows.Forms.ColumnHeader
    Private _labelCaption13 As System.Windows.Forms.Label
    Private _listViewRecords02 As System.Windows.Forms.ListView
    Private _columnHeaderRecords02 As System.Windows.Forms.ColumnHeader
    Private _labelCaption14 As System.Windows.Forms.Label
    Private _panelSection05 As System.Windows.Forms.Panel
    Private _labelCaption15 As System.Windows.Forms.Label
    Private _checkOption02 As System.Windows.Forms.CheckBox
    Private _captureSide01 As objCaptura.Captura
    Private _buttonPanel As System.Windows.Forms.Panel
    Private _infoLabel As System.Windows.Forms.Label
    Private _searchTextBox As System.Windows.Forms.TextBox

    Dim _objectType As dcTipoObjeto

    ''' <summary>
    ''' The upper bound is 2, so this holds three flags at indices 0 through 2, all False until set.
    ''' </summary>
    Dim TabFlags(2) As Boolean
    Dim _currentIndex As Integer
    Dim RecordOwner As Long

    ''' <summary>
    ''' The form owns this instance: Dispose releases it and clears the field.
    ''' </summary>
    Dim _documentationForm As Fenleza.frm_clDocumentacionGeneral

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose (disposing True), not when called
        ' from finalization, as in the standard Dispose pattern.
        If disposing AndAlso _componentContainer IsNot Nothing Then
            _componentContainer.Dispose()
        End If
        ' Unlike the container, the documentation form is released whether or not disposing is
        ' True. Clearing the field afterwards means a second Dispose call finds Nothing and skips
        ' it.
        If IsNothing(_documentationForm) = False Then
            _documentationForm.Dispose()
            _documentationForm = Nothing
        End If
        ' Base cleanup runs last, after this form's own resources have been released.
        MyBase.Dispose(disposing)
    End Sub

End Class
