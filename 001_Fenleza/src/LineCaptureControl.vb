' Declares a user control that, when constructed, switches to fully self-drawn, double-buffered
' painting before building its child controls, and keeps fields for mode, dirty-state, date,
' company and record data.
Imports DrataLor.Estructuras

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    Private _components As System.ComponentModel.IContainer
    Private _barcodeCapture As objCaptura.Captura
    Private _receivedLabel As Label

    Private IsQueryMode As Boolean = False
    Private _fieldValues As Collection
    Private _isBusy As Boolean
    Private _isDirty As Boolean = False
    Private _isFormatting As Boolean = False
    Private _ownerId As Long
    Private _parentId As Long
    Private _eventType As srTipoEvento
    Private _dateFrom As DateTime
    Private _closedAt As DateTime
    Private _isInsertMode As Boolean = False
    Private _companyData As celEmpresa
    Private _branchCode As Long
    Private _parentDashboard As CaptureDashboard
    Private _pendingTotal As Long = 0

    Friend RecordId As Long
    Public IsLoaded As Boolean = False
    Public DisplayText As String = String.Empty

    Public Sub New()
        ' The UserControl constructor runs first, so the style changes below act on an initialized
        ' base control.
        MyBase.New()
        'Establece el estilo
        Me.SetStyle(ControlStyles.UserPaint Or _
        ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.DoubleBuffer, True)
        ' UpdateStyles applies the style flags set just above before InitializeComponent creates
        ' the child controls.
        Me.UpdateStyles()

        InitializeComponent()

    End Sub

End Class
