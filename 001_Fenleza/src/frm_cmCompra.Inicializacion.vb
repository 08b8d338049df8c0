' Builds the purchase form's capture area and wires its behaviour. InitializeControls loads the
' company's purchase-invoice taxes into _taxes and then calls FillTaxLines, which sizes and fills
' the footer table from that collection. The order matters because the table's row count is
' derived from _taxes.Count. InitializeControls then zeroes the tax amounts, writes the totals,
' moves and restyles the top and toolstrip panels, and subscribes the form's handlers to the
' capture grids, the header fields and the buttons.
Imports System.Xml.Serialization
Imports DrataLor.Estructuras
Imports DrataLor
Imports objCaptura.Captura
Imports objContenidos.Contenidos

Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region "Inicialización "

    Private Sub InitializeControls()
        '-----------------------------------------------------
        ' Obtener impuestos 
        '-----------------------------------------------------
        AppGlobals.Connection.CargarImpuestos(_taxes, Empresa, imImpuestos.imiImpuesto, 0, dcTipoObjeto.tboFacturaCompra, String.Empty, String.Empty, True)

        '-----------------------------------------------------
        ' Inicializar captura 
        '-----------------------------------------------------
        FillTaxLines()
        ' Creates a new five-slot array (indices 0 to 4) holding only zeros, so WriteTotals starts
        ' from zeroed tax amounts.
        _taxAmounts = New Decimal(4) {}
        WriteTotals()

        '-----------------------------------------------------
        ' Textos de la ventana 
        '-----------------------------------------------------
        GetTopPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetTopPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        ' After the top panel is reparented into the detail panel, BringToFront places it above
        ' that panel's other children in z-order; the toolstrip panel below follows the same two
        ' steps.
        GetTopPanel().Parent = GetDetailPanel()
        GetTopPanel().BringToFront()
        GetToolStripPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetToolStripPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        GetToolStripPanel().Parent = GetDetailPanel()
        GetToolStripPanel().BringToFront()
        GetSearchTextBox().BackColor = AppGlobals.ColorPalette.FondoVentana(False)
        ' The header panel gets a fixed height of 120, whatever its designer height was.
        ObtenerPanelCabecera().Height = 120

        '-----------------------------------------------------
        ' Responder a los eventos de captura 
        '-----------------------------------------------------
        AddHandler GetCaptureControl().BotonAplicado, AddressOf HandleCaptureAction
        ' Handlers are added and never removed here, so this routine must run only once per form
        ' instance to avoid duplicate calls.
        AddHandler GetCaptureControl().CampoProcesando, AddressOf ValidateQuantity
        AddHandler GetCaptureControl().CampoAplicado, AddressOf OnCellValueChanged
        AddHandler GetCaptureControl().CampoModificado, AddressOf EnableModifyButton
        AddHandler GetCaptureControl().Errores, AddressOf ShowCellError
        AddHandler GetCaptureControl().LineaCompleta, AddressOf ValidateRowAndAppend
        AddHandler GetCaptureControl().QuitarLinea, AddressOf CheckRowCommission
        AddHandler GetCaptureControl().LineaEliminada, AddressOf OnLineCountChanged
        AddHandler GetLineCaptureControl().BotonAplicado, AddressOf ValidateDateCell
        AddHandler GetLineCaptureControl().CampoAplicado, AddressOf HandleCellChanged
        AddHandler GetLineCaptureControl().QuitarLinea, AddressOf ComputeSerialFlags
        AddHandler GetLineCaptureControl().LineaEliminada, AddressOf NumberLines
        ' All three header fields share one Modificado handler, so that handler must work out
        ' which control raised the event.
        AddHandler GetCustomerCodeControl().Modificado, AddressOf HandleToolbarAction
        AddHandler GetDocumentFolioControl().Modificado, AddressOf HandleToolbarAction
        AddHandler GetPaymentMethodControl().Modificado, AddressOf HandleToolbarAction
        ' Several buttons share a handler: Save and TopCancel use one, Delete and Ok use another,
        ' and the Refresh and Accept buttons use a third.
        AddHandler SaveButton.Click, AddressOf OnShowLayoutClick
        AddHandler TopCancelButton.Click, AddressOf OnShowLayoutClick
        AddHandler PrintButton.Click, AddressOf OnActionOneClick
        AddHandler DeleteButton.Click, AddressOf OnCancelClick
        AddHandler OkButton.Click, AddressOf OnCancelClick
        AddHandler CloseButton.Click, AddressOf OnActionTwoClick
        AddHandler GetNewButton().Click, AddressOf OnSerialLotClick
        AddHandler GetEditButton().Click, AddressOf OnClearLinesClick
        AddHandler GetRefreshButton().Click, AddressOf OnDateButtonClick
        AddHandler GetAcceptButton().Click, AddressOf OnDateButtonClick
    End Sub

    Private Sub FillTaxLines()
        '-----------------------------------------------------
        ' Definir las columnas de captura
        '-----------------------------------------------------
        Dim anColumnasCaptura As Integer = 3 + _taxes.Count
        ' The commission column counts only for the service purchase and service invoice types,
        ' and only with a positive extra charge; with no taxes the count is three, or four with
        ' commission.
        Select Case _objectType
            ' This Select only adjusts the count; the matching optional row is added by the second
            ' Select below, so both must keep the same conditions.
            Case dcTipoObjeto.tboCompraServicio, dcTipoObjeto.tboFacturServicio
                If _extraCharge > 0D Then
                    anColumnasCaptura += 1
                End If
        End Select
        ' The capture panel is given a fixed 110 by 110 size before the footer table is built.
        GetCapturePanel().Size = New Size(110, 110)
        ' The count matches the rows added below: two fixed rows, one per tax, one more fixed row
        ' and the optional row. For example, two taxes on a service purchase with a positive extra
        ' charge give 3 + 2 + 1 = 6.
        Dim oCol As Control = AppGlobals.CreateTwoColumnTable(GetFooterPanel2(), anColumnasCaptura)
        Dim lnColIm As Integer
        Dim loImpuesto As celImpuesto
        '-----------------------------------------------------
        ' Definir columnas mandatorias 
        '-----------------------------------------------------
        AppGlobals.AddLabelPair(oCol, StringDecoder.GetString(-943658899), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 3, String.Empty))
        AppGlobals.AddLabelPair(oCol, StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943603826), 1, String.Empty))

        '-----------------------------------------------------
        ' ENCABEZADO DE IMPUESTOS 
        '-----------------------------------------------------
        For Each loImpuesto In _taxes
            ' Each tax row is keyed by a common prefix joined to the tax's Numero and labelled
            ' with its Nombre, in the order the tax collection enumerates.
            AppGlobals.AddLabelPair(oCol, StringDecoder.GetString(-943707745) & CStr(loImpuesto.Numero), loImpuesto.Nombre)
        Next

        AppGlobals.AddLabelPair(oCol, StringDecoder.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 2, String.Empty))

        '-----------------------------------------------------
        ' Definir columnas opcionales
        '-----------------------------------------------------
        Select Case _objectType
            Case dcTipoObjeto.tboCompraServicio, dcTipoObjeto.tboFacturServicio
                '-----------------------------------------------------
                ' ENCABEZADO DE CONCEPTO SERVICIOS 
                '-----------------------------------------------------
                If _extraCharge > 0D Then
                    AppGlobals.AddLabelPair(oCol, StringDecoder.GetString(-943710164), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 4, String.Empty))
                End If
        End Select

        ' The table is fitted only after every row pair exists, so its size reflects the final row
        ' count.
        AppGlobals.FitHeaderPanel(GetFooterPanel2())
        oCol = Nothing

        ' Only tax slots 1 and 2 are checked. A slot whose key is not in _taxes has its grid
        ' column locked, and the Columnas.Contains check skips grids that lack that column.
        For lnColIm = 1 To 2
            If Not _taxes.Contains(StringDecoder.GetString(-943694192) & CStr(lnColIm)) Then
                '-----------------------------------------------------
                ' Hacer todos aquellos impuestos de columnas no usadas 
                ' de tipo no modificable 
                '-----------------------------------------------------
                If GetCaptureControl().Columnas.Contains(StringDecoder.GetString(-943707745) & CStr(lnColIm)) Then GetCaptureControl().ColumnaEditable(StringDecoder.GetString(-943707745) & CStr(lnColIm)) = celEditable.ceeNoModificable
            End If
        Next lnColIm

        If GetCaptureControl().Dibujar Then
            GetCaptureControl().Dibujar = True
        End If
    End Sub

#End Region

End Class
