' Designer-side part of a form that inherits frmDatos; it declares nine ocxListaComando list
' fields and a set of state fields, and disposes the designer component container before handing
' disposal to the base form.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' None of the nine list fields is assigned here, so each one stays Nothing until it is set.
    ''' </summary>
    Private ListaPersonal As DrataLor.ocxListaComando
    Private ListaSecundaria As DrataLor.ocxListaComando
    Private ListaTerciaria As DrataLor.ocxListaComando
    Private ListaDocumentos As DrataLor.ocxListaComando
    Private ListaAcciones As DrataLor.ocxListaComando
    Private ListaNotas As DrataLor.ocxListaComando
    Private ListaHistorial As DrataLor.ocxListaComando
    Private ListaFases As DrataLor.ocxListaComando
    Private ListaEstados As DrataLor.ocxListaComando

    Private _filterTotals As Microsoft.VisualBasic.Collection
    Private _pageIndex As Integer
    Private _startDate As Date
    Private _endDate As Date
    Private _rowCount As Integer
    Private _pageSize As Integer
    Private _reportProfile As DrataLor.frmPerfilreporte
    Private _reportName As String = "ratsuceRseroddartO_oerrC"
    Private _optionCode As Byte = 0
    Private _cellValues As Microsoft.VisualBasic.Collection
    Private _sortMode As Byte
    ''' <summary>
    ''' This initializer reads AppGlobals.Connection.SerieEspecial once, when the instance is
    ''' constructed, and the value is not re-read here.
    ''' </summary>
    Private _showExtraColumns As Boolean = AppGlobals.Connection.SerieEspecial

    ''' <summary>
    ''' Field initializers, including _showExtraColumns, run before InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        'Llamada necesaria para el Diseñador de Windows Forms
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; MyBase.Dispose runs in both
        ' cases.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
