' Adds the serial, lot and pedimento handling to the document-entry form, plus a polling date/time
' picker, context keys and a button-action dispatcher. The main capture grid (GetCapturaControl)
' holds document lines, each carrying a celPartida item. The second grid (GetSecondCapturaControl)
' holds the serial/lot/pedimento rows of the selected main line. That item's ManejaNumeroSerie,
' ManejaLote and ManejaPedimento flags, together with _objectType and ObjectSubType, decide which
' second-grid columns can be edited, whether rows lock and how uniqueness is checked. Button
' clicks are routed by the button's Name into selection dialogs, whose results come back through
' ApplyDocumentCell.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura
Imports objCaptura.Captura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Returns True only when the picker closes without being cancelled; the chosen value arrives
    ''' through the OnDateSelected handler, not through the return value.
    ''' </summary>
    Private Function ShowDateTimeSelector() As Boolean
        Dim selector As frmSeleccionarFechaHora
        ' Not binds tighter than And, so this reads (Not GuardarVisible) And IsValidated; only
        ' that combination skips the picker.
        If Not GuardarVisible And IsValidated Then
            Return False
        End If
        ' The picker is shown modeless with Show(Me), yet the method still blocks: it polls
        ' selector.Abierto below while the rest of the form is disabled through GeneralHabilitado.
        Using frm As New frmSeleccionarFechaHora
            selector = frm
            AddHandler selector.Seleccionados, AddressOf OnDateSelected
            ' The initial date comes from the print button's Tag; CDate throws
            ' InvalidCastException if that Tag cannot be converted to a date.
            selector.Fecha = CDate(GetPrintButton().Tag)
            selector.Cargar(Now, Date.MaxValue, False, 4, False)
            AppGlobals.Functions.CentrarForma(Me, frm)
            selector.ShowInTaskbar = False
            selector.Show(Me)
            GeneralHabilitado(False)
            ' DoEvents keeps messages flowing so the picker can be used and can raise
            ' Seleccionados; the sleep of AppGlobals.PollIntervalMs keeps the loop from spinning
            ' the CPU.
            Do While selector.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop
            GeneralHabilitado(True)
            ' The handler is detached before the Using block disposes the form; the early Return
            ' below still disposes it on the way out.
            RemoveHandler selector.Seleccionados, AddressOf OnDateSelected
            If selector.Cancelado Then
                Return False
            End If
            selector = Nothing
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Overwrites all six context key fields together, with no validation; a caller that means to
    ''' change only one key must pass the current values for the rest.
    ''' </summary>
    Public Sub SetContext(ByVal keyOne As Long, ByVal keyTwo As Long, ByVal keyThree As Long, ByVal keyFour As Long, ByVal keyFive As Long, ByVal keySix As Long)
        ContextKeyOne = keyOne
        ContextKeyTwo = keyTwo
        ContextKeyThree = keyThree
        ContextKeyFour = keyFour
        ContextKeyFive = keyFive
        ContextKeySix = keySix
    End Sub

    ''' <summary>
    ''' Every one of the eleven second-grid columns is first reset to celEditable value 5, and then
    ''' the object type and the item's flags override some of them. Drawing is suspended while this
    ''' runs so the grid repaints once. Object types not listed in the Select keep all eleven
    ''' columns at 5.
    ''' </summary>
    Private Sub ApplyColumnEditing(ByVal partida As celPartida)
        Dim cap As Captura = GetSecondCapturaControl()
        cap.Dibujar = False
        cap.ColumnaEditable(StringDecoder.GetString(-943707827)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943654005)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943692287)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943665291)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943654010)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943653969)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943708156)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943653966)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943665276)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943705297)) = CType(5, celEditable)
        cap.ColumnaEditable(StringDecoder.GetString(-943653927)) = CType(5, celEditable)
        ' Example for a return with ObjectSubType 0 and ManejaNumeroSerie = 1: column -943654005
        ' becomes 0 and column -943692287 becomes 2. With any other subtype, both columns become
        ' 0. An item without serial handling instead sets column -943707827 to 0.
        Select Case _objectType
            Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                If partida.ManejaNumeroSerie = 1 And ObjectSubType = CType(0, dcTipoObjeto) Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943654005)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943692287)) = CType(2, celEditable)
                ElseIf partida.ManejaNumeroSerie = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943654005)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943692287)) = CType(0, celEditable)
                Else
                    cap.ColumnaEditable(StringDecoder.GetString(-943707827)) = CType(0, celEditable)
                End If
                ' Lot and pedimento columns change only when the item handles them; if the flag is
                ' 0 they stay at the value 5 set above.
                If partida.ManejaLote = 1 And ObjectSubType = CType(0, dcTipoObjeto) Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943665291)) = CType(2, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943654010)) = CType(1, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653969)) = CType(1, celEditable)
                ElseIf partida.ManejaLote = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943665291)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943654010)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653969)) = CType(0, celEditable)
                End If
                If partida.ManejaPedimento = 1 And ObjectSubType = CType(0, dcTipoObjeto) Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943708156)) = CType(2, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653966)) = CType(1, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943665276)) = CType(2, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943705297)) = CType(2, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653927)) = CType(2, celEditable)
                ElseIf partida.ManejaPedimento = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943708156)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653966)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943665276)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943705297)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653927)) = CType(0, celEditable)
                End If
            ' For these document types the subtype is ignored; every column group the item handles
            ' is set to 0.
            Case dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque
                If partida.ManejaNumeroSerie = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943654005)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943692287)) = CType(0, celEditable)
                Else
                    cap.ColumnaEditable(StringDecoder.GetString(-943707827)) = CType(0, celEditable)
                End If
                If partida.ManejaLote = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943665291)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943654010)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653969)) = CType(0, celEditable)
                End If
                If partida.ManejaPedimento = 1 Then
                    cap.ColumnaEditable(StringDecoder.GetString(-943708156)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653966)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943665276)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943705297)) = CType(0, celEditable)
                    cap.ColumnaEditable(StringDecoder.GetString(-943653927)) = CType(0, celEditable)
                End If
        End Select
        cap.Dibujar = True
        cap = Nothing
    End Sub

    ''' <summary>
    ''' Returns False on the first duplicate found, True otherwise. Phase one always runs. Phases
    ''' two and three run only when linea &gt; 0, which is the main-grid line whose second-grid rows
    ''' are being edited.
    ''' </summary>
    Private Function ValidateSerialLotUniqueness(ByVal linea As Integer) As Boolean
        Dim partida As celPartida
        ' Phase one takes every ordered pair of distinct main lines with equal text in column
        ' -943692747 and compares each stored entry of one against each entry of the other. The
        ' flags are read from the first line's item.
        For Each lineaA As capLinea In GetCapturaControl().Lineas
            For Each lineaB As capLinea In GetCapturaControl().Lineas
                If lineaA.Index <> lineaB.Index AndAlso CStr(lineaA.Valor(StringDecoder.GetString(-943692747))) = CStr(lineaB.Valor(StringDecoder.GetString(-943692747))) Then
                    For Each serieA As celSerieLotePedimento In CType(lineaA.Objeto, celPartida).ColeccionSerieLotePedimento
                        For Each serieB As celSerieLotePedimento In CType(lineaB.Objeto, celPartida).ColeccionSerieLotePedimento
                            partida = CType(lineaA.Objeto, celPartida)
                            ' And binds tighter than Or, so each group means flag = 0 Or (flag = 1
                            ' And values equal). A field the item does not handle counts as
                            ' matching. For example, with only ManejaLote = 1, two entries both
                            ' holding lot "L1" fail. With all three flags at 0, any pair of
                            ' entries counts as a duplicate.
                            If (partida.ManejaNumeroSerie = 0 Or partida.ManejaNumeroSerie = 1 And serieA.NumeroSerie = serieB.NumeroSerie) And (partida.ManejaLote = 0 Or partida.ManejaLote = 1 And serieA.NumeroLote = serieB.NumeroLote) And (partida.ManejaPedimento = 0 Or partida.ManejaPedimento = 1 And serieA.NumeroPedimento = serieB.NumeroPedimento) Then
                                Return False
                            End If
                            partida = Nothing
                        Next
                    Next
                End If
            Next
        Next

        If linea > 0 Then
            Dim partidaActual, partidaOtra As celPartida
            Dim lineaActual As capLinea = GetCapturaControl().Lineas(linea)
            Dim lineaSerie As capLinea
            For Each otraLinea As capLinea In GetCapturaControl().Lineas
                ' Phase two compares each second-grid row against the entries stored on other main
                ' lines with the same column -943692747 text. Row values are normalised through
                ' Formato, upper-cased and trimmed; stored entry values are compared as they are.
                If otraLinea.Index <> lineaActual.Index AndAlso CStr(otraLinea.Valor(StringDecoder.GetString(-943692747))) = CStr(lineaActual.Valor(StringDecoder.GetString(-943692747))) Then
                    For Each serie As celSerieLotePedimento In CType(otraLinea.Objeto, celPartida).ColeccionSerieLotePedimento
                        For Each renglon As capLinea In GetSecondCapturaControl().Lineas
                            partidaActual = CType(lineaActual.Objeto, celPartida)
                            Dim numeroLote, numeroPedimento As String
                            Dim numeroSerie As String = AppGlobals.Functions.Formato(CStr(renglon.Valor(StringDecoder.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            numeroLote = AppGlobals.Functions.Formato(CStr(renglon.Valor(StringDecoder.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            numeroPedimento = AppGlobals.Functions.Formato(CStr(renglon.Valor(StringDecoder.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                            ' The Length > 0 tests mean an empty grid value never matches when its
                            ' flag is 1, so rows that are not yet filled in do not fail the check.
                            If (partidaActual.ManejaNumeroSerie = 0 Or partidaActual.ManejaNumeroSerie = 1 And numeroSerie.Length > 0 And serie.NumeroSerie = numeroSerie) And (partidaActual.ManejaLote = 0 Or partidaActual.ManejaLote = 1 And numeroLote.Length > 0 And serie.NumeroLote = numeroLote) And (partidaActual.ManejaPedimento = 0 Or partidaActual.ManejaPedimento = 1 And numeroPedimento.Length > 0 And serie.NumeroPedimento = numeroPedimento) Then
                                Return False
                            End If
                            partidaActual = Nothing
                        Next
                    Next
                End If
            Next

            ' Phase three compares the selected second-grid row with every other row of that grid,
            ' using the flags of lineaActual's item; the selected row's three values are re-read
            ' on each pass.
            For Each lineaSerie In GetSecondCapturaControl().Lineas
                If lineaSerie.Index <> GetSecondCapturaControl().LineaSeleccionada Then
                    partidaOtra = CType(lineaActual.Objeto, celPartida)
                    Dim loteSeleccionado, pedimentoOtro, serieSeleccionada, loteOtro, pedimentoSeleccionado As String
                    Dim serieOtra As String = AppGlobals.Functions.Formato(CStr(lineaSerie.Valor(StringDecoder.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    loteOtro = AppGlobals.Functions.Formato(CStr(lineaSerie.Valor(StringDecoder.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    pedimentoSeleccionado = AppGlobals.Functions.Formato(CStr(GetSecondCapturaControl().Valor(StringDecoder.GetString(-943708156), GetSecondCapturaControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    serieSeleccionada = AppGlobals.Functions.Formato(CStr(GetSecondCapturaControl().Valor(StringDecoder.GetString(-943692287), GetSecondCapturaControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    loteSeleccionado = AppGlobals.Functions.Formato(CStr(GetSecondCapturaControl().Valor(StringDecoder.GetString(-943665291), GetSecondCapturaControl().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    pedimentoOtro = AppGlobals.Functions.Formato(CStr(lineaSerie.Valor(StringDecoder.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                    If (partidaOtra.ManejaNumeroSerie = 0 Or partidaOtra.ManejaNumeroSerie = 1 And serieSeleccionada.Length > 0 And serieOtra = serieSeleccionada) And (partidaOtra.ManejaLote = 0 Or partidaOtra.ManejaLote = 1 And loteSeleccionado.Length > 0 And loteOtro = loteSeleccionado) And (partidaOtra.ManejaPedimento = 0 Or partidaOtra.ManejaPedimento = 1 And pedimentoOtro.Length > 0 And pedimentoSeleccionado = pedimentoOtro) Then
                        Return False
                    End If
                    partidaOtra = Nothing
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes 1..TotalLineas into column -943654005 of the given grid, then stores the row count in
    ''' column -943707827 of the main grid's selected line. For example, three rows get 1, 2 and 3,
    ''' and 3 is stored on the main line.
    ''' </summary>
    Private Sub RenumberLines(ByVal cap As Captura, ByVal linea As Integer)
        For i As Integer = 1 To cap.TotalLineas()
            cap.Valor(StringDecoder.GetString(-943654005), i) = i
        Next
        GetCapturaControl().Valor(StringDecoder.GetString(-943707827), GetCapturaControl().LineaSeleccionada) = cap.TotalLineas()
    End Sub

    ''' <summary>
    ''' Can only set bloquear to True, never back to False, so a lock the caller has already set
    ''' survives this call.
    ''' </summary>
    Private Sub UpdateSerialFlags(ByVal cap As Captura, ByVal linea As Integer, ByRef bloquear As Boolean, ByRef cancelar As Boolean, ByRef valor As Object)
        Dim partida As celPartida = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), celPartida)
        If partida.ManejaNumeroSerie = 1 Then
            ' A serial-handled item locks the row unless the document is a return with
            ' AgreedPriceId > 0.
            If Not (AgreedPriceId > 0 And (_objectType = dcTipoObjeto.DevolucionCliente Or _objectType = dcTipoObjeto.DevolucionProductoIncluido)) Then
                bloquear = True
            End If
        End If
        Select Case _objectType
            Case dcTipoObjeto.OrdenEmbarque
                If ObjectSubType = dcTipoObjeto.Factura Then
                    bloquear = True
                End If
            ' Returns lock with subtype 0. With any other subtype they lock only when the grid has
            ' exactly one line, e.g. TotalLineas = 1 locks and 2 does not.
            Case dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido
                If ObjectSubType = CType(0, dcTipoObjeto) Then
                    bloquear = True
                ElseIf cap.TotalLineas() = 1 Then
                    bloquear = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Always empties the second grid. For a saved (not Nuevo) Pedido, with the permission checked
    ''' for Empresa, it also clears the selected item's stored entries, sets ActualizarSeries and
    ''' shows the save button so the change can be saved.
    ''' </summary>
    Private Sub ClearSerialLotesClick(ByVal sender As Object, ByVal e As EventArgs)
        GetSecondCapturaControl().BorrarLineas(True)
        If Not Nuevo And _objectType = dcTipoObjeto.Pedido And LicenseManager.HasPermission(StringDecoder.GetString(-943509811), Empresa) Then
            Dim partida As celPartida = CType(GetCapturaControl().Objeto(GetCapturaControl().LineaSeleccionada), celPartida)
            partida.LimpiarSerieLotePedimento()
            partida.ActualizarSeries = True
            GetSaveButton().Show()
        End If
    End Sub

    ''' <summary>
    ''' The clicked button's Name is the action key; a sender that is not a Button throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub OnActionButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        DispatchAction(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Each action fills valores and opens SeleccionGeneral, which applies the choice through
    ''' ApplyDocumentCell. The numbers 1, 3 and 2 passed to it tell the three actions apart. A name
    ''' that matches no case only reaches the cleanup loop.
    ''' </summary>
    Private Sub DispatchAction(ByVal nombre As String)
        Dim valores As New Collection
        Select Case nombre
            Case StringDecoder.GetString(-943508953)
                If Not GuardarVisible Then
                    Exit Sub
                End If
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, valores, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente)
                ' When the customer has no contacts, focus moves to the currency display control
                ' instead of opening the selector.
                If valores.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ninguno, Empresa, 0, 0, AddressOf ApplyDocumentCell, True, 1, String.Empty, valores, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Contacto), Me.FindForm(), Nothing, False)
                Else
                    GetCurrencyDisplayControl().DarFoco()
                End If
            Case StringDecoder.GetString(-943692235)
                ' Unlike the first case, this one has no GuardarVisible check, so it also runs
                ' when saving is hidden.
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, valores, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.Cliente)
                If valores.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ninguno, Empresa, 0, 0, AddressOf ApplyDocumentCell, True, 3, String.Empty, valores, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Contacto), Me.FindForm(), Nothing, False)
                End If
            Case StringDecoder.GetString(-943601081)
                If Not GuardarVisible Then
                    Exit Sub
                End If
                ' With no customer selected (IndiceCliente 0) there is nothing to list; the early
                ' exits here run before anything is added to valores.
                If GetCustomerCodeControl().IndiceCliente = 0 Then
                    Exit Sub
                End If
                ' A single celValores with index -1 is placed in the collection before the
                ' payment-form selector opens, and the customer index is passed as text.
                valores.Add(New celValores(-1, StringDecoder.GetString(-943590910), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.FormaPagoCliente, 0, 0, 0, AddressOf ApplyDocumentCell, True, 2, CStr(GetCustomerCodeControl().IndiceCliente), valores, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
        End Select
        ' VB Collection is 1-based, so valores(valores.Count) is the last item; items are disposed
        ' and removed from the end until the collection is empty.
        Do While valores.Count > 0
            CType(valores(valores.Count), celValores).Dispose()
            valores.Remove(valores.Count)
        Loop
    End Sub

End Class
