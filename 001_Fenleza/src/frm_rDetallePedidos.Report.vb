' Rebuilds an order-detail report on this form and manages the floating panels that sit over its
' print area. RefreshReport reads the grouping, display and format settings from _reportProfile,
' combines them with the date range and the filter objects into one query string, and sends each
' result row into a filter tab chosen by the grouping mode, adding it to that tab's grid and to
' the tab's running totals. The fields _pageIndex, _previousStartDate, _endDate and
' _previousFormat remember the last refresh, so tabs are cleared only when grouping, dates or
' format change. BorrarPrincipal undoes the event wiring and disposes the filters, and the panel
' handlers show or hide panels whose names share one prefix.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frm_rDetallePedidos
    Inherits frmDatos

#Region "Ayudas Visuales"

    ''' <summary>
    ''' Does nothing unless the form is loaded. The profile's panel events and handlers are detached
    ''' before _reportProfile is disposed, so no profile event can reach this form once it is torn
    ''' down. The base method runs last, after this form's own objects are released.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Cargado = True Then
            _reportProfile.QuitarEventos(GetPanelNotes())
            _reportProfile.QuitarEventos(GetPanelSettings())
            _reportProfile.QuitarEventos(GetPanelCustomer())
            RemoveHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
            RemoveHandler _reportProfile.CambiarReporte, AddressOf RunDocumentAction
            RemoveHandler _reportProfile.Modificado, AddressOf SetButtonsEnabled
            _reportProfile.Dispose()
            RemoveHandler SelectionFilter.UnSeleccionado, AddressOf SetColumnVisible
            ' ClearFilters(True) runs while the filter objects still exist, because they are
            ' disposed only after it returns.
            ClearFilters(True)

            ' ClientFilter and SalesFilter may be Nothing, which RefreshReport also allows for, so
            ' only these two are checked before Dispose.
            If ClientFilter Is Nothing = False Then
                ClientFilter.Dispose()
            End If
            If SalesFilter Is Nothing = False Then
                SalesFilter.Dispose()
            End If
            StatusFilter.Dispose()
            DateFilter.Dispose()
            TypeFilter.Dispose()
            SeriesFilter.Dispose()
            SelectionFilter.Dispose()
            TaxItems.Clear()
            OrderFilter.Dispose()
            ' The references are set to Nothing after disposal so later Nothing checks, such as
            ' those in RefreshReport, treat the filters as gone.
            SelectionFilter = Nothing
            ClientFilter = Nothing
            SalesFilter = Nothing
            StatusFilter = Nothing
            DateFilter = Nothing
            TypeFilter = Nothing
            SeriesFilter = Nothing
            OrderFilter = Nothing
            MyBase.BorrarPrincipal()
        End If
    End Sub

    ''' <summary>
    ''' Runs when a button on CommandsSecondary is applied. It finds the print panel's direct child
    ''' named by a fixed prefix plus mNombre, asks the command bar for a position based on that
    ''' button and the control's width, then moves the control there, shows it and brings it to the
    ''' front. Element 0 of Find's result is taken, so a child with that exact name must exist
    ''' directly on the print panel.
    ''' </summary>
    Private Sub ShowPanelPrimary(ByVal mNombre As String) Handles CommandsSecondary.BotonAplicado
        Dim mControl As Control = GetPanelPrint().Controls.Find(StringTable.GetString(-943599054) & mNombre, False)(0)
        mControl.Select()
        Dim mPos As Point = GetCommandsSecondary().Posicion(mNombre, mControl.Width)
        If mControl Is Nothing = False Then
            mControl.Location = mPos
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same steps as ShowPanelPrimary, except that CommandsControl supplies the position, so each
    ''' panel lines up under the bar that opened it.
    ''' </summary>
    Private Sub ShowPanelSecondary(ByVal mNombre As String) Handles CommandsControl.BotonAplicado
        Dim mControl As Control = GetPanelPrint().Controls.Find(StringTable.GetString(-943599054) & mNombre, False)(0)
        mControl.Select()
        Dim mPos As Point = GetCommandsControl().Posicion(mNombre, mControl.Width)
        If mControl Is Nothing = False Then
            mControl.Location = mPos
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every prefixed panel and also clears both bars' last-shown markers. Returning
    ''' True marks the key as handled, and every other key goes to the base handler.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                HideAllPanels(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' An OcultarTodo request from either command bar hides the panels but leaves UltimoMostrado as
    ''' it is, unlike Escape.
    ''' </summary>
    Private Sub HidePanels() Handles CommandsControl.OcultarTodo, CommandsSecondary.OcultarTodo
        HideAllPanels(False)
    End Sub

    ''' <summary>
    ''' Only Panel controls whose names contain the same prefix ShowPanelPrimary and
    ''' ShowPanelSecondary search for are hidden. Other controls on the print panel are left alone.
    ''' When mLimpiar is True, both bars' UltimoMostrado are reset to empty as well.
    ''' </summary>
    Private Sub HideAllPanels(ByVal mLimpiar As Boolean)
        Dim mControl As Control

        For Each mControl In GetPanelPrint().Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains(StringTable.GetString(-943599054)) Then
                    mControl.Hide()
                End If
            End If
        Next

        If mLimpiar = True Then
            GetCommandsSecondary().UltimoMostrado = String.Empty
            GetCommandsControl().UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole report. It hides panels, resets tabs if settings changed, pre-creates tabs
    ''' for some groupings, composes the query, loads rows with progress feedback, sorts each row
    ''' into a tab and accumulates totals, then finishes with summary rows and, when grouped, the
    ''' detail grid.
    ''' </summary>
    Private Sub RefreshReport()
        HideAllPanels(True)

        Dim mDR As DataRow
        Dim mceC As DataGridViewCellCollection
        Dim mFila As DataGridViewRow
        Dim mcelFiltro As celTotalFiltro
        Dim mceG As DataGridViewCellCollection
        Dim mCla As String
        Dim mCad As String
        Dim mConsulta As String
        ' miAgrupar is the grouping mode (profile default 1) that picks the tab key for each row
        ' below. miMostrar picks the extra field list, and mIcEnc picks the format, where 2 adds a
        ' client clause.
        Dim miAgrupar As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1))

        Dim mCanal As String
        Dim mCue As String
        Dim mPorcentRetencionIVA As Decimal
        Dim mRet As clsComplementoRetencionIVA6
        Dim mTC As clsTipoComplemento
        Dim mPartida As clsComplementoRetencionIVA6.clsPartidaRetencion
        Dim miMostrar As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943587267), 1))
        Dim mIcEnc As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943585393), 1))

        Dim mFecha1 As Date = GetDateRangeControl().FechaIni
        Dim mFecha2 As Date = GetDateRangeControl().FechaFin

        ' Tabs are fully cleared only when grouping, start date, end date or format differ from
        ' the previous refresh. Otherwise the existing tabs are kept and refilled.
        If _pageIndex <> miAgrupar Or mFecha1 <> _previousStartDate Or mFecha2 <> _endDate Or mIcEnc <> _previousFormat Then
            ClearFilters(True)
        End If

        ' These values are stored for the comparison on the next refresh.
        _pageIndex = miAgrupar
        _previousStartDate = mFecha1
        _endDate = mFecha2

        _pageIndex = miAgrupar
        _previousFormat = mIcEnc

        ResetFilterRows()

        ' Every grouping except 1 gets a leading tab before the group tabs. With grouping 1, each
        ' row goes into the single tab created in the loop.
        If miAgrupar <> 1 Then
            AddFilterTab(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        End If

        ' Groupings 4 and 10 create a tab in advance for each value returned by a lookup query on
        ' the chosen field, so those tabs appear in sorted order and exist even if no order row
        ' falls into them. Each is marked Revisado False.
        Select Case miAgrupar
            Case 4, 10
                Dim mCampo As String = String.Empty
                Select Case miAgrupar
                    Case 4
                        mCampo = StringTable.GetString(-943579050)
                    Case 10
                        mCampo = StringTable.GetString(-943658445)
                End Select

                Using mdtCadenas As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & Empresa & StringTable.GetString(-943619118) & mCampo, True)
                    ' mIs starts with upper bound -1, which makes it empty, and grows by one slot
                    ' per lookup row. After three rows its length is 3, and the new value is
                    ' stored at index 2.
                    Dim mIs(-1) As String
                    For Each mDrCad As DataRow In mdtCadenas.Rows
                        ReDim Preserve mIs(mIs.Length)
                        mIs(mIs.Length - 1) = LicenseManager.DecodeCipherText(CStr(mDrCad(StringTable.GetString(-943717035))))
                    Next
                    ' Sorting runs on the decoded text, so tab order follows the readable values
                    ' and not the stored ones.
                    Array.Sort(mIs)

                    For Each mCad In mIs
                        Dim mcelCadena As celTotalFiltro = AddFilterTab(mCad, mCad)
                        mcelCadena.Revisado = False
                    Next
                End Using
        End Select

        ' mqPed starts from a base fragment and appends one grouping-specific suffix. Groupings 1,
        ' 2, 3, 8 and any value not listed add nothing here.
        Dim mqPed As String = StringTable.GetString(-943586752)
        Select Case miAgrupar
            Case 4
                mqPed &= StringTable.GetString(-943578974)
            Case 5
                mqPed &= StringTable.GetString(-943586685)
            Case 6
                mqPed &= StringTable.GetString(-943621228)
            Case 7
                mqPed &= StringTable.GetString(-943576558)
            Case 9
                mqPed &= StringTable.GetString(-943673015)
            Case 10
                mqPed &= StringTable.GetString(-943578935)
            Case 11
                mqPed &= StringTable.GetString(-943576530)
            Case 12
                mqPed &= StringTable.GetString(-943704674)
            Case 13
                mqPed &= StringTable.GetString(-943704707)
            Case 14
                mqPed &= StringTable.GetString(-943677323)
        End Select

        ' mCampos starts from a base value. It is cleared further down if nothing was appended to
        ' it.
        Dim mCampos As String = StringTable.GetString(-943583864)
        mqPed &= StringTable.GetString(-943578294)
        mqPed = mqPed.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

        ' mCanal and mCue default to the same fragment and are replaced only when mIcEnc is 2 or
        ' when an order selection is active.
        mCanal = StringTable.GetString(-943718069)
        mCue = StringTable.GetString(-943718069)

        If mIcEnc = 2 Then
            mCanal = StringTable.GetString(-943691163) & GetClientSelector().IndiceCliente & StringTable.GetString(-943718069)
        End If

        ' When OrderFilter does not report -1 as selected, mCue becomes a clause built from
        ' _objectType, Empresa and the order filter's selection, and mCampos gets an extra
        ' fragment.
        If OrderFilter.Seleccionado(-1) = False Then
            mCue = StringTable.GetString(-943578280) & _objectType & StringTable.GetString(-943578181) & Empresa &
                   StringTable.GetString(-943584243) & OrderFilter.FiltroSeleccionado(StringTable.GetString(-943578161)) &
                   StringTable.GetString(-943584240)
            mCampos &= StringTable.GetString(-943578149)
        End If

        ' Display mode adds one field list. Modes 4 and 6 share a list, and mode 1 or any unlisted
        ' mode adds nothing.
        Select Case miMostrar
            Case 2
                mCampos &= StringTable.GetString(-943576508)
            Case 3
                mCampos &= StringTable.GetString(-943576455)
            Case 4, 6
                mCampos &= StringTable.GetString(-943576404)
            Case 5
                mCampos &= StringTable.GetString(-943576328)
            Case 7
                mCampos &= StringTable.GetString(-943565520)
            Case 8
                mCampos &= StringTable.GetString(-943565468)
        End Select

        ' After the substitution, if mCampos still equals its starting value, nothing was added,
        ' so it is emptied and contributes nothing to the query.
        mCampos = mCampos.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))
        If mCampos = StringTable.GetString(-943583864) Then
            mCampos = String.Empty
        End If

        Dim mDocCad As String = String.Empty

        ' Object type 22 appends a list built from the codes 0, 12, 1, 2, 4 and 11, and type 24 a
        ' list built from 3 and 5. Any other type leaves mDocCad empty.
        Select Case _currentObjectType
            Case CType(22, dcTipoObjeto)
                mDocCad = StringTable.GetString(-943565400) & 0L &
                          StringTable.GetString(-943717017) & 12L &
                          StringTable.GetString(-943717017) & 1L &
                          StringTable.GetString(-943717017) & 2L &
                          StringTable.GetString(-943717017) & 4L &
                          StringTable.GetString(-943717017) & 11L &
                          StringTable.GetString(-943584243)
            Case CType(24, dcTipoObjeto)
                mDocCad = StringTable.GetString(-943565400) & 3L &
                          StringTable.GetString(-943717017) & 5L &
                          StringTable.GetString(-943584243)
        End Select

        Dim mCadVen As String = String.Empty

        ' With _compactMode 0, the restriction comes from whichever of ClientFilter and
        ' SalesFilter exist, and none is added if both are Nothing. Otherwise the current user's
        ' personal index for Empresa is inserted twice into a fixed clause.
        If _compactMode = 0 Then
            If ClientFilter Is Nothing = False Then
                mCadVen = ClientFilter.FiltroSeleccionado(StringTable.GetString(-943578144))
            End If
            If SalesFilter Is Nothing = False Then
                mCadVen &= SalesFilter.FiltroSeleccionado(StringTable.GetString(-943578116))
            End If

        Else
            'Es vendedor
            mCadVen = StringTable.GetString(-943578616) & LicenseManager.CurrentUser.IndicePersonal(Empresa) &
                      StringTable.GetString(-943578593) & LicenseManager.CurrentUser.IndicePersonal(Empresa) &
                      StringTable.GetString(-943584243)
        End If

        ' Server time is read once and used in both timestamp positions, so both comparisons use
        ' the same instant from the server clock.
        Dim mFechaH As Date = AppGlobals.Connection.HoraServidor()

        ' Pieces are joined in a fixed order. The filter fragments come first, then the company,
        ' ExtraFilter and the date range, then the user, channel and document-type clauses and the
        ' field list, and the grouping suffix mqPed comes last.
        mConsulta = StringTable.GetString(-943565378) &
                    mCue &
                    StringTable.GetString(-943564951) &
                    DateFilter.FiltroSeleccionado(StringTable.GetString(-943566552)) &
                    StringTable.GetString(-943566556) &
                    StatusFilter.FiltroSeleccionado(StringTable.GetString(-943575282)) &
                    TypeFilter.FiltroSeleccionado(StringTable.GetString(-943575270)) &
                    SeriesFilter.FiltroSeleccionado(StringTable.GetString(-943575274)) &
                    StringTable.GetString(-943566472) &
                    CByte(1) &
                    StringTable.GetString(-943566745) &
                    AppGlobals.Functions.FechaMySQL(mFechaH, True) &
                    StringTable.GetString(-943566075) &
                    AppGlobals.Functions.FechaMySQL(mFechaH, True) &
                    StringTable.GetString(-943566038) &
                    Empresa &
                    StringTable.GetString(-943671645) &
                    ExtraFilter &
                    StringTable.GetString(-943583985) &
                    AppGlobals.Functions.FechaMySQL(mFecha1, True) &
                    StringTable.GetString(-943619118) &
                    AppGlobals.Functions.FechaMySQL(mFecha2, True) &
                    StringTable.GetString(-943576688) &
                    CByte(1) &
                    StringTable.GetString(-943718069) &
                    mCadVen &
                    mCanal &
                    mDocCad &
                    mCampos &
                    mqPed

        ' Layout state 1 is set before the grids are filled and state 2 at the end, so the many
        ' row additions happen between the two calls.
        SetLayoutSuspended(1)

        ' Progress runs in two phases: one step while the query runs, then one step per 200 rows
        ' read. With 1,050 rows the second phase has Int(5.25) = 5 steps, and Avanzar fires at
        ' rows 200, 400, 600, 800 and 1000.
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()
        Using mdtPedidos As DataTable = AppGlobals.Connection.Consultar(mConsulta, True)
            AppGlobals.Functions.TerminarProgreso()

            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mdtPedidos.Rows.Count / 200)), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))
            Dim miCuentaEtiqueta As Integer = 0

            For Each mDR In mdtPedidos.Rows
                miCuentaEtiqueta = miCuentaEtiqueta + 1
                If miCuentaEtiqueta Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If

                ' Cleared for each row so the tab used below comes only from this row's grouping
                ' case.
                mcelFiltro = Nothing

                mCla = LicenseManager.DecodeCipherText(CStr(mDR(StringTable.GetString(-943673070))))
                Dim mclave As String = String.Empty
                Dim mReferencia As String = String.Empty
                Dim mReferi As String = String.Empty
                Dim mNPx As String = String.Empty
                Dim mCodigoUnidad As String = String.Empty
                Dim mNoIdentificacion As Long = 0
                Dim mNumPx As String = String.Empty
                Dim mMarig As String = String.Empty
                Dim mLoteEtq As String = String.Empty
                ' The same status column feeds the displayed status text and miEstado, which is 1
                ' only when the raw value is 0. miEstado controls the Pedido branch further down.
                Dim mEstadoSinF As String = AppGlobals.Variables.MostrarEstadoSurtido(CInt(mDR(StringTable.GetString(-943677323))))

                Dim mCantidad As Decimal = 0
                Dim miEstado As Byte = 0
                Dim mHayEP As Byte = 0
                mPorcentRetencionIVA = 0

                If CByte(mDR(StringTable.GetString(-943677323))) = 0 Then miEstado = 1

                ' Optional columns are decoded or read only when not null. Otherwise the strings
                ' stay empty and mNoIdentificacion stays 0.
                If mDR.IsNull(StringTable.GetString(-943578974)) = False Then mclave = LicenseManager.DecodeCipherText(CStr(mDR(StringTable.GetString(-943578974))))
                If mDR.IsNull(StringTable.GetString(-943578935)) = False Then mReferencia = LicenseManager.DecodeCipherText(CStr(mDR(StringTable.GetString(-943578935))))
                If mDR.IsNull(StringTable.GetString(-943621228)) = False Then
                    mNPx = CStr(mDR(StringTable.GetString(-943621228)))
                    mNoIdentificacion = CLng(mDR(StringTable.GetString(-943576629)))
                End If
                ' One column is tested for null, but both mNumPx and mLoteEtq are read when it has
                ' a value.
                If mDR.IsNull(StringTable.GetString(-943634680)) = False Then
                    mNumPx = CStr(mDR(StringTable.GetString(-943635228)))
                    mLoteEtq = CStr(mDR(StringTable.GetString(-943634680)))
                End If
                If mDR.IsNull(StringTable.GetString(-943566312)) = False Then
                    mCantidad = CDec(mDR(StringTable.GetString(-943566312)))
                End If
                If mDR.IsNull(StringTable.GetString(-943692250)) = False Then
                    mMarig = CStr(mDR(StringTable.GetString(-943692250)))
                End If
                If mDR.IsNull(StringTable.GetString(-943692287)) = False Then
                    mReferi = CStr(mDR(StringTable.GetString(-943692287)))
                End If
                mCodigoUnidad = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(mDR(StringTable.GetString(-943714562))))

                Dim mFechaEP As Date
                ' The first non-null of two date columns is used. mHayEP records that a date was
                ' found, because mFechaEP has no null state of its own.
                If mDR.IsNull(StringTable.GetString(-943566304)) = False Then
                    mFechaEP = CDate(mDR(StringTable.GetString(-943566304)))
                    mHayEP = 1
                ElseIf mDR.IsNull(StringTable.GetString(-943566283)) = False Then
                    mFechaEP = CDate(mDR(StringTable.GetString(-943566283)))
                    mHayEP = 1
                End If

                ' The IVA retention percentage comes from a chain: non-empty complement text, then
                ' its type object, then complement type 3, then the retention complement, then the
                ' entry matching this row's value in the grouping-9 column. If any link is
                ' missing, the value stays at the 0 set above.
                If mDR.IsNull(StringTable.GetString(-943714704)) = False Then
                    If CStr(mDR(StringTable.GetString(-943714704))).Length > 0 Then
                        mTC = clsTipoComplemento.ObtenerObjeto(CStr(mDR(StringTable.GetString(-943714704))))
                        If mTC Is Nothing = False Then
                            If mTC.ExisteTipoComplemento(CType(3, dcTipoComplemento)) = True Then
                                mRet = Nothing
                                mRet = clsComplementoRetencionIVA6.ObtenerObjeto(mTC.ObtenerCadenaComplemento(CType(3, dcTipoComplemento)))
                                If mRet Is Nothing = False Then
                                    mPartida = mRet.BuscarPartida(CStr(mDR(StringTable.GetString(-943673015))))
                                    If mPartida Is Nothing = False Then
                                        mPorcentRetencionIVA = mPartida.RetencionIVA
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Chooses this row's tab from the grouping mode. Grouping 8 keys on month number
                ' followed by year with no separator and shows a formatted date. Grouping 11 keys
                ' on mNumPx but shows mLoteEtq, and grouping 5 joins a column with the decoded
                ' value.
                Select Case miAgrupar
                    Case 1
                        mcelFiltro = AddFilterTab(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
                    Case 3
                        mcelFiltro = AddFilterTab(AppGlobals.Functions.Formato(mDR(StringTable.GetString(-943706937)), CType(7, tvTipoCampo), 0, True, False),
                                                  AppGlobals.Functions.Formato(mDR(StringTable.GetString(-943706937)), CType(16, tvTipoCampo), 0, True, False))
                    Case 4
                        mcelFiltro = AddFilterTab(mclave, mclave)
                    Case 5
                        mcelFiltro = AddFilterTab(CStr(mDR(StringTable.GetString(-943697091))) & mCla, CStr(mDR(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & mCla)
                    Case 6
                        mcelFiltro = AddFilterTab(mNPx, mNPx)
                    Case 7
                        mcelFiltro = AddFilterTab(mCodigoUnidad, mCodigoUnidad)
                    Case 8
                        mcelFiltro = AddFilterTab(CDate(mDR(StringTable.GetString(-943706937))).Month & CDate(mDR(StringTable.GetString(-943706937))).Year, Format(CDate(mDR(StringTable.GetString(-943706937))), StringTable.GetString(-943583559)))
                    Case 9
                        mcelFiltro = AddFilterTab(CStr(mDR(StringTable.GetString(-943673015))), CStr(mDR(StringTable.GetString(-943673015))))
                    Case 10
                        mcelFiltro = AddFilterTab(mReferencia, mReferencia)
                    Case 11
                        mcelFiltro = AddFilterTab(mNumPx, mLoteEtq)
                    Case 12
                        mcelFiltro = AddFilterTab(mMarig, mMarig)
                    Case 13
                        mcelFiltro = AddFilterTab(mReferi, mReferi)
                    Case 14
                        mcelFiltro = AddFilterTab(mEstadoSinF, mEstadoSinF)
                End Select

                With mcelFiltro
                    ' Each row is appended to the tab's Filtro grid by raising RowCount by one and
                    ' taking the last row.
                    .Filtro.RowCount += 1
                    mFila = .Filtro.Rows(.Filtro.Rows.Count - 1)
                    mceC = mFila.Cells

                    ' The first cell joins two columns and adds a fixed suffix when a flag column
                    ' equals 1. Its Tag carries a numeric id from another column.
                    mceC(StringTable.GetString(-943705958)).Value = CStr(mDR(StringTable.GetString(-943715989))) & CStr(mDR(StringTable.GetString(-943715995))) & CStr(IIf(CByte(mDR(StringTable.GetString(-943704759))) = 1, StringTable.GetString(-943577056), String.Empty))
                    mceC(StringTable.GetString(-943705958)).Tag = CLng(mDR(StringTable.GetString(-943577027)))

                    mceC(StringTable.GetString(-943697091)).Value = mDR(StringTable.GetString(-943697091))
                    mceC(StringTable.GetString(-943697091)).Tag = 1

                    mceC(StringTable.GetString(-943673070)).Value = mCla
                    mceC(StringTable.GetString(-943673070)).Tag = CLng(mDR(StringTable.GetString(-943616018)))
                    mceC(StringTable.GetString(-943673015)).Value = mDR(StringTable.GetString(-943673015))
                    mceC(StringTable.GetString(-943672996)).Value = mDR(StringTable.GetString(-943672996))
                    mceC(StringTable.GetString(-943672996)).Tag = mNoIdentificacion

                    mceC(StringTable.GetString(-943668478)).Value = mNumPx
                    mceC(StringTable.GetString(-943702986)).Value = mDR(StringTable.GetString(-943702986))

                    mceC(StringTable.GetString(-943566266)).Value = mDR(StringTable.GetString(-943566312))
                    mceC(StringTable.GetString(-943705962)).Value = mDR(StringTable.GetString(-943706937))
                    mceC(StringTable.GetString(-943577021)).Value = mCodigoUnidad

                    mceC(StringTable.GetString(-943702912)).Value = CDec(mDR(StringTable.GetString(-943702912)))
                    mceC(StringTable.GetString(-943678907)).Value = CDec(mDR(StringTable.GetString(-943678907)))

                    mceC(StringTable.GetString(-943705313)).Value = CDec(mDR(StringTable.GetString(-943705313)))

                    ' This amount is reduced by mPorcentRetencionIVA, which is 0 unless the
                    ' complement chain above found a matching entry.
                    mceC(StringTable.GetString(-943711212)).Value = CDec(mDR(StringTable.GetString(-943711212))) - mPorcentRetencionIVA
                    mceC(StringTable.GetString(-943704674)).Value = mMarig
                    mceC(StringTable.GetString(-943704707)).Value = mReferi
                    mceC(StringTable.GetString(-943704707)).Tag = CLng(mDR(StringTable.GetString(-943652213)))
                    mceC(StringTable.GetString(-943576980)).Value = mEstadoSinF

                    ' The date cell is filled only when the connection's SerieEspecial is set and
                    ' a date was found for this row.
                    If AppGlobals.Connection.SerieEspecial = True AndAlso mHayEP = 1 Then
                        mceC(StringTable.GetString(-943643515)).Value = mFechaEP
                    End If

                    ' For Pedido, the cell is filled only when miEstado is 1 and the source is not
                    ' null. For OrdenCompra it is filled from a different column, and other types
                    ' leave it empty.
                    Select Case _selectedObjectType
                        Case dcTipoObjeto.Pedido
                            If miEstado = 1 Then
                                If mDR.IsNull(StringTable.GetString(-943566228)) = False Then
                                    mceC(StringTable.GetString(-943566220)).Value = mDR(StringTable.GetString(-943566228))
                                End If
                            End If
                        Case dcTipoObjeto.OrdenCompra
                            mceC(StringTable.GetString(-943566220)).Value = mDR(StringTable.GetString(-943604006))
                    End Select

                    ' Column names are formed from a prefix plus each tax item's Numero, so the
                    ' grid and the result need a column for every entry in TaxItems. A new cell is
                    ' empty, and CDec of Nothing is 0, so the first addition gives just this row's
                    ' tax.
                    For Each mcelImp As celImpuesto In TaxItems
                        mceC(StringTable.GetString(-943707745) & mcelImp.Numero).Value = CDec(mceC(StringTable.GetString(-943707745) & mcelImp.Numero).Value) + CDec(mDR(StringTable.GetString(-943577006) & mcelImp.Numero))
                    Next

                    ' The extra client columns are filled only when the report's object type is
                    ' Clientes.
                    If _objectType = dcTipoObjeto.Clientes Then
                        mceC(StringTable.GetString(-943578974)).Value = mclave
                        mceC(StringTable.GetString(-943578935)).Value = mReferencia
                        mceC(StringTable.GetString(-943678895)).Value = mDR(StringTable.GetString(-943678895))
                    End If
                    mceC = Nothing

                    ' .Linea is the tab's totals line. Each row adds its four amounts and taxes
                    ' there, so two rows with 10 and 15 in one column leave 25 on that tab's line.
                    mceG = .Linea.Cells
                    mceG(StringTable.GetString(-943702912)).Value = CDec(mceG(StringTable.GetString(-943702912)).Value) + CDec(mDR(StringTable.GetString(-943702912)))
                    mceG(StringTable.GetString(-943678907)).Value = CDec(mceG(StringTable.GetString(-943678907)).Value) + CDec(mDR(StringTable.GetString(-943678907)))
                    mceG(StringTable.GetString(-943705313)).Value = CDec(mceG(StringTable.GetString(-943705313)).Value) + CDec(mDR(StringTable.GetString(-943705313)))
                    mceG(StringTable.GetString(-943711212)).Value = CDec(mceG(StringTable.GetString(-943711212)).Value) + CDec(mDR(StringTable.GetString(-943711212)))

                    For Each mcelImpG As celImpuesto In TaxItems
                        mceG(StringTable.GetString(-943707745) & mcelImpG.Numero).Value = CDec(mceG(StringTable.GetString(-943707745) & mcelImpG.Numero).Value) + CDec(mDR(StringTable.GetString(-943577006) & mcelImpG.Numero))
                    Next

                    mceG = Nothing

                    ' The grid row's Tag keeps a numeric id from the result, separate from the
                    ' cell Tags set above.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(mDR(StringTable.GetString(-943717056)))
                End With
            Next

            ' The second progress phase ends inside the Using block, before the table is disposed.
            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' After all rows are placed, ClearFilters(False) runs and summary rows are added. The
        ' detail grid is filled only when grouping is active, and layout state 2 closes the fill
        ' started with state 1.
        ClearFilters(False)
        AddSummaryRows()

        If miAgrupar <> 1 Then FillDetailGrid()
        SetLayoutSuspended(2)
    End Sub

#End Region

End Class
