' Partial form class, derived from frmDatos, that holds the per-instance working fields, builds
' its designer controls in the constructor and releases its component container when disposed.
Imports DrataLor.Estructuras

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _labelSourceType As System.Windows.Forms.Label

#Region "Declaraciones"
    ''' <summary>
    ''' Starts at 1 rather than 0, so multiplying an amount by it leaves the amount unchanged until
    ''' another rate is assigned.
    ''' </summary>
    Private ExchangeRate As Decimal = 1
    Private _taxes As Collection
    Private _objectType As dcTipoObjeto
    Private _clientIndex As Long
    Private ParentKind As dcTipoObjeto
    Private CustomerIndex As Long = 0
    Private CustomerType As dcTipoObjeto
    Private _client As celCliente
    Private _documentStatus As dcEstadoDocumento
    Private _documentDate As Date
    Private _netAmount As Decimal = 0
    Private MaxCharge As Decimal = 0
    Private _taxAmount As Decimal = 0
    Private _balanceAmount As Decimal = 0
    Private BalanceDue As Decimal = 0
    Private AmountToPay As Decimal = 0
    Private TaxTotal As Decimal = 0
    Private LastCustomerIndex As Long
    Private _decimalPlaces As Integer
    Private ProcessIndex As Integer
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length is 0 and a For Each over it runs no
    ''' iterations.
    ''' </summary>
    Private PendingIndices As Long() = {}
    Private _paymentDate As Date
    Private StatusCode As Byte = 0
    ''' <summary>
    ''' Assigning Nothing to a Date gives its default value, Date.MinValue, not a null reference.
    ''' </summary>
    Private DocumentDate As Date = Nothing
    Private _documentSubType As dcSubTipoObjeto
    Private InstallmentCount As Integer
    Private CfdiStatus As Byte = 2
    Private CfdiSubStatus As Byte = 1
    Private RequiresCancel As Boolean = False
    Private _buttonHidden As Boolean = False
    Private TaxDocument As clsImpuestosDocumento
    Private TaxSummary As clsImpuestosDocumento
    Private FiscalComplement As clsComplementoFiscal
    Private CurrencyFactor As Decimal = 0
    Private CompanyCurrencyIndex As Long = 0
    Private _creditAmount As Decimal = 0
    Private PacType As dcTipoPAC = dcTipoPAC.Ninguno
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base frmDatos constructor runs first, then InitializeComponent creates this form's
    ''' controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' _components stays Nothing when no component needed a container, and managed objects are
        ' only released on the disposing path, not from a finalizer.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Called on both paths so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
