' Loads, validates and saves a capture screen whose data lives in three grids: capContadores,
' capSeries and the line-item grid returned by GetCapture. LoadLineItems rebuilds the line-item
' grid for _counterId, and ValidateForm is meant to pass before FillRowFromForm copies the header
' fields and SaveCaptures writes the grids. SaveCaptures stores its ID in _counterId first, and
' every later query and row it writes is keyed by that value. Dates come from the Tag of the save
' and cancel buttons, and two durations come from text boxes, multiplied by 60 and stored as whole
' minutes.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Rebuilds the line-item grid from the rows stored for _counterId; drawing is turned off while
    ''' lines are added and turned back on at the end, so the grid repaints once rather than once
    ''' per line.
    ''' </summary>
    Private Sub LoadLineItems()
        GetCapture().Dibujar = False
        ' Existing lines are cleared first, so calling this again replaces the grid's contents
        ' instead of appending duplicate lines.
        GetCapture().BorrarLineas(False)
        Using dtl As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419144) & _counterId & StringDecoder.GetString(-943418384), True)
            For Each rs As DataRow In dtl.Rows
                ' Each line takes the row's ID column as its ID, and SaveCaptures matches on that
                ' ID to update the stored row instead of inserting a new one.
                Dim ln As objCaptura.Captura.capLinea = GetCapture().AgregarLinea(CLng(rs(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
                ' The product and unit indexes are kept in a celPartida on the line's Objeto, and
                ' SaveCaptures casts Objeto back to celPartida to fill a new row, so every line in
                ' this grid needs one.
                ln.Objeto = New DrataLor.Estructuras.celPartida
                With CType(ln.Objeto, celPartida)
                    .IndiceProducto_FactorUnidad = CLng(rs(StringDecoder.GetString(-943700982)))
                    .IndiceTipoUnidad = CLng(rs(StringDecoder.GetString(-943662848)))
                    .TipoProducto = CType(CInt(rs(StringDecoder.GetString(-943718184))), dcTipoObjeto)
                    .IndiceProducto = CLng(rs(StringDecoder.GetString(-943716875)))
                    .IndiceFactorUnidad = CLng(rs(StringDecoder.GetString(-943717558)))
                End With
                ln.Valor(StringDecoder.GetString(-943692747)) = rs(StringDecoder.GetString(-943697091))
                ln.Valor(StringDecoder.GetString(-943661157)) = rs(StringDecoder.GetString(-943705571))
                ' Both loaded cells are set to not editable, so these values can be shown but not
                ' changed in the grid.
                ln.CeldaEditable(StringDecoder.GetString(-943692747)) = objCaptura.Captura.celEditable.noEditable
                ln.CeldaEditable(StringDecoder.GetString(-943661138)) = objCaptura.Captura.celEditable.noEditable
            Next
        End Using
        GetCapture().Dibujar = True
    End Sub

    ''' <summary>
    ''' Returns the control that needs the user's attention, or Nothing when every check passes. The
    ''' checks run in a fixed order (field rules from _cellMap, the selection, durations, dates,
    ''' then the two grids), and each failure shows a message and returns at once, so only the first
    ''' problem is reported.
    ''' </summary>
    Public Function ValidateForm() As System.Windows.Forms.Control
        Dim vc As DrataLor.Estructuras.ValidacionCampo
        vc = AppGlobals.Connection.ValidarCamposVentana(Me, _cellMap, StringDecoder.GetString(-943516675), False)
        If vc.Valido = False Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), vc.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return vc.Objeto
        Else
            ' A zero Tag on the next button together with no active selections means nothing has
            ' been chosen, so the detail panel is returned to take focus.
            If CLng(GetNextButton().Tag) = 0 And _activeSelections = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return GetDetailPanel()
            End If
            ' Both boxes go through Val and CLng, so empty or non-numeric text counts as 0 and
            ' the values are compared as the whole minutes that are stored.
            If CLng(Val(GetFilterTextBox().Text) * 60) > CLng(Val(GetSearchTextBox().Text) * 60) Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 2, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return GetSearchTextBox()
            End If
            ' Only the date parts are compared. For example, a cancel Tag of 10:00 and a save Tag
            ' of 09:00 on the same day give equal dates and pass, while a save date one day
            ' earlier fails.
            If CDate(GetSaveButton().Tag).Date < CDate(GetCancelButton().Tag).Date Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return GetEditPanel()
            End If

            ' The pending edit in the counters grid is committed here, because SaveCaptures reads
            ' its cell values; unlike the other two grids, its lines are not checked for
            ' completeness.
            Me.capContadores.AplicarUltimoValor()
            ' The series grid is checked before the line-item grid. Whichever fails first is
            ' unlocked so the user can correct it and is returned as the control to focus.
            If AllLinesValid(Me.capSeries) = False Then
                Me.capSeries.Bloqueado(True) = False
                Return Me.capSeries
            Else
                If AllLinesValid(GetCapture()) = False Then
                    GetCapture().Bloqueado(True) = False
                    Return GetCapture()
                End If
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Commits the pending cell edit, validates the last line and locks the grid, then returns
    ''' False at the first line reported as Incompleto. A grid with no lines returns True, and on
    ''' success the grid stays locked because only ValidateForm's failure branch unlocks it.
    ''' </summary>
    Private Function AllLinesValid(ByVal cp As objCaptura.Captura) As Boolean
        With cp
            .AplicarUltimoValor()
            .ValidarUltimaLinea()
            .Bloqueado = True
            For Each ln As objCaptura.Captura.capLinea In .Lineas
                If .ValidarLinea(ln, True) = objCaptura.Captura.celEstadoLinea.Incompleto Then
                    Return False
                End If
            Next
        End With
        Return True
    End Function

    ''' <summary>
    ''' Used as the screen reference passed to MensajePantallaReferencia in ValidateForm to pick the
    ''' numbered messages 1, 2 and 3.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943574408)
        End Get
    End Property

    ''' <summary>
    ''' Lets GuardarCamposVentana write the fields mapped in _cellMap into dtx, then overwrites
    ''' several columns of its first row, so dtx must hold at least one row once that call returns.
    ''' </summary>
    Public Sub FillRowFromForm(ByVal dtx As DataTable)
        AppGlobals.Connection.GuardarCamposVentana(Me, _cellMap, dtx, StringDecoder.GetString(-943516675), False)
        Dim irw As DataRow
        irw = dtx.Rows(0)
        irw(StringDecoder.GetString(-943662848)) = CLng(GetNextButton().Tag)
        ' Each button date is written three times: as a date, as a copy read back from the row so
        ' both columns agree, and as text from FormatDateText.
        irw(StringDecoder.GetString(-943715989)) = CDate(GetCancelButton().Tag).Date
        irw(StringDecoder.GetString(-943718184)) = CDate(irw(StringDecoder.GetString(-943715989))).Date
        irw(StringDecoder.GetString(-943714849)) = AppGlobals.FormatDateText(CDate(irw(StringDecoder.GetString(-943715989))))
        irw(StringDecoder.GetString(-943714839)) = CDate(GetSaveButton().Tag).Date
        irw(StringDecoder.GetString(-943714845)) = CDate(irw(StringDecoder.GetString(-943714839))).Date
        irw(StringDecoder.GetString(-943717442)) = AppGlobals.FormatDateText(CDate(irw(StringDecoder.GetString(-943714839))))
        ' Example: "1.5" becomes 90 and "abc" becomes 0, which is why ValidateForm compares the
        ' same products.
        irw(StringDecoder.GetString(-943714819)) = CLng(Val(GetFilterTextBox().Text) * 60) 'Convertir a minutos
        irw(StringDecoder.GetString(-943714825)) = CLng(Val(GetSearchTextBox().Text) * 60)
    End Sub

    ''' <summary>
    ''' Saves everything under the given ID in a fixed order: counter rows, then for each series
    ''' line its series row, link row, SQL statement, counter links and column values, then series
    ''' deletions, line items and their deletions, and finally RefreshDocumentState. The ID is
    ''' stored in _counterId first because every query below is built from it.
    ''' </summary>
    Public Sub SaveCaptures(ByVal ID As Long)
        Dim idx As DataRow
        Dim icp As objCaptura.Captura.capLinea
        Dim ipt() As DataRow
        _counterId = ID
        Dim bdx() As DataRow
        Using itr As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943418873) & _counterId, StringDecoder.GetString(-943681577), False, True)
            For Each icp In capContadores.Lineas
                ' Each counter line is looked up in the loaded rows by its ID. When none matches,
                ' a new row gets the defaults, _counterId and the line's ID; otherwise the
                ' existing row is updated in place.
                ipt = itr.Select(StringDecoder.GetString(-943656798) & icp.ID)
                If ipt.Length = 0 Then
                    idx = itr.NewRow
                    itr.Rows.Add(idx)
                    AppGlobals.Connection.ValoresPredeterminados(itr, idx)
                    idx(StringDecoder.GetString(-943717296)) = _counterId
                    idx(StringDecoder.GetString(-943716875)) = icp.ID
                Else
                    idx = ipt(0)
                End If
                idx(StringDecoder.GetString(-943717850)) = icp.Valor(StringDecoder.GetString(-943418905))
                idx(StringDecoder.GetString(-943715989)) = icp.Valor(StringDecoder.GetString(-943419376))
                idx(StringDecoder.GetString(-943718184)) = icp.Valor(StringDecoder.GetString(-943419383))
                idx(StringDecoder.GetString(-943714849)) = icp.Valor(StringDecoder.GetString(-943419356))
                ' When the cell read here is 1, the next column is forced to 1; otherwise it
                ' copies another cell. For example, a value of 1 stores 1 whatever that other cell
                ' holds.
                If CByte(icp.Valor(StringDecoder.GetString(-943419356))) = 1 Then
                    idx(StringDecoder.GetString(-943714839)) = 1
                Else
                    idx(StringDecoder.GetString(-943714839)) = icp.Valor(StringDecoder.GetString(-943419327))
                End If
                idx(StringDecoder.GetString(-943714845)) = icp.Valor(StringDecoder.GetString(-943419306))
            Next icp
            ' A single Guardar after the loop writes all counter rows together.
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
        End Using

        'Detallar series y capturara informacion sobre las mismas
        For Each icp In capSeries.Lineas
            Dim rss As DataRow
            Dim noc As String
            Dim blo As Boolean = False
            ' Each series line is looked up by its current ID. No matching row means a new series,
            ' which gets a code, the company, product data and a Procesado state.
            Using tsr As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636845) & icp.ID, StringDecoder.GetString(-943681577), True, True)
                blo = False
                If tsr.Rows.Count = 0 Then
                    Dim blu As Boolean = False
                    noc = ""
                    Dim cod As String = ""
                    ' CodigoEntidad reports success through blu and the code through cod. Only on
                    ' success is the code used, otherwise the series keeps an empty code, whose
                    ' Val later gives 0; for example "00123" is stored as 123 in the numeric
                    ' column.
                    AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.Serie_de_producto, _companyId, blu, cod, "", 0, 0, 0)
                    If blu Then
                        noc = cod
                    End If
                    rss = tsr.NewRow
                    tsr.Rows.Add(rss)
                    AppGlobals.Connection.ValoresPredeterminados(tsr, rss)
                    rss(StringDecoder.GetString(-943717296)) = _companyId
                    rss(StringDecoder.GetString(-943716875)) = _firstId
                    rss(StringDecoder.GetString(-943717558)) = icp.Adicional(StringDecoder.GetString(-943692643))
                    rss(StringDecoder.GetString(-943714849)) = srEstadoServicio.Procesado
                    rss(StringDecoder.GetString(-943716409)) = CStr(icp.Valor(StringDecoder.GetString(-943692287))).ToUpper()
                    rss(StringDecoder.GetString(-943662848)) = icp.Adicional(StringDecoder.GetString(-943692250))
                    rss(StringDecoder.GetString(-943703114)) = noc
                    rss(StringDecoder.GetString(-943636810)) = CLng(Val(noc))
                    ' blo marks a series inserted in this call, and only such series get counter
                    ' link rows further down.
                    blo = True
                Else
                    rss = tsr.Rows(0)
                End If
                ' These two columns are set for new and existing series alike, tying the series to
                ' _counterId.
                rss(StringDecoder.GetString(-943696601)) = 1
                rss(StringDecoder.GetString(-943652484)) = _counterId
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

                ' A link row for this series and _counterId is inserted only when the query
                ' returns none; an existing link is left as it is.
                Using tel As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943418813) & _firstId &
                                                                         StringDecoder.GetString(-943644780) & CLng(rss(StringDecoder.GetString(-943717056))) &
                                                                         StringDecoder.GetString(-943490187) & _counterId &
                                                                         StringDecoder.GetString(-943514486), StringDecoder.GetString(-943519855), False, True)
                    Dim rel As DataRow
                    rel = tel.NewRow
                    If tel.Rows.Count = 0 Then
                        rel = tel.NewRow
                        tel.Rows.Add(rel)
                        AppGlobals.Connection.ValoresPredeterminados(tel, rel)
                        rel(StringDecoder.GetString(-943717296)) = _companyId
                        rel(StringDecoder.GetString(-943716875)) = _firstId
                        rel(StringDecoder.GetString(-943700982)) = CLng(rss(StringDecoder.GetString(-943717056)))
                        rel(StringDecoder.GetString(-943656578)) = _counterId
                        rel(StringDecoder.GetString(-943698694)) = icp.Adicional(StringDecoder.GetString(-943692643))
                    Else
                        rel = tel.Rows(0)
                    End If
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943519855), True)
                    rel = Nothing
                End Using

                ' The grid line's ID is replaced by the ID column of the saved series row, so the
                ' statement, the link queries and the deletion step below use the stored row's ID.
                icp.ID = CLng(rss(StringDecoder.GetString(-943717056)))
                ' The statement is built from the cancel and save button Tags, each formatted with
                ' both FechaHoraMySQL and FechaMySQL, and each pair appears twice.
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943481384) & icp.ID &
                             StringDecoder.GetString(-943717017) & _counterId &
                             StringDecoder.GetString(-943717017) & AppGlobals.Functions.FechaHoraMySQL(CDate(GetCancelButton().Tag), True) &
                             StringDecoder.GetString(-943717017) & AppGlobals.Functions.FechaMySQL(CDate(GetCancelButton().Tag), True) &
                             StringDecoder.GetString(-943717017) & AppGlobals.Functions.FechaHoraMySQL(CDate(GetSaveButton().Tag), True) &
                             StringDecoder.GetString(-943717017) & AppGlobals.Functions.FechaMySQL(CDate(GetSaveButton().Tag), True) &
                             StringDecoder.GetString(-943481850) & AppGlobals.Functions.FechaHoraMySQL(CDate(GetCancelButton().Tag), True) &
                             StringDecoder.GetString(-943513616) & AppGlobals.Functions.FechaMySQL(CDate(GetCancelButton().Tag), True) &
                             StringDecoder.GetString(-943514111) & AppGlobals.Functions.FechaHoraMySQL(CDate(GetSaveButton().Tag), True) &
                             StringDecoder.GetString(-943514082) & AppGlobals.Functions.FechaMySQL(CDate(GetSaveButton().Tag), True), False)

                If blo Then
                    Using tcb As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636762) & icp.ID, StringDecoder.GetString(-943681577), False, True)
                        For Each ckp As objCaptura.Captura.capLinea In capContadores.Lineas
                            ' Only counter lines with either of the two flags set to 1 are linked
                            ' to the new series; an existing link row for the same counter is
                            ' reused rather than duplicated.
                            If CByte(ckp.Valor(StringDecoder.GetString(-943419383))) = 1 Or CByte(ckp.Valor(StringDecoder.GetString(-943419327))) = 1 Then
                                bdx = tcb.Select(StringDecoder.GetString(-943656798) & ckp.ID)
                                If bdx.Length = 0 Then
                                    rss = tcb.NewRow
                                    tcb.Rows.Add(rss)
                                Else
                                    rss = bdx(0)
                                End If
                                rss(StringDecoder.GetString(-943717296)) = icp.ID
                                rss(StringDecoder.GetString(-943716875)) = ckp.ID
                                rss = Nothing
                            End If
                        Next ckp
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                End If

                rss = Nothing
                ' Every series column with a positive ID stores this line's value under that
                ' column's name as a decimal, one row per counter, series and column. Columns with
                ' an ID of 0 or less are skipped.
                For Each clm As objCaptura.Captura.capColumna In capSeries.Columnas
                    If clm.ID > 0 Then
                        Using ill As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943418737) & _counterId &
                                                                                 StringDecoder.GetString(-943703643) & icp.ID &
                                                                                 StringDecoder.GetString(-943644780) & clm.ID, StringDecoder.GetString(-943481744), True, True)
                            If (ill.Rows.Count = 0) Then
                                rss = ill.NewRow
                                ill.Rows.Add(rss)
                                rss(StringDecoder.GetString(-943717296)) = _counterId
                                rss(StringDecoder.GetString(-943716875)) = icp.ID
                                rss(StringDecoder.GetString(-943700982)) = clm.ID
                            Else
                                rss = ill.Rows(0)
                            End If
                            rss(StringDecoder.GetString(-943717850)) = CDec(icp.Valor(clm.Nombre))
                            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943481744), True)
                        End Using
                    End If
                Next clm
            End Using

            ' For the rows this query returns for the series, the checked column is filled with
            ' _counterId only where it is still 0, so rows already carrying another ID are not
            ' reassigned.
            Using tbr As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943418677) & icp.ID &
                                                                     StringDecoder.GetString(-943521746) & 5 &
                                                                     StringDecoder.GetString(-943717017) & 2 &
                                                                     StringDecoder.GetString(-943521742) & 602 &
                                                                     StringDecoder.GetString(-943695351), StringDecoder.GetString(-943521722), True, True)
                For Each rps As DataRow In tbr.Rows
                    If CLng(rps(StringDecoder.GetString(-943699609))) = 0 Then
                        rps(StringDecoder.GetString(-943699609)) = _counterId
                    End If
                Next
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943521722), True)
            End Using
        Next icp

        ' After all series lines are saved, the series grid and the rows stored for _counterId are
        ' passed to ProcesarEliminados.
        Using xtk As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943418649) & _counterId, True)
            AppGlobals.Connection.ProcesarEliminados(capSeries, xtk, StringDecoder.GetString(-943416007), StringDecoder.GetString(-943717296))
        End Using

        Dim igt() As DataRow
        ' Line items are matched by ID. New rows take their product and unit indexes from the
        ' celPartida in the line's Objeto and a 0 in the first key column, and every row is then
        ' tied to _counterId.
        Using dtb As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943415986) & _counterId & StringDecoder.GetString(-943568908), StringDecoder.GetString(-943681577), True, True)
            For Each idf As objCaptura.Captura.capLinea In GetCapture().Lineas
                igt = dtb.Select(StringDecoder.GetString(-943692633) & idf.ID)

                Dim cx As celPartida
                cx = CType(idf.Objeto, celPartida)

                If igt.Length = 0 Then
                    idx = dtb.NewRow
                    dtb.Rows.Add(idx)
                    AppGlobals.Connection.ValoresPredeterminados(dtb, idx)
                    idx(StringDecoder.GetString(-943717296)) = 0
                    idx(StringDecoder.GetString(-943716875)) = cx.IndiceProducto
                    idx(StringDecoder.GetString(-943700982)) = cx.IndiceProducto_FactorUnidad
                    idx(StringDecoder.GetString(-943662848)) = cx.IndiceTipoUnidad
                    idx(StringDecoder.GetString(-943717558)) = cx.IndiceFactorUnidad
                    idx(StringDecoder.GetString(-943718184)) = cx.TipoProducto
                Else
                    idx = igt(0)
                End If
                idx(StringDecoder.GetString(-943703060)) = _counterId
                ' Saving inside the loop lets each row's ID column be read back into its grid line
                ' before the next line, and a final Guardar follows the loop.
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
                idf.ID = CLng(idx(StringDecoder.GetString(-943717056)))
                idx = Nothing
            Next idf
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
            ' ProcesarEliminados receives the line-item grid and the same table only after every
            ' line has its stored ID.
            AppGlobals.Connection.ProcesarEliminados(GetCapture(), dtb, StringDecoder.GetString(-943415926), StringDecoder.GetString(-943717056))
        End Using

        ' Runs only once every table above has been saved.
        RefreshDocumentState()
    End Sub


    ''' <summary>
    ''' Returns False for every input and leaves ID unchanged.
    ''' </summary>
    Private Function CheckCaptureState(ByRef ID As Long, ByVal Tabla As String, ByVal OrigenID As Long) As Boolean
        CheckCaptureState = False


    End Function

    ''' <summary>
    ''' Read-only boxes get the caret at the start with nothing selected, and editable boxes select
    ''' all their text so typing replaces it. When Editable, the box with the matching name gets the
    ''' lookup button placed in the same parent 3 pixels to its right, with the box's name in its
    ''' Tag. For example, Left 100 and Width 80 put the button at Left 183. Any other box, or a form
    ''' that is not Editable, hides the button.
    ''' </summary>
    Private Sub OnTextBoxEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        If txt.ReadOnly Then
            txt.Select(0, 0)
        Else
            txt.SelectAll()
        End If
        If Editable Then
            Select Case txt.Name
                Case StringDecoder.GetString(-943704985)
                    With GetLookupButton()
                        .Parent = txt.Parent
                        .Left = txt.Left + txt.Width + 3
                        .Top = txt.Top
                        .Tag = txt.Name
                        .Visible = Editable
                    End With
                Case Else
                    GetLookupButton().Hide()
            End Select
        Else
            GetLookupButton().Hide()
        End If
    End Sub


End Class
