' Designer-generated partial form deriving from frmDatos that declares private state for a client
' record, document state, workflow line, flags and indices. The constructor builds its controls,
' and Dispose releases the component container before deferring to the base class.
Imports DrataLor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

#Region "Atributos"
    Private _clientRecord As Estructuras.celCliente
    Dim IsProcessed As Boolean = False
    Dim IsFinalized As Boolean = False
    Dim IndicePadre As Long
    Private _documentState As Estructuras.dcEstadoDocumento
    Private _workflowLine As clsLineaFlujoTrabajo
    Private _agendaIndex As Long
    Private _subType As Estructuras.dcSubTipoObjeto = Nothing
    Private PuedeTerminar As Boolean
    Private CrearMenus As Boolean = False
    Private CerrarAlGuardar As Byte
    Private ShowDetailLines As Boolean = True
    Private OcultarBotones As Boolean = False
    Private _lastTicketId As Long
    Private IndiceObjetoActual As Long
    Dim _hasNotes As Boolean = False
    Private IndiceHorario As Long
    Private IndiceCalendario As Long
    Private _providerId As Long
    Private _balanceAmount As Long
#End Region

#Region "Inicialización"

    ''' <summary>
    ''' Controls defined by the designer exist only once InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, and a Nothing container is skipped.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Runs in both paths so frmDatos still cleans up its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
