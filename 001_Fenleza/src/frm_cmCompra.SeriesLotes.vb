' Manages serial numbers, lots and pedimentos on the lines of a purchase document.
' GetCaptureControl holds the document lines, and each line's celPartida carries a
' ColeccionSerieLotePedimento; GetLineCaptureControl holds the sub-rows being captured for the
' selected line. HandleCellChanged runs ValidateSerialLotes on each edit to those sub-rows, then
' copies values down into blank rows below. SetColumnEditability and ComputeSerialFlags adjust the
' grid for the current document type. OpenSerialLotForm keeps the form disabled until its child
' window closes, and RegisterPayment and RunGeneralProcess post the document's payment and
' inventory work.
Imports DrataLor.Estructuras
Imports objCaptura.Captura
Imports objUbicacion.Ubicacion
Imports System.Data.SqlClient
Imports DrataLor
Imports System.Text

Partial Public Class frm_cmCompra
    Inherits frmDatos

    ''' <summary>
    ''' Fila is a row of sender, but validation always uses the selected line of the main grid. The
    ''' ModificandoCampo flag makes any nested call, made while a value is written back into the
    ''' cell, leave at once. That keeps the cleanup from validating its own write.
    ''' </summary>
    Private Sub HandleCellChanged(ByVal sender As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByVal Valor As Object)

        Dim celP As celPartida
        Dim RenglonOrigen As Integer

        ' With no object on the selected main line there is nothing to validate or copy, so
        ' neither Select block runs.
        celP = GetCaptureControl().Objeto(GetCaptureControl().LineaSeleccionada)
        If celP Is Nothing Then Exit Sub
        Select Case Campo
            Case StringTable.GetString(-943692287), StringTable.GetString(-943665291), StringTable.GetString(-943708156), StringTable.GetString(-943665276)
                If ModificandoCampo Then
                    Exit Sub
                Else
                    ModificandoCampo = True
                    If ValidateSerialLotes(GetCaptureControl().LineaSeleccionada) Then
                        ' The value is stored as text, upper-cased and trimmed, with the same
                        ' formatting ValidateSerialLotes applies before it compares. For example,
                        ' " ab12 " is stored as "AB12" and then matches "AB12" typed on another
                        ' row.
                        sender.Valor(Campo, Fila) = AppGlobals.Functions.Formato(Valor, tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, cgSistema)
                        ' A duplicate gets a message and an emptied cell. The rejected value is
                        ' never kept in the grid.
                        sender.Valor(Campo, Fila) = String.Empty
                    End If
                    ModificandoCampo = False
                End If
        End Select

        Select Case Campo
            Case StringTable.GetString(-943653969)
                ' This is a fill-down. Each later row whose first column here is empty takes these
                ' three columns from Fila, and rows that already have a value are skipped without
                ' stopping the loop. For example, with Fila 2, an empty row 3, a filled row 4 and
                ' an empty row 5, only rows 3 and 5 are copied.
                For RenglonOrigen = Fila + 1 To GetLineCaptureControl().TotalLineas()
                    If CStr(GetLineCaptureControl().Valor(StringTable.GetString(-943665291), RenglonOrigen)).Length = 0 Then
                        GetLineCaptureControl().Valor(StringTable.GetString(-943665291), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943665291), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943654010), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943654010), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943653969), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943653969), Fila)
                    End If
                Next
            Case StringTable.GetString(-943653927)
                For RenglonOrigen = Fila + 1 To GetLineCaptureControl().TotalLineas()
                    ' The same fill-down for this group of five columns, except that a row counts
                    ' as blank when the trigger column converts to 0.
                    If CInt(GetLineCaptureControl().Valor(StringTable.GetString(-943653927), RenglonOrigen)) = 0 Then
                        GetLineCaptureControl().Valor(StringTable.GetString(-943708156), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943708156), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943653966), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943653966), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943665276), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943665276), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943705297), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943705297), Fila)
                        GetLineCaptureControl().Valor(StringTable.GetString(-943653927), RenglonOrigen) = GetLineCaptureControl().Valor(StringTable.GetString(-943653927), Fila)
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' This method only ever sets UltimaFila to True and never resets it, so the caller's starting
    ''' value stands otherwise. Cancelar and despuesIdentificador are left untouched.
    ''' </summary>
    Private Sub ComputeSerialFlags(ByVal sender As objCaptura.Captura, ByVal Fila As Integer, ByRef UltimaFila As Boolean, ByRef Cancelar As Boolean, ByRef despuesIdentificador As Object)

        Dim celP As celPartida

        celP = GetCaptureControl().Objeto(GetCaptureControl().LineaSeleccionada)
        If celP.ManejaNumeroSerie = 1 Then
            ' Serial-tracked products force the last-row flag, except when an existing cancelled
            ' invoice (_documentIndex > 0) is being viewed.
            If Not (_documentIndex > 0 And _objectType = dcTipoObjeto.cmFacturaCancelada) Then
                UltimaFila = True
            End If
        End If

        Select Case _objectType
            Case dcTipoObjeto.cmDevolucion
                UltimaFila = True
            Case dcTipoObjeto.cmFactura
                ' An invoice forces the flag when it has no source document type, or when the grid
                ' holds exactly one line.
                If _documentType = dcTipoObjeto.Ninguno Then
                    UltimaFila = True
                ElseIf sender.TotalLineas() = 1 Then
                    UltimaFila = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A zero total posts nothing. Otherwise two entries are posted with the same converted amount:
    ''' one against the document itself and one against the supplier index from the customer-code
    ''' control. For example, _total 100 and TipoCambio 17.5 post 1750 in both calls.
    ''' </summary>
    Private Sub RegisterPayment(ByVal PagoFecha As Date)
        If _total = 0 Then Exit Sub
        AppGlobals.Connection.AgregarPago(Indice, Indice, _objectType, _total * GetCurrencyControl().TipoCambio, PagoFecha, _objectType, PagoFecha, Empresa, True)
        AppGlobals.Connection.AgregarPago(Indice, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Proveedor, _total * GetCurrencyControl().TipoCambio, PagoFecha, _objectType, PagoFecha, Empresa, True)
    End Sub

    ''' <summary>
    ''' SendKeys delivers Enter to whichever control has focus once the modify flag is set. The
    ''' result therefore depends on focus at that moment.
    ''' </summary>
    Private Sub EnableModifying(ByVal sender As Object)
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send("{Enter}")
    End Sub

    Private Sub OnSerialLotClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenSerialLotForm()
    End Sub

    ''' <summary>
    ''' This runs a pseudo-modal child window. The form opens modeless with Me as owner, the rest of
    ''' the form is disabled, and the message loop keeps running while it waits. The quantity of the
    ''' selected line and the company's quantity decimals are passed in, presumably so the child can
    ''' size its capture.
    ''' </summary>
    Private Sub OpenSerialLotForm()
        Dim linea As objCaptura.Captura.capLinea

        Dim celP As celPartida
        celP = GetCaptureControl().Objeto(GetCaptureControl().LineaSeleccionada)
        If celP Is Nothing Then Exit Sub

        linea = GetCaptureControl().Lineas(GetCaptureControl().LineaSeleccionada)

        Using Forma As New frm_alSerieLotePedimento()
            With Forma
                .Cargar(Empresa, GetLineCaptureControl(), CDec(linea.Valor(cgCpaPartidaCantidad)), _datosEmpresa.DecimalCantidades, celP, GetCaptureControl(), GetCaptureControl().LineaSeleccionada, _objectType)
                AppGlobals.Functions.CentrarForma(Me, Forma)
                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)

                ' DoEvents keeps both windows responsive, and the sleep keeps the wait from
                ' spinning the CPU. The form is re-enabled only after Abierto turns False, and
                ' Using disposes the child after that.
                While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While

                GeneralHabilitado(True)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' The message shown is chosen by the numeric value of the celError code.
    ''' </summary>
    Private Sub ShowCaptureError(ByVal sender As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByRef Valor As Object, ByVal Errores As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), CInt(Errores)), MsgBoxStyle.Information, cgSistema)
    End Sub

    ''' <summary>
    ''' All eleven columns are first reset to Normal, so settings left over from a previous line
    ''' never carry over. Document types other than the two handled below keep every column
    ''' editable.
    ''' </summary>
    Private Sub SetColumnEditability(ByVal celP As celPartida)
        With GetLineCaptureControl()
            ' Redrawing is suspended so the grid repaints once, at the end, rather than after
            ' every column change.
            .Dibujar = False
            .ColumnaEditable(cgCpaPartidaCantidad) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943654005)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943692287)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943665291)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943654010)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943653969)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943708156)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943653966)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943665276)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943705297)) = objCaptura.Captura.celEditable.Normal
            .ColumnaEditable(StringTable.GetString(-943653927)) = objCaptura.Captura.celEditable.Normal

            Select Case _objectType
                ' For returns, each tracking kind the product uses makes its key columns
                ' capture-per-row, and some of the related columns read-only or
                ' read-only-importable.
                Case dcTipoObjeto.cmDevolucion
                    If celP.ManejaNumeroSerie = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943654005)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943692287)) = objCaptura.Captura.celEditable.CaptureFila
                    End If
                    If celP.ManejaLote = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943665291)) = objCaptura.Captura.celEditable.CaptureFila
                        .ColumnaEditable(StringTable.GetString(-943654010)) = objCaptura.Captura.celEditable.LecturaImporta
                        .ColumnaEditable(StringTable.GetString(-943653969)) = objCaptura.Captura.celEditable.LecturaImporta
                    End If
                    If celP.ManejaPedimento = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943708156)) = objCaptura.Captura.celEditable.CaptureFila
                        .ColumnaEditable(StringTable.GetString(-943653966)) = objCaptura.Captura.celEditable.LecturaImporta
                        .ColumnaEditable(StringTable.GetString(-943665276)) = objCaptura.Captura.celEditable.CaptureFila
                        .ColumnaEditable(StringTable.GetString(-943705297)) = objCaptura.Captura.celEditable.CaptureFila
                        .ColumnaEditable(StringTable.GetString(-943653927)) = objCaptura.Captura.celEditable.CaptureFila
                    End If
                ' A cancelled invoice is view-only, so every tracking column is made read-only. A
                ' product without serials has its quantity locked instead of its serial columns.
                Case dcTipoObjeto.cmFacturaCancelada
                    If celP.ManejaNumeroSerie = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943654005)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943692287)) = objCaptura.Captura.celEditable.Lectura
                    Else
                        .ColumnaEditable(cgCpaPartidaCantidad) = objCaptura.Captura.celEditable.Lectura
                    End If
                    If celP.ManejaLote = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943665291)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943654010)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943653969)) = objCaptura.Captura.celEditable.Lectura
                    End If
                    If celP.ManejaPedimento = 1 Then
                        .ColumnaEditable(StringTable.GetString(-943708156)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943653966)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943665276)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943705297)) = objCaptura.Captura.celEditable.Lectura
                        .ColumnaEditable(StringTable.GetString(-943653927)) = objCaptura.Captura.celEditable.Lectura
                    End If
            End Select
            .Dibujar = True
        End With
    End Sub

    ''' <summary>
    ''' Returns False on the first duplicate found, otherwise True. Three attributes are compared,
    ''' and an attribute counts as matching when the product's Maneja flag for it is 0. A product
    ''' that tracks none of the three therefore makes any two entries count as equal.
    ''' </summary>
    Private Function ValidateSerialLotes(ByVal Fila As Integer) As Boolean
        Dim linea, lineatemp As objCaptura.Captura.capLinea
        Dim lSerieLote As celSerieLotePedimento
        Dim lSerieLoteTemp As celSerieLotePedimento 'es la serie lote pedimento comparada
        Dim celP As celPartida
        Dim VieneSerieLote As Boolean = True

        ' Phase one compares every pair of distinct main lines that share the same key column,
        ' entry by entry across their stored collections. Each pair is visited in both orders, and
        ' the Maneja flags come from the outer line.
        For Each linea In GetCaptureControl().Lineas
            For Each lineatemp In GetCaptureControl().Lineas
                If linea.Index = lineatemp.Index Then Continue For
                If CStr(linea.Valor(StringTable.GetString(-943692747))) = CStr(lineatemp.Valor(StringTable.GetString(-943692747))) Then
                    For Each lSerieLote In CType(linea.Objeto, celPartida).ColeccionSerieLotePedimento
                        For Each lSerieLoteTemp In CType(lineatemp.Objeto, celPartida).ColeccionSerieLotePedimento
                            celP = CType(linea.Objeto, celPartida)
                            VieneSerieLote = ((celP.ManejaNumeroSerie = 0 Or (celP.ManejaNumeroSerie = 1 And lSerieLote.NumeroSerie = lSerieLoteTemp.NumeroSerie)) And _
                            (celP.ManejaLote = 0 Or (celP.ManejaLote = 1 And lSerieLote.NumeroLote = lSerieLoteTemp.NumeroLote)) And _
                            (celP.ManejaPedimento = 0 Or (celP.ManejaPedimento = 1 And lSerieLote.NumeroPedimento = lSerieLoteTemp.NumeroPedimento)))
                            If VieneSerieLote Then Return False
                            celP = Nothing
                        Next
                    Next
                End If
            Next
        Next

        ' A Fila of 0 skips the sub-row checks and the database lookup below, leaving only the
        ' stored-collection comparison.
        If Fila > 0 Then
            Dim lineaFila As objCaptura.Captura.capLinea = GetCaptureControl().Lineas(Fila)
            Dim lineaOtra, lineaCaptura As objCaptura.Captura.capLinea
            Dim lSerie As celSerieLotePedimento
            Dim NumeroSerie, NumeroLote, NumeroPedimento As String
            Dim SerieOtra, LoteOtra, PedimentoActual, SerieActual, LoteActual, PedimentoOtra As String

            ' Phase two checks the entries stored on other main lines with the same key against
            ' every captured sub-row. A tracked attribute matches only when the captured value is
            ' non-empty, so blank rows never count as duplicates.
            For Each lineaOtra In GetCaptureControl().Lineas
                If lineaOtra.Index <> lineaFila.Index AndAlso CStr(lineaOtra.Valor(StringTable.GetString(-943692747))) = CStr(lineaFila.Valor(StringTable.GetString(-943692747))) Then
                    For Each lSerie In CType(lineaOtra.Objeto, celPartida).ColeccionSerieLotePedimento
                        For Each lineaCaptura In GetLineCaptureControl().Lineas
                            celP = CType(lineaFila.Objeto, celPartida)
                            NumeroSerie = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            NumeroLote = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            NumeroPedimento = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            If (celP.ManejaNumeroSerie = 0 Or (celP.ManejaNumeroSerie = 1 And NumeroSerie.Length > 0 And lSerie.NumeroSerie = NumeroSerie)) And _
                            (celP.ManejaLote = 0 Or (celP.ManejaLote = 1 And NumeroLote.Length > 0 And lSerie.NumeroLote = NumeroLote)) And _
                            (celP.ManejaPedimento = 0 Or (celP.ManejaPedimento = 1 And NumeroPedimento.Length > 0 And lSerie.NumeroPedimento = NumeroPedimento)) Then
                                Return False
                            End If
                            celP = Nothing
                        Next
                    Next
                End If
            Next

            ' Phase three compares the selected sub-row with each other sub-row. For example, for
            ' a product that tracks only serials, "A1" on the selected row and "A1" on another row
            ' return False, while an empty selected serial never matches.
            For Each lineaCaptura In GetLineCaptureControl().Lineas
                If lineaCaptura.Index <> GetLineCaptureControl().LineaSeleccionada Then
                    celP = CType(lineaFila.Objeto, celPartida)
                    SerieOtra = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    LoteOtra = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    PedimentoActual = AppGlobals.Functions.Formato(CStr(GetLineCaptureControl().Valor(StringTable.GetString(-943708156), GetLineCaptureControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    SerieActual = AppGlobals.Functions.Formato(CStr(GetLineCaptureControl().Valor(StringTable.GetString(-943692287), GetLineCaptureControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    LoteActual = AppGlobals.Functions.Formato(CStr(GetLineCaptureControl().Valor(StringTable.GetString(-943665291), GetLineCaptureControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    PedimentoOtra = AppGlobals.Functions.Formato(CStr(lineaCaptura.Valor(StringTable.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    If (celP.ManejaNumeroSerie = 0 Or (celP.ManejaNumeroSerie = 1 And SerieActual.Length > 0 And SerieOtra = SerieActual)) And _
                    (celP.ManejaLote = 0 Or (celP.ManejaLote = 1 And LoteActual.Length > 0 And LoteOtra = LoteActual)) And _
                    (celP.ManejaPedimento = 0 Or (celP.ManejaPedimento = 1 And PedimentoOtra.Length > 0 And PedimentoActual = PedimentoOtra)) Then
                        Return False
                    End If
                    celP = Nothing
                End If
            Next

            celP = CType(lineaFila.Objeto, celPartida)
            ' Serial-tracked products also get a database count for the selected serial, company
            ' and product, with single quotes in the serial doubled. A count above zero only shows
            ' message 40 and does not change the True result.
            If celP.ManejaNumeroSerie = 1 Then
                Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943611432) & _
                    CStr(GetLineCaptureControl().Valor(StringTable.GetString(-943692287), GetLineCaptureControl().LineaSeleccionada)).Replace("'", "''") & _
                    StringTable.GetString(-943611882) & CStr(Empresa) & _
                    StringTable.GetString(-943682064) & CStr(CType(lineaFila.Objeto, celPartida).IndiceProducto), True)
                    If CLng(Tabla.Rows(0)(StringTable.GetString(-943711212))) > 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 40, String.Empty), MsgBoxStyle.Information, cgSistema)
                    End If
                End Using
            End If
            celP = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Clears all captured sub-rows of the line grid.
    ''' </summary>
    Private Sub OnClearLinesClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GetLineCaptureControl().BorrarLineas(True)
    End Sub

    ''' <summary>
    ''' If the renderer reports cancelled right after it is built, nothing is added or printed and
    ''' the method still returns True. False comes only from a cancellation during Print, which is
    ''' reported with a message. GeneralHabilitado is passed so Print can enable and disable the
    ''' form while it runs.
    ''' </summary>
    Private Function RunGeneralProcess(ByVal EsAlta As Boolean) As Boolean
        Using Descontar As New InvoiceRenderer(Indice, _objectType, AppGlobals.Connection, True, EsAlta, String.Empty, 1, 0L)
            If Not Descontar._cancelled Then
                Descontar.AddItem(Indice, _objectType, Nothing)
                Descontar.Print(AddressOf Me.GeneralHabilitado, Me)
                If Descontar._cancelled Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(cgMsgDescontarInventarioError, 19), MsgBoxStyle.Information, cgSistema)
                    Return False
                End If
            End If
        End Using
        Return True
    End Function
End Class
