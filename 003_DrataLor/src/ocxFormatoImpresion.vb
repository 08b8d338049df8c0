' Declares the state of a printing-format user control (object and folio types, selection and
' format keys, cells, command lists, page size, grid spacing, edit and lock flags) and a
' constructor that turns on double-buffered custom painting before building the designer layout.
Option Strict Off
Option Explicit On

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ocxFormatoImpresion
	Inherits System.Windows.Forms.UserControl
	Private _components As System.ComponentModel.IContainer
    Private ObjectType As DrataLor.Estructuras.dcTipoObjeto
    Private FolioType As DrataLor.Estructuras.dcTipoFolio
    Private SelectionKey As Long
    Private FormatId As Long
    Private Cells As Collection
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds seven command lists, indexed 0 through 6.
    ''' </summary>
    Private CommandLists(6) As DrataLor.ocxListaComando
    Private IsEditing As Boolean = False
    Private IsLocked As Boolean = False

    Private _companyData As DrataLor.Estructuras.celEmpresa

    Private IsBusy As Boolean = False
    Private _inicializado As Boolean = False
    Private PageWidth As Integer
    Private PageHeight As Integer
    Private _helpMessage As objContenidos.clsMensajeAyuda = New objContenidos.clsMensajeAyuda()
    Private _isDirty As Boolean
    Private _isValid As Boolean
    ''' <summary>
    ''' Four flags, indexed 0 through 3.
    ''' </summary>
    Private _sectionFlags(3) As Boolean
    Private GridSpacingX As Byte
    Private GridSpacingY As Byte
    Private _isEditing As Boolean = False
    Public FormatoCargado As Boolean = False
    Public LogosCargado As Boolean = False

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint and DoubleBuffer makes the control do all its
        ' drawing in the paint message through an off-screen buffer, which reduces flicker;
        ' UpdateStyles applies the new styles at once.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        ' Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub


End Class
