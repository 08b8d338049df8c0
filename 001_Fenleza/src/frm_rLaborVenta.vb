' Declares the designer half of a data form that inherits frmDatos: six command-list controls,
' paging counters, a date range, report-profile and tools-form references, and the component
' container it frees on disposal.
Imports DrataLor.ClaveComun
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_rLaborVenta
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _clerkList As DrataLor.ocxListaComando
    Private _commandListSecond As DrataLor.ocxListaComando
    Private _channelCommand As DrataLor.ocxListaComando
    Private _commandListFourth As DrataLor.ocxListaComando
    Private _columnList As DrataLor.ocxListaComando
    Private _commandListFifth As DrataLor.ocxListaComando

#Region "Miembros"
    Private _items As Collection
    Private _pageIndex As Integer
    Private _pageCount As Integer
    Private _fromDate As Date
    Private _toDate As Date
    Private _rowCount, _columnCount, _reportYear As Integer
    Private _reportProfile As DrataLor.frmPerfilreporte
    Private Option4Value As Byte = 0
    ''' <summary>
    ''' Default profile key, equal to the class name without its frm_ prefix.
    ''' </summary>
    Private _profileName As String = "rLaborVenta"

    Private _toolsForm As frm_clHerramientas

#End Region

    ''' <summary>
    ''' Does nothing beyond building the designer controls through InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar invalidaciones de formulario para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call with components present; the
        ' base class is disposed in every case.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
