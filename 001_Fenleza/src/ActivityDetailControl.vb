' Declares a Windows Forms user control that is split across partial class parts and cannot be
' subclassed. Its fields fall into three groups: child controls, state values such as ids, flags,
' dates and an enum step state, and private handler and source references. The constructor first
' runs the base UserControl constructor. It then switches on double-buffered, user-drawn painting
' and applies it. Only after that does it call InitializeComponent, so the painting styles are set
' before any designer setup runs.
Option Strict On
Imports DrataLor.Estructuras
Imports DrataLor
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports ObjContenidos
Imports ObjCaptura
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ActivityDetailControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Child controls are declared without New, so each one is Nothing until something assigns it.
    ''' Code must not read them before the constructor has finished.
    ''' </summary>
    Private _toolStrip As System.Windows.Forms.ToolStrip
    Private _panelHeader As System.Windows.Forms.Panel
    Private _panelToolbar As System.Windows.Forms.Panel
    Private _panelFilters As System.Windows.Forms.Panel
    Private _panelResults As System.Windows.Forms.Panel
    Private _textSearch As System.Windows.Forms.TextBox
    Private _labelSearch As System.Windows.Forms.Label
    Private _panelDetails As System.Windows.Forms.Panel
    Private _textDescription As System.Windows.Forms.TextBox
    Private _buttonSave As System.Windows.Forms.Button
    Private _labelDescription As System.Windows.Forms.Label
    Private _buttonCancel As System.Windows.Forms.Button
    Private _buttonDelete As System.Windows.Forms.Button
    Private _textCode As System.Windows.Forms.TextBox
    Private _labelCode As System.Windows.Forms.Label
    Private _buttonSearch As System.Windows.Forms.Button
    Private _labelStatus As System.Windows.Forms.Label
    Private _labelDate As System.Windows.Forms.Label
    Private _labelOwner As System.Windows.Forms.Label
    Private _panelOwner As System.Windows.Forms.Panel
    Private _textOwner As System.Windows.Forms.TextBox
    Private _panelStep As System.Windows.Forms.Panel
    Private _panelActivity As System.Windows.Forms.Panel
    Private _labelActivity As System.Windows.Forms.Label
    Private _labelStep As System.Windows.Forms.Label
    Private _panelProgress As System.Windows.Forms.Panel
    Private _labelProgress As System.Windows.Forms.Label
    Private _labelPercent As System.Windows.Forms.Label
    Private _labelElapsed As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, so its handlers can read and change
    ''' these controls directly without marshalling.
    ''' </summary>
    Private _timerRefresh As System.Windows.Forms.Timer
    Private _panelLeft As System.Windows.Forms.Panel
    Private _panelRight As System.Windows.Forms.Panel
    Private _panelLower As System.Windows.Forms.Panel
    Private _panelUpper As System.Windows.Forms.Panel
    Private _textNotes As System.Windows.Forms.TextBox
    Private _labelNotes As System.Windows.Forms.Label
    Private _panelNotes As System.Windows.Forms.Panel
    Private _workflowState As ItemEditorControl
    Private _panelWorkflow As System.Windows.Forms.Panel
    Private _buttonRefresh As System.Windows.Forms.Button
    Private _panelActions As System.Windows.Forms.Panel
    Private _labelActions As System.Windows.Forms.Label
    Private _labelFlow As System.Windows.Forms.Label
    Private _labelActivityType As System.Windows.Forms.Label
    Private _labelFooter As System.Windows.Forms.Label
    Private _radioOptionOne As System.Windows.Forms.RadioButton
    Private _radioOptionTwo As System.Windows.Forms.RadioButton
    Private _radioOptionThree As System.Windows.Forms.RadioButton
    Private _radioOptionFour As System.Windows.Forms.RadioButton

    Private _initialized As Boolean = False
    Private _clientId As Long
    Private _clientId2 As Long
    Private _isFormatting As Boolean = False
    Private _initialized2 As Boolean = False
    Private _dateChanged As Boolean = False
    Private _objectId As Long
    Private _objectType As dcTipoObjeto
    ''' <summary>
    ''' _clickCount is a Byte, so it holds 0 to 255. Incrementing it past 255 raises an
    ''' OverflowException unless overflow checks are turned off for the project.
    ''' </summary>
    Private _clickCount As Byte = 0
    Private _creationDate As DateTime
    Private _entityId As Long
    ''' <summary>
    ''' _queryId starts at 0, the same value a Long gets by default. The explicit initializer
    ''' changes nothing at run time.
    ''' </summary>
    Private _queryId As Long = 0
    Private _currentObjectType As dcTipoObjeto
    ''' <summary>
    ''' _stepState is set explicitly to Pendiente, so a new control holds that step state before
    ''' anything else assigns one.
    ''' </summary>
    Private _stepState As flEstadoPaso = flEstadoPaso.Pendiente
    Private _workflowLine As clsLineaFlujoTrabajo
    Private _activityName As String
    Private _activityId As Long
    Private _activityId2 As Long
    Private _activityType As acTipoActividad
    Private _productTracking As Fenleza.frm_acSeguimientoProducto
    Private _quoteHandler As Fenleza.frm_acSeguimientoProducto.CrearCotizacionHandler
    Private _lastUpdateId As Long = 0
    Private _lastUpdated As DateTime
    Private _detailsVisible As Boolean = False
    Private _assistantId As Long = 0
    ''' <summary>
    ''' Friend members are visible to the whole assembly. Other code can set the edit flag, record
    ''' id, field collection and the two ids directly, bypassing this control's methods.
    ''' </summary>
    Friend IsEditing As Boolean = False
    Friend CurrentRecordId As Long
    Friend FieldCollection As Collection
    Friend _agendaId As Long = 0
    Friend _fallbackId As Long

    ''' <summary>
    ''' These handler and source references are private and get no value here. Nothing outside the
    ''' class can replace them except through its own members.
    ''' </summary>
    Private _changeNotifier As BoolStateHandler
    Private _activityProvider As ActivitySource
    Private _dateRequester As DateHandler
    Private _busyCallback As BoolValueHandler
    Private _saveValidating As SaveValidatingHandler
    Private _idCallback As IdAssignedCallback
    Private _optionsProvider As OptionSource

    ''' <summary>
    ''' _previousStatus starts as Nothing, not as an empty string, so comparisons must allow for
    ''' Nothing.
    ''' </summary>
    Private _previousStatus As String

    Public Sub New()
        MyBase.New()

        'Para reducir el parpadeo
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        ' SetStyle combines the three flags with Or into one mask. UpdateStyles then applies the
        ' changed style bits so they take effect before InitializeComponent runs.
        Me.UpdateStyles()

        ' Llamada requerida por el Diseñador.
        InitializeComponent()
    End Sub

End Class
