' Declares a double-buffered user control that holds capture and document-state fields and sets
' its paint styles before building its designer-defined children.
Imports DrataLor
Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Private _frontCapture As objCaptura.Captura
    Private _backCapture As objCaptura.Captura

    ''' <summary>
    ''' Stays undefined until a document state is assigned.
    ''' </summary>
    Private _documentState As dcEstadoDocumento = dcEstadoDocumento.edSinDefinir
    Private _cellMap As Collection
    Private _companyLoaded As Boolean = False
    Private _isBusy As Boolean = False
    Private _companyId As Long
    Private _isDirty As Boolean
    Private _company As celEmpresa
    Private _firstId As Long
    Private _counterId As Long
    Private _activeSelections As Long
    Private _objectType As dcTipoObjeto

    Public Editable As Boolean = False

    Public Sub New()

        ' Double buffering, with the control painting itself only in WM_PAINT, reduces flicker on
        ' redraw.
        Me.SetStyle(ControlStyles.DoubleBuffer Or _
            ControlStyles.UserPaint Or _
            ControlStyles.AllPaintingInWmPaint, True)
        ' Applies the changed style bits now, so they take effect before InitializeComponent
        ' creates child controls.
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

End Class
