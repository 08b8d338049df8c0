' Handles the capture dashboard's selection and date-range controls: formatting and validating
' text fields, lookup buttons that open a shared selection dialog or a modeless date picker, and
' the callbacks that write the chosen values back. The start date lives in the cancel button's Tag
' and the end date in the save button's Tag. Most paths read both dates, refresh the day count in
' the code text box, and raise SeriesChanged with the pair, either directly or through a one-shot
' refresh timer. Selection results reach HandleSelection with a numeric type that matches the
' number passed to SeleccionGeneral. LoadCounterRows fills the counter grid, and edits to its flag
' columns switch the editability of the matching column in the series grid.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs when a tagged field is left. For the day-count field it recomputes the end date and
    ''' schedules a refresh. Then, for tags carrying the marker, it validates the field through
    ''' _cellMap. The sender is cast to TextBox without a check, so it must be one.
    ''' </summary>
    Private Sub OnFieldValidated(sender As Object, e As EventArgs)
        Dim txtCodigo As TextBox
        Dim objControl As Control = CType(sender, Control)
        If objControl.Tag Is Nothing Then Exit Sub
        Dim intDias As Integer
        Dim objTexto As TextBox = CType(sender, TextBox)
        Select Case objTexto.Name
            Case StringDecoder.GetString(-943671023)
                txtCodigo = GetCodeTextBox()
                ' The day count is read from the code text box, not from the sender. It is
                ' formatted as a number and written back so the box shows the normalised value. A
                ' count of zero or less leaves both dates untouched.
                intDias = CInt(AppGlobals.Functions.FormatoValor(txtCodigo, tvTipoCampo.Numericocontrol, 0))
                SetCodeTextBox(txtCodigo)
                'Si los dias pagados es mayor a cero mostramos la fehca de baja
                If intDias > 0 Then
                    ' The end date is the start date in the cancel button's Tag, plus intDias
                    ' days, minus one day. For example, a start of 15 Jan with intDias 2 gives
                    ' 17 Jan, then 16 Jan.
                    GetSaveButton().Tag = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, intDias, CDate(GetCancelButton().Tag).Date))
                    GetSaveButton().Text = AppGlobals.Functions.Formato(GetSaveButton().Tag, tvTipoCampo.dtpFecha, 0, True, False)
                    ' Replaces the typed count with the span between the start date and the new
                    ' end date, in days.
                    GetCodeTextBox().Text = AppGlobals.Functions.MostrarTiempo(CDate(GetCancelButton().Tag), CDate(GetSaveButton().Tag), grTipoTiempo.Dias)
                    ' Restarting the timer debounces the refresh. Each validation resets the
                    ' interval, so several quick edits raise SeriesChanged once, on the tick. This
                    ' is skipped while the control is not editable or a selection is active.
                    If Me.Editable AndAlso Me._activeSelections = 0 Then
                        If GetRefreshTimer().Enabled Then
                            GetRefreshTimer().Stop()
                        End If
                        GetRefreshTimer().Start()
                    End If
                End If
        End Select
        ' The same tag serves both as this marker check and as the key into _cellMap.
        If Not CStr(objControl.Tag).Contains(StringDecoder.GetString(-943681951)) Then Exit Sub
        Dim objCampo As celCampo
        Dim celValor As ValidacionCampo
        Try
            objCampo = CType(Me._cellMap(objControl.Tag), celCampo)
            celValor = AppGlobals.Connection.ValidarCampo(objCampo, objControl, True, False)
            ' An invalid field only gets the required-field colour. The error message is read but
            ' not shown, and any exception from the lookup or the validation is swallowed, so a
            ' failure leaves the field as it is.
            If Not celValor.Valido Then objControl.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
            Dim strMensaje As String = celValor.MensajeError
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stopping first makes the timer one-shot, so each scheduled refresh raises SeriesChanged
    ''' once, with the start date and then the end date.
    ''' </summary>
    Private Sub OnTimerTick(sender As Object, e As EventArgs) Handles refreshTimer.Tick
        GetRefreshTimer().Stop()
        If Me.SeriesChangedEvent IsNot Nothing Then Me.SeriesChangedEvent.Invoke(CDate(GetCancelButton().Tag), CDate(GetSaveButton().Tag))
    End Sub

    ''' <summary>
    ''' Reformats a tracked field when it gets focus, using its cell's field type and length.
    ''' </summary>
    Private Sub OnFieldEntered(sender As Object, e As EventArgs)
        Dim objCampo As celCampo
        Dim objTexto As TextBox = CType(sender, TextBox)
        ' _isDirty is set around the formatting call below, so an Enter raised while FormatoTexto
        ' runs returns here without formatting again.
        If Me._isDirty = True Or objTexto.ReadOnly = True Then Exit Sub
        If Me._isBusy = True Then Exit Sub
        If Me._companyLoaded = False Then Exit Sub
        If objTexto.Tag Is Nothing Then Exit Sub
        ' ContadoresChanged is raised for every tagged, writable field entered while the company
        ' is loaded, even when the tag lacks the marker and no formatting follows.
        If Me.ContadoresChangedEvent IsNot Nothing Then Me.ContadoresChangedEvent.Invoke(True)
        If CStr(objTexto.Tag).Contains(StringDecoder.GetString(-943681951)) = False Then Exit Sub
        objCampo = CType(Me._cellMap(objTexto.Tag), celCampo)
        Me._isDirty = True
        AppGlobals.Functions.FormatoTexto(objTexto, objCampo.Mensaje.TipoCampo, objCampo.Mensaje.Longitud, False)
        Me._isDirty = False
    End Sub

    ''' <summary>
    ''' Dispatches an action key, taken from a button's Tag or Name, to one of three lookups; any
    ''' other key does nothing.
    ''' </summary>
    Private Sub RunSelectorAction(accion As String)
        Dim blnCancel As Boolean
        Select Case accion
            Case StringDecoder.GetString(-943516999)
                ' Selection type 1 routes the result to the first case of HandleSelection. The
                ' current id is read from the next button's Tag, which must therefore hold a
                ' number.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, _
                                           tsgTipoSeleccion.tscConcepto, Me._companyId, 0, CLng(GetNextButton().Tag), AddressOf HandleSelection, True, 1, String.Empty, Nothing, 0, blnCancel, String.Empty, _
                                           AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.objTipoServicio), Me.FindForm, Nothing, False)
            Case StringDecoder.GetString(-943517059)
                ' The action key is kept in the edit panel's Tag so that HandleDatePicked knows
                ' whether the picked date is the start or the end.
                GetEditPanel().Tag = accion
                Using frmSel As New frmSeleccionarFechaHora
                    With frmSel
                        AddHandler .Seleccionados, AddressOf HandleDatePicked
                        .Fecha = CDate(GetCancelButton().Tag)
                        .Cargar(Date.MinValue, Date.MaxValue, True, 0, False)
                        AppGlobals.Functions.CentrarForma(Me.FindForm, frmSel)
                        ' The picker is modeless, so this loop keeps the message pump running
                        ' until it closes. The host form stays disabled meanwhile and is
                        ' re-enabled after the loop, and only then is the handler removed.
                        frmSel.Show(Me.FindForm)
                        Me.SetGeneralEnabled(False)
                        Do While .Abierto
                            Application.DoEvents()
                            Call Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        Loop
                        Me.SetGeneralEnabled(True)
                        RemoveHandler .Seleccionados, AddressOf HandleDatePicked
                    End With
                End Using
            Case StringDecoder.GetString(-943517145)
                GetEditPanel().Tag = accion
                Using frmSel As New frmSeleccionarFechaHora
                    With frmSel
                        AddHandler .Seleccionados, AddressOf HandleDatePicked
                        .Fecha = CDate(GetSaveButton().Tag)
                        ' The end picker opens on the current end date. Its first bound is the
                        ' current start date, where the start picker passes Date.MinValue.
                        .Cargar(CDate(GetCancelButton().Tag), Date.MaxValue, True, 0, False)
                        AppGlobals.Functions.CentrarForma(Me.FindForm, frmSel)
                        frmSel.Show(Me.FindForm)
                        Me.SetGeneralEnabled(False)
                        Do While .Abierto
                            Application.DoEvents()
                            Call Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        Loop
                        Me.SetGeneralEnabled(True)
                        RemoveHandler .Seleccionados, AddressOf HandleDatePicked
                    End With
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Receives results from SeleccionGeneral. Type 1 sets the next button; 2 and 5 write a caption
    ''' and index into two columns of the series line; 3 saves each selected series as a line; 4
    ''' loads a product line. Every case except 3 uses only the first item.
    ''' </summary>
    Private Sub HandleSelection(lineIndex As Long, selectionType As Integer, selected As Collection, ByRef cancel As Boolean)
        If selected.Count = 0 Then Exit Sub
        ' A VB Collection is 1-based, so Item(1) is the first selected entry.
        Dim cel As celValores = CType(selected.Item(1), celValores)
        Dim capTemp As objCaptura.Captura
        Dim intTemp As Integer = 0
        Select Case selectionType
            Case 1
                GetNextButton().Tag = cel.Indice
                GetNextButton().Text = cel.ColN(1)
                Call AppGlobals.Functions.DarFoco(GetValueTextBox(), False)
            Case 2
                intTemp = CInt(lineIndex)
                capTemp = Me.capSeries
                capTemp.Valor(StringDecoder.GetString(-943692250), intTemp) = cel.ColN(1)
                capTemp.Adicional(StringDecoder.GetString(-943692250), intTemp) = cel.Indice
                capTemp = Nothing
            Case 3
                With Me.capSeries
                    .Bloqueado = True
                    .Dibujar = False
                    ' Redraw is suspended while lines are saved one by one. The first item that
                    ' fails ValidateAndSaveLine sets cancel and ends the loop, but lines saved
                    ' before it remain. Afterwards the selection moves to line TotalLineas, column
                    ' 1.
                    For Each cel1 As celValores In selected
                        If Me.ValidateAndSaveLine(cel1.Indice, cel1.ColN(2), CInt(lineIndex)) = False Then
                            cancel = True
                            Exit For
                        End If
                    Next
                    .Dibujar = True
                    .Bloqueado = False
                    .LineaSeleccionada = .TotalLineas()
                    .ColumnaSeleccionada = 1
                End With

            Case 4
                Dim intIdx As Integer = CInt(lineIndex)
                Me.LoadProductLine(cel.Indice, 0, System.Decimal.Zero, GetCapture().Lineas(intIdx), False)
            Case 5
                intTemp = CInt(lineIndex)
                capTemp = Me.capSeries
                capTemp.Valor(StringDecoder.GetString(-943692643), intTemp) = cel.ColN(1)
                capTemp.Adicional(StringDecoder.GetString(-943692643), intTemp) = cel.Indice

                capTemp = Nothing
        End Select
        ' Raised after every non-empty selection, whatever its type, including a case 3 that set
        ' cancel.
        If Me.ContadoresChangedEvent IsNot Nothing Then Me.ContadoresChangedEvent.Invoke(True)
    End Sub

    ''' <summary>
    ''' Applies a date from the picker. The action key stored in the edit panel's Tag decides
    ''' whether it is the start or the end.
    ''' </summary>
    Private Sub HandleDatePicked(selectedDate As Date, cancelled As Boolean, index As Integer)
        If cancelled Then Exit Sub
        Dim strTag As String = CStr(GetEditPanel().Tag)
        Select Case strTag
            Case StringDecoder.GetString(-943517059)
                Dim datAlta As Date = CDate(GetSaveButton().Tag)
                ' Keeps the end from falling before the start. Example: with the end on day 10 and
                ' a new start on day 12, both dates become day 12.
                If datAlta.Date < selectedDate.Date Then
                    GetSaveButton().Tag = selectedDate
                    GetSaveButton().Text = AppGlobals.Functions.Formato(selectedDate, tvTipoCampo.dtpFecha, 0, True, False)
                End If
                GetCancelButton().Tag = selectedDate
                GetCancelButton().Text = AppGlobals.Functions.Formato(selectedDate, tvTipoCampo.dtpFecha, 0, True, False)
                Call AppGlobals.Functions.DarFoco(GetCodeTextBox(), False)
            Case StringDecoder.GetString(-943517145)
                GetSaveButton().Tag = selectedDate
                GetSaveButton().Text = AppGlobals.Functions.Formato(selectedDate, tvTipoCampo.dtpFecha, 0, True, False)
                Call AppGlobals.Functions.DarFoco(Me.capSeries, False)
        End Select
        If Me.ContadoresChangedEvent IsNot Nothing Then Me.ContadoresChangedEvent.Invoke(True)
        ' Raised at once, without the debounce timer used after a typed day count; the day-count
        ' box is then refreshed from both Tags.
        If Me.SeriesChangedEvent IsNot Nothing Then Me.SeriesChangedEvent.Invoke(CDate(GetCancelButton().Tag), CDate(GetSaveButton().Tag))
        GetCodeTextBox().Text = AppGlobals.Functions.MostrarTiempo(CDate(GetCancelButton().Tag), CDate(GetSaveButton().Tag), grTipoTiempo.Dias)
    End Sub

    Private Sub OnSelectorClick(sender As Object, e As EventArgs) Handles LookupButton.Click
        ' The lookup button carries its action key in Tag, whereas the action buttons below use
        ' their Name as the key.
        Me.RunSelectorAction(CStr(CType(sender, Button).Tag))
    End Sub

    Private Sub ResetButtonColors(sender As Object, e As EventArgs)
        Me.GetDetailPanel().BackColor = Color.Transparent
        Me.GetEditPanel().BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Clicks are ignored while the control is not editable or while _activeSelections is above
    ''' zero.
    ''' </summary>
    Private Sub OnActionButtonClick(sender As Object, e As EventArgs) Handles NextButton.Click, CancelButton.Click, saveButton.Click
        If Me.Editable = False Or Me._activeSelections > 0 Then Exit Sub
        Me.RunSelectorAction(CType(sender, Button).Name)

    End Sub

    ''' <summary>
    ''' Rebuilds the counter grid with redraw off. With no _counterId, every counter of the company
    ''' is listed with its values zeroed. Otherwise the rows come from a query built from _counterId
    ''' and _companyId whose text depends on Editable, and six values are copied from each row.
    ''' </summary>
    Private Sub LoadCounterRows()
        capContadores.Dibujar = False
        capContadores.BorrarLineas(False)
        If Me._counterId = 0 Then
            Using dtContadores As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419267) & CStr(Me._companyId) & StringDecoder.GetString(-943668092), True)
                For Each drFila As DataRow In dtContadores.Rows
                    Dim linNueva As capLinea = capContadores.AgregarLinea(CLng(drFila(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
                    linNueva.Valor(StringDecoder.GetString(-943640565)) = CStr(drFila(StringDecoder.GetString(-943717029)))
                    linNueva.Valor(StringDecoder.GetString(-943418905)) = Decimal.Zero
                    linNueva.Valor(StringDecoder.GetString(-943419376)) = Decimal.Zero
                    linNueva.Valor(StringDecoder.GetString(-943419383)) = 0
                    linNueva.Valor(StringDecoder.GetString(-943419356)) = 0
                    linNueva.Valor(StringDecoder.GetString(-943419327)) = 0
                    linNueva.Valor(StringDecoder.GetString(-943419306)) = Decimal.Zero
                Next
            End Using
        Else
            Dim strSql As String
            If Not Me.Editable Then
                strSql = StringDecoder.GetString(-943415917) & CStr(Me._counterId) & StringDecoder.GetString(-943416272) & CStr(Me._companyId) & StringDecoder.GetString(-943416215)
            Else
                strSql = StringDecoder.GetString(-943416152) & CStr(Me._counterId) & StringDecoder.GetString(-943416272) & CStr(Me._companyId) & StringDecoder.GetString(-943680001)
            End If
            Using dtContadores As DataTable = AppGlobals.Connection.Consultar(strSql, True)
                For Each drFila As DataRow In dtContadores.Rows
                    Dim linNueva As capLinea = capContadores.AgregarLinea(CLng(drFila(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
                    linNueva.Valor(StringDecoder.GetString(-943640565)) = CStr(drFila(StringDecoder.GetString(-943717029)))
                    ' Values are assigned from the row as they are, with no conversion, unlike the
                    ' zeros written in the other branch.
                    linNueva.Valor(StringDecoder.GetString(-943418905)) = drFila(StringDecoder.GetString(-943717850))
                    linNueva.Valor(StringDecoder.GetString(-943419376)) = drFila(StringDecoder.GetString(-943715989))
                    linNueva.Valor(StringDecoder.GetString(-943419383)) = drFila(StringDecoder.GetString(-943718184))
                    linNueva.Valor(StringDecoder.GetString(-943419356)) = drFila(StringDecoder.GetString(-943714849))
                    linNueva.Valor(StringDecoder.GetString(-943419327)) = drFila(StringDecoder.GetString(-943714839))
                    linNueva.Valor(StringDecoder.GetString(-943419306)) = drFila(StringDecoder.GetString(-943714845))
                Next
            End Using
        End If
        capContadores.Dibujar = True
    End Sub

    ''' <summary>
    ''' Runs after a counter cell is applied. In the first Select, when either of two flag columns
    ''' is applied and the first of them is 1, the other is set to 1 as well.
    ''' </summary>
    Private Sub UpdateSeriesEditability(capture As objCaptura.Captura, columnName As String, lineIndex As Integer, value As Object) Handles capContadores.CampoAplicado
        Dim strColumna As String
        Select Case columnName
            Case StringDecoder.GetString(-943419356), StringDecoder.GetString(-943419327)
                If CByte(capture.Valor(StringDecoder.GetString(-943419356), lineIndex)) = 1 Then
                    capture.Valor(StringDecoder.GetString(-943419327), lineIndex) = 1
                End If
        End Select
        Select Case columnName
            Case StringDecoder.GetString(-943419383), StringDecoder.GetString(-943419327), StringDecoder.GetString(-943419356)
                ' The series column for this counter is named by a fixed prefix plus the counter
                ' line's LineaID. The whole column becomes not editable when either tested flag is
                ' 1, and blocked when both are 0. The first Select means a 1 in the untested flag,
                ' once applied, also sets a tested flag.
                strColumna = StringDecoder.GetString(-943679553) & CStr(capture.LineaID(lineIndex))
                If CByte(capture.Valor(StringDecoder.GetString(-943419383), lineIndex)) = 1 Or CByte(capture.Valor(StringDecoder.GetString(-943419327), lineIndex)) = 1 Then
                    capSeries.ColumnaEditable(strColumna) = celEditable.ceNoEditable
                Else
                    capSeries.ColumnaEditable(strColumna) = celEditable.ceBloqueado
                End If
                ' Only series lines with a non-empty key value are touched. A line's cell is
                ' editable only when its Adicional for this column is 1 and a tested flag is 1;
                ' otherwise it is locked and shaded Gainsboro. Example: flags 0 and 0 lock every
                ' filled line's cell, whatever its Adicional.
                For Each linSerie As capLinea In capSeries.Lineas
                    If linSerie.Valor(StringDecoder.GetString(-943692287)) IsNot Nothing AndAlso CStr(linSerie.Valor(StringDecoder.GetString(-943692287))).Length > 0 Then
                        If linSerie.Adicional(strColumna) = 1 Then
                            If CByte(capture.Valor(StringDecoder.GetString(-943419383), lineIndex)) = 1 Or CByte(capture.Valor(StringDecoder.GetString(-943419327), lineIndex)) = 1 Then
                                linSerie.CeldaEditable(strColumna) = celEditable.ceEditable
                                linSerie.ColorFondoCelda(strColumna) = Color.Transparent
                            Else
                                linSerie.CeldaEditable(strColumna) = celEditable.ceNoEditable
                                linSerie.ColorFondoCelda(strColumna) = Color.Gainsboro
                            End If
                        Else
                            linSerie.CeldaEditable(strColumna) = celEditable.ceNoEditable
                            linSerie.ColorFondoCelda(strColumna) = Color.Gainsboro
                        End If
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Forwards any modified counter cell as ContadoresChanged(True).
    ''' </summary>
    Private Sub RaiseBusyChanged(capture As objCaptura.Captura, columnName As String, lineIndex As Integer) Handles capContadores.CampoModificado
        If Me.ContadoresChangedEvent IsNot Nothing Then Me.ContadoresChangedEvent.Invoke(True)
    End Sub

    ''' <summary>
    ''' Handles a button press or a typed entry in a series cell, choosing the lookup by column.
    ''' </summary>
    Private Sub ApplySeriesAction(capture As objCaptura.Captura, columnName As String, lineIndex As Integer, value As Object, ByRef cancel As Boolean, ByRef accept As Boolean, typed As Boolean) Handles capSeries.BotonAplicado
        Dim lngIds() As Long
        Dim intTotal As Integer
        Select Case columnName
            Case StringDecoder.GetString(-943692287)
                ' Non-empty typed text is kept as entered. The selector opens only for a button
                ' press or an empty typed value.
                If typed AndAlso CStr(value).Length <> 0 Then Exit Sub
                lngIds = New Long() {}
                intTotal = 0
                ' Ids of lines already saved, those with an ID above zero, are gathered into an
                ' array that grows one slot at a time and is passed to the selector. Type 3 makes
                ' HandleSelection save each chosen series.
                For Each linSerie As capLinea In capSeries.Lineas
                    If linSerie.ID > 0 Then
                        ReDim Preserve lngIds(intTotal)
                        lngIds(intTotal) = linSerie.ID
                        intTotal += 1
                    End If
                Next
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.tscSeries, Me._companyId, lineIndex, 0, AddressOf HandleSelection, False, 3, _
                                                    StringDecoder.GetString(-943638423) & CStr(Me._firstId), Nothing, 0, cancel, CStr(value), String.Empty, Me.FindForm, lngIds, False)
                ' A cancelled selection also rejects the cell value by clearing accept.
                If cancel Then
                    accept = False
                End If
                capSeries.Select()
            Case StringDecoder.GetString(-943692250)
                ' A line not yet saved is first saved from its key value. On failure the cursor
                ' returns to column 1 and the edit is cancelled. If saving leaves this cell not
                ' editable, the selector is skipped.
                If capSeries.LineaID(lineIndex) = 0 Then
                    Dim strSerie As String = CStr(capSeries.Valor(StringDecoder.GetString(-943692287), lineIndex))
                    If Not Me.ValidateAndSaveLine(0, strSerie, lineIndex) Then
                        capSeries.ColumnaSeleccionada = 1
                        cancel = True
                        Exit Sub
                    End If
                    If Me.ContadoresChangedEvent IsNot Nothing Then Me.ContadoresChangedEvent.Invoke(True)
                    If capSeries.CeldaEditable(StringDecoder.GetString(-943692250), lineIndex) = celEditable.ceNoEditable Then Exit Sub
                End If
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.tscTipoServicio, Me._companyId, lineIndex, capture.Adicional(StringDecoder.GetString(-943692250), lineIndex), _
                                                    AddressOf HandleSelection, True, 2, String.Empty, Nothing, 0, cancel, CStr(value), String.Empty, Me.FindForm, Nothing, False)
            Case StringDecoder.GetString(-943692643)
                ' The cancel argument is given as a literal, so a cancel from this selector does
                ' not reach the caller's cancel.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, tsgTipoSeleccion.tscFechaEspecifica, Me._companyId, lineIndex, 0, AddressOf HandleSelection, True, 5, _
                                                    StringDecoder.GetString(-943645482) & CStr(Me._firstId), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm, Nothing, False)
        End Select
    End Sub

    Private Sub SetGeneralEnabled(enabled As Boolean)
        ' The callback can arrive after the control is disposed. The hosting form must be a
        ' Fenleza.frmDatos, or DirectCast throws.
        If Me.IsDisposed Then Exit Sub
        DirectCast(Me.FindForm(), Fenleza.frmDatos).GeneralHabilitado(enabled)
    End Sub
End Class
