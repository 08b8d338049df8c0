Namespace Estructuras

    ''' <summary>
    ''' SinError is 0, the default value, so a fresh field reads as no error. Every other member is
    ''' a failure reason.
    ''' </summary>
    Public Enum dcTipoErrorDocumento As Byte
        SinError = 0
        CampoInvalido = 1
        SinCliente = 2
        SinMoneda = 3
        SinFormaPago = 4
        FaltanCamposRequeridos = 5
        SinConcepto = 6
        PartidasInvalidas = 7
        SinPartidas = 8
        SinFoliosDisponibles = 9
        ProblemasExistencia = 10
        SinExistencia = 11
        SinAlmacen = 12
        ClienteSuspendido = 13
        ExcedeLimiteCredito = 14
        ExcedeLimiteVencido = 15
        ExcedeDiasCredito = 16
        SoloContado = 17
        PartidasProcesadas = 18
    End Enum

    ''' <summary>
    ''' Starts at 1, so an unset field (0) names no member.
    ''' </summary>
    Public Enum dcDocumentoAplicadoFormaPago As Byte
        CargoCliente = 1
        AnticipoCliente = 2
        DescuentoCliente = 3
        InteresCliente = 4
        CargoProveedor = 5
        AnticipoProveedor = 6
        FacturaPeriodo = 7
    End Enum

    ''' <summary>
    ''' Values 1 to 6. An unset field (0) names no folio type.
    ''' </summary>
    Public Enum dcTipoFolio As Byte
        ImpresoNRM = 1
        DigitalCFD = 2
        ImpresoCBB = 3
        DigitalCFDi32 = 4
        NominaCFDi = 5
        DigitalCFDi33 = 6
        AnticipoCliente = 7
        ComprobanteFiscalPago = 8
        DevolucionCliente = 9
        Factura = 10
        NotaCargoCliente = 11
        NotaCreditoCliente = 12
    End Enum

    Public Enum dcTipoConcepto As Byte
        Aplicacion = 1
        Cancelacion = 2
        Devolucion = 3
        ComprobanteFiscal = 4
    End Enum

    Public Enum dcTipoComplemento As Byte
        INE = 1
        ImpLocal = 2
        RetencionIVA6 = 3
    End Enum

    ''' <summary>
    ''' 6 is unused, and 0 is not a member.
    ''' </summary>
    Public Enum dcEstadoDocumento As Byte
        Cancelado = 1
        Pendiente = 2
        Aplicado = 3
        Pagado = 4
        Abierto = 5
        Concluido = 7
        Vigente = 8
        Vencido = 9
        Excedido = 10
    End Enum

    ''' <summary>
    ''' PartidasPendientes is 0, so an unset or zeroed field reads as pending lines rather than as
    ''' no state.
    ''' </summary>
    Public Enum dcEstadoSurtido As Byte
        PartidasPendientes = 0
        DocumentoSurtido = 1
        SinDespachar = 2
        Despachado = 3
        Entregado = 4
        Cancelado = 5
        Clave3 = 6
    End Enum

    Public Enum dcDescuentoValido As Byte
        Permitido = 1
        Restringido = 2
        Bloqueado = 3
        Verificar = 4
    End Enum

    ''' <summary>
    ''' Long-backed, unlike the other enums here. DocumentoNormal is 0, so an unset subtype reads as
    ''' a normal document.
    ''' </summary>
    Public Enum dcSubTipoObjeto As Long
        DocumentoNormal = 0
        PresupuestoArrendamiento = 1
        PrimerEventoArrendamiento = 2
        Partes = 3
        RentaMensualExcedente = 4
        ProductoIncluido = 5
        PrimerEventoPoliza = 6
        ServicioSimple = 7
        TomaLecturaSimple = 8
        Excedente = 9
        TomaLecturaExcedente = 10
        VentasServicio = 11
        PedidoClave30 = 12
        TraspasoAlmacen = 13
        TicketProveedorServicio = 14
        TicketClienteServicio = 15
        TicketXPPS = 16
        TicketPortalWeb = 17
        AsistenteVenta = 18
        ProveedordeServicio = 19
        SoporteNivel1 = 20
        SoporteRedeslegado = 21
    End Enum

    ''' <summary>
    ''' Numbered in blocks. Values 1 to 141 are catalog objects (10, 48, 50 and 51 are unused), 201
    ''' and up are customer documents, 301 and up supplier documents, 401 and up inventory moves,
    ''' 501 and up payroll, 601 and up service, and 1001 and up session events. Integer division by
    ''' 100 gives the block, for example Factura 204 \ 100 = 2. Catalog values give 0 or 1.
    ''' </summary>
    Public Enum dcTipoObjeto As Integer
        Personal = 1
        Cliente = 2
        Proveedor = 3
        Almacen = 4
        Producto = 5
        Servicio = 6
        Paquete = 7
        Seguimiento = 8
        Actividad = 9
        PasoFlujoTrabajo = 11
        Usuario = 12
        GrupoTrabajo = 13
        Autorizacion = 14
        Empresa = 15
        FlujoTrabajo = 16
        CuentaCorreo = 17
        Aviso = 18
        ReferenciaCliente = 19
        CorreoElectronico = 20
        FormaPago = 21
        ModuloDocumento = 22
        Contacto = 23
        ModuloTicket = 24
        RepresentanteVentas = 25
        RepresentanteServicio = 26
        RepresentanteCobranza = 27
        RepresentanteEmbarques = 28
        AdquirirDocumento = 29
        LaborVenta = 30
        RotacionCliente = 31
        FlujoVentaGeneral1 = 32
        FlujoArrendamiento1 = 33
        FlujoPoliza1 = 34
        FlujoPartes1 = 35
        FlujoEventual1 = 36
        PresupuestoPlantilla = 37
        Clasificacion = 38
        Imp_ConceptoCargoCliente = 39
        Imp_ConceptoAbonoCliente = 40
        Imp_ConceptoCargoProveedor = 41
        Imp_ConceptoAbonoProveedor = 42
        Imp_ConceptoEntradas = 43
        Imp_ConceptoSalidas = 44
        TipoUnidad = 45
        TipoFactorUnidad = 46
        Moneda = 47
        PartidaDocumento = 49
        FolioFiscal = 52
        DireccionCliente = 53
        ProductoServicioCliente = 54
        LineaProducto = 55
        CategoriaModelo = 56
        Contador = 57
        TipoCobertura = 58
        TipoOrdenServicio = 59
        ServicioNumeroSerie = 60
        EventoTicketServicio = 61
        CondicionContrato = 62
        BaseDatos = 63
        FlujoVentaGeneral2 = 64
        ListaPrecios = 65
        Agenda = 66
        Cobranza = 67
        DescuentoPrecio = 68
        ZonaEstado = 69
        ZonaCiudad = 70
        ZonaColonia = 71
        EventoPedidoServicio = 72
        EventoVencimientoServicio = 73
        RevisionParametro = 74
        TipoCambio = 75
        ConfigurarActividad = 76
        TipVenta = 77
        RevisionPasoAviso = 78
        ImpresionDocumento = 79
        Impresora = 80
        TipoClasificacion = 81
        DetalleSeriePartida = 82
        LaborVentaAsistente = 83
        SerieLotePedimento = 84
        AlmacenPartes = 85
        Notas = 86
        MovimientoInventario = 87
        Imp_SerieLotePedimentoMovimientoInventario = 88
        Imp_SerieLotePedimentoVenta = 89
        Imp_SerieLotePedimentoCompra = 90
        Imp_CargoAbonoCliente = 91
        Imp_CargoAbonoProveedor = 92
        Mensaje = 93
        FormatoImpresion = 94
        Descuento = 95
        PlantillaCorreo = 96
        EliminacionDatos = 97
        ModuloEtiquetado = 98
        ObservacionesOrdenCompra = 99
        BuzonCorreo = 100
        Buscar = 101
        CreditoClienteProveedor = 102
        AlmacenFisico = 103
        AutorizarPrecio = 104
        ImpresionDocumentoCreado = 105
        ProductoS = 106
        ServicioS = 107
        EventoServicio = 108
        PedidoTicketExcedente = 109
        PendienteSurtir = 110
        AlertaProductividad = 111
        AlertaActualizacion1 = 112
        AlertaActualizacion2 = 113
        AlertaActualizacion3 = 114
        MensajeCorreoAutomatico = 115
        GrupoCompatible = 116
        EnvioNotificacion = 117
        ExistenciaMinima = 118
        ObjetoSincronizado = 119
        FlujoVentaGeneral3 = 120
        FlujoArrendamiento2 = 121
        FlujoPoliza2 = 122
        FlujoPartes2 = 123
        FlujoEventual2 = 124
        FlujoVentaGeneral4 = 125
        ReglaFlujoTrabajo = 126
        ImpuestoRetencion = 127
        ''' <summary>
        ''' Use this member name as it stands. Renaming it changes every reference to it.
        ''' </summary>
        dCertificadoFiscal = 128
        ProveedorCFDi = 129
        SerieDocumento = 130
        HorarioHabil = 131
        ModuloCliente = 132
        ModuloProveedor = 133
        ModuloInventario = 134
        ModuloPersonal = 135
        ModuloServicio = 136
        ModuloContrato = 137
        ReferenciaCreditoClienteProveedor = 138
        EventoClaveMonitor = 139
        MensajeSMSAutomatico = 140
        MensajeSMS = 141

        ''' <summary>
        ''' Customer-side documents, 201 to 221. New ones continue at 222.
        ''' </summary>
        Cotizacion = 201
        Pedido = 202
        Remision = 203
        Factura = 204
        DevolucionCliente = 205
        NotaCreditoCliente = 206
        NotaCargoCliente = 207
        DocumentoCargoCliente = 208
        DocumentoAbonoCliente = 209
        OrdenEmbarque = 210
        PresupuestoDocumento = 211
        Contrato = 212
        CartaPresentacion = 213
        Entrega = 214
        UtilidadCambiariaCliente = 215
        PerdidaCambiariaCliente = 216
        ConclusionVentas = 217
        ComprobanteFiscalPago = 218
        DevolucionProductoIncluido = 219
        AnticipoCliente = 220
        AplicacionAnticipoCliente = 221

        ''' <summary>
        ''' Supplier-side documents, 301 to 310.
        ''' </summary>
        OrdenCompra = 301
        ConsignacionProveedor = 302
        Compra = 303
        DevolucionProveedor = 304
        NotaCreditoProveedor = 305
        DocumentoCargoProveedor = 306
        DocumentoAbonoProveedor = 307
        NotaCargoProveedor = 308
        UtilidadCambiariaProveedor = 309
        PerdidaCambiariaProveedor = 310

        ''' <summary>
        ''' Inventory movements, 401 to 405. TraspasoAlmacen here is 403, while the member of the
        ''' same name in dcSubTipoObjeto is 13.
        ''' </summary>
        Entrada = 401
        Salida = 402
        TraspasoAlmacen = 403
        EntradaInterno = 404
        SalidaInterno = 405

        ''' <summary>
        ''' Payroll documents.
        ''' </summary>
        ReciboNomina = 501
        EmisionReciboNomina = 502

        ''' <summary>
        ''' Service documents, 601 to 604.
        ''' </summary>
        TicketAtencion = 601
        OrdenTrabajo = 602
        ConclusionOrdenTrabajo = 603
        ConclusionTicketAtencion = 604

        ''' <summary>
        ''' Session events, kept above 1000 and apart from the document blocks.
        ''' </summary>
        InicioSesion = 1001
        CierreSesion = 1002
        MovimientoAppMovil = 1003

        Accesorio = 1004
        Impresion = 1005
        MovimientoAlmacen = 1006
    End Enum

    ''' <summary>
    ''' Ninguno is 0, so an unset field means no provider.
    ''' </summary>
    Public Enum dcTipoPAC As Byte
        Ninguno = 0
        SolucionFactible = 1
        ComercioDigital = 2
        EvreLor = 3
    End Enum

    ''' <summary>
    ''' SinEstado is 0, so a step nobody has acted on reads as having no state.
    ''' </summary>
    Public Enum flEstadoPaso As Byte
        SinEstado = 0
        Revisado = 1
        Autorizado = 2
        Declinado = 3
        Cancelado = 4
        Omitido = 5
        Suspendido = 6
        Iniciado = 7
    End Enum

    ''' <summary>
    ''' SinAvance is 0, the default for an unset field.
    ''' </summary>
    Public Enum flAvance As Byte
        SinAvance = 0
        Terminado = 1
        SiguienteFlujo = 2
        SiguienteDocumentoModelo = 3
        SiguienteActividad = 4
        PosponerActividad = 5
    End Enum

    Public Enum flFase As Byte
        EsfuerzoVentas = 1
        Administracion = 2
        AtencionCliente = 3
        Documento = 4
        Ejecucion = 5
    End Enum

    ''' <summary>
    ''' Values 1 to 17. An unset field (0) names no workflow.
    ''' </summary>
    Public Enum flFlujoTrabajo As Byte
        Administracion = 1
        VentaGeneral1 = 2
        Arrendamiento1 = 3
        Poliza1 = 4
        Partes1 = 5
        Eventual1 = 6
        AtencionCliente = 7
        VentaGeneral2 = 8
        Compras = 9
        VentaGeneral3 = 10
        VentaGeneral4 = 11
        Arrendamiento2 = 12
        Poliza2 = 13
        Partes2 = 14
        Eventual2 = 15
        ProductoIncluido = 16
        PedidoArrendamiento = 17
        BPRO = 18
        Complemento = 19
        CuentasPorPagar = 20
        Ventas = 21
    End Enum

    Public Enum flEtapa As Byte
        Inicio = 1
        Labor = 2
        Conclusion = 3
        Elaboracion = 4
        EntradaBienes = 5
        Entregar = 6
        Recepcion = 7
        Venta = 8
    End Enum

    ''' <summary>
    ''' Ninguno is 0. MensajeOriginal sits at 100, apart from the file kinds 1 to 5.
    ''' </summary>
    Public Enum grTipoContenido As Byte
        Ninguno = 0
        Escaneo = 1
        PDF = 2
        Adjunto = 3
        PNG = 4
        XML = 5
        MensajeOriginal = 100
    End Enum

    Public Enum grTipoFiltro As Byte
        Inicial = 1
        Todo
        Filtro
        Buscar
        MisClientes
        Especial
    End Enum

    ''' <summary>
    ''' Ninguno is 0, the default for an unset field.
    ''' </summary>
    Public Enum grRotacionCliente As Byte
        Ninguno = 0
        ClienteSinVentas = 1
        ClienteConVenta = 2
        ExitenteSinConcluir = 3
        PorInicio = 4
        PorConclusionPositiva = 5
        CoberturaVencimiento = 6
        CoberturaExcedido = 7
        PorConclusionNegativa = 8
        ReasignadoPorUsuario = 9
    End Enum

    Public Enum imImpuestos As Byte
        Impuesto = 1
        RetencionCliente = 2
        RetencionProveedor = 3
    End Enum

    ''' <summary>
    ''' Servicio is 0, so an unset costing method reads as Servicio, not as one of the costing rules
    ''' 1 to 6.
    ''' </summary>
    Public Enum prMetodoCosteo As Byte
        Servicio = 0
        CostoPromedio = 1
        CostoPromedioAlmacen = 2
        UltimoCosto = 3
        UEPS = 4
        PEPS = 5
        CostoFijo = 6
    End Enum

    ''' <summary>
    ''' 5 is unused, and 0 is not a member.
    ''' </summary>
    Public Enum srTipoEvento As Byte
        ServicioSimple = 1
        TomaLecturaSimple = 2
        RentaMensualExcedente = 3
        RentaMensualSimple = 4
        EntregaProducto = 6
        VentaProducto = 7
        Excedente = 8
    End Enum

    ''' <summary>
    ''' Integer-backed. Starts at 1, so 0 names no process.
    ''' </summary>
    Public Enum srTipoProceso As Integer
        EnviarAProveedor = 1
        RecibirEnProveedor = 2
        EnviarACliente = 3
        RecibirEnCliente = 4
        EnviarAPortal = 5
        EnvarAXPPS = 6
    End Enum

    Public Enum srTipoContadorAplicado As Byte
        Normal = 1
        TomaLectura = 2
        AjusteNormal = 3
        AjusteTomaLectura = 4
        LecturaMonitor = 5
    End Enum

    Public Enum srTipoProveedorServicio As Byte
        Cliente = 1
        Proveedor = 2
        XPPS = 3
        PortalWeb = 4
    End Enum

    Public Enum srEstadoServicio As Byte
        EnSitio = 1
        Operando = 2
        Falla = 3
        FallaMayor = 4
        Baja = 5
    End Enum

    ''' <summary>
    ''' General is 0, so an unset section reads as General. 12, 13 and 30 are unused.
    ''' </summary>
    Public Enum tsSeccion As Byte
        General = 0
        GrupoTrabajoAccesoFormaPago = 1
        UsuarioAutoriza = 2
        UsuarioSupervisaPaso = 3
        ConclusionRevision = 4
        ActividadEjecutarPaso = 5
        CampoCorreo = 6
        UsuarioAdjuntaDocumento = 7
        GrupoTrabajoAccesoContacto = 8
        ConclusionSeguimiento = 9
        UsuarioSeguimiento = 10
        UsuarioAviso = 11
        UsuarioAtiendePaso = 14
        CuentaCorreo = 15
        OrdenTrabajoEjecutar = 16
        ConclusionOrdenTrabajo = 17
        DocumentoModelo = 18
        EnlaceConclusionOrdenTrabajo = 19
        ActividadPreventiva = 20
        ActividadActiva = 21
        ActividadMoratoria = 22
        ConclusionTicketAtencion = 23
        EnlaceConclusion = 24
        VentasOrigen = 25
        VentasProceso = 26
        VentasConclusion = 27
        RotacionCliente = 28
        Actividadnegativa = 29
        UsuarioAutorizaDescuento = 31
        FormaPagoDocumentos1 = 32
        FolioFiscalAgotado = 33
        AlmacenRequerimientoCompra = 34
        GrupoTrabajoAccesoProceso = 35
        EquipoImpresionDocumento = 36
        GrupoTrabajoAccesoTipoDocumento = 37
        OrdenTrabajoTipoCobertura = 38
        AlmacenProductoIncluido = 39
        AlmacenPartes = 40
        FormaPagoDocumentos2 = 41
        FormatoImpresion = 42
        EliminacionDatos = 43
        UsuarioFormaPago = 44
        UsuarioAtiendePasoOrdenEmbarque = 45
        UsuarioImpresion = 46
        UsuarioAlertaProductividad = 47
        OrdenTrabajoTicketAtencion = 48
        AlmacenAccesoGrupoTrabajo = 49
        UsuarioAlertaActualizacion = 50
        ProveedorServicioTicketAtencion = 51
        AlmacenExistenciaMinima = 52
        UsuarioSupervisaPasoSinDespachar = 53
        UsuarioAlertaProductividadSinDespachar = 54
        RelacionPortalWebTipoOrden = 55
        RelacionPortalWebTipoConclusion = 56
        UsuarioClaveMonitorSinEventos = 57
        CampoTelefono = 58
    End Enum

    ''' <summary>
    ''' Ninguno is 0. 2, 11, 21 and 37 are unused. The blank lines only group the members and do not
    ''' affect numbering.
    ''' </summary>
    Public Enum tsgTipoSeleccion As Integer
        Ninguno = 0
        Usuarios = 1
        TipoActividad = 3
        Proveedores = 4
        TipoUnidad = 5
        FactorUnidad = 6
        Monedas = 7
        Clientes = 8
        Productos = 9
        Producto_FactorUnidad = 10

        FormaPago = 12
        Almacen_Producto = 13
        ConceptoDocumento = 14
        ClasificacionClientes = 15
        TipoDocumento_Series = 16
        DocumentosPendientes_Cliente = 17
        DocumentosPendientes = 18
        GruposTrabajo = 19
        FlujosTrabajo = 20

        TipoContacto_Fijo = 22
        ConclusionSeguimiento_Fijo = 23
        CuentaCorreo = 24
        CategoriasModelos = 25
        ServicioNumeroSerie = 26
        Personal = 27
        ConclusionOrdenTrabajo_Fijo = 28
        TipoTicketAtencion_Fijo = 29
        TipoOrdenTrabajo_Fijo = 30
        ConclusionTicketAtencion_Fijo = 31
        VentasOrigen = 32
        VentasProceso = 33
        VentasConclusion = 34
        FormatoImpresion = 35
        Almacenes = 36
        Direcciones = 38
        FoliosFiscales = 39
        ClasificacionProducto = 40
        ClasificacionProveedores = 41
        TipoCobertura_Fijo = 42
        MetodoPago = 43
        Empresa = 44
        ProductoCompetencia = 45
        TipoContacto = 46
        ZonaEstado = 47
        ZonaCiudad = 48
        ZonaColonia = 49

        ServicioNumeroSerie_Adicionales = 50
        TipoContadorNumeroSerie_Adicionales = 51

        TipoContadorNumeroSerie_Fijo = 52
        TipoCobertura = 53
        EstadoTicket = 54
        TipoTicketAtencion = 55
        TipoOrdenTrabajo = 56
        ConclusionOrdenTrabajo = 57
        ConclusionTicketAtencion = 58
        TipoPago = 59

        FormatoImpresion_Fijo = 60
        DocumentacionEmpresa_Fijo = 61
        ActividadesDocumento = 62

        ConclusionSeguimiento = 63
        Ubicacion = 64

        DocumentacionPersonal_Fijo = 65
        DireccionEmpresa = 66

        ImpresoraUsuario = 67
        EstadoOrden = 68
        ProductoCompatible = 69

        UsuariosTodo = 70
        RiesgoPuestoTrabajador = 71
        TipoRegimenTrabajador = 72

        CatalogoFiscal = 73

        FormaPagoCliente = 74
        RFCBancos = 75

        Accesorio = 76
        DefinicionXByte = 77
        Direcciones_Adicionales = 78
        DoctosVentas = 79
        Documento = 80
        VendedoresPermitidos = 81
        tsgListadoDrataLor = 82
        tsgListadoNumeroGeneral = 83
    End Enum

End Namespace
