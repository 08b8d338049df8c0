' Partial form class deriving from frmDatos that holds the disposal of its component container, a
' set of private filter-list and report-state fields, and a constructor that runs
' InitializeLayout.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDetallePedidos
    Inherits Fenleza.frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning the call came from
        ' Dispose rather than a finalizer, and only if the container was ever created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base Dispose runs whether or not disposing is True, so the inherited frmDatos
        ' cleanup always happens after this form's own.
        MyBase.Dispose(disposing)
    End Sub

    Private TaxItems As Collection
    Private ClientFilter As DrataLor.ocxListaComando
    Private SalesFilter As DrataLor.ocxListaComando
    Private StatusFilter As DrataLor.ocxListaComando
    Private DateFilter As DrataLor.ocxListaComando
    Private TypeFilter As DrataLor.ocxListaComando
    Private SeriesFilter As DrataLor.ocxListaComando
    Private OrderFilter As DrataLor.ocxListaComando
    Private SelectionFilter As DrataLor.ocxListaComando
    Private _filterTotals As Collection
    Private _pageIndex As Integer
    Private _previousStartDate As Date
    Private _endDate As Date
    Private _previousFormat As Integer
    Private _pageCount As Integer
    Private ExtraFilter As String = String.Empty
    Private _selectedObjectType As DrataLor.Estructuras.dcTipoObjeto
    Private _objectType As DrataLor.Estructuras.dcTipoObjeto
    Private _reportProfile As DrataLor.frmPerfilreporte
    Private _reportKey As String = "Programación Semanal de Pedidos"
    Private _compactMode As Byte = 0
    Private _currentObjectType As DrataLor.Estructuras.dcTipoObjeto

    Public Sub New()
        InitializeLayout()
    End Sub
End Class
