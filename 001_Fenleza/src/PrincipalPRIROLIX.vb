Imports System.Data.Sql
Imports DrataLor.CapaNegocios
Imports System.Data.SqlClient
Imports System.Threading
Imports DrataLor.CapaDeDatos
Imports DrataLor

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class PrincipalPRIROLIX
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _topPanel As System.Windows.Forms.Panel
    Private _bottomPanel As System.Windows.Forms.Panel
    Private _exitButton As System.Windows.Forms.Button
    Private _session As WorkflowControl
    Private _fadeTimer As System.Windows.Forms.Timer
    Private _blinkTimer As System.Windows.Forms.Timer
    Private _statusPanel As System.Windows.Forms.Panel
    Private _progressBar As System.Windows.Forms.ProgressBar
    Private _progressTimer As System.Windows.Forms.Timer
    Private _toolTip As System.Windows.Forms.ToolTip
    Private _hideTimer As System.Windows.Forms.Timer
    Private _contentPanel As System.Windows.Forms.Panel
    Private _buttonPanel As System.Windows.Forms.Panel
    Private _actionPanel As System.Windows.Forms.Panel
    Private _navPanel As System.Windows.Forms.Panel
    Private _logoPanel As System.Windows.Forms.Panel
    Private _versionLabel As System.Windows.Forms.Label
    Private _loginPanel As System.Windows.Forms.Panel
    Private _userLabel As System.Windows.Forms.Label
    Private _dialogPanel As System.Windows.Forms.Panel
    Private _messagePanel As System.Windows.Forms.Panel
    Private _alertPanel As System.Windows.Forms.Panel
    Private _agendaButton As System.Windows.Forms.Button
    Private _mailButton As System.Windows.Forms.Button
    Private _deleteDataButton As System.Windows.Forms.Button
    Private _settingsButton As System.Windows.Forms.Button
    Private _logoutButton As System.Windows.Forms.Button

#Region "VARIABLES"
    ''' <summary>
    ''' Instancia a la ventana de Agenda
    ''' </summary>
    ''' <remarks></remarks>
    Friend AgendaForm As frmAgenda
    ''' <summary>
    ''' Instancia de la ventana de Correo a Inventarios
    ''' </summary>
    Friend _mailForm As frmCorreo
    Friend MailSync As MailSyncSession
    ''' <summary>
    ''' Instancia de la ventana de Eliminación de usuarios y tiendas
    ''' </summary>
    Friend DataDeletionWindow As frmEliminacionDatos
    Friend RecordGridPanel As RecordGridControl
    Friend DeliveryTracker As MailQueueMonitor
#End Region
#Region "VARIABLES PRIVADAS"
    Private _alternateLayout As Boolean = False
    Private _isClosing As Boolean = False

#End Region

#Region "INICIALIZADOR DEL CONSTRUCTOR DE LA CLASE"
    Dim _currentControl As Object
    Dim _activeView As Object
    Dim _selectedId As Long
    ''' <summary>
    ''' Define si el formulario se encuntra en uno de los estados de la ventana(minimizar, maximizado)
    ''' </summary>
    ''' <remarks></remarks>
    Private _lastWindowState As System.Windows.Forms.FormWindowState
    Private _inboxCaption As String
    Private _coverDismissed As Boolean = False
    Private _isTrayHidden As Boolean = False
    Private _checkCounter As Int32 = 0
    ''' <summary>
    ''' Friend, so other forms in the assembly can read it. It stays False until some code sets it.
    ''' </summary>
    Friend AccountVerified As Boolean = False
    Friend _currentPath As String = String.Empty
    ''' <summary>
    ''' Starts True, so the form counts as being on its first run until code clears it.
    ''' </summary>
    Private _isFirstRun As Boolean = True
    Private _blinkCount As Integer = 0
    ''' <summary>
    ''' Constructor del formulario.
    ''' </summary>
    Public Sub New()
        ' These style bits are set before InitializeComponent, so they are already in place when
        ' the designer code builds the child controls. AllPaintingInWmPaint skips the separate
        ' background erase and does all drawing in WM_PAINT, which removes a common source of
        ' flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' DoubleBuffer draws into an off-screen buffer first. It takes full effect only together
        ' with UserPaint and AllPaintingInWmPaint, so none of these three lines should be removed
        ' on its own.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' UserPaint makes the form draw itself instead of leaving the drawing to the operating
        ' system.
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' UpdateStyles pushes the changed bits to the window. Without it, a window handle that
        ' already exists keeps its old styles.
        Me.UpdateStyles()
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub
#End Region

End Class
