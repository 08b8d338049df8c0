' Validates and saves a purchase document on this form, and reloads its taxes either from the
' catalog or from a stored row. Guardar needs edit mode for new documents and a passing
' ValidateSection(1). It then runs the save between two paired Ejecutar calls on the shared
' connection, rebuilding commission and interest lines for credit payments first. Afterwards it
' records the saved state, disposes named trackers and leaves edit mode. ValidateSection checks a
' fixed sequence of conditions and stops at the first failure with a message. LoadTaxes fills the
' shared _taxes collection and _taxAmounts array that the totals code reads.
Imports DrataLor.Estructuras
Imports DrataLor.Enumeraciones

Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region " -303- Ent: Evento cuando se va a Consultar un Documento que será Generado "
    ''' <summary>
    ''' With no row, loads every applicable tax for the customer object type, then rebuilds the tax
    ''' lines and totals. With a row, it loads taxes for the supplier type and takes each tax's
    ''' amount from a column built from a prefix plus the tax's Base. It then drops taxes whose flag
    ''' column in the row is 0.
    ''' </summary>
    Private Sub LoadTaxes(ByVal Fila As DataRow)
        If (Fila Is Nothing) Then
            'Se deben cargar todos los Impuestos que Apliquen, sin importar su Valor
            ReDim _taxAmounts(4)
            AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, imImpuestos.itTodos, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente, _customer.RFC, _datosEmpresa.RFC, False)

            FillTaxLines()
            WriteTotals()
        Else
            'Inicializar los Impuestos a Cero
            Dim xIndice As Integer
            Dim xImpuesto As celImpuesto
            With Fila
                ReDim _taxAmounts(4)
                AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, imImpuestos.itTodos, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Proveedor, _customer.RFC, _datosEmpresa.RFC, True)

                For Each xImpuesto In _taxes
                    ' The stored amount is converted by dividing by the form's exchange rate; for
                    ' example, 1,160 with TipoCambio 20 gives 58.
                    _taxAmounts(xImpuesto.Numero - 1) = CDec(.Item(StringTable.GetString(-943677344) & xImpuesto.Base)) / GetCurrencyControl().TipoCambio

                    Select Case _objectType
                        Case dcTipoObjeto.RecepcionProductos
                            ' Only receptions take the percentage from the row; other types keep
                            ' the percentage loaded from the catalog.
                            xImpuesto.Porcentaje = CDec(.Item(StringTable.GetString(-943677335) & xImpuesto.Base))
                    End Select
                Next

                'Eliminar los Impuestos que No Aplican
                xIndice = 1
                ' _taxes is indexed from 1. After a removal the index is stepped back so the item
                ' that slid into the freed position is still checked. For example, with three
                ' taxes and item 2 removed, the index goes 2 to 1 to 2 and tests the former item
                ' 3. The removed tax's slot in _taxAmounts keeps the value filled above.
                Do While xIndice <= _taxes.Count
                    xImpuesto = _taxes(xIndice)
                    If CByte(.Item(StringTable.GetString(-943677346) & xImpuesto.Base)) = 0 Then
                        'Se debe quitar el Impuesto
                        xImpuesto.Dispose()
                        _taxes.Remove(xIndice)
                        xIndice -= 1
                    End If
                    xIndice += 1
                Loop
            End With
        End If

    End Sub
#End Region

