' Declares the designer half of a data-entry form derived from frmDatos: private fields for its
' panels, text boxes, labels, radio buttons, check boxes, buttons and list views with their column
' headers, plus a few public members that other code can reach. The constructor's only step is
' InitializeLayout. Dispose releases the component container before handing off to the base form's
' cleanup.
Imports VB = Microsoft.VisualBasic

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmActividad
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These control fields are private, so other classes reach the form only through its public
    ''' members; none of the fields is given a value where it is declared.
    ''' </summary>
    Private _panelTop As Panel
    Private _panelMain As Panel
    Private _txtCode As TextBox
    Private _lblCode As Label
    Private _panelName As Panel
    Private _txtName As TextBox
    Private _lblName As Label
    Private _optionFirst As RadioButton
    Private _optionSecond As RadioButton
    Private _optionThird As RadioButton
    Private _lblOptions As Label
    Private _panelButtons As Panel
    Private _buttonAdd As Button
    Private _buttonEdit As Button
    Private _listViewItems As ListView
    Private _columnItemName As ColumnHeader
    Private _panelList As Panel
    Private _listViewDetails As ListView
    Private _columnDetailName As ColumnHeader
    Private _buttonRemove As Button
    Private _buttonMoveUp As Button
    Private _buttonMoveDown As Button
    Private _buttonCopy As Button
    Private _lblDescription As Label
    Private _buttonSearch As Button
    Private _panelSearch As Panel
    Private _txtSearch As TextBox
    Private _lblSearch As Label
    Private _buttonClearSearch As Button
    Private _buttonApplySearch As Button
    Private _listViewResults As ListView
    Private _columnResultName As ColumnHeader
    Private _lblResults As Label
    Private _buttonSelect As Button
    Private _listViewSelected As ListView
    Private _columnSelectedName As ColumnHeader
    Private _lblSelected As Label
    Private _panelOptions As Panel
    Private _checkOptionOne As CheckBox
    Private _checkOptionTwo As CheckBox
    Private _lblOptionOne As Label
    Private _lblOptionTwo As Label
    Private _txtValueOne As TextBox
    Private _lblValueOne As Label
    Private _txtValueTwo As TextBox
    Private _lblValueTwo As Label
    Private _panelMode As Panel
    Private _modeFirst As RadioButton
    Private _modeSecond As RadioButton
    Private _modeThird As RadioButton
    Private _lblMode As Label
    Private _panelCommands As Panel
    Private _buttonSave As Button
    Private _buttonCancel As Button
    Private _buttonReset As Button
    Private _listViewSteps As ListView
    Private _columnStepName As ColumnHeader
    Private _lblSteps As Label
    Private _buttonNextStep As Button
    Private _panelFilter As Panel
    Private _txtFilter As TextBox
    Private _lblFilter As Label
    Private _listViewHistory As ListView
    Private _columnHistoryName As ColumnHeader
    Private _lblHistory As Label
    Private _buttonShowHistory As Button
    Private _buttonExport As Button
    Private _buttonImport As Button
    Private _listViewLinks As ListView
    Private _columnLinkName As ColumnHeader
    Private _lblLinks As Label
    Private _lblNotes As Label
    Private _buttonAttach As Button
    Private _buttonDetach As Button
    Private _listViewAttachments As ListView
    Private _columnAttachmentName As ColumnHeader
    Private _lblAttachments As Label
    Private _checkFlagOne As CheckBox
    Private _checkFlagTwo As CheckBox
    Private _checkFlagThree As CheckBox
    Private _checkFlagFour As CheckBox
    Private _panelStatus As Panel
    Private _lblStatus As Label
    Private _panelDates As Panel
    Private _datePrimary As RadioButton
    Private _dateSecondary As RadioButton
    Private _panelRange As Panel
    Private _panelPeriod As Panel
    Private _buttonPeriod As Button
    Private _listViewPeriods As ListView
    Private _columnPeriodName As ColumnHeader
    Private _lblPeriods As Label
    Private _buttonRefreshPeriods As Button

    ''' <summary>
    ''' Holds an activity type value and a documentation control from the DrataLor library; both are
    ''' private and start with their type's default value.
    ''' </summary>
    Private _activityType As DrataLor.Estructuras.acTipoActividad
    Private _documentation As DrataLor.ocxDocumentacion

    ''' <summary>
    ''' Public flag that other code can set or read; it is False when the form is constructed.
    ''' </summary>
    Public TotalNuevo As Boolean = False

    ''' <summary>
    ''' Public reference to an ocxActividades instance; it stays Nothing until something assigns it.
    ''' </summary>
    Public Actividades As ocxActividades

    ''' <summary>
    ''' VB inserts an implicit MyBase.New call at the start, so the frmDatos constructor runs before
    ''' InitializeLayout.
    ''' </summary>
    Public Sub New()
        InitializeLayout()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this override by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, when disposing is True, and
        ' only if it exists; when called from a finalizer, managed objects are left alone.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Base cleanup runs last whatever the flag, so frmDatos releases its resources after this
        ' class has released its own.
        MyBase.Dispose(disposing)
    End Sub

End Class
