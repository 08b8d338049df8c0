' Builds a grouped report of orders into the form's celTotalFiltro groups. Settings come from
' _reportProfile and the date selector, and they are joined with the filter-list selections and
' StringDecoder.GetString fragments into one order query plus one detail query keyed by order id.
' The grouping setting routes each order row to a group from GetOrCreateFilter, where it is filled
' cell by cell; its durations, measured by CalcularHorarioHabil against a schedule collection, are
' added into the group's Linea row. After the loop, averages come from those totals and counts,
' summary and total rows are added, and every time cell becomes hour-minute text or decimal hours.
' Each schedule is loaded before use and released with TerminarHorariosHabil only after the last
' calculation that needs it.
Imports DrataLor.Estructuras

Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Runs the whole report in one pass and takes no parameters. Inputs come from _reportProfile,
    ''' the date selector, the filter lists and form fields. Output goes into the groups in
    ''' _filterTotals and the grid from GetGrid, so callers see the result only there. The order of
    ''' the steps is fixed: settings, then query, then row distribution, and only then averages and
    ''' formatting, because formatting turns numeric seconds into text that can no longer be summed.
    ''' </summary>
    Private Sub LoadWorkOrderReport()
        Dim lstrCrit As String
        Dim lstrFiltros As String
        Dim lstrCondicion As String
        Dim lstrFiltroPeriodo As String
        Dim lstrClaveCliente As String
        Dim lstrEstados As String
        Dim lstrEstadosCierre As String
        Dim lstrConsulta As String
        Dim lstrOT As String
        Dim lstrNombres() As String
        Dim lstrNombreCliente As String
        Dim lstrServicio As String
        Dim lstrRevisado As String
        Dim lstrCobrado As String
        Dim lstrCobradoClave As String
        Dim lstrCobradoReferencia As String
        Dim lstrResponsable As String
        Dim lstrClaveResponsable As String
        Dim lstrTecnico As String
        Dim lstrClaveTecnico As String
        Dim lstrArea As String
        Dim lstrPaquete As String
        Dim lstrError As String
        Dim lstrCausaCaida As String
        Dim lstrDetalleCaida As String
        Dim lstrTipoObjeto As String
        Dim lstrTipoActividad As String
        Dim lstrDescripcion As String
        Dim lstrEstado As String
        Dim lstrEncargado As String
        Dim lstrObservaciones As String
        Dim lstrEstadoSurtido As String
        Dim lstrNivel As String
        Dim lstrExtra1 As String
        Dim lstrExtra2 As String
        Dim lstrExtra3 As String
        Dim lstrPeriodoEditado() As String
        Dim lstrPeriodoCierreEditado() As String
        Dim ldtmFechaCierre As Date
        Dim ldtmFechaEstado As Date
        Dim ldtmPeriodoInicio As Date
        Dim ldtmPeriodoMes As Date
        Dim lintContFiltro As Integer
        ' lintPendiente is a 0/1 flag per order. It is set only for state 202 with a zero
        ' sub-state, and it controls whether the pending-date cell is filled.
        Dim lintPendiente As Byte
        ' The llngTiempo values are durations in seconds. Each is reset for every order, then
        ' written to the order's cells and added to its group's Linea totals.
        Dim llngTiempoEspera As Long
        Dim llngTiempoRespuesta As Long
        Dim llngTiempoServicio As Long
        Dim llngTiempoAtencion As Long
        Dim llngTiempoLineas As Long
        Dim llngTiempoPausa As Long
        Dim llngTiempoCierre As Long
        Dim llngRango As Long
        Dim llngRangoAtencion As Long
        ' lcolTiempoMuerto is the shared schedule, built once per run. It serves as lcolHorario
        ' for orders without their own client schedule and is released only after the last
        ' formatting pass.
        Dim lcolTiempoMuerto As Collection
        Dim lcolTiemposLinea As Collection
        ' lcolHorario points either to lcolTiempoMuerto or to a per-order client schedule. Every
        ' CalcularHorarioHabil call for an order uses it, so all durations of that order are
        ' measured against the same schedule.
        Dim lcolHorario As Collection
        Dim lcelTotalFiltro As celTotalFiltro
        Dim lcelRevisado As celTotalFiltro
        Dim ldrDetalle() As DataRow
        Dim irwFila As DataGridViewRow
        ' lolnTiempos holds the OrderLineTimes entry that LoadWorkOrders stored in
        ' lcolTiemposLinea for the current order, when there is one.
        Dim lolnTiempos As OrderLineTimes

        ' HideFilterPanels(True) runs before any group is cleared or created.
        Call HideFilterPanels(True)
        ' Each setting is read with a default: date type, grouping and show mode default to 1,
        ' while presentation and hour format default to 0. CInt throws if the stored text is not
        ' numeric, and CByte throws OverflowException for a value outside 0 to 255.
        Dim lintTipoRepFecha As Integer = CInt(_reportProfile.LeerValor(StringDecoder.GetString(-943572923), 1))
        Dim lintComparar As Integer = CInt(_reportProfile.LeerValor(StringDecoder.GetString(-943585778), 1))
        Dim lintTipoMostrarServicio As Integer = CInt(_reportProfile.LeerValor(StringDecoder.GetString(-943585393), 1))
        ' The range comes from two separate GetDateSelector calls and is used exactly as returned;
        ' nothing checks that the start precedes the end.
        Dim ldtmFechaInicial As Date = GetDateSelector().FechaIni
        Dim ldtmFechaFinal As Date = GetDateSelector().FechaFin
        Dim lintPresentacion As Byte = CByte(_reportProfile.LeerValor(StringDecoder.GetString(-943559491), 0))
        Dim lintFormatoHoras As Byte = CByte(_reportProfile.LeerValor(StringDecoder.GetString(-943558761), 0))
        ' The previous run's settings live in form fields under unrelated names: _pageIndex holds
        ' the grouping, _pageSize the date type, _rowCount the show mode and _sortMode the
        ' presentation. Any difference, including a new date range, clears the existing group
        ' totals with ClearFilterTotals(True), while an identical rerun skips that call. The hour
        ' format is not part of the comparison, so changing only the hour format does not clear
        ' the totals.
        If _pageIndex <> lintComparar Or _pageSize <> lintTipoRepFecha _
            Or ldtmFechaInicial <> _startDate _
            Or ldtmFechaFinal <> _endDate _
            Or lintTipoMostrarServicio <> _rowCount _
            Or lintPresentacion <> _sortMode Then
            Call ClearFilterTotals(True)
        End If
        ' The fields are overwritten only after the comparison, so the next call compares against
        ' this run's values.
        _pageIndex = lintComparar
        _startDate = ldtmFechaInicial
        _endDate = ldtmFechaFinal
        _sortMode = lintPresentacion
        _rowCount = lintTipoMostrarServicio
        _pageSize = lintTipoRepFecha
        ' ResetFilters runs on every call, whether or not the totals were cleared above.
        Call ResetFilters()
        lstrCondicion = String.Empty
        lstrFiltros = String.Empty
        ' The four icons are looked up once here and reused for every row; the row loop picks one
        ' by the type column.
        Dim iicIconoOrden As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943572164))
        Dim iicIconoServ As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943545575))
        Dim iicIconoProd As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943561842))
        Dim iicIconoPasos As Image = AppGlobals.Functions.IconosEstado.Images(StringDecoder.GetString(-943545578))
        ' For every grouping except 1, a group is created up front from a fixed key and
        ' MostrarSistema text 54. Grouping 1 instead creates its single group from a different key
        ' inside the row loop.
        If lintComparar <> 1 Then
            Call GetOrCreateFilter(StringDecoder.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 54), lintPresentacion, False)
        End If
        lstrFiltroPeriodo = String.Empty
        ' lstrCrit collects the trailing criteria of the query: a base fragment, one fragment per
        ' grouping, then one per date type. It is concatenated last in both query shapes.
        lstrCrit = StringDecoder.GetString(-943586752)
        ' Groupings 1, 4, 13, 16 and 22 have no case here and add nothing. The date type fragment
        ' below is still appended for them.
        Select Case lintComparar
            Case 2
                lstrCrit += StringDecoder.GetString(-943704674)
            Case 3
                lstrCrit += StringDecoder.GetString(-943704707)
            Case 5
                lstrCrit += StringDecoder.GetString(-943545565)
            Case 6
                lstrCrit += StringDecoder.GetString(-943545550)
            Case 7
                lstrCrit += StringDecoder.GetString(-943545534)
            Case 8
                lstrCrit += StringDecoder.GetString(-943545495)
            Case 9
                lstrCrit += StringDecoder.GetString(-943545476)
            Case 10
                lstrCrit += StringDecoder.GetString(-943689418)
            Case 11
                lstrCrit += StringDecoder.GetString(-943545464)
            Case 12
                lstrCrit += StringDecoder.GetString(-943586685)
            Case 14
                lstrCrit += StringDecoder.GetString(-943545443)
            Case 15
                lstrCrit += StringDecoder.GetString(-943545431)
            Case 17
                lstrCrit += StringDecoder.GetString(-943545414)
            Case 18
                lstrCrit += StringDecoder.GetString(-943545383)
            Case 19
                lstrCrit += StringDecoder.GetString(-943631203)
            Case 20
                lstrCrit += StringDecoder.GetString(-943631170)
            Case 21
                lstrCrit += StringDecoder.GetString(-943631112)
        End Select
        Select Case lintComparar
            ' Groupings 7 and 8 create one group per name before any order is read. Names with no
            ' matching orders therefore still get a group, and groups appear in sorted order
            ' rather than in the order orders arrive.
            Case 7, 8
                ' The name query is scoped by Empresa. Each name passes through
                ' LicenseManager.DecodeCipherText before it is stored, and the DataTable is
                ' disposed when the Using block ends.
                Using ldtbPersonal As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943586776) & Empresa & StringDecoder.GetString(-943605310), True)
                    lstrNombres = New String() {}
                    For Each idrPersonal As DataRow In ldtbPersonal.Rows
                        ' ReDim Preserve grows the array by one slot per row, and the new last
                        ' slot is then filled. With 3 rows the array passes through lengths 1, 2
                        ' and 3. An empty result leaves the array empty, and no group is created.
                        ReDim Preserve lstrNombres(lstrNombres.Length)
                        lstrNombres(lstrNombres.Length - 1) = LicenseManager.DecodeCipherText(CStr(idrPersonal(StringDecoder.GetString(-943717035))))
                    Next
                    ' Array.Sort on a String array uses the default culture-aware comparer, so the
                    ' group order follows the current culture's string ordering.
                    Array.Sort(lstrNombres)
                    For Each lstrNombre As String In lstrNombres
                        ' Each name serves as both key and display text, and Revisado is set to
                        ' False on every pre-created group.
                        lcelRevisado = GetOrCreateFilter(lstrNombre, lstrNombre, lintPresentacion, False)
                        lcelRevisado.Revisado = False
                    Next
                End Using
        End Select
        ' The date type decides where the range goes. Type 1 puts it into lstrFiltros, which sits
        ' in the middle of the query; types 2 to 5 put it into lstrCondicion near the end. Each
        ' case also adds its own lstrCrit fragment. A date type outside 1 to 5 applies no range
        ' and adds no fragment.
        Select Case lintTipoRepFecha
            Case 1
                ' In every case both ends are formatted by FechaMySQL with the same second
                ' argument and joined by the same separator fragment.
                lstrFiltros = StringDecoder.GetString(-943545354) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                lstrCrit += StringDecoder.GetString(-943545839)
            Case 2
                lstrCondicion = StringDecoder.GetString(-943545809) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                lstrCrit += StringDecoder.GetString(-943583959)
            Case 3
                lstrCondicion = StringDecoder.GetString(-943545802) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                lstrCrit += StringDecoder.GetString(-943545775)
            Case 4
                ' Type 4 uses different condition and criteria fragments depending on
                ' presentation. In both branches grouping 11 skips the criteria fragment, because
                ' the grouping switch already appended its own.
                If lintPresentacion = 0 Then
                    lstrCondicion = StringDecoder.GetString(-943545745) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                    If lintComparar <> 11 Then
                        lstrCrit += StringDecoder.GetString(-943545738)
                    End If
                Else
                    lstrCondicion = StringDecoder.GetString(-943545724) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                    If lintComparar <> 11 Then
                        lstrCrit += StringDecoder.GetString(-943545681)
                    End If
                End If
            Case 5
                lstrCondicion = StringDecoder.GetString(-943545667) & AppGlobals.Functions.FechaMySQL(ldtmFechaInicial, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(ldtmFechaFinal, True)
                ' Type 5 skips its criteria fragment for grouping 15 in the same way.
                If lintComparar <> 15 Then
                    lstrCrit += StringDecoder.GetString(-943578294)
                End If
        End Select
        ' Every occurrence of one fragment is replaced by the base fragment lstrCrit started with.
        ' This must run after both switches so that it sees every appended piece.
        lstrCrit = lstrCrit.Replace(StringDecoder.GetString(-943583879), StringDecoder.GetString(-943586752))
        ' When ListaTerciaria does not report Seleccionado(-1), FiltroSeleccionado turns its
        ' selection into the period filter. Otherwise a fixed fragment stands in, so
        ' lstrFiltroPeriodo is never empty when the query is built.
        If Not ListaTerciaria.Seleccionado(-1) Then
            lstrFiltroPeriodo = StringDecoder.GetString(-943545660) & ListaTerciaria.FiltroSeleccionado(StringDecoder.GetString(-943549195)) & String.Empty
        Else
            lstrFiltroPeriodo = StringDecoder.GetString(-943543015)
        End If
        ' The client key and both state pieces start as the same fixed fragment, which keeps the
        ' query's shape when no client or state filter applies.
        lstrClaveCliente = StringDecoder.GetString(-943718069)
        lstrEstados = StringDecoder.GetString(-943718069)
        lstrEstadosCierre = StringDecoder.GetString(-943718069)
        ' Only show mode 2 restricts the report to one client, using IndiceCliente from
        ' GetClientCodeEditor.
        If lintTipoMostrarServicio = 2 Then
            lstrClaveCliente = StringDecoder.GetString(-943691163) & GetClientCodeEditor().IndiceCliente & StringDecoder.GetString(-943718069)
        End If
        ' A state selection changes two pieces together. lstrEstados embeds the literal 2, Empresa
        ' and the ListaEstados selection, while lstrEstadosCierre goes near the end of the query.
        ' Both query shapes place them separately, so one cannot change without the other.
        If Not ListaEstados.Seleccionado(-1) Then
            lstrEstados = StringDecoder.GetString(-943542949) & 2 _
                & StringDecoder.GetString(-943542834) & Empresa _
                & StringDecoder.GetString(-943584243) & ListaEstados.FiltroSeleccionado(StringDecoder.GetString(-943542807)) _
                & StringDecoder.GetString(-943584240)
            lstrEstadosCierre = StringDecoder.GetString(-943584197)
        End If
        ' The shared schedule is loaded for dcTipoObjeto.iEquipo with id 0 before the query runs.
        ' It serves every order that has no client schedule.
        lcolTiempoMuerto = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, dcTipoObjeto.iEquipo, 0)
        ' lcolTiemposLinea starts empty and is filled by LoadWorkOrders, keyed by the order id as
        ' a string.
        lcolTiemposLinea = New Collection
        lstrConsulta = String.Empty
        ' Presentations 0 and 1 build differently shaped queries. Both embed Empresa, the literal
        ' numbers, lstrFiltros, lstrFiltroPeriodo, lstrCondicion and the six list selections, and
        ' both end with the client key, lstrEstadosCierre and lstrCrit. Pieces are joined in a
        ' fixed order, so a new filter has to be inserted at the matching fragment in both
        ' branches.
        If lintPresentacion = 0 Then
            lstrConsulta = StringDecoder.GetString(-943542792) & lstrEstados _
                & StringDecoder.GetString(-943542752) & 11 _
                & StringDecoder.GetString(-943543834) & lstrFiltros _
                & StringDecoder.GetString(-943544096) & lstrFiltroPeriodo _
                & StringDecoder.GetString(-943561419) & Empresa _
                & StringDecoder.GetString(-943709555) & 602 _
                & StringDecoder.GetString(-943718069) & lstrCondicion _
                & StringDecoder.GetString(-943584243) _
                & ListaPersonal.FiltroSeleccionado(StringDecoder.GetString(-943543596)) _
                & ListaSecundaria.FiltroSeleccionado(StringDecoder.GetString(-943543584)) _
                & ListaDocumentos.FiltroSeleccionado(StringDecoder.GetString(-943545476)) _
                & ListaAcciones.FiltroSeleccionado(StringDecoder.GetString(-943548694)) _
                & ListaNotas.FiltroSeleccionado(StringDecoder.GetString(-943543556)) _
                & ListaHistorial.FiltroSeleccionado(StringDecoder.GetString(-943532792)) _
                & lstrClaveCliente & lstrEstadosCierre & lstrCrit
        Else
            ' This shape embeds 602 several more times plus CByte(1). It asks ListaDocumentos for
            ' a different column fragment than presentation 0, and it adds a fixed fragment
            ' between the client key and lstrEstadosCierre.
            lstrConsulta = StringDecoder.GetString(-943532796) & lstrEstados _
                & StringDecoder.GetString(-943532182) & 602 _
                & StringDecoder.GetString(-943532371) & 602 _
                & StringDecoder.GetString(-943533773) & 602 _
                & StringDecoder.GetString(-943533615) & 602 _
                & StringDecoder.GetString(-943533891) & 11 _
                & StringDecoder.GetString(-943533545) & 602 _
                & StringDecoder.GetString(-943533389) & lstrFiltros _
                & StringDecoder.GetString(-943530611) & 602 _
                & StringDecoder.GetString(-943530896) & CByte(1) _
                & StringDecoder.GetString(-943530463) & lstrFiltroPeriodo _
                & StringDecoder.GetString(-943561419) & Empresa _
                & StringDecoder.GetString(-943709555) & 602 _
                & StringDecoder.GetString(-943718069) & lstrCondicion _
                & StringDecoder.GetString(-943584243) _
                & ListaPersonal.FiltroSeleccionado(StringDecoder.GetString(-943543596)) _
                & ListaSecundaria.FiltroSeleccionado(StringDecoder.GetString(-943543584)) _
                & ListaDocumentos.FiltroSeleccionado(StringDecoder.GetString(-943530369)) _
                & ListaAcciones.FiltroSeleccionado(StringDecoder.GetString(-943548694)) _
                & ListaNotas.FiltroSeleccionado(StringDecoder.GetString(-943543556)) _
                & ListaHistorial.FiltroSeleccionado(StringDecoder.GetString(-943532792)) _
                & lstrClaveCliente & StringDecoder.GetString(-943530357) & lstrEstadosCierre & lstrCrit
        End If
        ' SetLayoutSuspended(1) pairs with SetLayoutSuspended(2) after all formatting, so every
        ' grid change in between happens in that layout state.
        Call SetLayoutSuspended(1)
        ' A one-step progress display covers the main query. It is replaced by a row-based one
        ' once the detail query returns.
        Call AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        Call AppGlobals.Functions.Avanzar()
        Call AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583660))
        ' ldtbOT holds one row per order and is iterated twice: first to collect ids, then to fill
        ' the groups. It stays alive until this Using ends.
        Using ldtbOT As DataTable = AppGlobals.Connection.Consultar(lstrConsulta, True)
            ' The id list starts with a fixed fragment and puts a separator before every id, the
            ' first one included. The Replace then rewrites one fragment throughout, and a closing
            ' fragment is appended. Ids follow the row order of ldtbOT.
            lstrOT = StringDecoder.GetString(-943619432)
            For Each idrOrden As DataRow In ldtbOT.Rows
                lstrOT = lstrOT & StringDecoder.GetString(-943717017) & CLng(idrOrden(StringDecoder.GetString(-943717056)))
            Next
            lstrOT = lstrOT.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
            ' LoadWorkOrders receives the finished id list and fills lcolTiemposLinea. It must run
            ' before the row loop, which reads those line times per order.
            Call LoadWorkOrders(lintPresentacion, lstrOT, lcolTiemposLinea)
            ' When the list equals a fixed fragment, the detail query gets a fixed condition
            ' instead of the list wrapped between two fragments.
            If lstrOT <> StringDecoder.GetString(-943616768) Then
                lstrOT = StringDecoder.GetString(-943530350) & lstrOT & StringDecoder.GetString(-943660867)
            Else
                lstrOT = StringDecoder.GetString(-943530336)
            End If
            ' The detail table is read once for all orders. Each order's rows are picked from it
            ' in memory with DataTable.Select, not with a query per order.
            Using ldtbServicios As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943530305) & lstrOT, True)
                Call AppGlobals.Functions.TerminarProgreso()
                ' The step count is the row count divided by 200 and truncated by Int, matching
                ' Avanzar on every 200th row. For example, 450 rows give 2 steps, advanced at rows
                ' 200 and 400, and fewer than 200 rows give 0 steps.
                Call AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(ldtbOT.Rows.Count / 200)), Me.FindForm)
                Call AppGlobals.Functions.MostrarMensajeAvance(StringDecoder.GetString(-943583621))
                lintContFiltro = 0
                For Each idrServicio As DataRow In ldtbOT.Rows
                    lintContFiltro += 1
                    If lintContFiltro Mod 200 = 0 Then
                        Call AppGlobals.Functions.Avanzar()
                    End If
                    ' Every grouping must have a case in the switch below that assigns
                    ' lcelTotalFiltro, because the With block after the switch dereferences it.
                    lcelTotalFiltro = Nothing
                    ' The client name column is read without a null check, and CStr of DBNull
                    ' throws InvalidCastException, so this column must be set for every order. The
                    ' name passes through LicenseManager.DecodeCipherText.
                    lstrNombreCliente = LicenseManager.DecodeCipherText(CStr(idrServicio(StringDecoder.GetString(-943673070))))
                    ' Every per-order value is reset because most are set only when their column
                    ' is non-null. Without the reset, an order would inherit the previous order's
                    ' text, dates and times.
                    lstrServicio = String.Empty
                    lstrRevisado = String.Empty
                    lstrCobrado = String.Empty
                    lstrResponsable = String.Empty
                    lstrTecnico = String.Empty
                    lstrClaveResponsable = String.Empty
                    lstrClaveTecnico = String.Empty
                    lstrArea = String.Empty
                    lstrPaquete = String.Empty
                    lstrEstado = String.Empty
                    lstrError = String.Empty
                    lstrDetalleCaida = String.Empty
                    lstrCausaCaida = String.Empty
                    lstrTipoObjeto = String.Empty
                    lstrTipoActividad = String.Empty
                    lstrDescripcion = String.Empty
                    ldtmFechaEstado = Nothing
                    lintPendiente = 0
                    ldtmFechaCierre = Nothing
                    lstrCobradoReferencia = String.Empty
                    lstrCobradoClave = String.Empty
                    lstrEncargado = String.Empty
                    llngTiempoEspera = 0
                    llngTiempoRespuesta = 0
                    llngTiempoServicio = 0
                    llngTiempoAtencion = 0
                    llngTiempoLineas = 0
                    llngTiempoPausa = 0
                    llngTiempoCierre = 0
                    lstrObservaciones = String.Empty
                    ' lstrEstadoSurtido comes from MensajePantallaReferencia at an index equal to
                    ' the value of the column that also picks the row icon, plus 10. A value of 2
                    ' asks for entry 12, and a value of 5 for entry 15.
                    lstrEstadoSurtido = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943628228), StringDecoder.GetString(-943631156), CInt(idrServicio(StringDecoder.GetString(-943687729))) + 10, String.Empty)
                    lstrNivel = String.Empty
                    lstrExtra1 = String.Empty
                    lstrExtra2 = String.Empty
                    lstrExtra3 = String.Empty
                    ' Optional text columns are read only when non-null, so an empty string in a
                    ' cell later means the column was null.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531762)) Then
                        lstrEncargado = LicenseManager.DecodeCipherText(CStr(idrServicio(StringDecoder.GetString(-943531762))))
                    End If
                    ' ldtmFechaCierre stays Nothing, which is Date.MinValue, when this column is
                    ' null.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531753)) Then
                        ldtmFechaCierre = CDate(idrServicio(StringDecoder.GetString(-943531753)))
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531714)) Then
                        ' One fragment is replaced, then NUL and line-feed characters become
                        ' spaces, so the text stays on one grid line. The description and one more
                        ' text column below get the same three-step cleanup.
                        lstrObservaciones = CStr(idrServicio(StringDecoder.GetString(-943531714))).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(ControlChars.NullChar, " "c).Replace(ControlChars.Lf, " "c)
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943631203)) Then
                        lstrServicio = LicenseManager.DecodeCipherText(CStr(idrServicio(StringDecoder.GetString(-943631203))))
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943704674)) Then
                        lstrRevisado = CStr(idrServicio(StringDecoder.GetString(-943692250)))
                    End If
                    ' Only the first of the three columns is null-checked. The other two are read
                    ' with CStr, so they must be non-null whenever the first is.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943692287)) Then
                        lstrCobrado = CStr(idrServicio(StringDecoder.GetString(-943692287)))
                        lstrCobradoClave = CStr(idrServicio(StringDecoder.GetString(-943688064)))
                        lstrCobradoReferencia = CStr(idrServicio(StringDecoder.GetString(-943531685)))
                    End If
                    ' The name passes through DecodeCipherText, while the key beside it is read
                    ' raw and must be non-null whenever the name is. The next block repeats this
                    ' pattern.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531678)) Then
                        lstrResponsable = LicenseManager.DecodeCipherText(CStr(idrServicio(StringDecoder.GetString(-943531678))))
                        lstrClaveResponsable = CStr(idrServicio(StringDecoder.GetString(-943531639)))
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531617)) Then
                        lstrTecnico = LicenseManager.DecodeCipherText(CStr(idrServicio(StringDecoder.GetString(-943531617))))
                        lstrClaveTecnico = CStr(idrServicio(StringDecoder.GetString(-943531614)))
                    End If
                    ' A null area falls back to MostrarSistema text 39, so grouping 10 files such
                    ' orders under that text instead of an empty key.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943692050)) Then
                        lstrArea = CStr(idrServicio(StringDecoder.GetString(-943692050)))
                    Else
                        lstrArea = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 39)
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943578080)) Then
                        lstrPaquete = CStr(idrServicio(StringDecoder.GetString(-943578080)))
                    End If
                    ' A null error falls back to MostrarSistema text 41. The same text is the
                    ' fallback for lstrDetalleCaida further down.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943642174)) Then
                        lstrError = CStr(idrServicio(StringDecoder.GetString(-943642174)))
                    Else
                        lstrError = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 41)
                    End If
                    ' lstrCausaCaida and lstrDetalleCaida are filled only when the checked column
                    ' is non-null. Otherwise both stay empty, and grouping 17 collects such orders
                    ' under an empty key.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943545414)) Then
                        lstrCausaCaida = CStr(idrServicio(StringDecoder.GetString(-943531576)))
                        If Not idrServicio.IsNull(StringDecoder.GetString(-943531561)) Then
                            lstrDetalleCaida = CStr(idrServicio(StringDecoder.GetString(-943531561)))
                        Else
                            lstrDetalleCaida = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 41)
                        End If
                    End If
                    ' Numeric codes become display text through MostrarTipoObjeto and
                    ' MostrarTipoActividad, and a null code leaves the text empty.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531523)) Then
                        lstrTipoObjeto = AppGlobals.Variables.MostrarTipoObjeto(CLng(idrServicio(StringDecoder.GetString(-943531523))))
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943532025)) Then
                        lstrTipoActividad = AppGlobals.Variables.MostrarTipoActividad(CInt(idrServicio(StringDecoder.GetString(-943532025))))
                    End If
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943558539)) Then
                        lstrDescripcion = CStr(idrServicio(StringDecoder.GetString(-943558539))).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(ControlChars.NullChar, " "c).Replace(ControlChars.Lf, " "c)
                    End If
                    ' lstrEstado joins the state's text with a sub-state text. State 210 takes the
                    ' sub-state from one column plus 2, states 201 and 214 show the state text
                    ' alone, and every other state reads another column. For example, state 210
                    ' with a column value of 1 shows the state text, a separator fragment and
                    ' MostrarEstadoSurtido(3).
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943531999)) Then
                        Select Case CInt(idrServicio(StringDecoder.GetString(-943531999)))
                            Case 210
                                lstrEstado = AppGlobals.Variables.MostrarTipoObjeto(CLng(idrServicio(StringDecoder.GetString(-943531999)))) & StringDecoder.GetString(-943707007) & AppGlobals.Variables.MostrarEstadoSurtido(CInt(idrServicio(StringDecoder.GetString(-943531957))) + 2)
                            Case 201, 214
                                lstrEstado = AppGlobals.Variables.MostrarTipoObjeto(CLng(idrServicio(StringDecoder.GetString(-943531999))))
                            Case Else
                                lstrEstado = AppGlobals.Variables.MostrarTipoObjeto(CLng(idrServicio(StringDecoder.GetString(-943531999)))) & StringDecoder.GetString(-943707007) & AppGlobals.Variables.MostrarEstadoSurtido(CInt(idrServicio(StringDecoder.GetString(-943531946))))
                        End Select
                        ' And evaluates both sides, so the sub-state column is converted with
                        ' CByte for every row that has a state, not only for state 202. It must
                        ' therefore hold a value from 0 to 255.
                        If CInt(idrServicio(StringDecoder.GetString(-943531999))) = 202 And CByte(idrServicio(StringDecoder.GetString(-943531946))) = 0 Then
                            lintPendiente = 1
                        End If
                        ' The state date is read with CDate, so it must be set whenever the state
                        ' column is non-null.
                        ldtmFechaEstado = CDate(idrServicio(StringDecoder.GetString(-943531920)))
                    End If
                    ' Extras are read only when _showExtraColumns is set and the level column is
                    ' non-null. Levels 1 to 4 map to fixed texts; any other level leaves lstrNivel
                    ' empty, but the three extras are still read with CStr.
                    If _showExtraColumns AndAlso Not idrServicio.IsNull(StringDecoder.GetString(-943531875)) Then
                        Select Case CByte(idrServicio(StringDecoder.GetString(-943531875)))
                            Case 1
                                lstrNivel = StringDecoder.GetString(-943531867)
                            Case 2
                                lstrNivel = StringDecoder.GetString(-943531842)
                            Case 3
                                lstrNivel = StringDecoder.GetString(-943531828)
                            Case 4
                                lstrNivel = StringDecoder.GetString(-943531816)
                        End Select
                        lstrExtra1 = CStr(idrServicio(StringDecoder.GetString(-943531800)))
                        lstrExtra2 = CStr(idrServicio(StringDecoder.GetString(-943705427)))
                        lstrExtra3 = CStr(idrServicio(StringDecoder.GetString(-943531783)))
                    End If
                    lcolHorario = Nothing
                    ' When the flag column is 1, the order gets its own schedule for
                    ' dcTipoObjeto.iCliente with the client id, and that collection is released
                    ' after the order's row is filled. Otherwise the shared schedule is reused and
                    ' must not be released per order.
                    If Not idrServicio.IsNull(StringDecoder.GetString(-943631258)) AndAlso CByte(idrServicio(StringDecoder.GetString(-943631258))) = 1 Then
                        lcolHorario = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, dcTipoObjeto.iCliente, CLng(idrServicio(StringDecoder.GetString(-943640443))))
                    Else
                        lcolHorario = lcolTiempoMuerto
                    End If
                    ' Three cases set the two main durations, all measured through
                    ' CalcularHorarioHabil from the same start column. With flag 1, service and
                    ' attention run to two stored dates. In presentation 1, when the two id
                    ' columns differ, service runs to a stored date and attention up to Now. In
                    ' every other case service runs up to Now and attention stays 0.
                    If CByte(idrServicio(StringDecoder.GetString(-943665152))) = 1 Then
                        llngTiempoServicio = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943714845))), CDate(idrServicio(StringDecoder.GetString(-943715924))))
                        llngTiempoAtencion = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943714845))), CDate(idrServicio(StringDecoder.GetString(-943687693))))
                    ElseIf lintPresentacion = 1 AndAlso CLng(idrServicio(StringDecoder.GetString(-943531786))) <> CLng(idrServicio(StringDecoder.GetString(-943717056))) Then
                        llngTiempoServicio = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943714845))), CDate(idrServicio(StringDecoder.GetString(-943715924))))
                        llngTiempoAtencion = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943714845))), Now)
                    Else
                        llngTiempoServicio = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943714845))), Now)
                    End If
                    ' The grouping decides the group key and display text. Orders that belong
                    ' together must produce exactly the same key, since GetOrCreateFilter is
                    ' called once per order.
                    Select Case lintComparar
                        Case 1
                            ' Grouping 1 puts every order under one fixed key, with MostrarSistema
                            ' text 36 as its display.
                            lcelTotalFiltro = GetOrCreateFilter(StringDecoder.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 36), lintPresentacion, False)
                        Case 2
                            lcelTotalFiltro = GetOrCreateFilter(lstrRevisado, lstrRevisado, lintPresentacion, False)
                        Case 3
                            lcelTotalFiltro = GetOrCreateFilter(lstrCobrado, lstrCobrado, lintPresentacion, False)
                        Case 4
                            ' Grouping 4 groups by the day of a date column chosen by the date
                            ' type, keyed with tvFechaClave and shown with tvFechaLarga. For a
                            ' date type outside 1 to 5 the date stays Date.MinValue, and all
                            ' orders share one group. Each chosen column is read with CDate, so it
                            ' must be non-null.
                            ldtmPeriodoInicio = Nothing
                            Select Case lintTipoRepFecha
                                Case 1
                                    ldtmPeriodoInicio = CDate(idrServicio(StringDecoder.GetString(-943531235)))
                                Case 2
                                    ldtmPeriodoInicio = CDate(idrServicio(StringDecoder.GetString(-943714845)))
                                Case 3
                                    ldtmPeriodoInicio = CDate(idrServicio(StringDecoder.GetString(-943714825)))
                                Case 4
                                    ldtmPeriodoInicio = CDate(idrServicio(StringDecoder.GetString(-943704795)))
                                Case 5
                                    ldtmPeriodoInicio = CDate(idrServicio(StringDecoder.GetString(-943706937)))
                            End Select
                            lcelTotalFiltro = GetOrCreateFilter(AppGlobals.Functions.Formato(ldtmPeriodoInicio, tvTipoCampo.tvFechaClave, 0, True, False), AppGlobals.Functions.Formato(ldtmPeriodoInicio, tvTipoCampo.tvFechaLarga, 0, True, False), lintPresentacion, False)
                        Case 5
                            ' Grouping 5 reads its column with CStr and no null check, so a null
                            ' value there throws.
                            lcelTotalFiltro = GetOrCreateFilter(CStr(idrServicio(StringDecoder.GetString(-943545565))), CStr(idrServicio(StringDecoder.GetString(-943545565))), lintPresentacion, False)
                        Case 6
                            lcelTotalFiltro = GetOrCreateFilter(lstrError, lstrError, lintPresentacion, False)
                        Case 7
                            lcelTotalFiltro = GetOrCreateFilter(lstrResponsable, lstrResponsable, lintPresentacion, False)
                        Case 8
                            lcelTotalFiltro = GetOrCreateFilter(lstrTecnico, lstrTecnico, lintPresentacion, False)
                        Case 9
                            lcelTotalFiltro = GetOrCreateFilter(lstrEstadoSurtido, lstrEstadoSurtido, lintPresentacion, False)
                        Case 10
                            lcelTotalFiltro = GetOrCreateFilter(lstrArea, lstrArea, lintPresentacion, False)
                        Case 11, 15
                            ' Groupings 11 and 15 sort by the dates that date types 4 and 5
                            ' filter on (those types leave their own sort fragment out for
                            ' them), so they group by that date's day, keyed as in grouping 4.
                            ' An order without the date goes to the unnamed group.
                            Dim lstrFecha As String = StringDecoder.GetString(If(lintComparar = 11, -943704795, -943706937))
                            lcelTotalFiltro = GetOrCreateFilter(If(idrServicio.IsNull(lstrFecha), String.Empty, AppGlobals.Functions.Formato(CDate(idrServicio(lstrFecha)), tvTipoCampo.tvFechaClave, 0, True, False)), If(idrServicio.IsNull(lstrFecha), String.Empty, AppGlobals.Functions.Formato(CDate(idrServicio(lstrFecha)), tvTipoCampo.tvFechaLarga, 0, True, False)), lintPresentacion, False)
                        Case 12
                            ' The key puts another column in front of the client name, which keeps
                            ' two clients with the same name apart while the display shows only
                            ' the name.
                            lcelTotalFiltro = GetOrCreateFilter(CStr(idrServicio(StringDecoder.GetString(-943697091))) & lstrNombreCliente, lstrNombreCliente, lintPresentacion, False)
                        Case 14
                            lcelTotalFiltro = GetOrCreateFilter(CStr(idrServicio(StringDecoder.GetString(-943694223))), CStr(idrServicio(StringDecoder.GetString(-943694223))), lintPresentacion, False)
                        Case 16
                            ' Grouping 16 groups by month. The key is the month number followed by
                            ' the year with no separator, so month 3 gives "3" plus the year and
                            ' month 11 gives "11" plus the year. The display uses a format string
                            ' from StringDecoder.GetString.
                            ldtmPeriodoMes = Nothing
                            Select Case lintTipoRepFecha
                                Case 1
                                    ldtmPeriodoMes = CDate(idrServicio(StringDecoder.GetString(-943531235)))
                                Case 2
                                    ldtmPeriodoMes = CDate(idrServicio(StringDecoder.GetString(-943714845)))
                                Case 3
                                    ldtmPeriodoMes = CDate(idrServicio(StringDecoder.GetString(-943714825)))
                                Case 4
                                    ldtmPeriodoMes = CDate(idrServicio(StringDecoder.GetString(-943704795)))
                                Case 5
                                    ldtmPeriodoMes = CDate(idrServicio(StringDecoder.GetString(-943706937)))
                            End Select
                            lcelTotalFiltro = GetOrCreateFilter(ldtmPeriodoMes.Month & ldtmPeriodoMes.Year, Format(ldtmPeriodoMes, StringDecoder.GetString(-943583559)), lintPresentacion, False)
                        Case 17
                            lcelTotalFiltro = GetOrCreateFilter(lstrCausaCaida, lstrCausaCaida, lintPresentacion, False)
                        Case 18
                            lcelTotalFiltro = GetOrCreateFilter(lstrEstado, lstrEstado, lintPresentacion, False)
                        Case 19
                            ' Key and display both join the client name and the service, but with
                            ' two different separator fragments.
                            lcelTotalFiltro = GetOrCreateFilter(lstrNombreCliente & StringDecoder.GetString(-943718328) & lstrServicio, lstrNombreCliente & StringDecoder.GetString(-943711179) & lstrServicio, lintPresentacion, False)
                        Case 20
                            ' The empty For loop only advances the counter, stopping at the first
                            ' multiple of 3600 above the service time. A time of 5000 steps
                            ' through 0 and 3600 and ends at 7200, so the band is labelled from
                            ' 3600 to 7200. Exactly 3600 also ends at 7200, and 0 ends at 3600. A
                            ' negative time skips the loop and leaves 0, labelled from -3600 to 0.
                            llngRango = 0
                            For llngRango = 0 To llngTiempoServicio Step 3600
                            Next
                            ' The service time used here is the value before it may be zeroed
                            ' further down. The key is formatted with a format string from
                            ' StringDecoder.GetString, and only this grouping and grouping 21 pass
                            ' True as the last argument.
                            lcelTotalFiltro = GetOrCreateFilter(Format(llngRango, StringDecoder.GetString(-943531225)), AppGlobals.Functions.MostrarTiempo(llngRango - 3600, grTipoTiempo.grHoraMinuto) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.MostrarTiempo(llngRango, grTipoTiempo.grHoraMinuto), lintPresentacion, True)
                        Case 21
                            ' Grouping 21 bands the attention time in the same way, so orders
                            ' whose attention stayed 0 land in the first band, 0 to 3600.
                            llngRangoAtencion = 0
                            For llngRangoAtencion = 0 To llngTiempoAtencion Step 3600
                            Next
                            lcelTotalFiltro = GetOrCreateFilter(Format(llngRangoAtencion, StringDecoder.GetString(-943531225)), AppGlobals.Functions.MostrarTiempo(llngRangoAtencion - 3600, grTipoTiempo.grHoraMinuto) & StringDecoder.GetString(-943711179) & AppGlobals.Functions.MostrarTiempo(llngRangoAtencion, grTipoTiempo.grHoraMinuto), lintPresentacion, True)
                        Case 22
                            lcelTotalFiltro = GetOrCreateFilter(lstrEncargado, lstrEncargado, lintPresentacion, False)
                    End Select
                    ' Each order adds one row to its group by raising RowCount and then takes the
                    ' last row as the new one. The same last-row index tags the row with the order
                    ' id at the end of this block.
                    With lcelTotalFiltro
                        .Filtro.RowCount += 1
                        irwFila = .Filtro.Rows(.Filtro.Rows.Count - 1)
                        ' This order's detail rows are picked from ldtbServicios with a filter
                        ' expression made from a fragment and the order id.
                        ldrDetalle = ldtbServicios.Select(StringDecoder.GetString(-943656798) & CLng(idrServicio(StringDecoder.GetString(-943717056))))
                        With irwFila.Cells
                            ' The type column chooses the icon: values 2, 5, 7 and 1 each get one
                            ' of the four icons, and any other value leaves the icon cell
                            ' untouched. In presentation 1, types 2 and 5 also fill the cause and
                            ' detail cells here; presentation 0 fills the cause cell for every
                            ' order further down.
                            Select Case CByte(idrServicio(StringDecoder.GetString(-943687729)))
                                Case 2
                                    .Item(StringDecoder.GetString(-943686966)).Value = iicIconoOrden
                                    If lintPresentacion = 1 Then
                                        .Item(StringDecoder.GetString(-943545414)).Value = lstrCausaCaida
                                        .Item(StringDecoder.GetString(-943531200)).Value = lstrDetalleCaida
                                    End If
                                Case 5
                                    .Item(StringDecoder.GetString(-943686966)).Value = iicIconoServ
                                    If lintPresentacion = 1 Then
                                        .Item(StringDecoder.GetString(-943545414)).Value = lstrCausaCaida
                                        .Item(StringDecoder.GetString(-943531200)).Value = lstrDetalleCaida
                                    End If
                                Case 7
                                    .Item(StringDecoder.GetString(-943686966)).Value = iicIconoProd
                                Case 1
                                    .Item(StringDecoder.GetString(-943686966)).Value = iicIconoPasos
                            End Select
                            .Item(StringDecoder.GetString(-943531178)).Value = lstrEstado
                            .Item(StringDecoder.GetString(-943531523)).Value = lstrTipoObjeto
                            .Item(StringDecoder.GetString(-943532025)).Value = lstrTipoActividad
                            ' Every occurrence of the two-column text is removed from the
                            ' description; that text is written to its own cell just below.
                            .Item(StringDecoder.GetString(-943558539)).Value = lstrDescripcion.Replace(CStr(idrServicio(StringDecoder.GetString(-943715989))) & CStr(idrServicio(StringDecoder.GetString(-943715995))), String.Empty)
                            .Item(StringDecoder.GetString(-943531141)).Value = CStr(idrServicio(StringDecoder.GetString(-943531123))) & CStr(idrServicio(StringDecoder.GetString(-943531141)))
                            ' Several cells keep a numeric id in Tag alongside their display text.
                            .Item(StringDecoder.GetString(-943531141)).Tag = CLng(idrServicio(StringDecoder.GetString(-943656548)))
                            .Item(StringDecoder.GetString(-943686466)).Value = CStr(idrServicio(StringDecoder.GetString(-943715989))) & CStr(idrServicio(StringDecoder.GetString(-943715995)))
                            ' The Tag is 0 for type 1, the type shown with iicIconoPasos, and 1
                            ' for every other type.
                            .Item(StringDecoder.GetString(-943686466)).Tag = CByte(IIf(CByte(idrServicio(StringDecoder.GetString(-943687729))) <> 1, 1, 0))
                            .Item(StringDecoder.GetString(-943697091)).Value = CStr(idrServicio(StringDecoder.GetString(-943697091)))
                            .Item(StringDecoder.GetString(-943673070)).Value = lstrNombreCliente
                            .Item(StringDecoder.GetString(-943673070)).Tag = CLng(idrServicio(StringDecoder.GetString(-943716875)))
                            .Item(StringDecoder.GetString(-943631203)).Value = lstrServicio
                            .Item(StringDecoder.GetString(-943704674)).Value = lstrRevisado
                            .Item(StringDecoder.GetString(-943704707)).Value = lstrCobrado
                            .Item(StringDecoder.GetString(-943688064)).Value = lstrCobradoClave
                            .Item(StringDecoder.GetString(-943531685)).Value = lstrCobradoReferencia
                            ' This Tag uses the same client id column the client schedule was
                            ' loaded with.
                            .Item(StringDecoder.GetString(-943704707)).Tag = CLng(idrServicio(StringDecoder.GetString(-943640443)))
                            .Item(StringDecoder.GetString(-943545565)).Value = lstrPaquete
                            .Item(StringDecoder.GetString(-943545550)).Value = lstrError
                            .Item(StringDecoder.GetString(-943531105)).Value = idrServicio(StringDecoder.GetString(-943714845))
                            .Item(StringDecoder.GetString(-943583548)).Value = idrServicio(StringDecoder.GetString(-943714825))
                            ' This date cell is filled only when the first date is strictly
                            ' earlier than the second; otherwise it keeps what the new row already
                            ' holds.
                            If CDate(idrServicio(StringDecoder.GetString(-943714825))) < CDate(idrServicio(StringDecoder.GetString(-943643911))) Then
                                .Item(StringDecoder.GetString(-943531094)).Value = idrServicio(StringDecoder.GetString(-943643911))
                            End If
                            .Item(StringDecoder.GetString(-943531077)).Value = idrServicio(StringDecoder.GetString(-943694223))
                            .Item(StringDecoder.GetString(-943545534)).Value = lstrResponsable
                            .Item(StringDecoder.GetString(-943545495)).Value = lstrTecnico
                            .Item(StringDecoder.GetString(-943531639)).Value = lstrClaveResponsable
                            .Item(StringDecoder.GetString(-943531614)).Value = lstrClaveTecnico
                            .Item(StringDecoder.GetString(-943705427)).Value = lstrEstadoSurtido
                            .Item(StringDecoder.GetString(-943689418)).Value = lstrArea
                            If lintPresentacion = 0 Then
                                .Item(StringDecoder.GetString(-943545414)).Value = lstrCausaCaida
                            End If
                            ' This text column is read with CStr without a null check, then
                            ' cleaned the same way as the observations.
                            .Item(StringDecoder.GetString(-943531072)).Value = CStr(idrServicio(StringDecoder.GetString(-943714839))).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069)).Replace(ControlChars.NullChar, " "c).Replace(ControlChars.Lf, " "c)
                            .Item(StringDecoder.GetString(-943531031)).Value = lstrObservaciones
                            ' The value is shown only for pending orders, meaning state 202 with
                            ' sub-state 0, and only when the column is non-null.
                            If lintPendiente = 1 AndAlso Not idrServicio.IsNull(StringDecoder.GetString(-943566228)) Then
                                .Item(StringDecoder.GetString(-943566220)).Value = idrServicio(StringDecoder.GetString(-943566228))
                            End If
                            ' The row keeps a reference to the schedule collection its times were
                            ' computed with.
                            .Item(StringDecoder.GetString(-943531523)).Tag = lcolHorario
                            ' With flag 1 the three dates are shown, and Tag 1 on the first date
                            ' cell marks the row so the formatting pass converts its wait and
                            ' response cells.
                            If CByte(idrServicio(StringDecoder.GetString(-943665152))) = 1 Then
                                .Item(StringDecoder.GetString(-943531019)).Value = idrServicio(StringDecoder.GetString(-943704795))
                                .Item(StringDecoder.GetString(-943531520)).Value = idrServicio(StringDecoder.GetString(-943531490))
                                .Item(StringDecoder.GetString(-943531460)).Value = idrServicio(StringDecoder.GetString(-943715924))
                                .Item(StringDecoder.GetString(-943531019)).Tag = 1
                                ' Presentation 0 computes wait and response as plain DateDiff
                                ' seconds between stored dates, not through CalcularHorarioHabil.
                                ' Presentation 1 takes both from precomputed columns when the
                                ' checked column is non-null; otherwise they stay 0.
                                If lintPresentacion = 0 Then
                                    llngTiempoEspera = DateDiff(DateInterval.Second, CDate(idrServicio(StringDecoder.GetString(-943715924))), CDate(idrServicio(StringDecoder.GetString(-943687693))))
                                    llngTiempoRespuesta = DateDiff(DateInterval.Second, CDate(idrServicio(StringDecoder.GetString(-943687687))), CDate(idrServicio(StringDecoder.GetString(-943715924))))
                                ElseIf Not idrServicio.IsNull(StringDecoder.GetString(-943531445)) Then
                                    llngTiempoEspera = CLng(idrServicio(StringDecoder.GetString(-943531427)))
                                    llngTiempoRespuesta = CLng(idrServicio(StringDecoder.GetString(-943531445)))
                                End If
                                .Item(StringDecoder.GetString(-943531424)).Value = llngTiempoEspera
                                .Item(StringDecoder.GetString(-943531394)).Value = llngTiempoRespuesta
                                .Item(StringDecoder.GetString(-943631112)).Value = llngTiempoAtencion
                                .Item(StringDecoder.GetString(-943631112)).Tag = 1
                                If Not idrServicio.IsNull(StringDecoder.GetString(-943631112)) Then
                                    ' The limit column is multiplied by 60 and compared with the
                                    ' attention seconds. For example, a limit of 90 gives 5400:
                                    ' 6000 seconds gets ProcesoDenegado, while exactly 5400 gets
                                    ' ProcesoAutorizado. A null limit leaves the cell's default
                                    ' color.
                                    If CLng(idrServicio(StringDecoder.GetString(-943631112))) * 60 < llngTiempoAtencion Then
                                        .Item(StringDecoder.GetString(-943631112)).Style.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                    Else
                                        .Item(StringDecoder.GetString(-943631112)).Style.BackColor = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                                    End If
                                End If
                            Else
                                ' Without flag 1 the first date cell is blanked and tagged 0.
                                ' Attention is shown only in presentation 1 when the two id
                                ' columns differ, which is the case that measured attention up to
                                ' Now; otherwise it is tagged 0.
                                .Item(StringDecoder.GetString(-943531019)).Tag = 0
                                .Item(StringDecoder.GetString(-943531019)).Value = String.Empty
                                If lintPresentacion = 1 AndAlso CLng(idrServicio(StringDecoder.GetString(-943531786))) <> CLng(idrServicio(StringDecoder.GetString(-943717056))) Then
                                    .Item(StringDecoder.GetString(-943531520)).Value = idrServicio(StringDecoder.GetString(-943531490))
                                    .Item(StringDecoder.GetString(-943531460)).Value = idrServicio(StringDecoder.GetString(-943715924))
                                    .Item(StringDecoder.GetString(-943631112)).Value = llngTiempoAtencion
                                    .Item(StringDecoder.GetString(-943631112)).Tag = 1
                                    If Not idrServicio.IsNull(StringDecoder.GetString(-943631112)) Then
                                        If CLng(idrServicio(StringDecoder.GetString(-943631112))) * 60 < llngTiempoAtencion Then
                                            .Item(StringDecoder.GetString(-943631112)).Style.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                        Else
                                            .Item(StringDecoder.GetString(-943631112)).Style.BackColor = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                                        End If
                                    End If
                                Else
                                    .Item(StringDecoder.GetString(-943631112)).Tag = 0
                                End If
                            End If
                            ' Service time is shown only when this column is positive. Otherwise
                            ' it is zeroed here so the group total leaves it out, although
                            ' grouping 20 has already banded the unzeroed value.
                            If CLng(idrServicio(StringDecoder.GetString(-943699599))) > 0 Then
                                .Item(StringDecoder.GetString(-943631170)).Value = llngTiempoServicio
                                .Item(StringDecoder.GetString(-943631170)).Tag = 1
                            Else
                                llngTiempoServicio = 0
                                .Item(StringDecoder.GetString(-943631170)).Tag = 0
                            End If
                            ' In presentation 0, pause time is one span between two dates. In
                            ' presentation 1 it is a sum over a text column split into periods by
                            ' one separator, each period split into start and end by another.
                            ' Empty periods, such as one after a trailing separator, are skipped;
                            ' any other period needs both parts, or reading index 1 throws.
                            If CByte(idrServicio(StringDecoder.GetString(-943704769))) = 1 Then
                                .Item(StringDecoder.GetString(-943531380)).Value = idrServicio(StringDecoder.GetString(-943706937))
                                If lintPresentacion = 0 Then
                                    llngTiempoPausa = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943531365))), CDate(idrServicio(StringDecoder.GetString(-943706937))))
                                ElseIf Not idrServicio.IsNull(StringDecoder.GetString(-943531371)) Then
                                    llngTiempoPausa = 0
                                    For Each lstrPeriodo As String In Split(CStr(idrServicio(StringDecoder.GetString(-943531371))), StringDecoder.GetString(-943531336))
                                        If lstrPeriodo.Length > 0 Then
                                            lstrPeriodoEditado = Split(lstrPeriodo, StringDecoder.GetString(-943614568))
                                            llngTiempoPausa += AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(lstrPeriodoEditado(0)), CDate(lstrPeriodoEditado(1)))
                                        End If
                                    Next
                                End If
                                .Item(StringDecoder.GetString(-943583506)).Tag = 1
                                .Item(StringDecoder.GetString(-943583506)).Value = llngTiempoPausa
                            Else
                                ' Without the flag, the cell shows MostrarSistema text 32 and no
                                ' pause is added to the totals.
                                .Item(StringDecoder.GetString(-943531380)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 32)
                                llngTiempoPausa = 0
                                .Item(StringDecoder.GetString(-943583506)).Tag = 0
                            End If
                            ' Close time needs both flags at 1, and And converts both columns
                            ' regardless. Presentation 0 measures from a stored date to
                            ' ldtmFechaCierre, which is still Date.MinValue if its column was
                            ' null. Presentation 1 sums periods exactly as for pause time.
                            If CByte(idrServicio(StringDecoder.GetString(-943704769))) = 1 And CByte(idrServicio(StringDecoder.GetString(-943665152))) = 1 Then
                                If lintPresentacion = 0 Then
                                    .Item(StringDecoder.GetString(-943531342)).Value = ldtmFechaCierre
                                    llngTiempoCierre = AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(idrServicio(StringDecoder.GetString(-943706937))), ldtmFechaCierre)
                                ElseIf Not idrServicio.IsNull(StringDecoder.GetString(-943531327)) Then
                                    llngTiempoCierre = 0
                                    For Each lstrPeriodoCierre As String In Split(CStr(idrServicio(StringDecoder.GetString(-943531327))), StringDecoder.GetString(-943531336))
                                        If lstrPeriodoCierre.Length > 0 Then
                                            lstrPeriodoCierreEditado = Split(lstrPeriodoCierre, StringDecoder.GetString(-943614568))
                                            llngTiempoCierre += AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, CDate(lstrPeriodoCierreEditado(0)), CDate(lstrPeriodoCierreEditado(1)))
                                        End If
                                    Next
                                End If
                                .Item(StringDecoder.GetString(-943561507)).Tag = 1
                                .Item(StringDecoder.GetString(-943561507)).Value = llngTiempoCierre
                            Else
                                llngTiempoCierre = 0
                                .Item(StringDecoder.GetString(-943531285)).Tag = 0
                            End If
                            ' The service limit uses the same color rule as attention: a limit of
                            ' 30 gives 1800, and any larger service time is colored
                            ' ProcesoDenegado.
                            If Not idrServicio.IsNull(StringDecoder.GetString(-943631170)) Then
                                If CLng(idrServicio(StringDecoder.GetString(-943631170))) * 60 < llngTiempoServicio Then
                                    .Item(StringDecoder.GetString(-943631170)).Style.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                Else
                                    .Item(StringDecoder.GetString(-943631170)).Style.BackColor = AppGlobals.ColorPalette.ProcesoAutorizado(False)
                                End If
                            End If
                            ' Detail values go into paired columns named by a fragment plus the
                            ' detail id. Only the first column of each pair is checked with
                            ' Contains, so the grid must have both.
                            For Each idrDetalle As DataRow In ldrDetalle
                                If lcelTotalFiltro.Filtro.Columns.Contains(StringDecoder.GetString(-943679553) & CLng(idrDetalle(StringDecoder.GetString(-943662848)))) Then
                                    .Item(StringDecoder.GetString(-943679553) & CLng(idrDetalle(StringDecoder.GetString(-943662848)))).Value = CDec(idrDetalle(StringDecoder.GetString(-943714819)))
                                    .Item(StringDecoder.GetString(-943545591) & CLng(idrDetalle(StringDecoder.GetString(-943662848)))).Value = CDec(idrDetalle(StringDecoder.GetString(-943715327)))
                                End If
                            Next
                            .Item(StringDecoder.GetString(-943665126)).Value = idrServicio(StringDecoder.GetString(-943665126))
                            ' Line time is summed only for orders that LoadWorkOrders put into
                            ' lcolTiemposLinea. An Included entry runs from its start to Now, any
                            ' other entry from its start to its end, each through
                            ' CalcularHorarioHabil. Orders without an entry leave the cell empty
                            ' and untagged.
                            If lcolTiemposLinea.Contains(CStr(idrServicio(StringDecoder.GetString(-943717056)))) Then
                                lolnTiempos = CType(lcolTiemposLinea(CStr(idrServicio(StringDecoder.GetString(-943717056)))), OrderLineTimes)
                                llngTiempoLineas = 0
                                For Each lotsTiempo As TimeSpanEntry In lolnTiempos._entries
                                    If lotsTiempo.Included Then
                                        llngTiempoLineas += AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, lotsTiempo.StartTime, Now)
                                    Else
                                        llngTiempoLineas += AppGlobals.Functions.CalcularHorarioHabil(lcolHorario, lotsTiempo.StartTime, lotsTiempo.EndTime)
                                    End If
                                Next
                                .Item(StringDecoder.GetString(-943531271)).Value = llngTiempoLineas
                                .Item(StringDecoder.GetString(-943531271)).Tag = 1
                            End If
                            ' The client schedule is released only after this order's last
                            ' CalcularHorarioHabil call, and the shared schedule is not released
                            ' here.
                            If Not idrServicio.IsNull(StringDecoder.GetString(-943631258)) AndAlso CByte(idrServicio(StringDecoder.GetString(-943631258))) = 1 Then
                                Call AppGlobals.Functions.TerminarHorariosHabil(lcolHorario)
                            End If
                            .Item(StringDecoder.GetString(-943531762)).Value = lstrEncargado
                            ' The extra cells are written only when _showExtraColumns is set.
                            If _showExtraColumns Then
                                .Item(StringDecoder.GetString(-943531875)).Value = lstrNivel
                                .Item(StringDecoder.GetString(-943531800)).Value = lstrExtra1
                                .Item(StringDecoder.GetString(-943531273)).Value = lstrExtra2
                                .Item(StringDecoder.GetString(-943531783)).Value = lstrExtra3
                            End If
                        End With
                        ' The group's Linea row accumulates a count and the sum of each duration,
                        ' which the averages later divide. The values are still numeric seconds at
                        ' this point, so this must happen before any formatting converts them to
                        ' text.
                        With .Linea.Cells
                            .Item(StringDecoder.GetString(-943711212)).Value = CInt(.Item(StringDecoder.GetString(-943711212)).Value) + 1
                            .Item(StringDecoder.GetString(-943531424)).Value = CLng(.Item(StringDecoder.GetString(-943531424)).Value) + llngTiempoEspera
                            .Item(StringDecoder.GetString(-943531394)).Value = CLng(.Item(StringDecoder.GetString(-943531394)).Value) + llngTiempoRespuesta
                            .Item(StringDecoder.GetString(-943631170)).Value = CLng(.Item(StringDecoder.GetString(-943631170)).Value) + llngTiempoServicio
                            .Item(StringDecoder.GetString(-943631112)).Value = CLng(.Item(StringDecoder.GetString(-943631112)).Value) + llngTiempoAtencion
                            .Item(StringDecoder.GetString(-943531271)).Value = CLng(.Item(StringDecoder.GetString(-943531271)).Value) + llngTiempoLineas
                            .Item(StringDecoder.GetString(-943583506)).Value = CLng(.Item(StringDecoder.GetString(-943583506)).Value) + llngTiempoPausa
                            .Item(StringDecoder.GetString(-943561507)).Value = CLng(.Item(StringDecoder.GetString(-943561507)).Value) + llngTiempoCierre
                            ' Each detail id's second value is added to the group total. Unlike
                            ' the per-order cells there is no Contains check, so the Linea row
                            ' must have every such column.
                            For Each idrCliCalTotal As DataRow In ldrDetalle
                                .Item(StringDecoder.GetString(-943545591) & CLng(idrCliCalTotal(StringDecoder.GetString(-943662848)))).Value = CDec(.Item(StringDecoder.GetString(-943545591) & CLng(idrCliCalTotal(StringDecoder.GetString(-943662848)))).Value) + CDec(idrCliCalTotal(StringDecoder.GetString(-943715327)))
                            Next
                        End With
                        ' The new row's Tag holds the order id.
                        .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(idrServicio(StringDecoder.GetString(-943717056)))
                    End With
                Next
            End Using
            ' The row-based progress ends before the detail table is disposed.
            Call AppGlobals.Functions.TerminarProgreso()
        End Using
        ' ClearFilterTotals(False) runs once every order has been placed.
        Call ClearFilterTotals(False)
        ' Each grid row with a positive count gets seven averages, each a total divided by the
        ' count. Dividing two Longs with / gives a Double, so 7000 seconds over 3 orders is
        ' 2333.33, which the later CLng rounds to 2333. Rows with count 0 are skipped, which
        ' avoids dividing by zero.
        For Each irwLineaSelDgv As DataGridViewRow In GetGrid().Rows
            If CLng(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value) > 0 Then
                With irwLineaSelDgv.Cells
                    .Item(StringDecoder.GetString(-943536894)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943531424)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943536877)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943531394)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943536864)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943631170)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943557866)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943631112)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943536847)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943531271)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943585003)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943583506)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                    .Item(StringDecoder.GetString(-943560932)).Value = CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943561507)).Value)) / CLng(Val(irwLineaSelDgv.Cells(StringDecoder.GetString(-943711212)).Value))
                End With
            End If
        Next
        ' Summary rows are added after the averages. BuildTotalRows is skipped for grouping 1,
        ' which has a single group.
        Call AddSummaryRows()
        If lintComparar <> 1 Then
            Call BuildTotalRows(lintPresentacion)
        End If
        ' Raw seconds in every group row become display text, but only in cells whose marker Tag
        ' is 1 or in the group's last row; other cells keep their raw or empty value. Hour format
        ' 0 gives MostrarTiempo's hour-minute text, and any other value gives decimal hours with
        ' two places, so 5400 seconds becomes 1.5.
        For Each lcelTotal As celTotalFiltro In _filterTotals
            For Each irwTotalFiltro As DataGridViewRow In lcelTotal.Filtro.Rows
                With irwTotalFiltro.Cells
                    If lintFormatoHoras = 0 Then
                        If CByte(.Item(StringDecoder.GetString(-943531019)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943531424)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531424)).Value)), grTipoTiempo.grHoraMinuto)
                            .Item(StringDecoder.GetString(-943531394)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531394)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943631112)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631112)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943631170)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631170)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943531271)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943531271)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531271)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943583506)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943583506)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943583506)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943561507)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943561507)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943561507)).Value)), grTipoTiempo.grHoraMinuto)
                        End If
                    Else
                        ' In decimal mode the attention cell is converted under the same marker as
                        ' wait and response, not under its own Tag.
                        If CByte(.Item(StringDecoder.GetString(-943531019)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943531424)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531424)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                            .Item(StringDecoder.GetString(-943531394)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531394)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                            .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631112)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943631170)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631170)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943531271)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943531271)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531271)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943583506)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943583506)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943583506)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                        End If
                        If CByte(.Item(StringDecoder.GetString(-943561507)).Tag) = 1 Or irwTotalFiltro.Index = lcelTotal.Filtro.RowCount - 1 Then
                            .Item(StringDecoder.GetString(-943561507)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943561507)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                        End If
                    End If
                End With
            Next
        Next
        ' Every row of the main grid has its averages and totals converted in the same two ways,
        ' with no marker check, so all its time cells must still be numeric here.
        For Each irwConcentrado As DataGridViewRow In GetGrid().Rows
            With irwConcentrado.Cells
                If lintFormatoHoras = 0 Then
                    .Item(StringDecoder.GetString(-943536894)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943536894)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943536877)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943536877)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943536864)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943536864)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943557866)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943557866)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943536847)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943536847)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943585003)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943585003)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943560932)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943560932)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943531424)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531424)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943531394)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531394)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631170)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943631112)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943531271)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943531271)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943583506)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943583506)).Value)), grTipoTiempo.grHoraMinuto)
                    .Item(StringDecoder.GetString(-943561507)).Value = AppGlobals.Functions.MostrarTiempo(CLng(Val(.Item(StringDecoder.GetString(-943561507)).Value)), grTipoTiempo.grHoraMinuto)
                Else
                    .Item(StringDecoder.GetString(-943536894)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943536894)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943536877)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943536877)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943536864)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943536864)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943557866)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943557866)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943536847)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943536847)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943585003)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943585003)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943560932)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943560932)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943531424)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531424)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943531394)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531394)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943631170)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631170)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943631112)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943631112)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943531271)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943531271)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943583506)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943583506)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                    .Item(StringDecoder.GetString(-943561507)).Value = AppGlobals.Functions.Formato(CDec(Val(.Item(StringDecoder.GetString(-943561507)).Value)) / 60 / 60, tvTipoCampo.tvDecimal, 2, True, False)
                End If
            End With
        Next
        ' The shared schedule is released only after every order has used it, and the layout state
        ' is restored last.
        Call AppGlobals.Functions.TerminarHorariosHabil(lcolTiempoMuerto)
        Call SetLayoutSuspended(2)
    End Sub

End Class
