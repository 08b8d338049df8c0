' A Windows Forms user control whose constructor turns on buffered, control-drawn painting before
' building its child controls. It keeps private state flags plus connection and service
' references, exposes three public Boolean fields, and declares the Modificado, GeneralHabilitado
' and Probar events.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ocxConfigFormaPago
    Inherits System.Windows.Forms.UserControl

#Region "Dim"
    'Objetos de Control
    Private _components As System.ComponentModel.IContainer

    Private _collectionItems As Collection
    Private _formattingText As Boolean = False
    Private _loadingData As Boolean = False
    Private _dataLoaded As Boolean = False
    Private _companyId As Long
    Private _applicationContext As Object
    Private _generalService As clsGeneral
    Private _editMode As Boolean = False
    ''' <summary>
    ''' With no initializer this starts False, the same as _editMode's explicit value.
    ''' </summary>
    Private _module1Enabled As Boolean
    Private _creditAllowed As Boolean
    ''' <summary>
    ''' VB array bounds are upper bounds, so this holds four Booleans, indices 0 through 3, all
    ''' starting False.
    ''' </summary>
    Private _flags(3) As Boolean

    Private _connection As clsConexion

    Public Ventas As Boolean
    Public Compras As Boolean
    Public Presupuesto As Boolean

#End Region

#Region "Eventos"
    'EVENTOS
    Public Event Modificado As ModificadoEventHandler
    Public Event GeneralHabilitado As GeneralHabilitadoEventHandler
    Public Event Probar As ProbarEventHandler

#End Region

#Region "Inicializar"
    Public Sub New()

        MyBase.New()

        ' Combining these styles makes painting go to an off-screen buffer with no separate
        ' background erase, which reduces flicker.
        SetStyle(ControlStyles.DoubleBuffer _
        Or ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.UserPaint, True)
        ' Applies the new styles to the control straight away, before InitializeComponent creates
        ' its children.
        UpdateStyles()

        InitializeComponent()

    End Sub

#End Region

End Class
