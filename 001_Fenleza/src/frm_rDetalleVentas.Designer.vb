<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDetalleVentas
    Inherits frmDatos

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _taxes As Microsoft.VisualBasic.Collection
    Private CurrencyFilter As DrataLor.ocxListaComando
    Private _printCommandList As DrataLor.ocxListaComando
    Private BranchFilter As DrataLor.ocxListaComando
    Private ProductFilter As DrataLor.ocxListaComando
    Private LineFilter As DrataLor.ocxListaComando
    Private ZoneFilter As DrataLor.ocxListaComando
    Private ClientFilter As DrataLor.ocxListaComando
    Private DocumentFilter As DrataLor.ocxListaComando
    Private SalesmanFilter As DrataLor.ocxListaComando
    Private _closeCommandList As DrataLor.ocxListaComando
    Private FilterTotals As Microsoft.VisualBasic.Collection
    Private _lastReportType As Integer
    Private _dateFrom As Date
    Private _dateTo As Date
    Private _customerId As Integer
    Private _productId As Integer
    Private _currentTitle As String = String.Empty
    Private _objectType As DrataLor.Estructuras.dcTipoObjeto
    Private _reportProfile As DrataLor.frmPerfilreporte
    Private _objectSubtype As DrataLor.Estructuras.dcTipoObjeto
    Private _profilePrefix As String = "º"
    Private NivelOpcion As Byte = 0
End Class
