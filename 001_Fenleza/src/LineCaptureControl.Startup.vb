Partial Public NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    Public WithEvents capPartidas As objCaptura.Captura
    Friend WithEvents _paymentMethodLabel As System.Windows.Forms.Label
    Friend WithEvents _rememberCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _changeLabel As System.Windows.Forms.Label
    Friend WithEvents _changeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _receivedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _detailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _detailLabel As System.Windows.Forms.Label
    Friend WithEvents _pointOptionButton As System.Windows.Forms.RadioButton
    Friend WithEvents _otherOptionButton As System.Windows.Forms.RadioButton
    Friend WithEvents _detailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _currencyCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _bankPanel As System.Windows.Forms.Panel
    Friend WithEvents _bankLabel As System.Windows.Forms.Label
    Friend WithEvents _customerSelector As DrataLor.ocxPersonal
    Friend WithEvents _customerNameLabel As System.Windows.Forms.Label
    Friend WithEvents _currencyLabel2 As System.Windows.Forms.Label
    Friend WithEvents _footerPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _fiscalCatalog As DrataLor.ocxCatalogoFiscal

    Public Event RecordChanged As ChangedEventHandler
    Public Event StatusChanged As InvalidHandler
    Public Event Closed As ClosedHandler

    ''' <summary>
    ''' Stores the user, point of sale and parent dashboard, then builds the panel only if IsLoaded
    ''' is still False.
    ''' </summary>
    Public Sub LoadCompany(ByVal IdUsuario As Long, ByVal IdPuntoVenta As Long, ByVal Padre As CaptureDashboard)
        _isBusy = True
        _ownerId = IdUsuario
        _parentDashboard = Padre
        _branchCode = IdPuntoVenta
        ' IsLoaded acts as a run-once guard. It is set True below, so later calls only refresh
        ' the stored ids and parent. A caller that sets it True before the first call skips all of
        ' the setup.
        If Not IsLoaded Then
            Me.DoubleBuffered = True
            ' Layout stays suspended while the language options load and the fields clear, so the
            ' panel lays out once at ResumeLayout.
            Me.SuspendLayout()
            ' A new collection is created on each setup and passed to CargarOpcionesVentana.
            _fieldValues = New Collection
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, _fieldValues, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)
            Me.ResumeLayout()
            _isBusy = False
            IsLoaded = True
            ' The enter, leave and text-changed handlers are handed over only after LimpiarVentana
            ' has run, so clearing the fields cannot reach them.
            AppGlobals.Functions.EnlazarEventosVentana(Me, New System.EventHandler(AddressOf SelectTextOnEnter), New System.EventHandler(AddressOf ValidateOnLeave), New System.EventHandler(AddressOf OnFieldTextChanged), Nothing)
            ' This depends on _ownerId, which is assigned at the top of this method.
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _companyData, _ownerId, False)
            InitializeControls()
        End If
    End Sub
End Class
