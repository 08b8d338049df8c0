Imports Xunit

Public Class FenlezaNamesTests

    ' The plain names that 001's screens pass to OpenFormInstance/OpenFormByName (literals, named
    ' constants, a literal held in a variable), each with the window whose own load reads what its
    ' callers pass; the launcher table must give that class. Nothing marks a name that no window here
    ' fits: the README lists it with its caller, and the table holds no case for it.
    <Fact>
    Public Sub LauncherTableReachesTheFormsTheCallersName()
        Dim nombres As New Dictionary(Of String, Type) From {
            {"frm_alMovimiento", GetType(Fenleza.frm_alMovimiento)}, {"Traspaso", GetType(Fenleza.frm_alMovimiento)},
            {"Compra", GetType(Fenleza.frm_cmCompra)}, {"frm_Compra", GetType(Fenleza.frm_cmCompra)}, {"frm_Solicitud", GetType(Fenleza.frm_cmCompra)},
            {"Ventas", GetType(Fenleza.frm_alProducto)}, {"frm_FichaEntidad40", GetType(Fenleza.frm_alProducto)}, {"frmProductos", GetType(Fenleza.frm_alProducto)},
            {"Espere por favor.", GetType(Fenleza.frm_alProducto)}, {"producto_lista", GetType(Fenleza.frm_alProducto)},
            {"CambioTipoDocumento", GetType(Fenleza.DocumentEntryForm)}, {"Pedido", GetType(Fenleza.DocumentEntryForm)},
            {"frmPedido", GetType(Fenleza.DocumentEntryForm)}, {"frmPedidos", GetType(Fenleza.DocumentEntryForm)}, {"frmFichaPedidos", GetType(Fenleza.DocumentEntryForm)},
            {"frm_Pedido", GetType(Fenleza.DocumentEntryForm)}, {"frm_Albaran", GetType(Fenleza.DocumentEntryForm)}, {"frm_Factura", GetType(Fenleza.DocumentEntryForm)},
            {"frm_Devolucion", GetType(Fenleza.DocumentEntryForm)}, {"frm_Abono", GetType(Fenleza.DocumentEntryForm)}, {"frm_FacturaProveedor", GetType(Fenleza.DocumentEntryForm)},
            {"frm_PedidosDetalle", GetType(Fenleza.DocumentEntryForm)}, {"Ver_Remision", GetType(Fenleza.DocumentEntryForm)}, {"Ver_Embarque", GetType(Fenleza.DocumentEntryForm)},
            {"Ver_Factura", GetType(Fenleza.DocumentEntryForm)}, {"Ver_Factura_Global", GetType(Fenleza.DocumentEntryForm)}, {"Ver_NotaCredito", GetType(Fenleza.DocumentEntryForm)},
            {"Ver_Nota_Interna", GetType(Fenleza.DocumentEntryForm)}, {"frm_oFacturaCXP", GetType(Fenleza.DocumentEntryForm)}, {"frm_oNotas", GetType(Fenleza.DocumentEntryForm)},
            {"frm_Oferta", GetType(Fenleza.frm_vnPresupuesto)}, {"frm_Presupuesto", GetType(Fenleza.frm_vnPresupuesto)}, {"Modelo", GetType(Fenleza.frm_vnPresupuesto)},
            {"frm_Cobro", GetType(Fenleza.frm_dcPagoPagar)}, {"frm_AnticipoDetalle", GetType(Fenleza.frm_dcPagoPagar)}, {"frm_oCobranzaCXC", GetType(Fenleza.frm_dcPagoPagar)},
            {"CMRequisitoCaracteristica", GetType(Fenleza.frm_clCliente)}, {"Seguimiento", GetType(Fenleza.frm_clCliente)}, {"2.1.1.1", GetType(Fenleza.frm_clCliente)},
            {"frm_crTicketEncuesta", GetType(Fenleza.frm_clCliente)}, {"Fenleza", GetType(Fenleza.frm_clCliente)}, {"frmVentasFicha", GetType(Fenleza.frm_clCliente)},
            {"ListadoPrograma", GetType(Fenleza.frm_clCliente)}, {"Navegación", GetType(Fenleza.frm_clCliente)}, {"rEventoServicio", GetType(Fenleza.frm_clCliente)}, {"clGuardarHistorial", GetType(Fenleza.frm_clCliente)},
            {"apCliente", GetType(Fenleza.frm_clCliente)}, {"frm_ClienteGeneral", GetType(Fenleza.frm_clCliente)}, {"frmClCliente", GetType(Fenleza.frm_clCliente)},
            {"Fechas de Asistente", GetType(Fenleza.frm_crMensaje)}, {"Oportunidad", GetType(Fenleza.frm_crMensaje)},
            {"acAbrirFlujoTrabajo", GetType(Fenleza.frm_flFlujoTrabajo)}, {"Descartar_Borrado", GetType(Fenleza.frm_flFlujoTrabajo)},
            {"ComunicadoGeneral", GetType(Fenleza.frm_flActividadGeneral)},
            {"objActividad", GetType(Fenleza.frm_acActividad)}, {"MostrarActividad", GetType(Fenleza.frm_acActividad)}, {"frm_Calendario", GetType(Fenleza.frm_acActividad)},
            {"{NETSUITE}", GetType(Fenleza.frm_clSeguimientoHistorial)},
            {"frm_atTicketProceso", GetType(Fenleza.frm_atOrdenTrabajo)},
            {"frm_Incidencia", GetType(Fenleza.frm_atTicketAtencion)}, {"frm_IncidenciaLinea", GetType(Fenleza.frm_atTicketAtencion)}, {"frm_IncidenciaProveedorLinea", GetType(Fenleza.frm_atTicketAtencion)},
            {"frm_Contrato", GetType(Fenleza.frm_srContrato)}, {"frm_ContratoRenovacion", GetType(Fenleza.frm_srContrato)},
            {"frm_ContratoLinea", GetType(Fenleza.frm_srCondicionContrato)}, {"rCondicionContrato", GetType(Fenleza.frm_srCondicionContrato)},
            {"frm_Recepcion", GetType(Fenleza.FollowUpForm)}, {"frm_Seguimiento", GetType(Fenleza.FollowUpForm)},
            {"objCaptura.ffProductos", GetType(Fenleza.frm_alListaPrecios)}, {"lista", GetType(Fenleza.frm_alListaPrecios)}, {"lista_cliente", GetType(Fenleza.frm_alListaPrecios)},
            {"clave_estatus", GetType(Fenleza.frm_alListaPrecios)},
            {"MostrarCuentaCampana", GetType(Fenleza.frm_crContacto)},
            {"CMDFOLIOFISCALPERIODO", GetType(Fenleza.frm_rFolioFiscalDetalle)},
            {"frm_rMovimientos", GetType(Fenleza.frm_rMovimientos)}, {"frm_rInventarioResumen", GetType(Fenleza.frm_rInventarioResumen)},
            {"frm_rExistenciaFisica", GetType(Fenleza.frm_rExistenciaFisica)}, {"frm_rDetalleCotizaciones", GetType(Fenleza.frm_rDetalleCotizaciones)},
            {"frm_rDocumentosProceso", GetType(Fenleza.frm_rDocumentosProceso)}, {"frm_rBitacora", GetType(Fenleza.frm_rBitacora)},
            {"rActividades", GetType(Fenleza.frm_rActividades)}, {"Frm_rAgenda", GetType(Fenleza.frm_rAgenda)},
            {"frm_rCoberturaServicio", GetType(Fenleza.frm_rCoberturaServicio)}, {"frm_rEventoServicio", GetType(Fenleza.frm_rEventoServicio)},
            {"SETQUITAPerfil", GetType(Fenleza.frm_rDetallePedidos)}, {"SETQUITAPerfilVencimientos", GetType(Fenleza.frm_rDetallePedidos)},
            {"SETQUITAPerfilPresupuesto", GetType(Fenleza.frm_rDetallePedidos)}, {"Ver_NotaInterna", GetType(Fenleza.frm_rEmbarques)},
            {"Contenidos", GetType(Fenleza.frm_rLaborVenta)},
            {"Personas_Clientes_Ocultos", GetType(Fenleza.frm_rDetalleVentas)}, {"Personas_Recepciones_Traslados_Filtros", GetType(Fenleza.frm_rDetalleVentas)},
            {"frmVnFacturaVenta", GetType(Fenleza.DocumentEntryForm)}, {"frmCrMensaje", GetType(Fenleza.frm_crMensaje)},
            {"", Nothing}, {"Documento", Nothing}, {"CondicionesBitacora", Nothing}, {"frm_ContratosAtencion", Nothing},
            {"ItemOP_CapturaConsumible", Nothing}, {"ItemOP_CapturaCuestionario", Nothing}, {"BuscadorDatosMultiples", Nothing}, {"gqDatos", Nothing}, {"frmDatos", Nothing},
            {"frmSeries", Nothing}, {"frmSerieLote", Nothing}, {"frmFichaIncidencias", Nothing}, {"frmFichaObservaciones", Nothing},
            {"frmDesarrolloFichaServicio", Nothing}, {"frmDesarrolloFichasALL", Nothing},
            {"frmAsientosPreMov", Nothing}, {"frmAsientosPreProv", Nothing}, {"frmAsientosPreN37", Nothing}, {"frmAsientosPreIva210", Nothing},
            {"frmFacturasCli", Nothing}, {"frmFacturasProv", Nothing}, {"frmFacturasN65", Nothing}, {"frmNotasCli", Nothing}, {"frmNotasProv", Nothing},
            {"frm_ubMapa", Nothing}, {"frm_ubImagen", Nothing}, {"frm_ubDocumento", Nothing}, {"frm_ubURL", Nothing}, {"frm_imgFoto", Nothing},
            {"idCorreccionErrores", Nothing}, {"idCorreccionErroresciudad", Nothing}, {"idCorreccionErrorestema", Nothing}, {"frm_vPoliza", Nothing},
            {"frm_acControlAcceso", Nothing}, {"frm_ObjetosRestringidos", Nothing},
            {"MostrarOperador", Nothing}, {"MostrarContacto", Nothing}, {"MostrarGrupo", Nothing}, {"MostrarLista", Nothing}, {"MostrarCampana", Nothing},
            {"MostrarSubCampana", Nothing}, {"MostrarDispositivoMovil", Nothing}}
        Dim readme As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "README.md"))
        For Each nombre In nombres
            If nombre.Value Is Nothing Then Assert.Contains(If(nombre.Key = "", "an empty name", "`" & nombre.Key & "`"), readme)
            Using ventana = Fenleza.AppGlobals.NewFormForName(nombre.Key)
                If ventana IsNot Nothing Then FormTimers.StopTimers(ventana)
                Dim esperado = If(nombre.Value Is Nothing, "nothing (the README lists it)", nombre.Value.Name)
                Assert.True(If(ventana Is Nothing, Nothing, ventana.GetType()) Is nombre.Value, "«" & nombre.Key & "» → " & esperado)
            End Using
        Next
    End Sub

    ' The movement list (and the pending-to-buy report built on it) creates its grid in
    ' ConfigureView; the rows that RefreshRows, the selection loops and the click handlers fill
    ' and read must find a column under each name. ConfigureView goes on to start the search
    ' control, whose host check stops a test host, so the control is taken away and the call ends
    ' there, after the grid is built.
    <Fact>
    Public Sub MovementListColumnsHoldWhatItsRowsWrite()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        Using lista As New Fenleza.InventoryMovementControl()
            lista.SearchControl = Nothing
            Dim configurar = GetType(Fenleza.InventoryMovementControl).GetMethod("ConfigureView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.ThrowsAny(Of Exception)(Sub() configurar.Invoke(lista, Nothing))

            Dim columnas = lista.GridItems.Columns
            For Each nombre In {"coe", "eej", "aix", "ekm", "col", "cuu", "cif", "eow", "eew", "eei", "eeu", "cuh", "cuf", "ceh", "exi", "apa"}
                Assert.True(columnas.Contains(nombre), nombre)
            Next
            ' The rows cast these cells; Space toggles Cells(0).
            Assert.Equal(0, columnas("coe").Index)
            Assert.IsType(Of DrataLor.Estructuras.DataGridViewDisableCheckBoxCell)(columnas("coe").CellTemplate)
            Assert.IsType(Of DrataLor.Estructuras.DataGridViewDisableButtonCell)(columnas("ceh").CellTemplate)
        End Using
    End Sub

    ' The location window (frmUbicacionDireccion) closes with OK from its Aceptar button and with
    ' Cancel from its Cerrar button.
    <Fact>
    Public Sub LocationWindowAcceptsWithAceptarAndCancelsWithCerrar()
        Dim pulsar = Sub(boton As Button) GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(boton, {EventArgs.Empty})
        Using ventana As New Fenleza.frmUbicacionDireccion
            pulsar(ventana.btnObtenerdireccion)
            Assert.Equal(DialogResult.OK, ventana.DialogResult)
            pulsar(ventana.btnCancelar)
            Assert.Equal(DialogResult.Cancel, ventana.DialogResult)
        End Using
    End Sub

    ' Typing in a box tagged as a frmSimple field whose tag has no entry in the window's fields
    ' (the lost-focus handler already allows for it) leaves the text as typed and throws nothing.
    <Fact>
    Public Sub TextChangeInTaggedBoxWithoutFieldIsIgnored()
        Dim campo = Function(nombre As String) GetType(Fenleza.frmDatos).GetField(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using ventana As New Fenleza.frmDatos, caja As New TextBox With {.Name = "txtCampo", .Tag = "frmSimple1", .Text = "abc"}
            campo("Cargado").SetValue(ventana, True)
            campo("Campos").SetValue(ventana, New Collection)
            GetType(Fenleza.frmDatos).GetMethod("Texto_TextChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ventana, {caja, EventArgs.Empty})
            Assert.Equal("abc", caja.Text)
            Assert.False(CBool(campo("ModificandoCampo").GetValue(ventana)))
        End Using
    End Sub

End Class
