' Drives the purchase-document form's loading, tab switching and edit-state logic. Cargar runs the
' base load, stores the object type and previous document index, and prepares step 0. It then
' optionally loads a customer and checks that the commission and interest product codes exist,
' disposing the form if either lookup returns 0. FichaClick reconfigures the form for the chosen
' tab with the Cargando flag raised. UpdateButtonStates then sets locking, save visibility and
' column editability from GuardarVisible, _isLocked, Indice and the customer index.
#Region "Imports"

Imports DrataLor
Imports DrataLor.Estructuras

#End Region

Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region "Campos"

    ''' <summary>
    ''' Declared WithEvents so handlers in the partial class can bind to them; _amountBox is toggled
    ''' read-only by UpdateButtonStates.
    ''' </summary>
    Friend WithEvents _codeLabel As System.Windows.Forms.Label
    Friend WithEvents _codePanel As System.Windows.Forms.Panel
    Friend WithEvents _amountBox As System.Windows.Forms.TextBox
    Friend WithEvents _amountLabel2 As System.Windows.Forms.Label
    Friend WithEvents _dateLabel2 As System.Windows.Forms.Label
    Friend WithEvents _lineState As DateDisplay
    Friend WithEvents _paymentPanel As System.Windows.Forms.Panel
    Friend WithEvents _acceptButton As System.Windows.Forms.Button
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _taxLabel As System.Windows.Forms.Label
    Friend WithEvents _commentPanel As System.Windows.Forms.Panel
    Friend WithEvents _linesPanel As System.Windows.Forms.Panel
    Friend WithEvents _footerPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _commentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _commentLabel As System.Windows.Forms.Label

#End Region

