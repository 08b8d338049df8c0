' Partial form class derived from frmDatos that declares the form's state fields and defines how
' the form is built and torn down.
Imports DrataLor.Estructuras

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_vnPresupuesto
    Inherits frmDatos

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _auxiliaryPanel As System.Windows.Forms.Panel

#Region "Declaraciones"
    Private IndiceDocumentoModelo As Long
    Private _documentId As Long
    Private _objectType As dcTipoObjeto
    Private _objectId As Long = 0
    Private _objectType2 As dcTipoObjeto = 0
    Private _taxes As Collection
    ''' <summary>
    ''' These running amounts all start at zero, so reading them before any calculation gives 0
    ''' rather than an error.
    ''' </summary>
    Private SubTotal As Decimal = 0
    Private PrecioVenta As Decimal = 0
    Private Margen As Decimal = 0

    Private TotalConImpuestos As Decimal = 0
    Private TotalFinanciado As Decimal = 0
    Private Intereses As Decimal = 0
    Private TotalFormaPago As Decimal = 0
    ''' <summary>
    ''' The array has no size here and stays Nothing until it is assigned.
    ''' </summary>
    Private _taxAmounts() As Decimal
    Private _customer As celCliente
    Private _documentStatus As dcEstadoDocumento
    Private OcultarBoton As Boolean = False
    Private _contractConditionIndex As Long
    Private _workOrderIndex As Long
    Private _originWorkOrderIndex As Long
    Private _linkedIndex As Long
    Private _serialServiceIndex As Long
    Private _serviceRepresentativeIndex As Long
    Private _objectSubType As dcSubTipoObjeto = 0
    Private _creatorId As Long
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New runs before InitializeComponent, so frmDatos is set up before this form's
    ''' controls are created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True; when it is False, only the base
        ' cleanup runs.
        If disposing Then
            ' _components can be Nothing, so it is checked before Dispose is called.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Base Dispose runs last on both paths.
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
