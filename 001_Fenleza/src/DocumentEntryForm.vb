' Holds the working state of a document-entry form derived from frmDatos: item and tax
' collections, running decimal amounts that start at zero, the client, the document state, context
' keys and complement objects. The constructor builds the form through InitializeComponent, and
' Dispose releases the component container before handing off to the base form.
Imports DrataLor.Estructuras

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Component container released in Dispose; it may remain Nothing, which Dispose checks before
    ''' using it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

#Region "Declaraciones"
    Private _objectType As dcTipoObjeto
    Private AgreedPriceId As Long = 0
    Private _items As Collection
    Private _impuestos As Collection
    Private _principalAmount As Decimal = 0
    Private _discount As Decimal = 0
    Private _amount As Decimal = 0
    Private DocumentTotal As Decimal = 0
    Private InterestRate As Decimal = 0
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized.
    ''' </summary>
    Private _taxAmounts() As Decimal
    Private ObjectSubType As dcTipoObjeto
    Private _client As celCliente
    Private _documentState As dcEstadoDocumento
    Private IsModifying As Boolean = False
    Private _objectSubType As dcSubTipoObjeto = 0
    Private SourceDocumentId As Long = 0
    Private ContextKeyOne As Long = 0
    Private ContextKeyTwo As Long = 0
    Private ContextKeySix As Long = 0
    Private ContextKeyThree As Long = 0
    Private ContextKeyFour As Long = 0
    Private ContextKeyFive As Long = 0
    Private _counterEight As Long = 0
    Private _title As String = String.Empty
    Private _closeRequested As Byte = 0
    Private _currentSerieLote As celSerieLotePedimento
    Private ReferenceIndex As Long = 0
    Private _numberTwo As Long = 0
    Private _indiceAlmacenForzado As Long = 0
    Private IsValidated As Boolean = False
    Private _editMode As Byte = 0
    Private _flagTwo As Boolean = False
    Private _flagThree As Boolean = False
    Private _numberFour As Long = 0
    Private _numberFive As Long = 0
    Private _objectTypeThird As dcTipoObjeto
    Private _complementType As clsTipoComplemento
    Private _retentionComplement As clsComplementoRetencionIVA6
    Private _fiscalComplement As clsComplementoFiscal
    Private _isReady As Boolean = False
    Private _discountAmount As Decimal = 0
    Private _rateTwo As Decimal = 0
    Private PaymentFormChanged As Boolean = True
    Private _hasComplement As Boolean = True
    ''' <summary>
    ''' The only public field, so code outside the form can read or set it directly.
    ''' </summary>
    Public PendingCount As Long = 0
    Private _serialMonitor As Fenleza.frm_srServicioNumeroSerieQUAREVANMonitor = Nothing
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose (disposing True); a finalizer-driven
        ' call skips them, and the Nothing check covers a container that was never created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Runs in both cases, after the components are released, so the base form always cleans up
        ' its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
