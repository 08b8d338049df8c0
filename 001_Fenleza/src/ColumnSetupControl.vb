' A designer-generated user control that keeps object-type, filter and index state in private
' fields and turns on double-buffered, user-drawn painting before building its child controls.
Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Starts as an empty string, so reads before any assignment never see Nothing.
    ''' </summary>
    Private _currentText As String = String.Empty
    Private _objectType As dcTipoObjeto
    Private _filterEnabled As Boolean = False
    Private _contextId As Long
    Private _company As celEmpresa
    Private _documentType As dcTipoObjeto
    Private _documentNumber As Long
    Private _filterType As dcTipoObjeto
    Private _documentIdFilter As Long = 0L
    Private _customerIdFilter As Long = 0L
    Private _periodIdFilter As Long = 0L
    Private _currentIndex As Long = 0L
    Private _lastIndex As Long = 0L
    Private _firstIndex As Long = 0L
    Private _flowIndex As Long = 0L
    Private _filterObjectType As dcTipoObjeto
    Private _filterId As Long = 0L
    Private _filterKind As grTipoFiltro
    Private _isDirty As Boolean = False

    Public Sub New()
        ' Together these flags draw off-screen and skip the separate background erase, which
        ' reduces flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

End Class
