' Declares the fields for the per-document state of a data-entry form (amounts, tax array,
' customer, status and flags), builds the designer controls on construction, and releases the
' component container when disposed.
Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_cmCompra
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    'Declaracion de variables
    Private _objectType As dcTipoObjeto
    Private _documentIndex As Long = 0
    Private _taxes As Collection
    ''' <summary>
    ''' Amounts use Decimal so currency values avoid binary floating-point rounding, and they start
    ''' at zero.
    ''' </summary>
    Private _subtotal As Decimal = 0
    Private _discountAmount As Decimal = 0
    Private _extraCharge As Decimal = 0
    Private _total As Decimal = 0
    Private _taxAmounts As Decimal()
    Private _documentType As dcTipoObjeto
    Private _customer As celCliente
    Private _documentStatus As dcEstadoDocumento
    Private _isLocked As Boolean = False
    Private _selectedLot As celSerieLotePedimento
    Private _documentDate As DateTime
    Private _lastRecordId As Int64 = 0
    Private _discountLevel As Byte = 0
    Private _isDirty As Boolean = False
    Private _hasPermission As Boolean = False
    Private _closeAfterSave As Byte

    ''' <summary>
    ''' Builds the designer-defined controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' _components is Nothing when no designer components were created, and disposing is False
        ' on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Runs in every case so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
