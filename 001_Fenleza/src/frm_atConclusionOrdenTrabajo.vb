' Windows Forms data form that extends frmDatos and keeps fields for its layout controls and for
' the state of a work-order conclusion. The constructor builds the controls, and Dispose releases
' the component container before handing off to the base form.
Option Explicit On
Imports DrataLor.Estructuras
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls form three parallel groups: a ColumnSetupControl on its own panel, and a combo
    ''' box with its label.
    ''' </summary>
    Private _recordPanel As System.Windows.Forms.Panel
    Private _choiceOne As ColumnSetupControl
    Private _choicePanelOne As System.Windows.Forms.Panel
    Private _choiceTwo As ColumnSetupControl
    Private _choicePanelTwo As System.Windows.Forms.Panel
    Private _choiceThree As ColumnSetupControl
    Private _choicePanelThree As System.Windows.Forms.Panel
    Private _comboOne As System.Windows.Forms.ComboBox
    Private _comboTwo As System.Windows.Forms.ComboBox
    Private _comboThree As System.Windows.Forms.ComboBox
    Private _comboOneLabel As System.Windows.Forms.Label
    Private _comboTwoLabel As System.Windows.Forms.Label
    Private _comboThreeLabel As System.Windows.Forms.Label

#Region "Atributos"
    Private _isInitialized As Boolean = False
    Private _client As celCliente
    Private ObjectType As dcTipoObjeto
    Private IndiceResponsable As Long
    Private _documentState As dcEstadoDocumento
    Private DocumentIndex As Long
    Private ClientId As Long
    Private CanShowDetails As Boolean
    Private HasConditions As Boolean
    Private Quantity As Long
    Private IndiceAgente As Long
    Private IndiceTipoServicio As Long
    Private ContractId As Long
    Private IndiceDocumentoFlujo As Long
    Private ConclusionDate As Date
    Private _closingTime As Date
    Private ContractIndex As Long
    Private ObjectSubType As dcSubTipoObjeto
    Private ContractConditionIndex As Long
    Private DefaultCounter As Long
    Private CounterIndex As Long = 0
    Private _appliesToFirstProcess As Boolean
    Private _appliesToThirdProcess As Boolean
    Private _appliesToSecondProcess As Boolean
    Private _workflowLine As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' These fields start with explicit defaults; the two strings begin empty rather than Nothing,
    ''' so string operations on them before assignment do not meet a null.
    ''' </summary>
    Private ReopenRequested As Boolean = False
    Private NumeroFolio As String = String.Empty
    Private ConclusionCaption As String = String.Empty
#End Region

    Public Sub New()
        ' All controls are created here, so they exist as soon as construction finishes.
        InitializeControls()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not from the finalizer; the
        ' Nothing check covers a form that never registered any components.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs in every case, so the inherited form's resources are released even
        ' when there is no container.
        MyBase.Dispose(disposing)
    End Sub

End Class
