<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _editingEnabled(5) As Boolean
    Dim _formatting As Boolean = False
    Private _isDirty As Boolean = False
    Private _isConfigured As Boolean = False
    Dim _activityItems As Collection
    Dim _cellFields As Collection
    Dim _workflowLine As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' In Visual Basic (5) is the upper bound, so this holds six flags with indices 0 to 5.
    ''' </summary>
    Dim _actionFlags(5) As Boolean
    Dim _objectType As DrataLor.Estructuras.dcTipoObjeto
    Dim _documentLinked As Boolean
    Dim _linkedDocumentId As Int64
    ''' <summary>
    ''' Six flags, indices 0 to 5, as with _actionFlags.
    ''' </summary>
    Dim _reviewFlags(5) As Boolean
    Dim _forceRefresh As Boolean = False
    ''' <summary>
    ''' As a Byte this only holds 0 to 255, and an out-of-range conversion throws an
    ''' OverflowException.
    ''' </summary>
    Dim _phaseCode As Byte = 0
    Dim _linkedDocumentIndex As Byte = 0
    Dim _helpMessage As objContenidos.clsMensajeAyuda
    Dim _activityIndex As Integer = 0
    Dim _requiredCount As Integer = 0
    Public ReviewState As DrataLor.Estructuras.acRevisionActividad

    Public Sub New()
        ' Cargar parámetros para hacer este control UserControl doble-buffer, daría efecto sólo en la actividad actual (Instancia)
        ' debido a Control.SetStyle Method ; ControlStyles Enumeration
        ' Da efecto permanente para que sólo se dibuje un buffer
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        ' UpdateStyles applies the new style bits now, before InitializeComponent adds the child
        ' controls.
        Me.UpdateStyles()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
