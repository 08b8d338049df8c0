' Keeps a receipt's dollar payment in line with the amount actually captured, and opens the parcel
' shipping window for the receipt's customer. RegisterPayment reads the remaining amount and may
' register the payment for new or inactive customers. It converts pesos to dollars at the exchange
' rate of the currency control and writes PagoDolares to the Recibo row. ShowShippingForm resolves
' the customer from the first button's Tag, waits for the shipping window to close, and has
' RecordMissingCustomer store the customer on the receipt when the window saves.
Imports DrataLor

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Grabación del importe en dólares para los recibos. 
    ''' Permite ver el comparativo de los importes en pesos y dólares
    ''' Solo cuando se captura el recibo pueda que exista esta diferencia
    ''' </summary>
    Private Sub RegisterPayment(ByVal bytTipoPago As Byte, ByVal dtmFechaPago As Date, ByVal decPago As Decimal)
        'Revisamos que existan recibos pactados en dolares
        'y que el pago exista
        If (Me._objectType = Estructuras.dcTipoObjeto.Recibo Or Me._objectType = Estructuras.dcTipoObjeto.ReciboCapturado) _
                And Me.DocumentTotal > 0 Then
            ' Captured receipts always query with payment type 0, whatever the caller passed.
            If Me._objectType = Estructuras.dcTipoObjeto.ReciboCapturado Then bytTipoPago = 0

            Dim decPagoCaptura As Decimal
            Do
                ' The flag is reset on each pass, so only the value returned by the current query
                ' decides whether the loop continues.
                Dim bolRealizado As Boolean = False
                decPagoCaptura = AppGlobals.GetRemainingAmount(AppGlobals.Connection, Me.Empresa, Me.Indice, Me._objectType, bytTipoPago, bolRealizado)
                ' Only a captured receipt whose flag comes back set goes further; every other case
                ' keeps the amount just read.
                If Not (Me._objectType = Estructuras.dcTipoObjeto.ReciboCapturado AndAlso bolRealizado) Then Exit Do
                Select Case Me._objectSubType
                    ' For prospects and for inactive or suspended clients, the payment is
                    ' registered and the remaining amount is read again; other subtypes stop with
                    ' the current value.
                    Case Estructuras.dcSubTipoObjeto.Prospecto, Estructuras.dcSubTipoObjeto.ClienteInactivo, Estructuras.dcSubTipoObjeto.ClienteSuspendido, Estructuras.dcSubTipoObjeto.ProspectoInactivo
                        'Esta no es una RECOMPRA
                        Me.RegistrarPago(dtmFechaPago)
                    Case Else
                        Exit Do
                End Select
            Loop
            ' The amount for captured receipts is negated before the comparisons below.
            If Me._objectType = Estructuras.dcTipoObjeto.ReciboCapturado Then decPagoCaptura = -decPagoCaptura


            ' Default dollar amount from the passed peso payment: 2000 at a rate of 20 gives 100.
            Me._amount = decPago / Me.GetCurrencyDisplayControl().TipoCambio
            'Verificamos el pago
            If decPagoCaptura < 1 Then
                'No hubo pago
                AppGlobals.Connection.Ejecutar("UPDATE Recibo SET PagoDolares=" & 0D & _
                                              " WHERE Indice=" & Me.Indice & "", False)
                ' Anything below one, including zero or a negative value, counts as no payment, so
                ' both the stored and in-memory dollar amounts are cleared.
                Me._amount = 0
            ElseIf decPagoCaptura <> decPago Then
                ' A differing queried amount replaces the passed payment: 1800 at a rate of 20
                ' stores 90 instead of 100.
                Me._amount = decPagoCaptura / Me.GetCurrencyDisplayControl().TipoCambio
                'Modificamos el importe guardado
                If Me.GetCompanySettings().TipoFormaPago = 2 Then
                    AppGlobals.Connection.Ejecutar("UPDATE Recibo SET PagoDolares=" & Me._amount & _
                                       " WHERE Indice=" & Me.Indice & "", False)
                Else
                    AppGlobals.Connection.Ejecutar("UPDATE Recibo SET PagoDolares=" & Me._amount & _
                                       " WHERE Indice=" & Me.Indice & "", False)
                End If
            End If
        End If
    End Sub
    Private Sub ShowShippingForm()
        If AppGlobals.Connection.SerieEspecial Then
            ' The first button's Tag holds the customer id, and zero means the receipt has no
            ' customer yet.
            Dim lngCliente As Long = CLng(Me.GetButton01().Tag)
            If lngCliente = 0 Then
                'Asociamos el recibo al cliente.
                Me.DispatchAction("")
                ' Read again because DispatchAction may have set the Tag.
                lngCliente = CLng(Me.GetButton01().Tag)
            End If

            ' Without a customer there is no recipient, so the window never opens.
            If lngCliente = 0 Then Exit Sub
            'Obtenemos el telefono habitacional
            Dim strTelefono1 As String = AppGlobals.Variables.MostrarDatosContacto(AppGlobals.Connection, lngCliente, Estructuras.tvTipoCampo.Telefono)
            'Si no tiene telefono 1 establecido, lo obtenemos del telefono de oficina o el primer campo de datos de telefono
            If strTelefono1.Length = 0 Then strTelefono1 = Me._client.Telefono1
            ' The phone falls back from the contact data to Telefono1 and then to
            ' TelefonoPrincipal, taking the first non-empty value.
            If strTelefono1.Length = 0 Then strTelefono1 = Me._client.TelefonoPrincipal
            'Mostramos el formulario
            Using objPaq As New Fenleza.frm_vnPaqueteria
                ' The listener is attached before the window is shown, so a save made there writes
                ' the customer onto the receipt.
                objPaq.AddSaveCompletedListener(AddressOf Me.RecordMissingCustomer)
                ' The recipient name is the first button's text, and the reference is cut to its
                ' first 25 characters.
                objPaq.LoadPackageData(Me.Indice, New ShippingClient.Address With {.name = Me.GetButton01().Text, .company = Me._client.RazonSocial, _
                                           .address1 = Me._client.CalleCompleta, .address2 = Me._client.Colonia, _
                                           .city = Me._client.Municipio, .province = Me._client.Estado, _
                                           .zip = Me._client.CodigoPostal, .phone = strTelefono1, _
                                           .email = AppGlobals.Variables.MostrarDatosContacto(AppGlobals.Connection, lngCliente, Estructuras.tvTipoCampo.Correo), _
                                           .country = Me._client.CodigoPais, .reference = Mid(Me._client.Referencia, 1, 25)})
                Me.GeneralHabilitado(False)
                ' The window is shown modeless with this form as owner, so the loop below is what
                ' makes the caller wait.
                objPaq.Show(Me.FindForm)
                While objPaq._isOpen
                    ' DoEvents keeps the shipping window responsive while this form is disabled,
                    ' and the sleep spaces out the polling.
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                ' This form is re-enabled only once _isOpen turns false.
                Me.GeneralHabilitado(True)
                'eliminamos referencias
                objPaq.RemoveSaveCompletedListener(AddressOf Me.RecordMissingCustomer)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Actualizamos los datos del cliente
    ''' </summary>
    Private Sub RecordMissingCustomer()
        Dim lngCliente As Long = CLng(Me.GetButton01().Tag)
        ' Runs from the shipping window's save event; a zero id leaves the receipt's Cliente
        ' column untouched.
        If lngCliente <> 0 Then AppGlobals.Connection.Ejecutar("UPDATE Recibo SET Cliente=" & CStr(lngCliente) & " WHERE Indice=" & Me.Indice, False)
    End Sub

End Class