#Region " Guardado de Órdenes de Compra, Planes de Compra y Recepción de Productos (-304, -303, -301) "

    ''' <summary>
    ''' Returns False without saving when a new document is not in modify mode or validation fails.
    ''' Otherwise it saves and returns the base class result.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        Dim xIndice As Long

        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then
            Return False
        End If

        ' Only section 1 is validated before saving.
        For xIndice = 1 To 1
            If Not ValidateSection(xIndice) Then Return False
        Next

        ' The wait state turned on here is turned off again once both Ejecutar calls have run.
        Espera_Guardar(True)

        ' Paired with the Ejecutar call after Guardado, so SaveDocument and Guardado run between
        ' the two statements.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        Select Case _objectType
            Case dcTipoObjeto.CuentaxProveedor, dcTipoObjeto.RecepcionProductos
                ' Applies to credit payments whose credit type is not CuentaPorPagar. Old
                ' commission and interest lines are removed and totals are recomputed without
                ' them. The new charges are then based on that clean total, and totals are
                ' recomputed once more to include them. Skipping the first AccumulateTotals would
                ' base the charges on a total that still held the old ones.
                If GetPaymentMethodControl().TipoFormaPago = dcFormaPago.Crédito AndAlso GetPaymentMethodControl().TipoCredito <> dcTipoCreditoCFD.CuentaPorPagar Then
                    DeleteLine(FindCommissionLine())
                    DeleteLine(FindInterestLine())

                    AccumulateTotals()
                    If GetPaymentMethodControl().PorcentajeComision > 0 Then AddCommissionLine(_total, String.Empty)
                    If GetPaymentMethodControl().ValorIntereses(_total, 0D) > 0 Then AddInterestLine(_total, String.Empty)
                    AccumulateTotals()
                End If
        End Select
        ' Reset before saving; the form closes at the end only if this equals 1 by then.
        _closeAfterSave = 0

        'Grabar el Movimiento de Compra
        SaveDocument(1)

        ' Receives Nuevo while it still describes the document as it was before saving.
        Guardado(Indice, Nuevo)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        Espera_Guardar(False)

        ' Runs only for a new document, and must come before Nuevo is cleared below.
        If Nuevo Then AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Me.Empresa, Indice, 0)

        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943708812))
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943659665))
        ' These three steps take the form out of edit mode after a successful save.
        Nuevo = False
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False

        ' Receptions and purchase orders open the location dialog when the user has permission and
        ' the document changed. The form is disabled while the dialog is shown.
        If _hasPermission And _isDirty Then
            Select Case _objectType
                Case dcTipoObjeto.RecepcionProductos, dcTipoObjeto.OrdenCompra
                    GeneralHabilitado(False)
                    DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, False)
                    GeneralHabilitado(True)
            End Select
        End If

        If _closeAfterSave = 1 Then Me.Close()

        Return MyBase.Guardar()
    End Function

#End Region

#Region " Validar que los Campos Obligatorios estén llenos "

    ''' <summary>
    ''' Returns True straight away for any section not in modify mode. Only section 1 has checks, so
    ''' any other section also passes. Each failing check shows a message and returns False, and
    ''' most also select tab 1 and focus the offending control.
    ''' </summary>
    Private Function ValidateSection(Seccion As Long) As Boolean
        Dim xTabla As DataTable

        If Not ObtenerFichas().BotonModificando(Seccion) Then Return True
        Select Case Seccion
            Case 1  'Validación de la Comprobación (Encabezado y Detalle)
                'Vericación de Campos con Contenidos Obligatorios, Vacíos
                Dim xValidacion As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943654285), False)
                If Not xValidacion.Valido Then
                    ' Selects the tab that holds the invalid field before the message is shown.
                    ObtenerFichas().BotonSeleccionado(False, False) = xValidacion.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), xValidacion.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(xValidacion.Objeto, True)
                    Return False
                End If

                '==========================================================
                'TEMPORAL: Verificar que el Importe Total del IUU sea Cero o mayor a Cero
                If _total < 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 29, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If

                ' The ElseIf chain reports only the first missing item: customer, then the accept
                ' button tag, then the currency.
                If GetCustomerCodeControl().IndiceCliente = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 9, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    GetCustomerCodeControl().DarFoco()
                    Return False
                ElseIf GetAcceptButton().Tag Is Nothing Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 26, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetAcceptButton(), False)
                    Return False
                ElseIf GetCurrencyControl().IndiceMoneda(0D) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    GetCurrencyControl().DarFoco()
                    Return False
                End If

                'Verificar que la Forma de Pago esté incluida
                Select Case _objectType
                    ' A payment method is required only for supplier accounts and receptions;
                    ' purchase orders skip this check.
                    Case dcTipoObjeto.CuentaxProveedor, dcTipoObjeto.RecepcionProductos
                        If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 6, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            GetPaymentMethodControl().DarFoco()
                            Return False
                        End If
                End Select

                'Verificar que el TipoMovimiento esté CORRECTO para continuar con la Generación del Movimiento
                Select Case _objectType
                    ' A document concept is required for supplier accounts, purchase orders and
                    ' receptions.
                    Case dcTipoObjeto.CuentaxProveedor, dcTipoObjeto.OrdenCompra, dcTipoObjeto.RecepcionProductos
                        If GetDocumentConceptControl().IndiceConceptoDocumento = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 8, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            AppGlobals.Functions.DarFoco(xValidacion.Objeto, True)
                            Return False
                        End If
                End Select

                'Verificar que todos los 3 movimientos estén Capturados
                If Not ValidarCeldasCaptura(GetCaptureControl(), Seccion, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If

                ' Interest and commission lines are left out of the count because Guardar adds
                ' them itself. For example, three lines that include both charges count as 1 and
                ' pass. A grid holding only the two charges counts as 0 and is rejected.
                Dim NumeroLineas = GetCaptureControl().TotalLineas()

                If _objectType = dcTipoObjeto.CuentaxProveedor Or _objectType = dcTipoObjeto.RecepcionProductos Then
                    If FindInterestLine() IsNot Nothing Then NumeroLineas -= 1
                    If FindCommissionLine() IsNot Nothing Then NumeroLineas -= 1
                End If

                If NumeroLineas <= 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 4, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If


                '-----------------------------------------------------------------------------------
                'Verificar si el usuario tiene permiso de NO Generar Existencias Negativas

                If Nuevo Then
                    Dim xCadena As String = String.Empty
                    Select Case DocumentOperations.ValidateLineStock(GetCaptureControl(), _datosEmpresa.ImpedirExistenciaNegativa, _objectType, _documentType, Empresa, AppGlobals.Connection.HoraServidor(), xCadena)
                        Case 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 17, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                        Case 2
                            ' Code 2 takes its message from a different screen reference than the
                            ' other codes.
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 3, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                        Case 3
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 18, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                        Case 4
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 16, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                        Case 5
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 19, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                        Case 6
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 27, String.Empty).Replace(StringTable.GetString(-943704606), xCadena), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Return False
                    End Select

                    '-----------------------------------------------------------------------------------
                    If _objectType = dcTipoObjeto.RecepcionProductos AndAlso GetPaymentMethodControl().TipoFormaPago = DrataLor.Enumeraciones.dcFormaPago.Crédito Then
                        If AppGlobals.Connection.CodigoEntidad(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.cfp303), Empresa, False, String.Empty, GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.cfp303), 0, Nothing, 0) = -1 Then
                            'Cargarle a la Forma de Pago una Serie de Factura
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 10, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            AppGlobals.Functions.DarFoco(GetCaptureControl(), False)
                            Return False
                        ElseIf GetPaymentMethodControl().TipoCredito = dcTipoCreditoCFD.Cheque Or GetPaymentMethodControl().TipoCredito = dcTipoCreditoCFD.CuentaPorPagar Then
                            'Verificar que la serie 302 Tenga folio
                            If AppGlobals.Connection.CodigoEntidad(GetPaymentMethodControl().TipoDocumento(dcDocumentoAplicadoFormaPago.cfp302), Empresa, False, String.Empty, GetPaymentMethodControl().SerieDocumento(dcDocumentoAplicadoFormaPago.cfp302), 0, Nothing, 0) = -1 Then
                                'Cargarle a la Forma de Pago una Serie de Cuenta por Pagar
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 10, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                ObtenerFichas().BotonSeleccionado(False, False) = 1
                                AppGlobals.Functions.DarFoco(GetCaptureControl(), False)
                                Return False
                            End If
                        End If

                    End If
                End If

                '-----------------------------------------------------------------------------------
                'Verificar que las Cantidades de 303 Corresponda a las 301
                If Nuevo AndAlso (_documentIndex > 0 And CInt(_documentType) > 0) Then
                    'Verificar que las Cantidades de las Remisiones (303) se Correspondan con las Facturas (301)
                    Select Case _objectType
                        Case dcTipoObjeto.RecepcionProductos, dcTipoObjeto.OrdenCompra
                            'Verificar que la Cantidad Capturada esté a lo que quede por Facturar de la Remisión
                            Select Case _documentType
                                Case dcTipoObjeto.CuentaxProveedor, dcTipoObjeto.RecepcionProductos
                                    xTabla = AppGlobals.Connection.Consultar(StringTable.GetString(-943654260) & CStr(_documentIndex) & StringTable.GetString(-943605276), True)
                                    Try
                                        If xTabla.Rows.Count < GetCaptureControl().TotalLineas() Then
                                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 34, String.Empty), MsgBoxStyle.OkOnly)
                                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                                            Return False
                                        End If
                                    Finally
                                        ' The Finally block disposes the table even when the check
                                        ' returns early.
                                        If xTabla IsNot Nothing Then xTabla.Dispose()
                                    End Try
                            End Select
                    End Select
                End If
        End Select
        ' Reached when every check in the section passes, or when the section has no checks.
        Return True
    End Function

#End Region

End Class
