Imports DrataLor.Estructuras
Imports DrataLor

''' <summary>
''' Lists one company's cfdfolio records for a month in grdPolizas and exports them as CSV copies,
''' XML or PDF renderings, or a tab-separated text file. Cargar does not load any rows. Rows are
''' loaded the first time a content tab is clicked, through FichaClick, PrepararFicha and
''' AplicarFiltros. They are reloaded whenever a folio-type button changes mTipoFolio.
''' </summary>
Public Class frm_rFolioFiscalDetalle
    ''' <summary>
    ''' The selected date as an OLE Automation serial number. Because it is held as a Long, any
    ''' time-of-day fraction is dropped. AplicarFiltros, GenerarTXT and the print title each turn it
    ''' back into a Date.
    ''' </summary>
    Dim mGlobalFechaSeleccionada As Long
    ''' <summary>
    ''' Folio type placed in every query as the PolizaTipo value. It is CFDI by default and is
    ''' replaced in BotonClick from the name of a "-02" button. Only CFDI adds the Adelanto pass in
    ''' AplicarFiltros and shows the text-export button.
    ''' </summary>
    Dim mTipoFolio As dcTipoFolio = dcTipoFolio.CFDI

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The base class loads the shared arguments such as Empresa first; only then are the start
    ''' date stored and the tab strip and toolbar built through CargarFicha(0). The grid stays empty
    ''' until a tab is clicked.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mFechaInicio As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mFechaInicio, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        mGlobalFechaSeleccionada = mFechaInicio
        CargarFicha(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        OcultarConfig()
    End Sub
    ''' <summary>
    ''' Cargando is True only while the clicked tab's columns and rows are built. It is reset before
    ''' the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        CargarFicha(IndiceContenido)
        PrepararFicha(IndiceContenido)
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub
    ''' <summary>
    ''' Builds UI pieces by index. Index 0 builds the tab button and the toolbar. Any other index
    ''' adds grid columns once, guarded by BotonPreparado, and only index 1 defines columns.
    ''' </summary>
    Private Sub CargarFicha(ByVal Indice As Long)
        Select Case Indice
            Case 0
                ' The tab button is added only while the tab strip is still empty, so a later call
                ' does not duplicate it.
                If ObtenerFichas().TotalBotones = 0 Then
                    Dim mFichas As objFichas.Fichas = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, mFichas, Me.Name & "-01", 1, Me.Name & "-01", String.Empty, 1, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                End If
                accBoton.Tag = String.Empty
                AppGlobals.AddToolStripSeparator(tlsConsulta, Me.Name & "-09", String.Empty)
                ' Each toolbar button is routed to BarraBotonClick with its name. BotonClick then
                ' picks the action by these same name strings, e.g. Me.Name & "-15" opens the
                ' poliza and Me.Name & "-23" exports CSV copies.
                AppGlobals.AddToolStripButton(String.Empty, tlsConsulta, Me.Name & "-15", 14, Me.Name & "-15", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripSeparator(tlsConsulta, Me.Name & "-26", String.Empty)
                AppGlobals.AddToolStripButton(Nombre, tlsConsulta, Me.Name & "-09", 3, Me.Name & "-09", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripSeparator(tlsConsulta, Me.Name & "-10", String.Empty)
                AppGlobals.AddToolStripButton(Nombre, tlsConsulta, Me.Name & "-23", 2, Me.Name & "-04", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripButton(Nombre, tlsConsulta, Me.Name & "-27", 4, Me.Name & "-04", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripButton(Nombre, tlsConsulta, Me.Name & "-28", 5, Me.Name & "-04", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripSeparator(tlsConsulta, Me.Name & "-05", String.Empty)
                AppGlobals.AddToolStripButton(Nombre, tlsConsulta, Me.Name & "-16", 1, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripSeparator(tlsConsulta, Me.Name & "-29", String.Empty)
                AppGlobals.AddReportMenuItems(tlsConsulta, AddressOf BarraBotonClick, String.Empty)
                AppGlobals.AddToolStripButton(String.Empty, tlsConsulta, Me.Name & "-24", 31, Me.Name & "-24", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            Case Else
                ' The index is marked prepared before its columns are added. A repeat call
                ' therefore returns at once, such as PrepararFicha calling CargarFicha(1) right
                ' after FichaClick already did.
                If ObtenerFichas().BotonPreparado(Indice) = True Then Exit Sub
                ObtenerFichas().BotonPreparado(Indice) = True
                Select Case Indice
                    Case 1
                        ' CompletarPolizas and the export routines later read cells by names such
                        ' as CuentaCXP, PolizaIndice, RefID, Total, Importe, Impuesto, UUID,
                        ' EstatusSAT and TimbreSelloCFD. Those names must exist among the columns
                        ' this block creates.
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-12", 12, 80, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, "EstatusSAT", 13, 150, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-03", 3, 100, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-04", 4, 60, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-05", 5, 80, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, "PolizaFecha", 15, 60, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-06", 6, 80, System.Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-07", 7, 120, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-08", 8, 100, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Importe, 2, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-09", 9, 100, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Importe, 2, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-10", 10, 80, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Nombre, grdPolizas, Me.Name & "-11", 11, 80, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Loads a tab's data only once, because BotonCargado short-circuits later clicks. Whatever tab
    ''' was clicked, it prepares the index 1 columns before AplicarFiltros fills the grid. It then
    ''' marks the tab as loaded and not being modified.
    ''' </summary>
    Private Sub PrepararFicha(ByVal Indice As Long)
        If ObtenerFichas().BotonCargado(Indice) = True Then Exit Sub
        CargarFicha(1)
        AplicarFiltros()
        ObtenerFichas().BotonModificando(Indice) = False
        ObtenerFichas().BotonCargado(Indice) = True
    End Sub
    ''' <summary>
    ''' Rebuilds grdPolizas for the month of the selected date. The range runs from the selected day
    ''' at midnight to the last second of its month: the 15th of a 30-day month gives day 30, plus
    ''' one day, minus one second, which is day 30 at 23:59:59. Both queries are limited to Empresa,
    ''' mTipoFolio, the five object types in mTiposPoliza and Status &gt; 0.
    ''' </summary>
    Private Sub AplicarFiltros()
        Dim mFechaSeleccionada As Date = Date.FromOADate(mGlobalFechaSeleccionada).Date
        Dim mMesEtiqueta As Date = New Date(mFechaSeleccionada.Year, mFechaSeleccionada.Month, Date.DaysInMonth(mFechaSeleccionada.Year, mFechaSeleccionada.Month))
        Dim mFechaFin As Date = mMesEtiqueta.AddDays(1).AddSeconds(-1)
        TituloVentana(AppGlobals.Variables.MostrarMes(mFechaSeleccionada.Month) & " de " & mFechaSeleccionada.Year)
        ' Builds a SQL IN list from the numeric values of five object types. CompletarPolizas and
        ' CompletarPolizasTXT classify these same five types.
        Dim mTiposPoliza As String = "(" & CStr(dcTipoObjeto.FacturaCXP) & "," & CStr(dcTipoObjeto.NotaCargoCXP) & "," & CStr(dcTipoObjeto.RecepcionPagos) & "," & CStr(dcTipoObjeto.NotaCreditoCXP) & "," & CStr(dcTipoObjeto.EventoSustitucionCFDI) & ")"
        ' The rows must be cleared first because CompletarPolizas appends by growing RowCount.
        ' Without this, a reload after a folio-type change would stack new rows onto the old ones.
        grdPolizas.RowCount = 0
        grdPolizas.SuspendLayout()
        ' The Adelanto pass runs only for CFDI and only when the selected date is on or after the
        ' fixed cut-off. Its records must have a PolizaFechaContable earlier than the start of the
        ' range. That date goes into the RefID column (selector 2).
        If mTipoFolio = dcTipoFolio.CFDI Then
            'Carga los registros de Adelanto
            If mFechaSeleccionada >= New Date(2012, 6, 1) Then
                Using mPolizas As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha, PolizaFechaContable, PolizaAfectacionTipo, Saldo, Certificado FROM cfdfolio WHERE RefTipo = " & CStr(52) & " AND PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Empresa = " & CStr(Empresa) & " AND PolizaTipo IN " & mTiposPoliza & " AND PolizaFecha >= " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True) & " AND PolizaFecha <= " & AppGlobals.Functions.FechaHoraMySQL(mFechaFin, True) & " AND Status>0 AND IngresoTipo = " & CStr(dcEstatusIngresoPoliza.Adelanto) & " AND PolizaFechaContable < " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True), True)
                    CompletarPolizas(mPolizas, 2)
                End Using
            End If
            ' The text-export button and its separator are shown only for CFDI.
            AppGlobals.Functions.BotonVisible(tlsConsulta, Me.Name & "-16", True, False)
            AppGlobals.Functions.BotonVisible(tlsConsulta, Me.Name & "-05", True, False)
        Else
            AppGlobals.Functions.BotonVisible(tlsConsulta, Me.Name & "-16", False, False)
            AppGlobals.Functions.BotonVisible(tlsConsulta, Me.Name & "-05", False, False)
        End If
        'Carga los registros de Egreso
        Using mPolizas As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha, PolizaFechaContable, PolizaAfectacionTipo, Saldo, Certificado FROM cfdfolio WHERE RefTipo = " & CStr(52) & " AND PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Empresa = " & CStr(Empresa) & " AND PolizaTipo IN " & mTiposPoliza & " AND Status>0 AND PolizaFecha >= " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True) & " AND PolizaFecha <= " & AppGlobals.Functions.FechaHoraMySQL(mFechaFin, True), True)
            ' The main pass has no IngresoTipo or contable-date condition. A record that matched
            ' the Adelanto query is therefore listed again here, this time with
            ' PolizaAfectacionFecha in RefID (selector 1).
            CompletarPolizas(mPolizas, 1)
        End Using
        grdPolizas.ResumeLayout()
    End Sub


    ''' <summary>
    ''' Appends one grid row per DataRow. mSeleccion picks the date for RefID: 1 takes
    ''' PolizaAfectacionFecha, 2 takes PolizaFechaContable, and any other value leaves it empty.
    ''' Tags keep raw values that the actions need: row Tag is the cfdfolio ID, PolizaIndice Tag is
    ''' the index as a Long, Total Tag is the object type, and TimbreSelloCFD Tag is Certificado.
    ''' </summary>
    Private Sub CompletarPolizas(ByVal mDatos As DataTable, ByVal mSeleccion As Byte)
        For Each mRegistro As DataRow In mDatos.Rows
            grdPolizas.RowCount += 1
            Dim IndiceFila As Integer = grdPolizas.RowCount - 1
            With grdPolizas.Rows(IndiceFila).Cells
                ' The stored account is decoded through LicenseManager.DecodeCipherText and cut to
                ' its first 13 characters; Mid returns a shorter string unchanged. A value that
                ' fails RFCValido is still shown, but with the denied-process background color.
                Dim mRFC As String = Mid(LicenseManager.DecodeCipherText(CStr(mRegistro("CuentaCXP"))), 1, 13)
                .Item("CuentaCXP").Value = mRFC
                If AppGlobals.Functions.RFCValido(mRFC) = False Then .Item("CuentaCXP").Style.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                .Item("PolizaTipo").Value = Mid(CStr(mRegistro("PolizaTipo")), 1, 10)
                .Item("PolizaIndice").Value = CStr(mRegistro("PolizaIndice"))
                .Item("PolizaIndice").Tag = CLng(mRegistro("PolizaIndice"))
                .Item("PolizaFecha").Value = mRegistro("PolizaFecha")
                .Item("RefTipo").Value = Mid(CStr(mRegistro("RefTipo")), 1, 14)
                Select Case mSeleccion
                    Case 1
                        .Item("RefID").Value = Format(CDate(mRegistro("PolizaAfectacionFecha")), "dd/MM/yyyy")
                    Case 2
                        .Item("RefID").Value = Format(CDate(mRegistro("PolizaFechaContable")), "dd/MM/yyyy")
                End Select
                ' EstatusSAT = 1 shows "SI" and sets Tag 0. Any other value shows "NO" and sets
                ' Tag 1. The export routines read this Tag into mPolizaTipo.
                .Item("EstatusSAT").Value = CStr(IIf(CByte(mRegistro("EstatusSAT")) = 1, "SI", "NO"))
                .Item("EstatusSAT").Tag = CByte(IIf(CByte(mRegistro("EstatusSAT")) = 1, 0, 1))
                ' RecepcionPagos and NotaCreditoCXP get negated amounts, e.g. a PolizaTotal of
                ' 500.00 shows -500.00. FacturaCXP, NotaCargoCXP and EventoSustitucionCFDI keep
                ' the stored sign. Any other type leaves Total, Importe and Impuesto empty but
                ' still stores the type in the Total Tag.
                Dim mRefTipo As dcTipoObjeto = CType(mRegistro("PolizaAfectacionTipo"), dcTipoObjeto)
                Select Case mRefTipo
                    Case dcTipoObjeto.FacturaCXP, dcTipoObjeto.NotaCargoCXP, dcTipoObjeto.EventoSustitucionCFDI
                        .Item("Total").Value = "Impuestos"
                        .Item("Importe").Value = mRegistro("PolizaTotal")
                        .Item("Impuesto").Value = mRegistro("Saldo")
                    Case dcTipoObjeto.RecepcionPagos, dcTipoObjeto.NotaCreditoCXP
                        .Item("Total").Value = "Saldos"
                        .Item("Importe").Value = -CDec(mRegistro("PolizaTotal"))
                        .Item("Impuesto").Value = -CDec(mRegistro("Saldo"))
                End Select
                ' MostrarTipoObjeto turns this Tag into the type prefix of the file names in
                ' PolizasManual and PolizasAsientosXML.
                .Item("Total").Tag = mRefTipo
                .Item("UUID").Value = mRegistro("FolioFiscal")
                .Item("TimbreSelloCFD").Value = LicenseManager.DecodeCipherText(CStr(mRegistro("TimbreSelloCFD")))
                .Item("TimbreSelloCFD").Tag = CLng(mRegistro("Certificado"))
            End With
            ' The row Tag holds the cfdfolio ID. PolizasManual and PolizasAsientosXML use it both
            ' as the Poliza key in cfdsaldoefo and as the document index for the stores and the
            ' renderer.
            grdPolizas.Rows(IndiceFila).Tag = CLng(mRegistro("ID"))
        Next
    End Sub
    ''' <summary>
    ''' Fixed key passed as the owner name to the AppGlobals column and toolbar helpers, and used as
    ''' the base of the suggested export file names.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rFolioFiscalDetalle"
        End Get
    End Property
    ''' <summary>
    ''' Opens frm_vPoliza for the first selected row only, using the PolizaIndice Tag set by
    ''' CompletarPolizas. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub VerPoliza()
        If grdPolizas.SelectedRows.Count = 0 Then Exit Sub
        Dim mID As Long = CLng(grdPolizas.SelectedRows(0).Cells("PolizaIndice").Tag)
        Call AppGlobals.OpenFormByName("frm_vPoliza", Empresa, mID, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Re-reads the cfdfolio row by the ID from ItemID to get its PolizaAfectacionTipo and
    ''' PolizaIndice, then opens the editor form for that type. A zero ID stops early. Otherwise the
    ''' query is expected to return a row, since Rows(0) is read directly.
    ''' </summary>
    Private Sub VerCFD()
        Dim mTipoObjeto As dcTipoObjeto
        Dim mPolizaID As Long = AppGlobals.Functions.ItemID(grdPolizas)
        If mPolizaID = 0 Then Exit Sub
        Dim mPoliza As Long
        Using mDatos As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionTipo FROM cfdfolio WHERE ID = " & CStr(mPolizaID), True)
            With mDatos.Rows(0)
                mTipoObjeto = CType(.Item("PolizaAfectacionTipo"), dcTipoObjeto)
                Dim mPedimentoID As Long = CLng(.Item("PolizaIndice"))
                mPoliza = CLng(.Item("PolizaIndice"))
            End With
        End Using
        ' FacturaCXP opens frm_oFacturaCXP and RecepcionPagos opens frm_oCobranzaCXC.
        ' NotaCreditoCXP, NotaCargoCXP and EventoSustitucionCFDI open frm_oNotas, which receives
        ' dcTipoObjeto.Seleccionar instead of the form's TipoObjetoPropietario. Any other type
        ' opens nothing.
        Select Case mTipoObjeto
            Case dcTipoObjeto.FacturaCXP
                Call AppGlobals.OpenFormByName("frm_oFacturaCXP", Empresa, mPolizaID, mTipoObjeto, 0, mPoliza, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.RecepcionPagos
                Call AppGlobals.OpenFormByName("frm_oCobranzaCXC", Empresa, mPolizaID, mTipoObjeto, 0, mPoliza, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.NotaCreditoCXP, dcTipoObjeto.NotaCargoCXP, dcTipoObjeto.EventoSustitucionCFDI
                Call AppGlobals.OpenFormByName("frm_oNotas", Empresa, mPolizaID, mTipoObjeto, 0, mPoliza, 0, dcTipoObjeto.Seleccionar, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub
    ''' <summary>
    ''' Runs the base handler, then dispatches by button name. The IsDisposed check stops any
    ''' handling once the form has been disposed.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed = True Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case Me.Name & "-15"
                VerPoliza()
            Case Me.Name & "-09"
                VerCFD()

            ' The three copy actions differ only in the two flags passed to CopiarListado: (True,
            ' True), (False, False) and (False, True).
            Case Me.Name & "-17"
                AppGlobals.Functions.CopiarListado(grdPolizas, True, True)
            Case Me.Name & "-18"
                AppGlobals.Functions.CopiarListado(grdPolizas, False, False)
            Case Me.Name & "-19"
                AppGlobals.Functions.CopiarListado(grdPolizas, False, True)

            ' Prints or previews the grid with a title made of Nombre and the selected month and
            ' year. The EstatusSAT column name goes to GridPrinter in its own array, and Using
            ' disposes the printer afterwards.
            Case Me.Name & "-24"
                Using c As New GridPrinter(grdPolizas, Nombre & " del " & Format(Date.FromOADate(mGlobalFechaSeleccionada).Date, "MMMM yyyy"), Empresa, True, {"EstatusSAT"}, New String() {}, False)
                    Call c.PrintOrPreview(AddressOf GeneralHabilitado, Me)
                End Using
            Case Me.Name & "-23"
                PolizasManual()
            Case Me.Name & "-27"
                PolizasAsientosXML(True)
            Case Me.Name & "-28"
                PolizasAsientosXML(False)
            Case Me.Name & "-16"
                GenerarTXT()
        End Select
        ' Folio-type buttons are named Me.Name & "-02" followed by one digit, which is read as the
        ' new dcTipoFolio. For example, a name ending "-021" sets type 1 and then reloads the
        ' grid. A non-digit after "-02" makes CByte throw.
        If mNombre.StartsWith(Me.Name & "-02") = True Then
            mTipoFolio = CType(CByte(mNombre.Substring((Me.Name & "-02").Length, 1)), dcTipoFolio)
            AplicarFiltros()
        End If
    End Sub
    ''' <summary>
    ''' Saves the stored comprobante of each selected row as a .csv file in a Polizas folder beside
    ''' the file the user picks. Only the folder of the picked path is used. Each row's cfdsaldoefo
    ''' date picks the store: QueryRepository on or after FechaReforma2012, BlobStore otherwise.
    ''' </summary>
    Private Sub PolizasManual()
        If grdPolizas.SelectedRows.Count = 0 Then Exit Sub
        Dim mNombreArchivo As String = AppGlobals.Functions.GuardarArchivo(Nombre, Nombre & ".csv", "CSV files (*.csv)|*.csv", "Polizas")
        If mNombreArchivo = String.Empty Then Exit Sub
        Dim mDirectorio As New System.IO.FileInfo(mNombreArchivo)
        Dim mRutaPrincipal As String = mDirectorio.DirectoryName
        ' CreateDirectory does nothing when the folder already exists. Repeat exports therefore
        ' write into the same folder, and WriteAllBytes overwrites files with the same name.
        System.IO.Directory.CreateDirectory(mRutaPrincipal & "\Polizas")
        Dim mFechaEstatus, mFechaReferencia As Date
        Dim mHoraServidor As Date = AppGlobals.Connection.HoraServidor()
        ' The progress bar counts up to the number of selected rows. It advances once per row
        ' before that row's work and is closed after the loop.
        AppGlobals.Functions.IniciarProgreso(1, True, grdPolizas.SelectedRows.Count, Me)
        Me.Cursor = Cursors.WaitCursor
        For Each mFila As DataGridViewRow In grdPolizas.SelectedRows
            Dim mIndice As Long
            AppGlobals.Functions.Avanzar()
            With mFila
                mIndice = CLng(.Tag)
                ' Reset for each row. When cfdsaldoefo has no matching row, the value stays at
                ' Date's default, the earliest Date. The BlobStore branch is then taken unless
                ' FechaReforma2012 is that same value.
                mFechaEstatus = Nothing
                Using mSaldoefo As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, SaldoFecha, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha FROM cfdsaldoefo WHERE PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Poliza = " & CStr(mIndice), True)
                    If mSaldoefo.Rows.Count > 0 Then mFechaEstatus = CDate(mSaldoefo.Rows(0).Item("PolizaAfectacionFecha"))
                End Using

                mFechaReferencia = CDate(.Cells("RefID").Value).Date
                Dim mMes As Integer = mFechaReferencia.Month
                Dim mMesDestino As Integer = mHoraServidor.Month
                Dim mAño As Integer = CDate(.Cells("RefID").Value).Date.Year
                Dim mAñoDestino As Integer = mHoraServidor.Year
                Dim mDia As Long = DateDiff(DateInterval.Day, CDate(.Cells("RefID").Value).Date, Now.Date)
                Dim mPolizaTipo As Byte = CByte(.Cells("EstatusSAT").Tag)
                ' The cfdsaldoefo date, not the date shown in the grid, selects the store.
                If mFechaEstatus >= AppGlobals.Variables.FechaReforma2012 Then
                    Using c As New QueryRepository(AppGlobals.Connection)
                        If mIndice > 0 Then
                            If c.CheckStatus(mIndice, False) Then
                                ' The file name is the type name from the Total Tag, then " de ",
                                ' then the PolizaTipo text and PolizaIndice. For example, type
                                ' text T, PolizaTipo "1" and index "250" give "T de 1250.csv". A
                                ' missing comprobante shows a message and the loop continues. Rows
                                ' whose Tag is 0 or less are skipped without a message.
                                System.IO.File.WriteAllBytes(mRutaPrincipal & "\Polizas\" & AppGlobals.Variables.MostrarTipoObjeto(CType(.Cells("Total").Tag, dcTipoObjeto)) & " de " & CStr(.Cells("PolizaTipo").Value) & CStr(.Cells("PolizaIndice").Value) & ".csv", c.GetEncodedBytes(mIndice))
                            Else
                                MsgBox("No se encontró el comprobante de la póliza " & CStr(.Cells("PolizaTipo").Value) & CStr(.Cells("PolizaIndice").Value), MsgBoxStyle.Information, "Aviso")
                            End If
                        End If
                    End Using
                Else
                    Using c As New BlobStore(AppGlobals.Connection)
                        If mIndice > 0 Then
                            If c.HasFlaggedRecord(mIndice, False) Then
                                System.IO.File.WriteAllBytes(mRutaPrincipal & "\Polizas\" & AppGlobals.Variables.MostrarTipoObjeto(CType(.Cells("Total").Tag, dcTipoObjeto)) & " de " & CStr(.Cells("PolizaTipo").Value) & CStr(.Cells("PolizaIndice").Value) & ".csv", c.GetContent(mIndice))
                            Else
                                MsgBox("No se encontró el comprobante de la póliza " & CStr(.Cells("PolizaTipo").Value) & CStr(.Cells("PolizaIndice").Value), MsgBoxStyle.Information, "Aviso")
                            End If
                        End If
                    End Using
                End If
            End With
        Next
        AppGlobals.Functions.TerminarProgreso()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Renders each selected row through InvoiceRenderer, as XML when mSaldos is True and as PDF
    ''' when False, and writes the results into the Polizas folder beside the chosen file.
    ''' cfdsaldoefo's first row is read directly here, so every selected row needs a matching
    ''' cfdsaldoefo record.
    ''' </summary>
    Private Sub PolizasAsientosXML(ByVal mSaldos As Boolean)
        If grdPolizas.SelectedRows.Count = 0 Then Exit Sub
        Dim mNombreArchivo As String = String.Empty
        If mSaldos = True Then
            mNombreArchivo = AppGlobals.Functions.GuardarArchivo(Nombre, Nombre & " con saldos.csv", String.Empty, "Polizas")
        Else
            mNombreArchivo = AppGlobals.Functions.GuardarArchivo(Nombre, Nombre & " con asientos.csv", String.Empty, "Polizas")
        End If
        If mNombreArchivo = String.Empty Then Exit Sub
        Dim mDirectorio As New System.IO.FileInfo(mNombreArchivo)
        Dim mRutaPrincipal As String = mDirectorio.DirectoryName
        System.IO.Directory.CreateDirectory(mRutaPrincipal & "\Polizas")
        Dim mFechaEstatus As Date
        Dim mTipoObjetoPoliza As dcTipoObjeto
        Dim mHoraServidor As Date = AppGlobals.Connection.HoraServidor()
        AppGlobals.Functions.IniciarProgreso(1, True, grdPolizas.SelectedRows.Count, Me)
        Me.Cursor = Cursors.WaitCursor
        For Each mFila As DataGridViewRow In grdPolizas.SelectedRows
            Dim mIndice As Long
            AppGlobals.Functions.Avanzar()
            With mFila
                mIndice = CLng(.Tag)
                mFechaEstatus = Nothing
                Using mSaldoefo As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, SaldoFecha, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha, PolizaAfectacionTipo FROM cfdsaldoefo WHERE PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Poliza = " & CStr(mIndice), True)
                    ' The renderer receives the item type from cfdsaldoefo's PolizaAfectacionTipo.
                    ' The grid's Total Tag is used only to name the file.
                    With mSaldoefo.Rows(0)
                        mFechaEstatus = CDate(.Item("PolizaAfectacionFecha"))
                        mTipoObjetoPoliza = CType(.Item("PolizaAfectacionTipo"), dcTipoObjeto)
                    End With
                End Using

                Dim RutaArchivo As String = mRutaPrincipal & "\Polizas\" & AppGlobals.Variables.MostrarTipoObjeto(CType(.Cells("Total").Tag, dcTipoObjeto)) & " de " & CStr(.Cells("PolizaTipo").Value) & CStr(.Cells("PolizaIndice").Value)
                Dim mFechaReferencia As Date = CDate(.Cells("RefID").Value).Date
                Dim mMes As Integer = mFechaReferencia.Month
                Dim mMesDestino As Integer = mHoraServidor.Month
                Dim mAño As Integer = CDate(.Cells("RefID").Value).Date.Year
                Dim mAñoDestino As Integer = mHoraServidor.Year
                Dim mDia As Long = DateDiff(DateInterval.Day, CDate(.Cells("RefID").Value).Date, Now.Date)
                Dim mPolizaTipo As Byte = CByte(.Cells("EstatusSAT").Tag)
                ' The same date chooses which store's lookup runs before rendering, as in
                ' PolizasManual. The lookup's Boolean result does not decide whether rendering
                ' happens.
                If mFechaEstatus >= AppGlobals.Variables.FechaReforma2012 Then
                    Using c As New QueryRepository(AppGlobals.Connection)
                        If mIndice > 0 Then
                            c.CheckStatus(mIndice, False)
                        End If
                    End Using
                Else
                    Using c As New BlobStore(AppGlobals.Connection)
                        If mIndice > 0 Then
                            c.HasFlaggedRecord(mIndice, False)
                        End If
                    End Using
                End If
                ' Each row gets its own renderer, disposed by Using, so the _cancelled flag
                ' checked below reflects only that row's rendering.
                Using mDocumento As New InvoiceRenderer(AppGlobals.Connection, 0)
                    mDocumento.AddItem(mIndice, mTipoObjetoPoliza, Nothing)
                    If mSaldos = True Then
                        ' RenderContent returns a Collection of byte arrays. When there are
                        ' several items, each file name gets a number from 1: three items give
                        ' name_1.xml, name_2.xml and name_3.xml. A single item gets no suffix. The
                        ' counter advances even for skipped items, so each number matches the
                        ' item's position.
                        Dim mContenidos As Collection = mDocumento.RenderContent(grTipoContenido.XML)
                        Dim mContador As Integer = 1
                        For Each mContenido As Byte() In mContenidos
                            If Not mDocumento._cancelled Then
                                Dim mArchivo As String = RutaArchivo
                                If mContenidos.Count > 1 Then
                                    mArchivo = mArchivo & "_" & CStr(mContador)
                                End If
                                mArchivo &= ".xml"
                                System.IO.File.WriteAllBytes(mArchivo, mContenido)
                            End If
                            mContador += 1
                        Next
                    Else
                        ' The same naming rule applies to PDF output, with the .pdf extension.
                        Dim mContenidos As Collection = mDocumento.RenderContent(grTipoContenido.PDF)
                        Dim mContador As Integer = 1
                        For Each mContenido As Byte() In mContenidos
                            If Not mDocumento._cancelled Then
                                Dim mArchivo As String = RutaArchivo
                                If mContenidos.Count > 1 Then
                                    mArchivo = mArchivo & "_" & CStr(mContador)
                                End If
                                mArchivo &= ".pdf"
                                System.IO.File.WriteAllBytes(mArchivo, mContenido)
                            End If
                            mContador += 1
                        Next
                    End If
                End Using
            End With
        Next
        AppGlobals.Functions.TerminarProgreso()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Writes the month's records as a UTF-8 text file, one tab-separated line per record. It uses
    ''' the same date range and queries as AplicarFiltros: Adelanto lines first (selected date on or
    ''' after the cut-off), then the main pass. The Adelanto pass here runs for any mTipoFolio.
    ''' </summary>
    Private Sub GenerarTXT()
        Dim mFechaSeleccionada As Date = Date.FromOADate(mGlobalFechaSeleccionada).Date
        Dim mMesEtiqueta As Date = New Date(mFechaSeleccionada.Year, mFechaSeleccionada.Month, Date.DaysInMonth(mFechaSeleccionada.Year, mFechaSeleccionada.Month))
        Dim mFechaFin As Date = mMesEtiqueta.AddDays(1).AddSeconds(-1)
        ' Suggested file name: "NO", the company RFC, the month as two digits, then the year
        ' formatted with the ".1111" pattern.
        Dim mFileName As String = AppGlobals.Functions.GuardarArchivo(Me.Name, Me.Name & "-AdelAnt", "TXT files (*.txt)|*.txt", "NO" & _datosEmpresa.RFC & Format(mFechaSeleccionada.Month, "00") & Format(mFechaSeleccionada.Year, ".1111"))
        If mFileName = String.Empty Then
            Exit Sub
        End If
        Dim mSb As New System.Text.StringBuilder()
        Dim mTiposPoliza As String = "(" & CStr(dcTipoObjeto.FacturaCXP) & "," & CStr(dcTipoObjeto.NotaCargoCXP) & "," & CStr(dcTipoObjeto.RecepcionPagos) & "," & CStr(dcTipoObjeto.NotaCreditoCXP) & "," & CStr(dcTipoObjeto.EventoSustitucionCFDI) & ")"
        If mFechaSeleccionada >= New Date(2012, 6, 1) Then
            'Carga los registros de Adelanto
            Using mPolizas As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha, PolizaFechaContable, PolizaAfectacionTipo, Saldo FROM cfdfolio WHERE RefTipo = " & CStr(52) & " AND PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Empresa = " & CStr(Empresa) & " AND PolizaTipo IN " & mTiposPoliza & " AND PolizaFecha >= " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True) & " AND PolizaFecha <= " & AppGlobals.Functions.FechaHoraMySQL(mFechaFin, True) & " AND Status>0 AND IngresoTipo = " & CStr(dcEstatusIngresoPoliza.Adelanto) & " AND PolizaFechaContable < " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True), True)
                CompletarPolizasTXT(mPolizas, mSb, 2)
            End Using
        End If
        Using mPolizas As DataTable = AppGlobals.Connection.Consultar("SELECT ID, PolizaTipo, PolizaIndice, PolizaSubIndice, PolizaFecha, CuentaCXP, CuentaCXPCargo, PolizaTotal, UUID, EstatusSAT, TimbreSelloCFD, FolioFiscal, RefTipo, RefID, PolizaAfectacionFecha, PolizaFechaContable, PolizaAfectacionTipo, Saldo FROM cfdfolio WHERE RefTipo = " & CStr(52) & " AND PolizaTipo = " & CStr(CByte(mTipoFolio)) & " AND Empresa = " & CStr(Empresa) & " AND PolizaTipo IN " & mTiposPoliza & " AND Status>0 AND PolizaFecha >= " & AppGlobals.Functions.FechaHoraMySQL(mFechaSeleccionada, True) & " AND PolizaFecha <= " & AppGlobals.Functions.FechaHoraMySQL(mFechaFin, True), True)
            ' An empty main pass shows a message and returns before anything is written. No file
            ' is created even if Adelanto lines were already built.
            If mPolizas.Rows.Count = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "No hay registros en el periodo seleccionado", 1, String.Empty), MsgBoxStyle.Information, "Aviso")
                Exit Sub
            Else
                CompletarPolizasTXT(mPolizas, mSb, 1)
            End If
        End Using
        ' Encoding.UTF8.GetBytes emits no byte order mark, and WriteAllBytes replaces any existing
        ' file at that path.
        System.IO.File.WriteAllBytes(mFileName, System.Text.Encoding.UTF8.GetBytes(mSb.ToString))
    End Sub
    ''' <summary>
    ''' Appends one line per record to mSb, choosing the date by mSeleccion as CompletarPolizas
    ''' does. Each line is a leading tab, twelve tab-separated fields and a closing "|", followed by
    ''' AppendLine's newline.
    ''' </summary>
    Private Sub CompletarPolizasTXT(ByVal mDatos As DataTable, ByVal mSb As System.Text.StringBuilder, ByVal mSeleccion As Byte)
        For Each mRegistro As DataRow In mDatos.Rows
            Dim mRFC As String = Mid(LicenseManager.DecodeCipherText(CStr(mRegistro("CuentaCXP"))), 1, 13)
            Dim mPolizaTipo As String = Mid(CStr(mRegistro("PolizaTipo")), 1, 10)
            Dim mPolizaIndice As String = CStr(mRegistro("PolizaIndice"))
            ' FolioFiscal and RefTipo are joined and then cut to 14 characters. A FolioFiscal of
            ' 14 or more characters therefore leaves no trace of RefTipo.
            Dim mUuid As String = Mid(CStr(mRegistro("FolioFiscal")) & CStr(mRegistro("RefTipo")), 1, 14)
            Dim mPolizaFecha As String = String.Empty
            Select Case mSeleccion
                Case 1
                    mPolizaFecha = Format(CDate(mRegistro("PolizaAfectacionFecha")), "dd/MM/yyyy")
                Case 2
                    mPolizaFecha = Format(CDate(mRegistro("PolizaFechaContable")), "dd/MM/yyyy")
            End Select
            'Agrega los datos
            Dim mTotal As String = Format(CDec(mRegistro("PolizaTotal")), "0.00")
            ' Timbre is "*" when EstatusSAT is 1 and "NO" otherwise. Amounts use the "0.00"
            ' pattern with the current culture's decimal separator, e.g. 1234.5 becomes "1234.50".
            ' Unlike the grid, they keep their stored sign.
            Dim mTimbre As String = CStr(IIf(CByte(mRegistro("EstatusSAT")) = 1, "*", "NO"))
            Dim mTotalizacion As String = String.Empty
            ' Totalizacion is "Impuestos" for FacturaCXP, NotaCargoCXP and EventoSustitucionCFDI,
            ' and "Saldos" for RecepcionPagos and NotaCreditoCXP.
            Select Case CType(mRegistro("PolizaAfectacionTipo"), dcTipoObjeto)
                Case dcTipoObjeto.FacturaCXP, dcTipoObjeto.NotaCargoCXP, dcTipoObjeto.EventoSustitucionCFDI
                    mTotalizacion = "Impuestos"
                Case dcTipoObjeto.RecepcionPagos, dcTipoObjeto.NotaCreditoCXP
                    mTotalizacion = "Saldos"
                Case Else
                    Stop
            End Select
            Dim mNumeroInterior As String = String.Empty
            Dim mFechaInterior As String = String.Empty
            Dim mAduanaInterior As String = String.Empty
            Dim mAduanas As String = Format(CDec(mRegistro("Saldo")), "0.00")
            ' Reads the record's CXPAduanaPedimento rows (RefID = cfdfolio ID) in ID order and
            ' loads each one's entries through CargarSerieLotePedimento. Numbers, dd-MM-yyyy dates
            ' and Aduana values are gathered into three comma-joined lists; two entries give, for
            ' example, "N1,N2".
            Using mdbDatos As DataTable = AppGlobals.Connection.Consultar("SELECT ID, RefID, Referenciatipo, Numero, Fecha, Aduana FROM CXPAduanaPedimento WHERE RefID = " & CStr(CLng(mRegistro("ID"))) & " AND Referenciatipo = " & CStr(5) & " ORDER BY ID", True)
                For Each mRegCon As DataRow In mdbDatos.Rows
                    Dim colPedimentos As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(mRegCon("ID")))
                    For Each mPedimento As Estructuras.celSerieLotePedimento In colPedimentos
                        ' A comma is added only when the list already holds text, so no list
                        ' starts with a comma. If an earlier entry's value was empty, the next
                        ' value is added without a comma as well.
                        If mNumeroInterior.Length > 0 Then mNumeroInterior += ","
                        If mFechaInterior.Length > 0 Then mFechaInterior += ","
                        If mAduanaInterior.Length > 0 Then mAduanaInterior += ","
                        mNumeroInterior += mPedimento.NumeroPedimento
                        mFechaInterior += Format(mPedimento.FechaPedimento, "dd-MM-yyyy")
                        mAduanaInterior += mPedimento.Aduana
                    Next
                Next
            End Using
            Dim mSbR As New System.Text.StringBuilder
            With mSbR
                .Append(vbTab & mRFC & vbTab & mPolizaTipo & vbTab & mPolizaIndice & vbTab & mUuid & vbTab & mPolizaFecha)
                .Append(vbTab & mTotal & vbTab & mAduanas & vbTab & mTimbre & vbTab & mTotalizacion)
                .Append(vbTab & mNumeroInterior & vbTab & mFechaInterior & vbTab & mAduanaInterior)
                .Append("|"c)
            End With
            mSb.AppendLine(mSbR.ToString)
        Next
    End Sub
    ''' <summary>
    ''' Double-clicking any cell opens the same editor as the "-09" toolbar button.
    ''' </summary>
    Private Sub grdPolizas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPolizas.CellDoubleClick
        VerCFD()
    End Sub
End Class
