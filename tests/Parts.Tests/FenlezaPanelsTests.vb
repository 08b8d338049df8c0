Imports Xunit

Public Class FenlezaPanelsTests

    ' A step review with nothing left to save completes and tells its host through ActivityChanged,
    ' the event frm_acActividad handles (Report.ActivityChanged) to mark the step modified.
    <Fact>
    Public Sub StepReviewCompletionReachesTheHostsHandler()
        Dim avisos As New List(Of Boolean)
        Using revision As New Fenleza.ActivityReviewControl()
            AddHandler revision.ActivityChanged, Sub(valor As Boolean) avisos.Add(valor)
            Assert.True(revision.TryComplete())
        End Using
        Assert.Equal(New Boolean() {True}, avisos.ToArray())
    End Sub

    ' The event entry's action button tells its schedule through Closed, the event EventScheduler
    ' connects (AddHandler ctlEvento.Closed) to remove that entry.
    <Fact>
    Public Sub EventEntryActionButtonReachesTheSchedulesHandler()
        Dim avisos As New List(Of Fenleza.LineCaptureControl)
        Using evento As New Fenleza.LineCaptureControl()
            AddHandler evento.Closed, Sub(origen As Fenleza.LineCaptureControl) avisos.Add(origen)
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(evento.ActionButton, {EventArgs.Empty})
            Assert.Same(evento, Assert.Single(avisos))
        End Using
    End Sub

    ' A record window's tab panels (frm_atOrdenTrabajo's tabs 1 and 2, under the names its designer
    ' gives them) are moved into frmDatos' content panel as it lays the window out; choosing a tab
    ' shows that tab's panel alone, locked while the window is not in edit mode. Cargar itself stops
    ' at Fichas.Iniciar's host check, so the layout step it calls is run on its own.
    <Fact>
    Public Sub RecordWindowShowsThePanelOfTheTabItIsGiven()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using host As New Form, ventana As New Fenleza.frmDatos, orden As New Fenleza.frm_atOrdenTrabajo
            FormTimers.StopTimers(orden)
            Dim general As Panel = orden.Panel01, partes As Panel = orden.Panel17
            ventana.Controls.Add(general)
            ventana.Controls.Add(partes)
            GetType(Fenleza.frmDatos).GetMethod("ColocarPanelesFicha", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ventana, Nothing)
            Assert.Same(ventana.ObtenerPanelPrincipal().Controls(Fenleza.StringDecoder.GetString(-943684137)), general.Parent)
            Assert.Same(general.Parent, partes.Parent)

            ' The tab strip and the field list as Cargar leaves them past its checks.
            ventana.ObtenerCampos()._buttons = New Collection
            Dim fichas = ventana.ObtenerFichas()
            fichas.Cargado = True
            fichas.Botones = New Collection
            fichas.AgregarBoton("General", "General", "", 1)
            fichas.AgregarBoton("Partes", "Partes", "", 2)
            ventana.TopLevel = False
            ventana.Dock = DockStyle.Fill
            host.ClientSize = New Size(1200, 900)
            host.Controls.Add(ventana)
            host.Show()
            ventana.Show()

            fichas.BotonSeleccionado = 1L
            Assert.True(general.Visible)
            Assert.False(partes.Visible)
            Assert.True(orden.TextBox01.ReadOnly)
            fichas.BotonSeleccionado = 2L
            Assert.True(partes.Visible)
            Assert.False(general.Visible)
            ' Showing the panels lays out their grids, which starts their timers again.
            FormTimers.StopTimers(orden)
        End Using
    End Sub

    ' The client header that BuildSidebarPanel puts in a record window's PanelCabecera is the panel
    ' the windows hand FillClientPanel, under the hidden name they look it up by.
    <Fact>
    Public Sub ClientHeaderIsTheOneTheWindowsFill()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using ventana As New Fenleza.frmDatos
            Fenleza.AppGlobals.BuildSidebarPanel(ventana.ObtenerPanelCabecera(), 3)
            Dim cabecera As Control = ventana.ObtenerPanelCabecera().Controls(Fenleza.StringDecoder.GetString(-943674371))
            Fenleza.AppGlobals.FillClientPanel(cabecera, New DrataLor.Estructuras.celCliente With {.RazonSocial = "Cliente", .CodigoCliente = "C1", .NombreComercial = "Tienda", .RFC = ""})
            Assert.Equal("Cliente", cabecera.Controls("LB" & Fenleza.StringDecoder.GetString(-943628425)).Text)
            Assert.Equal("C1 - Tienda", cabecera.Controls("LBLBTituloLinea2").Text)
        End Using
    End Sub

    ' A product window's name and code boxes (frm_alPaquete's, under the names its designer gives)
    ' reach the title and second lines of the header its Cargar builds, through
    ' frm_bsProductoServicio.CambiarTitulo, as the report windows' titles reach the title line.
    <Fact>
    Public Sub ProductWindowTitleReachesItsHeaderLines()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using paquete As New Fenleza.frm_alPaquete
            FormTimers.StopTimers(paquete)
            Fenleza.AppGlobals.BuildSidebarPanel(paquete.ObtenerPanelCabecera(), 2)
            paquete.DescriptionTextBox.Text = "Paquete de prueba"
            paquete.CodeTextBox.Text = "PQ1"
            Dim cambiarTitulo = GetType(Fenleza.frm_bsProductoServicio).GetMethod("CambiarTitulo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            cambiarTitulo.Invoke(paquete, {paquete.DescriptionTextBox})
            cambiarTitulo.Invoke(paquete, {paquete.CodeTextBox})
            Dim cabecera As Control = paquete.ObtenerPanelCabecera().Controls(Fenleza.StringDecoder.GetString(-943674371))
            Assert.Equal("Paquete de prueba", cabecera.Controls("LB" & Fenleza.StringDecoder.GetString(-943628425)).Text)
            Assert.Equal("PQ1", cabecera.Controls("LBLBTituloLinea2").Text)
        End Using
    End Sub

    ' A required row left empty is marked as Campo_Validar, bound to the observation rows' boxes by
    ' OpenWorkflow, checks it: the third row's box (the designer's "TextBox3") against its own label's
    ' required mark (RowLabel3, named "Label2"), not the next row's "Label3".
    <Fact>
    Public Sub EmptyRequiredObservationRowIsMarked()
        Using captura As New Fenleza.DataEntryControl
            captura.RowBox3.Tag = CByte(1)
            captura.RowLabel3.Tag = CByte(1)
            captura.RowLabel4.Tag = CByte(0)
            GetType(Fenleza.DataEntryControl).GetMethod("Campo_Validar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(captura, {captura.RowBox3, EventArgs.Empty})
            Assert.Equal(Fenleza.AppGlobals.ColorPalette.CampoRequerido(False), captura.RowBox3.BackColor)
        End Using
    End Sub

    ' The category browser's item list sorts ascending on a column's first click and turns the
    ' order over on each further click of the same column.
    <Fact>
    Public Sub RepeatedColumnClicksTurnTheItemOrderOver()
        Using categorias As New Fenleza.CategoryBrowserControl
            Dim lista = categorias.ItemsListView
            categorias.CreateControl()
            lista.Columns.Add("Nombre")
            lista.Items.Add("b")
            lista.Items.Add("a")
            lista.Items.Add("c")
            Dim clic = GetType(Fenleza.CategoryBrowserControl).GetMethod("ItemsListView_ColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each esperado In {"a", "c", "a"}
                clic.Invoke(categorias, {lista, New ColumnClickEventArgs(0)})
                Assert.Equal(esperado, lista.Items(0).Text)
            Next
        End Using
    End Sub

    ' Every edit of a field is formatted by its type through Campo_TextModificado, the handler
    ' OpenWorkflow binds, not only the first one.
    <Fact>
    Public Sub EveryFieldEditIsFormatted()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using captura As New Fenleza.DataEntryControl
            captura.OpenWorkflow(Nothing, 1, DrataLor.Estructuras.dcTipoObjeto.Servicio, Nothing)
            captura.RowBox3.Tag = CByte(DrataLor.Estructuras.tvTipoCampo.NumeroEnteroLargo)
            Dim modificado = GetType(Fenleza.DataEntryControl).GetMethod("Campo_TextModificado", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each cantidad In {1234L, 56789L}
                captura.RowBox3.Text = CStr(cantidad)
                modificado.Invoke(captura, {captura.RowBox3, EventArgs.Empty})
                Assert.Equal(Format(cantidad, "#,##0"), captura.RowBox3.Text)
            Next
        End Using
    End Sub
    ' The capture's button on a Numero cell that holds no value yet, pressed with the mouse, comes to
    ' ApplySelection (capPartidas.BotonAplicado) with no navigation value; with no series on the line
    ' it cancels, as it does for a typed empty value.
    <Fact>
    Public Sub NumberButtonOnAnEmptyCellCancels()
        Using captura As New Fenleza.LineCaptureControl()
            captura.capPartidas.AgregarColumna("Serie", "Serie", 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si)
            captura.capPartidas.AgregarColumna("Numero", "Numero", 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Si)
            captura.capPartidas.AgregarLinea()
            Dim argumentos As Object() = {captura.capPartidas, "Numero", 1, Nothing, False, False, False}
            GetType(Fenleza.LineCaptureControl).GetMethod("ApplySelection", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(captura, argumentos)
            Assert.True(CBool(argumentos(4)))
        End Using
    End Sub
    ' The object list's Unload, after a load, empties the list; the hidden panel's children are
    ' not read as filter options, which keep their handlers for the next LoadObjects.
    <Fact>
    Public Sub ObjectListUnloadsAfterALoad()
        Using lista As New Fenleza.ObjectBrowserControl()
            GetType(Fenleza.ObjectBrowserControl).GetField("_Cargar_Ventana", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(lista, True)
            lista.Unload()
            FormTimers.StopTimers(lista)
        End Using
    End Sub

    ' The activity list of an activity (ObjectBrowser.CrearControles, run by LoadView) hides the
    ' order column that CargarDatosVisibles fills. The call goes on to start the command bar, whose
    ' host check stops a test host, so the bar is taken away and the call ends there.
    <Fact>
    Public Sub ActivityListHasTheOrderColumnItHides()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using lista As New Fenleza.ObjectBrowser()
            GetType(Fenleza.ObjectBrowser).GetField("mTipoObjGeneraActividad", miembros).SetValue(lista, DrataLor.Estructuras.dcTipoObjeto.Actividad)
            lista.CommandBar = Nothing
            Assert.ThrowsAny(Of Exception)(Sub() GetType(Fenleza.ObjectBrowser).GetMethod("CrearControles", miembros).Invoke(lista, Nothing))
            FormTimers.StopTimers(lista)
            Assert.True(lista.Grid.Columns.Contains("objIDPed"))
            Assert.False(lista.Grid.Columns("objIDPed").Visible)
        End Using
    End Sub
    ' Asking a record list for the record before its first row (the record window's "previous" on
    ' the first record) leaves that row selected, so the window's next move still finds it: the
    ' navigation handlers that RecordBrowserControl, RecordListControl, ReportFilterControl,
    ' DocumentListControl, ObjectBrowserControl and the billing report hand their record windows.
    <Fact>
    Public Sub PreviousRecordFromTheFirstRowKeepsItSelected()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using explorador As New Fenleza.RecordBrowserControl, lista As New Fenleza.RecordListControl, informe As New Fenleza.ReportFilterControl,
              documentos As New Fenleza.DocumentListControl, objetos As New Fenleza.ObjectBrowserControl, facturacion As New Fenleza.frm_rFacturacion
            informe.ResultGrid.Tag = CByte(1)
            Dim reporte As New DataGridView With {.Tag = CByte(1), .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AllowUserToAddRows = False}
            Dim pagina As New TabPage
            pagina.Controls.Add(reporte)
            facturacion.GetReportTabs().TabPages.Add(pagina)
            facturacion.GetReportTabs().SelectedTab = pagina
            For Each caso In {Tuple.Create(CType(explorador, Control), explorador.dtgElementos, "NavegarRegistro"), Tuple.Create(CType(lista, Control), lista.Grid, "Navegar"), Tuple.Create(CType(informe, Control), informe.ResultGrid, "NavigateDocument"),
                              Tuple.Create(CType(documentos, Control), documentos.dgLista, "Navegar"), Tuple.Create(CType(objetos, Control), objetos.dtgListado, "frmDatos_Navegacion_ActualizarRegistro"), Tuple.Create(CType(facturacion, Control), reporte, "MoveSelectedRow")}
                Dim rejilla = caso.Item2
                If rejilla.ColumnCount = 0 Then rejilla.Columns.Add("c", "c")
                rejilla.Rows.Add(2)
                rejilla.ClearSelection()
                rejilla.Rows(0).Selected = True
                Dim argumentos As Object() = {CByte(1), False}
                caso.Item1.GetType().GetMethod(caso.Item3, miembros).Invoke(caso.Item1, argumentos)
                ' Adding rows scrolls the grid, which starts the list's detail timer.
                FormTimers.StopTimers(caso.Item1)
                Assert.True(CBool(argumentos(1)))
                Assert.True(rejilla.Rows(0).Selected, caso.Item1.GetType().Name)
            Next
        End Using
    End Sub

    ' A fractional quantity typed on a whole-unit product line is rounded before the line amount is
    ' worked out, so the amount (and the subtotal CalcularSubTotal sums from it) is value times the
    ' quantity the line shows: ProductLinesControl's handler of its grid's CampoAplicado.
    <Fact>
    Public Sub WholeUnitLineAmountUsesTheRoundedQuantity()
        Dim nombre = Function(id As Integer) Fenleza.StringDecoder.GetString(id)
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using lineas As New Fenleza.ProductLinesControl
            FormTimers.StopTimers(lineas)
            ' The origin, company and subtotal label as LoadWindow and CargarOpcionesOrigen leave them.
            GetType(Fenleza.ProductLinesControl).GetField("pdcOrigen", miembros).SetValue(lineas, DrataLor.Estructuras.dcTipoObjeto.CuentasPorCobrar)
            GetType(Fenleza.ProductLinesControl).GetField("pcelEmpresa", miembros).SetValue(lineas, New DrataLor.Estructuras.celEmpresa)
            Dim datos As New Panel With {.Name = "TlDatos"}
            datos.Controls.Add(New Label With {.Name = nombre(-943493049) & nombre(-943706549)})
            lineas.TotalsPanel.Controls.Add(datos)
            For Each id In {-943707827, -943706536, -943605289}
                lineas.LineGrid.AgregarColumna(nombre(id), String.Empty, 80, objCaptura.Captura.celTipoCampo.Numero, objCaptura.Captura.celEditable.CeldaNoEditable)
            Next
            Dim linea = lineas.LineGrid.AgregarLinea(1, False, New DrataLor.Estructuras.celPartida With {.UnidadEntera = 1})
            linea.Valor(nombre(-943706536)) = 10D
            linea.Valor(nombre(-943707827)) = 2.5D
            GetType(Fenleza.ProductLinesControl).GetMethod("LineGrid_CampoAplicado", miembros).Invoke(lineas, {lineas.LineGrid, nombre(-943707827), linea.Index, 2.5D})
            Assert.Equal(10D * CDec(linea.Valor(nombre(-943707827))), CDec(linea.Valor(nombre(-943605289))))
        End Using
    End Sub

    ' A product window that reloads calls its lines panel's LoadWindow again (frm_alPaquete does on
    ' each reload); typing in the panel afterwards still reaches the window through TextChanged,
    ' which marks the window modified.
    <Fact>
    Public Sub LinesPanelReportsTypingAfterItsWindowReloads()
        Dim avisos As New List(Of String)
        Using lineas As New Fenleza.ProductLinesControl
            FormTimers.StopTimers(lineas)
            ' The first LoadWindow's set-up, which runs past the grid's and the texts' checks.
            lineas.IsInitialized = True
            lineas.LoadWindow(1, New DrataLor.Estructuras.celEmpresa, Nothing, False, 0, 0, DrataLor.Estructuras.dcTipoObjeto.CostoPrecio)
            AddHandler lineas.TextChanged, Sub(origen As Fenleza.ProductLinesControl, texto As String) avisos.Add(texto)
            lineas.NotesBox.Text = "Nota"
            GetType(Fenleza.ProductLinesControl).GetMethod("ModificarControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lineas, {lineas.NotesBox, EventArgs.Empty})
        End Using
        Assert.Single(avisos)
    End Sub

    ' A local tax line's amounts are written with group separators (SetMaximum/SetMinimum, as
    ' frm_vnComplemento fills them) and read back whole by GetMaximum/GetMinimum for Accept.
    <Fact>
    Public Sub LocalTaxAmountsOfAThousandReadBackWhole()
        Using impuesto As New Fenleza.TaxEntryEditor()
            impuesto.SetMaximum(1234.5D)
            impuesto.SetMinimum(2500D)
            Assert.Equal(1234.5D, impuesto.GetMaximum())
            Assert.Equal(2500D, impuesto.GetMinimum())
        End Using
    End Sub

    ' The totals report's Copy button with no branch tab yet finds no grid and does nothing.
    <Fact>
    Public Sub TotalsReportCopyWithoutABranchTabDoesNothing()
        Using reporte As New Fenleza.TotalsReportControl(), boton As New ToolStripButton With {.Name = "Copiar"}
            GetType(Fenleza.TotalsReportControl).GetMethod("Acciones", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(reporte, {boton, EventArgs.Empty})
            Assert.Equal(0, reporte.PestañasFichas.TabCount)
        End Using
    End Sub

    ' The SMS list of a workflow line sits below its tool strip, so its headers and first row show.
    <Fact>
    Public Sub WorkflowSmsListSitsBelowItsToolStrip()
        Using linea As New Fenleza.WorkflowLineControl()
            linea.PerformLayout()
            Assert.Equal(linea.grOpcionesVentana.Bottom, linea.ItemListView.Top)
        End Using
    End Sub

    ' An SMS item whose numbers all fail the format check (here with spaces) is not reported as
    ' sent: the result lacks the success prefix that SendPendingMessages marks as correct.
    <Fact>
    Public Sub SmsWithNoValidNumberIsNotReportedSent()
        Dim resultado = Fenleza.WorkflowLineControl.SmsSender.PostSmsToRecipients({"55 1234 5678"}, "Aviso")
        Assert.False(resultado.StartsWith(Fenleza.StringDecoder.GetString(-943694203)))
    End Sub

    ' Editing a bundle's code box (frm_alPaquete.Texto_TextChanged) renames the cost line of its
    ' basic unit wherever that line sits, and leaves the line of another unit as it was.
    <Fact>
    Public Sub BundleCodeReachesTheBasicUnitLineWhereverItSits()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using paquete As New Fenleza.frm_alPaquete
            FormTimers.StopTimers(paquete)
            Fenleza.AppGlobals.BuildSidebarPanel(paquete.ObtenerPanelCabecera(), 2)
            For Each campo In {"Cargado", "Activado"}
                GetType(Fenleza.frmDatos).GetField(campo, miembros).SetValue(paquete, True)
            Next
            GetType(Fenleza.frm_bsProductoServicio).GetField("IndiceFactorUnidadBasica", miembros).SetValue(paquete, 7L)
            Dim codigo = Fenleza.StringDecoder.GetString(-943692747), factor = Fenleza.StringDecoder.GetString(-943707689)
            Dim costos = paquete.CostLinesGrid
            costos.Iniciar(Nothing, Nothing, Nothing, Nothing, 0)
            costos.AgregarColumna(codigo, "Codigo", 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Editable)
            Dim caja = costos.AgregarLinea(1), pieza = costos.AgregarLinea(2)
            caja.Valor(codigo) = "CAJA"
            caja.Adicional(factor) = 9L
            pieza.Valor(codigo) = "PZA"
            pieza.Adicional(factor) = 7L
            paquete.CodeTextBox.Text = "PQ1"
            GetType(Fenleza.frm_alPaquete).GetMethod("Texto_TextChanged", miembros).Invoke(paquete, {paquete.CodeTextBox, EventArgs.Empty})
            Assert.Equal("PQ1", CStr(pieza.Valor(codigo)))
            Assert.Equal("CAJA", CStr(caja.Valor(codigo)))
        End Using
    End Sub

    ' The monthly summary's first LoadData builds the grid (ConfigGrid) and then adds a group header
    ' and data rows, both of which write the Total cell.
    <Fact>
    Public Sub MonthlySummaryFillsTheTotalCellOfItsRows()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using resumen As New Fenleza.MonthlySummaryControl()
            GetType(Fenleza.MonthlySummaryControl).GetMethod("ConfigGrid", miembros).Invoke(resumen, Nothing)
            Dim filas = GetType(Fenleza.MonthlySummaryControl).GetMethods(miembros).Where(Function(m) m.Name = "AdicionaFila")
            Dim grilla As DataGridView = resumen.DGR
            filas.First(Function(m) m.GetParameters().Length = 2).Invoke(resumen, {grilla, 1})
            filas.First(Function(m) m.GetParameters().Length = 8).Invoke(resumen, {grilla, 2, 5D, DrataLor.Estructuras.tvTipoCampo.tvtNumero, 2, String.Empty, False, 0})
            Assert.Equal(2, grilla.RowCount)
            Assert.NotNull(grilla.Rows(1).Cells("Total").Value)
        End Using
    End Sub

    ' The record grid's contextual help button, clicked with a row selected, does not start the
    ' delete routine: no delete question comes up. A question that does come up is answered No.
    <Fact>
    Public Sub RecordGridHelpButtonDoesNotAskToDelete()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim preguntas As Integer = 0
        Using registros As New Fenleza.RecordGridControl(), reloj As New Timer With {.Interval = 200}
            GetType(Fenleza.RecordGridControl).GetMethod("Inicializar", miembros).Invoke(registros, Nothing)
            FormTimers.StopTimers(registros)
            registros.Grilla.Rows.Add()
            registros.Grilla.Rows(0).Tag = 5L
            registros.Grilla.Rows(0).Selected = True
            AddHandler reloj.Tick, Sub()
                                       For Each ventana In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           preguntas += 1
                                           ventana.DialogResult = DialogResult.No
                                       Next
                                   End Sub
            reloj.Start()
            Dim ayuda = registros.FuncionesVentana.Items(DrataLor.clsIdiomas.mmContextualInfo)
            GetType(Fenleza.RecordGridControl).GetMethod("Toolbar_FuncionesVentana_ItemClick", miembros).Invoke(registros, {ayuda, EventArgs.Empty})
            reloj.Stop()
            Assert.Equal(0, preguntas)
            Assert.Equal(1, registros.Grilla.RowCount)
        End Using
    End Sub

    ' The record grid's modify button opens the sheet of the selected row: the window already open
    ' for that record (id 5 under the list's account) is the one shown.
    <Fact>
    Public Sub RecordGridModifyOpensTheSelectedRecord()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using registros As New Fenleza.RecordGridControl(), ficha As New Fenleza.frmDatos
            GetType(Fenleza.RecordGridControl).GetMethod("Inicializar", miembros).Invoke(registros, Nothing)
            FormTimers.StopTimers(registros)
            registros.Grilla.Rows.Add()
            registros.Grilla.Rows(0).Tag = 5L
            registros.Grilla.Rows(0).Selected = True
            Dim clave = registros.Nombre & "050"
            Fenleza.AppGlobals.OpenFormsCollection.Add(New Fenleza.AppGlobals.OpenFormEntry With {.Form = ficha, .FormName = registros.Nombre, .RecordId = 0, .ParentId = 5}, clave)
            Try
                Dim modificar = registros.FuncionesVentana.Items(DrataLor.clsIdiomas.mmModificar)
                GetType(Fenleza.RecordGridControl).GetMethod("Toolbar_FuncionesVentana_ItemClick", miembros).Invoke(registros, {modificar, EventArgs.Empty})
                Assert.True(ficha.Visible)
            Finally
                Fenleza.AppGlobals.OpenFormsCollection.Remove(clave)
            End Try
        End Using
    End Sub

    ' Clearing a signature list or resetting a record grid, then loading it again, builds its
    ' toolbar once more in place of the old one, not beside it. The load stops at the list query,
    ' past the toolbar.
    <Fact>
    Public Sub ListsLoadedAgainAfterClearingKeepOneToolbar()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using firmas As New Fenleza.SignatureListControl(), registros As New Fenleza.RecordGridControl()
            Assert.ThrowsAny(Of Exception)(Sub() firmas.LoadFor(1, DrataLor.Estructuras.crTipoFirma.c40Firm_Fichero))
            Dim botones = firmas.ActionToolStrip.Items.Count
            firmas.Clear()
            Assert.ThrowsAny(Of Exception)(Sub() firmas.LoadFor(1, DrataLor.Estructuras.crTipoFirma.c40Firm_Fichero))
            Assert.Equal(botones, firmas.ActionToolStrip.Items.Count)
            Assert.ThrowsAny(Of Exception)(Sub() registros.LoadForParent(1))
            botones = registros.FuncionesVentana.Items.Count
            registros.ResetGrid()
            Assert.ThrowsAny(Of Exception)(Sub() registros.LoadForParent(1))
            Assert.Equal(botones, registros.FuncionesVentana.Items.Count)
            FormTimers.StopTimers(firmas)
            FormTimers.StopTimers(registros)
        End Using
    End Sub

End Class
