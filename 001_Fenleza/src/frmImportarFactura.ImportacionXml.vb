' Imports a stamped CFDI invoice, held as XML bytes in SignatureBytes, into the Factura tables.
' ImportXmlInvoice parses the document and rejects withholding files, files without a Comprobante
' element and namespaces other than CFDI 3 or 4. It then reads header amounts and withholding
' taxes from the XML and amounts typed on the form. If the series and number already exist it may
' update that invoice instead of creating one. Otherwise it reserves a folio, saves the header
' with its taxes, then one detail row per Concepto, then the customer charge and either a payment
' or a payment schedule.
Imports System.Xml
Imports DrataLor.Estructuras

Partial Public Class frmImportarFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once an invoice has been created or an existing one updated, and False when the
    ''' user or a validation stops the import. The five-argument ImportXmlInvoice overload is only
    ''' called after an IdFactura exists, so it always receives a saved key.
    ''' </summary>
    Private Function ImportXmlInvoice() As Boolean
        Dim strContenidoDocumento As String     'Contiene el XML del CFDI
        Dim strNSXML As String      'Prefijo de los nodos del CFDI
        Dim colNodos As XmlNodeList 'colección de los nodos
        Const lgCodigoTipoFacturaCFDI As dcTipoObjeto = dcTipoObjeto.Factura
        Dim fdFecha As Date
        Dim fdFechaCFDI As Date
        Dim dcCantidad As Decimal
        Dim lgCodigoFactura As Long
        Dim twTipoFolio As dcTipoFolio
        Dim blnConIVAAgregado As Boolean = False
        Dim lgNumeroFactura As Long
        Dim lgCodigoDocumento As Long
        Dim dcImporteTotal As Decimal
        Dim dcImporteAnticipo As Decimal
        Dim dcPermisoAduana As Decimal
        Dim dcImporte As Decimal
        Dim strSerieFolio As String
        Dim strCodigoClienteFactura As String
        Dim txtValor As TextBox

        ' Cleared at the start so that no id from an earlier import survives a run that returns
        ' early.
        PendingInvoiceId = 0
        'Crear el objeto de tipo XML para leer el archivo seleccionado
        Dim objDocumentoCFDI As New XmlDocument
        'Cargar el archivo actual al flujo
        Using objFlujoDatos As New IO.MemoryStream(SignatureBytes)
            'Cargar en el objeto XML el flujo creado con el archivo seleccionado
            objDocumentoCFDI.Load(objFlujoDatos)
        End Using
        ' The raw text is kept next to the parsed document so plain substring checks can pick the
        ' node prefix and spot withholding files without namespace handling.
        strContenidoDocumento = System.Text.Encoding.UTF8.GetString(SignatureBytes)

        'Verificar el prefijo de los nodos
        strNSXML = String.Empty
        ' GetElementsByTagName matches the qualified name, so later lookups only find nodes when
        ' this prefix matches how the file writes them.
        If strContenidoDocumento.Contains("cfdi:") Then strNSXML = "cfdi:"

        ' Withholding documents are refused before any database work starts.
        If strContenidoDocumento.Contains("retenciones:Retenciones") Then
            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), "No se puede importar porque es un archivo de retenciones y no una factura", 1, String.Empty), _
            MsgBoxStyle.Information, "Timbre Fiscal")
            Return False
        End If

        'Obtener el nodo de comprobante para leer sus atributos
        colNodos = Nothing
        'Leer el elemento para saber cuales detalles se tienen que capturar del CFDI
        colNodos = objDocumentoCFDI.GetElementsByTagName(strNSXML & "Comprobante")
        'Verificar que se haya encontrado almenos un lemento para leer sus detalles
        If colNodos.Count = 0 Then
            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), "No se puede importar porque es un archivo de retenciones y no una factura", 1, String.Empty), _
            MsgBoxStyle.Information, "Timbre Fiscal")
            Return False
        End If

        'Verificar la versión del CFDI
        Select Case colNodos(0).NamespaceURI
            Case "http://www.sat.gob.mx/cfd/3"
            Case "http://www.sat.gob.mx/cfd/4"
            Case Else
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), "No se puede importar porque es un archivo de retenciones y no una factura", 1, String.Empty), _
                MsgBoxStyle.Information, "Timbre Fiscal")
                Return False
        End Select

        lgNumeroFactura = 0
        lgCodigoDocumento = 0
        ' The total comes from the form, not the XML. The textbox text is normalised to the
        ' company's sale decimals and written back, so the control shows the value that is used.
        txtValor = GetDescriptionTextBox()
        dcImporteTotal = CDec(AppGlobals.Functions.FormatoValor(txtValor, tvTipoCampo.Decimales, Me.Company.DecimalImportesVenta))
        SetDescriptionTextBox(txtValor)
        '********************************************************************************************************
        'Crear la factura en el sistema
        '********************************************************************************************************
        lgCodigoFactura = 0
        Dim colImpuestos As New Collection
        Dim sglPorcentajesImpuestos(4) As Decimal
        ' The browse button's Tag supplies the date for the charge and payment entries, while the
        ' XML Fecha is used for the invoice row.
        fdFecha = CDate(GetBrowseButton().Tag).Date
        Dim xmlComprobante As XmlElement = CType(colNodos(0), XmlElement)
        ' The ISO 'T' between date and time is replaced by a space so CDate can parse the
        ' attribute.
        fdFechaCFDI = CDate(xmlComprobante.GetAttribute("Fecha").Replace("T", " "))

        strSerieFolio = xmlComprobante.GetAttribute("Serie")
        ' A Folio that is not a whole number makes CLng throw here, before anything is saved.
        lgNumeroFactura = CLng(xmlComprobante.GetAttribute("Folio"))
        ' Val returns 0 for a missing attribute and reads only the leading number with '.' as
        ' separator. SubTotal 1000 and Descuento 0 leave dcCantidad at 1000.
        dcCantidad = Val(xmlComprobante.GetAttribute("SubTotal"))
        dcPermisoAduana = Val(xmlComprobante.GetAttribute("Descuento"))
        dcCantidad -= dcPermisoAduana
        dcImporte = Val(xmlComprobante.GetAttribute("Total"))
        ' Series and folio are joined with no separator, so Serie "A" and Folio "125" give "A125".
        strCodigoClienteFactura = xmlComprobante.GetAttribute("Serie") & xmlComprobante.GetAttribute("Folio")
        xmlComprobante = Nothing
        'Cálculo del anticipo
        txtValor = GetExchangeRateTextBox()
        dcImporteAnticipo = CDec(AppGlobals.Functions.FormatoValor(txtValor, tvTipoCampo.Decimales, Me.Company.DecimalImportesVenta))
        SetExchangeRateTextBox(txtValor)
        ' The advance becomes a fraction of the XML Total: an advance of 500 on a Total of 2000
        ' gives 0.25. A Total of 0 raises a DivideByZeroException in Decimal division.
        dcImporteAnticipo = dcImporteAnticipo / dcImporte
        GetPaymentMethodControl().ModificarPorcentajeAnticipo(dcImporteAnticipo)
        '**********************
        'Leer los impuestos del documento
        colNodos = objDocumentoCFDI.GetElementsByTagName(strNSXML & "Retenciones")
        Dim iNumeroImpuesto As Integer = 0
        ' Each Retenciones element maps to tax slot 1 for IVA or 2 for ISR. Any other tax name
        ' stops the import with False.
        For Each objetoNodo As XmlElement In colNodos
            Dim celImpuesto As New celImpuesto
            Select Case objetoNodo.GetAttribute("Impuesto")
                Case "IVA"
                    iNumeroImpuesto = 1
                Case "ISR"
                    iNumeroImpuesto = 2
                Case Else
                    MsgBox(My.Resources.STR_CFDI_VERSION_INVALIDO, MsgBoxStyle.Information, "Timbre Fiscal")
                    Return False
            End Select
            celImpuesto.Numero = iNumeroImpuesto
            celImpuesto.Nombre = objetoNodo.GetAttribute("Impuesto")
            celImpuesto.Porcentaje = Val(objetoNodo.GetAttribute("Tasa"))
            ' Keys are unique in a VB Collection, so a second IVA or ISR withholding makes Add
            ' throw an ArgumentException.
            colImpuestos.Add(celImpuesto, PREFIJO_LLAVE_IMPUESTO & CStr(iNumeroImpuesto))
            ' Despite the array name, each slot holds the withheld amount (Importe), not the rate.
            ' For example, an IVA withholding of 106.67 lands in index 0.
            sglPorcentajesImpuestos(iNumeroImpuesto - 1) = Val(objetoNodo.GetAttribute("Importe"))
        Next
        ' The check box only takes effect when an IVA withholding exists with a rate other than
        ' 16. In every other case it is turned off.
        Dim blnDestacarIVA As Boolean = GetActiveCheckBox().Checked
        Dim celIVA As celImpuesto
        If colImpuestos.Contains(PREFIJO_LLAVE_IMPUESTO & "1") Then
            celIVA = DirectCast(colImpuestos(PREFIJO_LLAVE_IMPUESTO & "1"), celImpuesto)
            If celIVA.Porcentaje = 16 Then blnDestacarIVA = False
        Else
            blnDestacarIVA = False
        End If
        If blnDestacarIVA = True Then
            blnConIVAAgregado = True
            ' The extra amount comes from the label's Tag. A total of 1000 with a Tag of 160
            ' becomes 1160, and the flag set here triggers the IVA replacement after saving.
            dcImporteTotal += CDec(GetRetentionLabel().Tag)
        End If
        ' When registering the series and number fails, the code looks for an existing Factura row
        ' of this type. If none is found, it goes on to create a new invoice.
        If Not AppGlobals.Connection.GuardarCodigoEntidad(lgCodigoTipoFacturaCFDI, Me.CompanyId, strSerieFolio, lgNumeroFactura) Then
            ' Quotes in the series are doubled so the value stays inside the SQL string literal.
            Dim strDocumentoExistente() As String = {"Select IdFactura, DatSystem From Factura Where DatFactura = '", Replace(strSerieFolio, "'", "''"), "' And Factura = ", CStr(lgNumeroFactura), _
            " And IdTipoDocumento = ", CStr(lgCodigoTipoFacturaCFDI)}
            Dim tblDocumento As DataTable = AppGlobals.Connection.Consultar(String.Concat(strDocumentoExistente), True)
            Try
                If tblDocumento.Rows.Count > 0 Then
                    Dim drwDocumento As DataRow = tblDocumento.Rows(0)
                    ' A row that already has DatSystem set is refused outright.
                    If Not drwDocumento.IsNull("DatSystem") Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), "No se puede importar porque es un archivo de retenciones y no una factura", 5, String.Empty), _
                        MsgBoxStyle.Information, "Timbre Fiscal")
                        Return False
                    End If
                    ' DefaultButton2 makes No the default answer, so pressing Enter leaves the
                    ' existing invoice untouched.
                    If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), "No se puede importar porque es un archivo de retenciones y no una factura", 21, String.Empty), _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Timbre Fiscal") = MsgBoxResult.No Then
                        Return False
                    End If
                    ' Only the payment fields of the existing invoice are overwritten. Its detail
                    ' data is then refreshed through the overload, and the new-invoice path is
                    ' skipped.
                    Call AppGlobals.Connection.Ejecutar("Update Factura Set Trayectoria = '" & Replace(GetPaymentMethodControl().LeyendaFormaPago, "'", "''") & "', IdTipoFormaPago = " & CStr(GetPaymentMethodControl().IndiceFormaPago) & _
                    ", IdTipoFormaPagoSAT = " & CStr(GetPaymentMethodControl().TipoFormaPago) & ", IdControlDesembolso = " & CStr(GetPaymentMethodControl().TipoCredito) & _
                    " Where IdFactura = " & CStr(CLng(drwDocumento.Item("IdFactura"))), False)
                    Call ImportXmlInvoice(CLng(drwDocumento.Item("IdFactura")), objDocumentoCFDI, strNSXML, dcImporte, strCodigoClienteFactura)
                    Return True
                End If
            Finally
                If tblDocumento IsNot Nothing Then tblDocumento.Dispose()
            End Try
        End If
        '********************************************************************************************************
        'Guardar el factura y sus detalles
        '********************************************************************************************************
        Dim objFolioProducto As New DrataLor.ocxFolioDocumento
        Try
            ' The folio component must be started before CargarNuevo, and both folio values are
            ' read before it is disposed in the Finally block.
            objFolioProducto.Iniciar(AppGlobals.Connection, My.Application.Info, CompanyId, lgCodigoTipoFacturaCFDI)
            objFolioProducto.CargarNuevo(False, String.Empty, strSerieFolio)
            lgCodigoFactura = objFolioProducto.IndiceFolio
            twTipoFolio = objFolioProducto.TipoFolio
        Finally
            If objFolioProducto IsNot Nothing Then objFolioProducto.Dispose()
        End Try
        ' Taxes collected while filling the header are stored only after the header save produces
        ' its IdFactura.
        Dim objImpuestos As New clsImpuestosDocumento(AppGlobals.Connection, 0)
        Try

            Dim tblFactura As DataTable = AppGlobals.Connection.Consultar("Factura", "Factura", True, True)
            Try
                Dim drwFactura As DataRow = tblFactura.NewRow()
                tblFactura.Rows.Add(drwFactura)
                ' Defaults are applied first, so every column assigned below overrides them.
                AppGlobals.Connection.ValoresPredeterminados(tblFactura, drwFactura)
                drwFactura.Item("IdEmpresa") = CompanyId
                drwFactura.Item("IdCliente") = ClientIndex
                drwFactura.Item("IdTipoFactura") = dcTipoObjeto.UbicacionDePago
                drwFactura.Item("IdTipoDocumento") = lgCodigoTipoFacturaCFDI
                drwFactura.Item("DatFactura") = strSerieFolio
                drwFactura.Item("Factura") = lgNumeroFactura
                drwFactura.Item("Partida") = fdFechaCFDI
                drwFactura.Item("Fecha") = fdFechaCFDI.Date
                drwFactura.Item("FechaSistema") = AppGlobals.FormatDateText(fdFechaCFDI)
                drwFactura.Item("IdMoneda") = GetCurrencyDisplay().IndiceMoneda
                drwFactura.Item("Cantidad") = GetCurrencyDisplay().TipoCambio
                ' Header amounts are converted with the display's exchange rate and rounded to 6
                ' decimals. A Total of 1000 at a rate of 17.5 is stored as 17500.
                drwFactura.Item("Importe") = Decimal.Round(dcImporteTotal * GetCurrencyDisplay().TipoCambio, 6)
                drwFactura.Item("IdTipoDocumentoEstado") = dcEstadoDocumento.Autorizado
                drwFactura.Item("FechaRegistro") = fdFechaCFDI.Date
                drwFactura.Item("FechaImportacion") = fdFechaCFDI.Date
                drwFactura.Item("Folio") = lgCodigoFactura
                drwFactura.Item("IdImportacion") = LicenseManager.CurrentUser.ID
                drwFactura.Item("Referencia") = LicenseManager.CurrentUser.Nombre
                drwFactura.Item("TimeStamp") = fdFechaCFDI
                For Each celImpuesto As celImpuesto In colImpuestos
                    drwFactura.Item(CAMPO_PREFIJO_PORCENTAJE_IMPUESTO & celImpuesto.Base) = 1
                Next
                drwFactura.Item("IdSubTipo") = dcSubTipoObjeto.Ninguno
                drwFactura.Item("IdDireccionEntrega") = Me.Client.IndiceDireccion
                drwFactura.Item("Trayectoria") = GetPaymentMethodControl().LeyendaFormaPago
                drwFactura.Item("IdTipoMovimiento") = 0
                drwFactura.Item("CantidadFacturar") = Decimal.Round(dcCantidad * GetCurrencyDisplay().TipoCambio, 6)
                drwFactura.Item("Total") = Decimal.Round(dcImporte * GetCurrencyDisplay().TipoCambio, 6)
                drwFactura.Item("IdTipoFormaPago") = GetPaymentMethodControl().IndiceFormaPago
                drwFactura.Item("IdTipoFormaPagoSAT") = GetPaymentMethodControl().TipoFormaPago
                drwFactura.Item("IdControlDesembolso") = GetPaymentMethodControl().TipoCredito
                drwFactura.Item("CantidadADeducir") = Decimal.Round(dcPermisoAduana * GetCurrencyDisplay().TipoCambio, 6)
                ' Each tax writes its rate and converted amount into columns named from the tax's
                ' Base, and is also registered with objImpuestos using the unconverted amount.
                For Each celImpuesto As celImpuesto In colImpuestos
                    drwFactura.Item(CAMPO_PREFIJO_NOMBRE_IMPUESTO & celImpuesto.Base) = celImpuesto.Porcentaje
                    drwFactura.Item(CAMPO_PREFIJO_IMPUESTO & celImpuesto.Base) = Decimal.Round(sglPorcentajesImpuestos(celImpuesto.Numero - 1) * GetCurrencyDisplay().TipoCambio, 6)
                    'Agregar los impuestos del documento
                    objImpuestos.AgregarImpuesto(celImpuesto.Numero, celImpuesto.Porcentaje, sglPorcentajesImpuestos(celImpuesto.Numero - 1))
                Next
                drwFactura.Item("Caic") = Me.ClientIndex
                drwFactura.Item("IdTipoFacturacionSurtido") = dcEstadoSurtido.Facturado
                AppGlobals.Connection.Guardar("Factura", True)
                ' IdFactura is read only after Guardar, because the saved row is what carries the
                ' new key used by objImpuestos.Guardar and by every detail row.
                lgCodigoDocumento = CLng(drwFactura.Item("IdFactura"))
                objImpuestos.Guardar(lgCodigoDocumento, GetCurrencyDisplay().TipoCambio)
                drwFactura = Nothing
            Finally
                If tblFactura IsNot Nothing Then tblFactura.Dispose()
            End Try
        Finally
            If objImpuestos IsNot Nothing Then objImpuestos.Dispose()
        End Try

        Dim tblDetalles As DataTable = AppGlobals.Connection.Consultar("FacturaDetalle", "Factura", True, True)
        Try
            ' One FacturaDetalle row is added per Concepto, and sr numbers them "Factura 1",
            ' "Factura 2" and so on.
            colNodos = objDocumentoCFDI.GetElementsByTagName(strNSXML & "Concepto")
            Dim sr As Integer = 1
            For Each objetoNodo As XmlElement In colNodos
                Dim blnEncontrado As Boolean = False
                Dim lgPartida As Long = 0
                Dim drwDetalles As DataRow = tblDetalles.NewRow()
                tblDetalles.Rows.Add(drwDetalles)
                AppGlobals.Connection.ValoresPredeterminados(tblDetalles, drwDetalles)
                drwDetalles.Item("IdEmpresa") = lgCodigoDocumento
                drwDetalles.Item("IdTipoDetalle") = dcTipoObjeto.Producto
                drwDetalles.Item("IdMoneda") = GetCurrencyDisplay().IndiceMoneda
                drwDetalles.Item("TipoCambio") = GetCurrencyDisplay().TipoCambio
                For Each celImpuesto As celImpuesto In colImpuestos
                    drwDetalles.Item(CAMPO_PREFIJO_NOMBRE_IMPUESTO & celImpuesto.Base) = celImpuesto.Porcentaje
                Next
                drwDetalles.Item("IdTipoDocumentoEstado") = objetoNodo.GetAttribute("ClaveUnidad")
                drwDetalles.Item("IdTipoProducto") = 1
                drwDetalles.Item("Partida") = "Factura " & CStr(sr)
                drwDetalles.Item("CantidadADeducir") = Mid(objetoNodo.GetAttribute("Descripcion"), 1, 255)
                drwDetalles.Item("Fecha") = Decimal.Round(1, 6)
                Dim dcTotalImpuestosDetalles As Decimal = 0
                For Each celImpuesto As celImpuesto In colImpuestos
                    ' Each line's tax is Importe × rate / 100 × exchange rate. An Importe of 100
                    ' at 16 with a rate of 1 gives 16, and the line Total becomes 116. CDec parses
                    ' with the current culture, unlike the Val calls above.
                    drwDetalles.Item(CAMPO_PREFIJO_IMPUESTO & celImpuesto.Base) = Decimal.Round((CDec(objetoNodo.GetAttribute("Importe")) * (celImpuesto.Porcentaje / 100)) * GetCurrencyDisplay().TipoCambio, 6)
                    dcTotalImpuestosDetalles += CDec(drwDetalles.Item(CAMPO_PREFIJO_IMPUESTO & celImpuesto.Base))
                Next
                drwDetalles.Item("Cantidad") = Decimal.Round(CDec(objetoNodo.GetAttribute("Cantidad")), 6)
                drwDetalles.Item("PrecioUnitario") = Decimal.Round(CDec(objetoNodo.GetAttribute("ValorUnitario")) * GetCurrencyDisplay().TipoCambio, 6)
                drwDetalles.Item("CantidadFacturar") = Decimal.Round(CDec(objetoNodo.GetAttribute("Importe")) * GetCurrencyDisplay().TipoCambio, 6)
                drwDetalles.Item("Total") = Decimal.Round((CDec(objetoNodo.GetAttribute("Importe")) + dcTotalImpuestosDetalles) * GetCurrencyDisplay().TipoCambio, 6)
                ' Each detail row is saved as it is built, and the call after the loop saves once
                ' more with True.
                AppGlobals.Connection.Guardar("Factura", False)
                lgPartida = CLng(drwDetalles.Item("IdFactura"))
                drwDetalles = Nothing
                sr += 1
            Next
            AppGlobals.Connection.Guardar("Factura", True)
        Finally
            If tblDetalles IsNot Nothing Then tblDetalles.Dispose()
        End Try

        'Actualizar los detalles del CFDI
        Call ImportXmlInvoice(lgCodigoDocumento, objDocumentoCFDI, strNSXML, dcImporte, strCodigoClienteFactura)
        ' When IVA was added, the imported IVA concept is stored only if the retention box is
        ' checked. The IVA entry is then replaced with a plain 16 percent IVA, so the payment
        ' schedule below uses that rate.
        If blnConIVAAgregado Then
            If GetRetentionCheckBox().Checked Then Call GuardarConceptoIVAImportado(lgCodigoDocumento, strNSXML, strCodigoClienteFactura, fdFechaCFDI)
            'Eliminar el impuesto extra
            colImpuestos.Remove(PREFIJO_LLAVE_IMPUESTO & "1")
            'Agregar el impuesto de IVA encontrado para el IVA
            Dim celImpuesto As New celImpuesto
            celImpuesto.Porcentaje = 16
            celImpuesto.Numero = 1
            celImpuesto.Nombre = "IVA"
            colImpuestos.Add(celImpuesto, PREFIJO_LLAVE_IMPUESTO & "1")
        End If
        'Crear el cargo para el documento
        If dcImporteTotal > 0 Then
            '¿Es el monto del cargo?
            Call AppGlobals.Connection.AgregarCargo(lgCodigoDocumento, lgCodigoDocumento, lgCodigoTipoFacturaCFDI, dcImporteTotal * GetCurrencyDisplay().TipoCambio, fdFecha, lgCodigoTipoFacturaCFDI, fdFecha, CompanyId, True)
        Else
            '¿Quitar el cargo?
            Call AppGlobals.Connection.Ejecutar("Delete From CuentaDeCliente Where IdCuentaDeCliente = " & CStr(lgCodigoDocumento) & " And IdTipoDocumento = 204", False)
        End If
        'Crear el pago del documento
        If dcImporteTotal > 0 Then
            ' A TipoFormaPago of 1 records one payment for the full XML Total and marks the
            ' customer account entry as paid. Any other value builds a schedule from the subtotal
            ' less discount, the form total and the taxes, and a failed schedule returns False.
            If GetPaymentMethodControl().TipoFormaPago = 1 Then
                'Crear el pago del documento
                Call AppGlobals.Connection.AgregarCargo(lgCodigoDocumento, ClientIndex, dcTipoObjeto.UbicacionDePago, dcImporte * GetCurrencyDisplay().TipoCambio, fdFecha, lgCodigoTipoFacturaCFDI, fdFecha, CompanyId, True)
                Call AppGlobals.Connection.Ejecutar("Update CuentaDeCliente Set Pago = 1 Where IdCuentaDeCliente = " & CStr(lgCodigoDocumento) & " And IdTipoDocumento = 204", False)
            Else
                '********************************************************************************************************************************************
                'CFDi por parcialidades
                '********************************************************************************************************************************************
                If Not CreatePaymentSchedule(lgCodigoDocumento, dcCantidad, dcImporteTotal, colImpuestos) Then Return False
            End If
        End If
        ' Reached after the charge and payment steps, or directly when the form total is 0 or
        ' less.
        Return True
    End Function

End Class