#Region "Métodos Públicos"

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, _
    ByVal mIndiceDocumentoAnterior As Long, ByVal mIndiceCliente As Long, ByVal Opcion4 As Long, _
    ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        ' The base load runs before anything else here; the steps below read inherited members
        ' such as Empresa, Indice and Nombre after it.
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, mIndiceDocumentoAnterior, mIndiceCliente, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' The document-type number is reinterpreted as a dcTipoObjeto; _objectType drives the
        ' branching in FichaClick and UpdateButtonStates.
        _objectType = CType(mTipoDocumento, dcTipoObjeto)

        ' UpdateButtonStates offers payment-method saving on a new document only while this stays
        ' 0.
        _documentIndex = mIndiceDocumentoAnterior

        ConfigureStep(0)
        TerminarCarga(False)
        TituloVentana()

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)

        ' Customer data is loaded only for a positive index; 0 or negative skips it.
        If mIndiceCliente > 0 Then
            GetCustomerCodeControl().IndiceCliente = mIndiceCliente
            LoadClientData()
            ObtenerFichas().BotonSeleccionado(False, False) = 1

            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _customer, _
            mIndiceCliente, False, Empresa, 0)
        End If

        ' A positive commission percentage needs its commission product code to resolve to a
        ' non-zero product; otherwise the message is shown, the form is disposed and loading stops
        ' before the client panel is filled.
        If GetPaymentMethodControl().PorcentajeComision > 0 Then
            If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoComision) = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia( _
                Nombre, StringTable.GetString(-943717423), 11, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Me.Dispose()
                Exit Sub
            End If
        End If

        ' VB's And/Or do not short-circuit, so every getter runs. Example: TipoCredito 1,
        ' InteresUnPago 0.5 and IndiceFormaPago 3 triggers the interest-code check. TipoFormaPago
        ' 2 with TipoInteres 1 and TipoCredito not 1 does not.
        If (((GetPaymentMethodControl().TipoCredito = 1 And GetPaymentMethodControl().InteresUnPago > 0) Or _
        (GetPaymentMethodControl().TipoFormaPago = 2 And GetPaymentMethodControl().TipoInteres <> 1)) And _
        GetPaymentMethodControl().IndiceFormaPago > 0) Then
            If AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoInteres) = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia( _
                Nombre, StringTable.GetString(-943717423), 26, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Me.Dispose()
                Exit Sub
            End If
        End If

        ' Reached only when both product-code checks pass.
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _customer)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Cargando stays True while the step and document are reloaded and is cleared before the
        ' base handler runs.
        Cargando = True

        ConfigureStep(IndiceContenido)

        LoadDocument(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                ' Focus moves only when Activado. The capture grid gets it when saving is hidden,
                ' the customer code control when saving is visible.
                If Activado Then
                    If Not GuardarVisible Then
                        CType(GetCaptureControl(), Control).Select()
                    Else
                        GetCustomerCodeControl().DarFoco()
                    End If
                End If

                UpdateButtonStates()

            Case 2
                ' TipoPago defaults to 2. Returns use 0, and a purchase with no payment method
                ' uses 2. Otherwise the stored TipoFormaPago is read, with 0 mapped back to 2. For
                ' example, a stored 0 gives 2 and a stored 1 stays 1.
                Dim TipoPago As Byte = 2
                Dim Mitabla As DataTable
                If _objectType = dcTipoObjeto.cmDevolucion Then
                    TipoPago = 0
                Else
                    If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                        TipoPago = 2
                    Else
                        Mitabla = AppGlobals.Connection.Consultar("Select TipoFormaPago from CompraEnc " & _
                        "where Indice = " & Indice & StringTable.GetString(-943703518), True)
                        Try
                            ' Rows(0) throws if the query returns no row; the Finally block still
                            ' disposes the table.
                            With Mitabla.Rows(0)
                                TipoPago = CByte(.Item("TipoFormaPago"))
                            End With
                        Finally
                            If Not Mitabla Is Nothing Then Mitabla.Dispose()
                        End Try
                        If TipoPago = 0 Then TipoPago = 2
                    End If
                End If
                GetDataLookup().Cargar(Empresa, Indice, _objectType, _
                _datosEmpresa.DecimalImportesVenta, dcTipoObjeto.cmFactura, False, TipoPago)
        End Select

        Cargando = False

        ' The base handler runs last and receives the same ByRef Cancelar.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

#End Region

#Region "Métodos"

    Private Sub UpdateButtonStates()
        Dim Bloquear As Boolean

        ' Without a customer, orders and invoices set the capture control's Bloqueado, indexed by
        ' Not _isLocked, to True; receptions leave it untouched.
        If GetCustomerCodeControl().IndiceCliente = 0 Then
            Select Case _objectType
                Case dcTipoObjeto.OrdenCompra, dcTipoObjeto.cmFactura
                    GetCaptureControl().Bloqueado(Not _isLocked) = True
                Case dcTipoObjeto.cmRecepcion
            End Select
        Else
            Bloquear = False

            ' This switch reads _documentType, not _objectType; only SinDefinir makes Bloquear
            ' True.
            Select Case _documentType
                Case dcTipoObjeto.OrdenCompra
                Case dcTipoObjeto.cmFactura
                Case dcTipoObjeto.SinDefinir
                    Bloquear = True
            End Select

            GetCaptureControl().Bloqueado(Bloquear And Not _isLocked) = Not GuardarVisible

            ' While editable, the selection jumps to the last line so capture continues at the
            ' end.
            If GuardarVisible And Not _isLocked Then GetCaptureControl().LineaSeleccionada = GetCaptureControl().TotalLineas()
        End If

        ' Example: zero lines, or one line whose validation is Vacia, allows the currency save;
        ' two lines block it.
        Dim mPermitirMostrarGuardar As Boolean = (GuardarVisible) And _
        (GetCaptureControl().TotalLineas() = 0 Or (GetCaptureControl().TotalLineas() = 1 _
        AndAlso GetCaptureControl().ValidarLinea(1, False) = objCaptura.Captura.celEstadoLinea.Vacia))

        GetCurrencyControl().MostrarGuardar(mPermitirMostrarGuardar)
        GetCurrencyControl().PermitirCambiarTipoCambio(GuardarVisible)
        GetDocumentFolioControl().MostrarGuardar((GuardarVisible And Indice = 0))
        GetCustomerCodeControl().MostrarGuardar(Indice = 0 And GetCustomerCodeControl().IndiceCliente = 0, GuardarVisible)
        ' Shown only when saving is visible and either the document is new with no previous
        ' document index, or no payment method is set yet.
        GetPaymentMethodControl().MostrarGuardar((GuardarVisible) And (((Nuevo) And _documentIndex = 0) Or GetPaymentMethodControl().IndiceFormaPago = 0))
        GetDocumentConceptControl().MostrarGuardar(GuardarVisible)
        _amountBox.ReadOnly = Not GuardarVisible

        ' Receptions are not listed, so their IdMoneda editability is left as it was.
        Select Case _objectType
            Case dcTipoObjeto.OrdenCompra, dcTipoObjeto.cmFactura, dcTipoObjeto.cmDevolucion
                If GuardarVisible Then
                    GetCaptureControl().ColumnaEditable("IdMoneda") = objCaptura.Captura.celEditable.Editable
                Else
                    GetCaptureControl().ColumnaEditable("IdMoneda") = objCaptura.Captura.celEditable.Traslape
                End If
        End Select
    End Sub

#End Region

End Class
