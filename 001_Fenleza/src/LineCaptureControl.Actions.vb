' Handles the action buttons and pickup callbacks of a line-capture user control, where each line
' in the capPartidas grid is edited through lookups. ExecuteAction branches on an action key: two
' branches open the shared selection search, which later calls OnItemsSelected, and two open a
' date picker, which reports to OnDateSelected. The _isInsertMode flag, set before the picker
' opens, tells OnDateSelected whether to insert a new grid row or rewrite the selected one. The
' last date picked is saved under a key built from _eventType, and the next insert reads it back
' as its default. Every path that changes data ends by raising RecordChanged with the text of
' GetTextBox03.
Partial Public NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    Private Sub ExecuteAction(action As String)
        Select Case action
            Case StringDecoder.GetString(-943648276)
                ' Starts the insert-capable search scoped by the id held in Button03's Tag; the
                ' part-number button is reset later when OnItemsSelected receives the type pick.
                AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, DrataLor.Estructuras.tsgTipoSeleccion.BuscarInsertando, _ownerId, 0, CLng(GetButton03().Tag), AddressOf OnItemsSelected, True, 1, StringDecoder.GetString(-943655188) & CByte(7) & StringDecoder.GetString(-943660922) & CByte(3) & StringDecoder.GetString(-943673177) & CByte(1), Nothing, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(CType(DrataLor.Estructuras.dcTipoObjeto.Partidas, DrataLor.Estructuras.dcTipoObjeto)), Me.FindForm, Nothing, False)
            Case StringDecoder.GetString(-943639241)
                Dim Seleccionados As New Collection
                ' The workflow line is built from the owner and the Button03 Tag, so its step
                ' index depends on a type having been chosen first.
                Using objLinea As New DrataLor.clsLineaFlujoTrabajo(_ownerId, CLng(GetButton03().Tag), CType(DrataLor.Estructuras.dcTipoObjeto.Partidas, DrataLor.Estructuras.dcTipoObjeto), 0, AppGlobals.Connection)
                    Dim SQL As String
                    SQL = StringDecoder.GetString(-943657976)
                    Using TB As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638508) & objLinea.IndicePasoFlujoTrabajo & StringDecoder.GetString(-943670263) & 11 & StringDecoder.GetString(-943708889) & 16 & StringDecoder.GetString(-943660922) & CByte(48) & StringDecoder.GetString(-943660867), True)
                        ' Each returned row appends its id field to the query text, so the search
                        ' covers only the ids listed here; with no rows, only the fixed head and
                        ' tail text remain.
                        For Each dr As DataRow In TB.Rows
                            SQL &= StringDecoder.GetString(-943717017) & CStr(dr(StringDecoder.GetString(-943716875)))
                        Next
                    End Using
                    SQL &= StringDecoder.GetString(-943695351)
                    ' Seleccionados starts empty and is passed as the preselected collection for
                    ' this search.
                    AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, DrataLor.Estructuras.tsgTipoSeleccion.Buscar, _ownerId, 0, CLng(GetPartNumberButton().Tag), AddressOf OnItemsSelected, True, 2, SQL, Seleccionados, 0, False, String.Empty, String.Empty, Me.FindForm, Nothing, False)
                End Using
            Case StringDecoder.GetString(-943622463)
                ' Must be set before the picker opens because OnDateSelected reads it when the
                ' picker reports back.
                _isInsertMode = True
                Using DLG As New DrataLor.frmSeleccionarFechaHora
                    With DLG
                        AddHandler .Seleccionados, AddressOf OnDateSelected
                        ' Defaults to the date last saved for this _eventType at the end of
                        ' OnDateSelected, falling back to the current time when nothing is stored.
                        .Fecha = CDate(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943422873) & _eventType, Now))
                        .Cargar(_dateFrom, _closedAt, True, 0, False)
                        AppGlobals.Functions.CentrarForma(Me.FindForm, DLG)
                        ' Shown non-modally, so the loop below keeps the form responsive and
                        ' blocks this method until the picker closes; the owner form is disabled
                        ' meanwhile.
                        .Show(Me.FindForm)
                        DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(False)
                        While .Abierto
                            System.Windows.Forms.Application.DoEvents()
                            Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        End While
                        DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(True)
                        ' Detaching after the loop means a picker reused later cannot fire
                        ' OnDateSelected twice.
                        RemoveHandler .Seleccionados, AddressOf OnDateSelected
                    End With
                End Using
            Case StringDecoder.GetString(-943422836)
                _isInsertMode = False
                Using DLG As New DrataLor.frmSeleccionarFechaHora
                    With DLG
                        AddHandler .Seleccionados, AddressOf OnDateSelected
                        ' Edit mode starts from the date in the selected row, so a row must be
                        ' selected when this action runs.
                        .Fecha = CDate(GetDataGridView01().SelectedRows(0).Cells(StringDecoder.GetString(-943596565)).Value)
                        .Cargar(_dateFrom, _closedAt, True, 0, False)
                        AppGlobals.Functions.CentrarForma(Me.FindForm, DLG)
                        .Show(Me.FindForm)
                        DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(False)
                        While .Abierto
                            System.Windows.Forms.Application.DoEvents()
                            Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        End While
                        DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(True)
                        RemoveHandler .Seleccionados, AddressOf OnDateSelected
                    End With
                End Using
        End Select
    End Sub

    Private Sub SetGeneralEnabled(enabled As Boolean)
        ' The search can call back after the control is gone, and FindForm would then give nothing
        ' to cast.
        If Me.IsDisposed Then
            Exit Sub
        End If
        DirectCast(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(enabled)
    End Sub

    Private Sub OnItemsSelected(ByVal CeldaMostrada As Long, InxControl As Integer, ByVal DatosCelda As Collection, ByRef Cancel As Boolean)
        ' An empty pick changes nothing and raises no RecordChanged.
        If DatosCelda.Count = 0 Then
            Exit Sub
        End If
        Dim DC As DrataLor.Estructuras.celValores = DatosCelda.Item(1)

        Dim InxColumnaEntero As Integer
        ' The displayed cell index doubles as the index into capPartidas.Lineas for the per-line
        ' cases below.
        InxColumnaEntero = CInt(CeldaMostrada)
        Select Case InxControl
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionTipo
                GetButton03().Text = DC.ColN(1)
                GetButton03().Tag = DC.Indice
                GetPartNumberButton().Text = ""
                ' A new type invalidates any part number chosen before, so it is cleared and focus
                ' moves there to choose again.
                GetPartNumberButton().Tag = 0
                AppGlobals.Functions.DarFoco(GetPartNumberButton(), False)
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionNumPartida
                'no asignamos el indice ya que es un nuevo numero
                If DC.Indice = -1 Then
                    GetPartNumberButton().Text = ""
                    GetPartNumberButton().Tag = 0
                Else
                    GetPartNumberButton().Text = DC.ColN(1)
                    GetPartNumberButton().Tag = DC.Indice
                End If
                ' Focus goes to the first visible input in the order quantity, code, then
                ' RadioButton01.
                If GetQuantityField().Visible Then
                    AppGlobals.Functions.DarFoco(GetQuantityField(), False)
                ElseIf GetCodeTextBox().Visible Then
                    AppGlobals.Functions.DarFoco(GetCodeTextBox(), False)
                Else
                    AppGlobals.Functions.DarFoco(GetRadioButton01(), False)
                End If
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionCodigoProducto
                ' If no line can be built from the chosen record, Cancel is set and the method
                ' returns before RecordChanged is raised.
                If CreateLineFromRecord(DC.Indice, 0, 0D, capPartidas.Lineas(InxColumnaEntero), False) Is Nothing Then
                    Cancel = True
                    Exit Sub
                End If
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionFactorUnidad
                Dim objLinea As objCaptura.Captura.capLinea
                objLinea = capPartidas.Lineas.Item(InxColumnaEntero)
                Dim objCB As DrataLor.Estructuras.celPartida
                Using dtFac As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662713) & DC.Indice, True)
                    objCB = objLinea.Objeto
                    ' Only the first row of the unit-factor lookup is used; the line's unit count
                    ' and factor id come from it.
                    Dim DRF As DataRow = dtFac.Rows(0)
                    With objCB
                        .IndiceProducto_FactorUnidad = DC.Indice
                        .CantidadUnidades = CDec(DRF(StringDecoder.GetString(-943662943)))
                        .IndiceFactorUnidad = CLng(DRF(StringDecoder.GetString(-943716875)))
                    End With
                    objLinea.Valor(StringDecoder.GetString(-943692747)) = DRF(StringDecoder.GetString(-943697091))
                    objLinea.Valor(StringDecoder.GetString(-943661138)) = DC.ColN(1)
                    ' Setting the extra value to -1 here and for the warehouse marks the cell as
                    ' filled by a pick rather than holding a real id.
                    objLinea.Adicional(StringDecoder.GetString(-943661138)) = -1
                    ' The unit value is zeroed after a unit change, and OnDateSelected multiplies
                    ' this same field by the row count.
                    objLinea.Valor(StringDecoder.GetString(-943707827)) = 0D
                End Using
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionAlmacen
                Dim objLinea As objCaptura.Captura.capLinea
                objLinea = capPartidas.Lineas.Item(InxColumnaEntero)
                Dim objCB As DrataLor.Estructuras.celPartida
                objCB = objLinea.Objeto

                objCB.IndiceAlmacen = DC.Indice
                objLinea.Valor(StringDecoder.GetString(-943669230)) = DC.ColN(1)
                objLinea.Adicional(StringDecoder.GetString(-943669230)) = -1
                ' The chosen warehouse id is kept in _pendingTotal beyond this line's own data.
                _pendingTotal = objCB.IndiceAlmacen

            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionConcepto
                Dim objLinea As objCaptura.Captura.capLinea
                objLinea = capPartidas.Lineas.Item(InxColumnaEntero)
                objLinea.Valor(StringDecoder.GetString(-943692287)) = DC.ColN(1)
                objLinea.Adicional(StringDecoder.GetString(-943692287)) = DC.Indice
                objLinea.Valor(StringDecoder.GetString(-943692250)) = DC.ColN(2)
                ' After a concept is picked its cell is locked, and the related amount is reset to
                ' zero.
                objLinea.CeldaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.objNoEditable
                objLinea.Valor(StringDecoder.GetString(-943524481)) = 0D
            Case DrataLor.Estructuras.csPosicionSeleccion.csPosicionRedactor
                Dim objLinea As objCaptura.Captura.capLinea
                objLinea = capPartidas.Lineas.Item(InxColumnaEntero)
                objLinea.Valor(StringDecoder.GetString(-943640565)) = DC.ColN(1)
                objLinea.Adicional(StringDecoder.GetString(-943640565)) = DC.Indice
        End Select
        RaiseEvent RecordChanged(Me, GetTextBox03().Text)
    End Sub

    Private Sub OnDateSelected(selectedDate As Date, cancelled As Boolean, position As Integer)
        If cancelled = True Then Exit Sub
        'sacar la posicion y setear la fechas
        'usar un loop para ver en que lugar colocar la nueva partida
        Dim inx As Integer
        Dim cel As System.Windows.Forms.DataGridViewCellCollection
        Dim fila As Integer
        ' Insert mode looks for the gap between consecutive rows where the new date falls; the
        ' last match wins, and no match leaves fila at -1, which becomes 0 after the increment.
        If _isInsertMode Then
            fila = -1
            With GetDataGridView01()
                For inx = 0 To GetDataGridView01().RowCount - 2
                    ' Example: rows dated day 1, day 5 and day 9 with day 6 selected match at inx
                    ' 1, so fila becomes 1 and then 2, and the row goes between day 5 and day 9.
                    If selectedDate.Date > CDate(.Rows(inx).Cells(StringDecoder.GetString(-943596565)).Value).Date And selectedDate.Date <= CDate(.Rows(inx + 1).Cells(StringDecoder.GetString(-943596565)).Value) Then
                        fila = .Rows(inx).Index
                    End If
                Next inx
            End With
            fila += 1
            Try
                GetDataGridView01().Rows.Insert(fila, 1)
            Catch
                ' Any failure in the insert falls back to inserting at row 0.
                GetDataGridView01().Rows.Insert(0, 1)
                fila = 0
            End Try
            'recalculamos las cantidades para que coincidan con el nuevo numero de filas
            For Each Pa As objCaptura.Captura.capLinea In capPartidas.Lineas
                ' Each line's total becomes row count times unit value, so with 3 rows after the
                ' insert and a unit value of 2.5, the total is 7.5.
                Pa.Valor(StringDecoder.GetString(-943706520)) = GetDataGridView01().RowCount * CDec(Pa.Valor(StringDecoder.GetString(-943707827)))
            Next
        Else
            ' Edit mode rewrites the selected row in place, and no quantities are recalculated.
            fila = GetDataGridView01().SelectedRows(0).Index
        End If
        cel = GetDataGridView01().Rows(fila).Cells
        cel.Item(StringDecoder.GetString(-943597260)).Value = selectedDate
        ' A Tag of 0 on this cell marks the row for the renumbering loop below.
        cel.Item(StringDecoder.GetString(-943422469)).Tag = 0
        cel.Item(StringDecoder.GetString(-943422485)).Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943416458), 5, String.Empty)
        cel.Item(StringDecoder.GetString(-943578082)).Value = Nothing
        cel.Item(StringDecoder.GetString(-943422469)).Value = Nothing
        cel.Item(StringDecoder.GetString(-943422961)).Value = True
        cel.Item(StringDecoder.GetString(-943422957)).Value = True
        CType(cel.Item(StringDecoder.GetString(-943422485)), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado = True
        ' Every column whose name contains the marker text is cleared, so values from an earlier
        ' entry do not survive into the reused or new row.
        For Each CC As DataGridViewColumn In GetDataGridView01().Columns
            If CC.Name.Contains(StringDecoder.GetString(-943422803)) Then
                cel.Item(CC.Name).Value = Nothing
            End If
        Next
        GetDataGridView01().Rows(fila).Tag = 0
        GetMultiplyRadioButton().Checked = True
        Dim apces As Integer
        Dim codeBox As TextBox = GetCodeTextBox()
        ' The code box is formatted as a whole number, and the result becomes the offset added to
        ' each row index.
        Dim formatted As Object = AppGlobals.Functions.FormatoValor(codeBox, DrataLor.Estructuras.tvTipoCampo.Entero, 0)
        SetCodeTextBox(codeBox)
        ' The offset is read as a whole Integer, so values outside 0 to 255 are accepted.
        apces = CInt(formatted)
        For Each Fs As DataGridViewRow In GetDataGridView01().Rows
            ' Only rows whose cell Tag is 0 are renumbered; example: with offset 10, the row at
            ' index 2 gets 12.
            If CByte(Fs.Cells(StringDecoder.GetString(-943422469)).Tag) = 0 Then
                Fs.Cells(StringDecoder.GetString(-943422788)).Value = Fs.Index + apces
            End If
        Next
        ' Saves the picked date under the key read at the start of the insert action, so the next
        ' insert defaults to it.
        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943422873) & _eventType, selectedDate.Date)
        RaiseEvent RecordChanged(Me, GetTextBox03().Text)
    End Sub

    Private Sub OnAutoTrigger(sender As System.Object, e As System.EventArgs) Handles RadioButton01.CheckedChanged, SecondaryRadio.CheckedChanged, TertiaryRadio.CheckedChanged, RadioButton02.CheckedChanged, RadioButton03.CheckedChanged, RadioButton04.CheckedChanged, CheckBox02.CheckedChanged
        ' Runs only when IsLoaded is on and the control is not busy.
        If IsLoaded = False Then Exit Sub
        If _isBusy Then Exit Sub
        ' The layout is reapplied before listeners are told the record changed.
        ApplyEventLayout()
        RaiseEvent RecordChanged(Me, GetTextBox03().Text)
    End Sub
End Class
