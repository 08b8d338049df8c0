' Holds three Byte-backed enumerations of activity codes: whom an activity's setting points at,
' what kind an activity is, and which review area it covers. Every member is a fixed number, so
' any code that compares, saves or reads these values back depends on the numbers, not the names.
' Many members are aliases that share another member's value. The compiler treats aliases as the
' same value, so a Select Case cannot tell them apart, and turning a value back into text yields
' only one of its names.
Namespace Estructuras

    ''' <summary>
    ''' Values run from 5 to 40 and no member is below 5, so a variable of this type left at its
    ''' default 0 holds no named member.
    ''' </summary>
    Public Enum acConfiguracionActividad As Byte
        CorreoCliente = 5
        CorreoDireccionCliente = 6
        CorreoSupervisorProceso = 7
        CorreoCreadorDocumento = 8
        CorreoContacto = 9
        CorreoVendedorTecnicoDocumento = 10
        VendedorTecnicoDocumento = 11
        CreadorDocumento = 12
        CuentaCorreoUsuario = 13
        UsuarioActual = 14
        ResponsableDocumentoModelo = 15
        UsuarioAsignadoAlmacen = 16
        VendedorTecnicoOCreadorDocumento = 17
        CorreoVendedorTecnicoOCreadorDocumento = 18
        ResponsableTicketAtencion = 19
        CorreoResponsableDocumentoModelo = 20
        EmbarquesDocumento = 21
        ContactoServicioTecnico = 22
        Administrador = 23
        AdministradorCobranza = 24
        ArmadoEmbalaje = 25
        Operador = 26
        PuedeAutorizar = 27

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        acVendedor = 28
        ModuloEmpresa = 29
        VendedorCreadorDocumento = 30
        utnEntreFam = 31
        utnEntreLin = 32
        utnEntreGpo = 33
        utnCSE = 34
        utnAcumMano = 35
        utnAcumEntr = 36
        utnCE = 37
        utnCS = 38
        utnEntreMed = 39
        ''' <summary>
        ''' utnIniciaObra is 40, the highest value here; the Byte base allows new members up to 255.
        ''' </summary>
        utnIniciaObra = 40
    End Enum

    ''' <summary>
    ''' Values reach 180, and the Byte base caps new members at 255. No member is 7, 10 or 0, so an
    ''' unset variable of this type matches none of them.
    ''' </summary>
    Public Enum acTipoActividad As Byte
        Seguimiento = 1
        MensajeCorreoAutomatico = 2
        Aviso = 3
        Autorizacion = 4
        Mensaje = 5
        ''' <summary>
        ''' acMensaje holds 5, the same as Mensaje, so either name selects the same case.
        ''' </summary>
        acMensaje = Mensaje
        Notas = 6
        ''' <summary>
        ''' Nota and acNota both equal Notas, 6.
        ''' </summary>
        Nota = Notas
        acNota = Notas
        AdquirirDocumentos = 8
        ConclusionSeguimiento = 9
        ConclusionOrdenTrabajo = 11
        ActividadEnlace = 12
        ConclusionTicketAtencion = 13
        VentaOrigen = 14
        VentaProceso = 15
        VentaConclusionPositiva = 16
        VentaConclusionNegativa = 17
        AutorizarPrecio = 18
        CancelacionDocumento = 19
        TipVenta = 20
        MensajeCorreoManual = 21
        ImpresionDocumento = 22
        EnvioCFD = 23
        PosponerActividad = 24
        tiPosponerActividad = PosponerActividad
        Visita = 25
        Reprogramacion = 26
        Reprogramar = Reprogramacion
        DespachadoOrdenEmbarque = 27
        DespachadoOrdenTrabajo = 28
        DespachadoTicketAtencion = 29
        ConclusionOrdenTrabajoCrearOrden = 30
        ConclusionOrdenTrabajoCrearTicket = 31
        ConclusionTicketAtencionCrearTicket = 32
        DocumentoAbono = 33
        PendienteSurtir = 34
        OrdenCompra = 35
        Compra = 36
        AlertaProductividad = 37
        ConclusionAlerta = 38
        EnvioNotificacion = 39
        InicioLaborVenta = 40
        ConclusionLaborVenta = 41
        Documentacion = 42
        Documentación = Documentacion
        CambioRepresentante = 43
        SuspensionProceso = 44
        MensajeSMSAutomatico = 45
        ''' <summary>
        ''' The "none" member is 46, not 0, and its three aliases share that value, so a test for
        ''' "no activity type" must compare with 46; a zero value is not Ninguno.
        ''' </summary>
        Ninguno = 46
        Ninguna = Ninguno
        nada = Ninguno
        actNada = Ninguno
        ''' <summary>
        ''' SinEspecificar and SinDefinir share 47, which is separate from the "none" value 46.
        ''' </summary>
        SinEspecificar = 47
        SinDefinir = SinEspecificar

        ' Other names the callers in 001 and 002 use: another member's value where the callers show
        ' the member they stand for, else numbered on from the members above. A screen's note and
        ' message buttons pass NotaMensajeActividad a note (Notas) and a message (Mensaje), the only
        ' two kinds it opens; the activity rows the tools write take the types their twin rows take.
        RevisionPeriodoCierre = 48
        TareaFecha_Progreso = 49
        Crucigrama = 50
        ControlRiesgo = 51
        ''' <summary>
        ''' Actividad equals Mensaje, 5, so it compares equal to Mensaje everywhere.
        ''' </summary>
        Actividad = Mensaje
        acEntrega = 53
        acDiagnostico = 54
        Consulta = 55
        EnviarDemanda = 56
        RevisarProceso = 57
        Bitácora = 58
        CuentaEmpresa = 59
        Informes_Consultas = 60
        DatosGenerales = 61
        RadioListadoVarios_Organizacion_Plantillas_Periodos_fecha_MY_QM_QS = 62
        VariosDocumentosModelos = 63
        ProgramarPosponer = 64
        ActividadInternaCliente = 65
        ActividadInternaProveedor = 66
        crA = 67
        SoleMath = 68
        Comprensión = 69
        Ordenar = 70
        LaPalabraEscondida = 71
        DePaseoPorLaPlaya = 72
        AdivinaAdivinanza = 73
        ElejirAcertado = 74
        PuzzleLetras = 75
        Vestido = 76
        VerdaderoFalso = 77
        Autoevaluación = 78
        Calculo = 79
        RiniRoreyYNilo = 80
        Contenidos = 81
        FigurasActividades = 82
        ListadoPyP = 83
        ''' <summary>
        ''' Llamada equals Notas, 6, so a call is handled exactly as a note.
        ''' </summary>
        Llamada = Notas
        noefectiva = 85
        tatTelefonearUsuario = 86
        tatEntrevistar = 87
        trsMensajeSeguimiento = 88
        trsAcuerdoInterno = 89
        taEntrega = 90
        ctVariosPaquetesRelacionadosValorContenidos = 91
        Despacho = 92
        acCapturaDocumento = 93
        acPesarEntrada = 94
        acTimbrarDocumento = 95
        acConfirmacionFolio = 96
        acConfirmacionPin = 97
        acProgramarMuestreo = 98
        acEditarCorporalCitaTarja = 99
        acSolicitarMuestreo = 100
        acSalidaProducto = 101
        Registro = 102
        Inicio = 103
        Fin = 104
        Envio = 105
        Entrada = 106
        Recibido = 107
        tvDocumentoEnlazado = 108
        ''' <summary>
        ''' NotaAlAutor also equals Notas, 6, and is the fifth name for that value.
        ''' </summary>
        NotaAlAutor = Notas
        Crear = 110
        ''' <summary>
        ''' Actividad_Normal equals InicioLaborVenta, 40, and Nota_Cliente below equals Seguimiento,
        ''' 1, not Notas.
        ''' </summary>
        Actividad_Normal = InicioLaborVenta
        Nota_Cliente = Seguimiento
        Alta = 113
        Cambio = 114
        NotaDescartarActividad = 115
        NotaConcluirActividad = 116
        ActualizarReferencia = 117
        AgendarReferencia = 118
        AgendarSeguimiento = 119
        CancelarFlujoTrabajo = 120
        DemandarAcusePendiente = 121
        EnviarMail = 122
        kDocumentoPorFacturarEnJuego = 123
        ''' <summary>
        ''' TicketDespachado takes DespachadoTicketAtencion's value, 29.
        ''' </summary>
        TicketDespachado = DespachadoTicketAtencion
        Word = 125
        Excel = 126
        aContacto = 127
        Concluyo = 128
        PorcentajeParcial = 129
        ContactoCuentaEmpresa = 130
        CotizacionSeguimientoProyecto = 131
        CotizacionExtraSeguimientoProyecto = 132
        CotizacionClienteSeguimientoProyecto = 133
        acTareaSeguimiento = 134
        SeguimientoRevision = 135
        Tarea = 136
        ResultadosRecepcionEEDO = 137
        PendientesEntregarRecepcionConFichaCaracteristicas = 138
        PasosManuales = 139
        cierre = 140
        NotificacionAlSistema = 141
        ateEnvioMensaje = 142
        ''' <summary>
        ''' Correo equals Mensaje, 5, which leaves four names on that value: Mensaje, acMensaje,
        ''' Actividad and Correo.
        ''' </summary>
        Correo = Mensaje
        TicketServicio = 144
        Logistica = 145
        acAltaMovimiento = 146
        Contesta = 147
        TextoAcierta = 148
        Letras = 149
        Colorear = 150
        Romper = 151
        Clasificar = 152
        NumerosSuma20 = 153
        SumaMedida = 154
        Creacion = 155
        ComenzamosAContar = 156
        TestDesordenado = 157
        ElCuerpoHumanoC = 158
        ElCuerpoHumanoI = 159
        Comparacion = 160
        Enlace_Archivos = 161
        Opcion_Multiple = 162
        PorVencer = 163
        ListadoElementos = 164
        EleccionMultiple = 165
        PalabrasCaidas = 166
        ArmarSecuencia = 167
        FigurasGeometricas = 168
        ComponerAnimacion = 169
        Recordatorios = 170
        Soles = 171
        TestOpcion = 172
        VestidoPlantilla = 173
        VestidoCapas = 174
        ElejirAcertadoCapas = 175
        TestOpcionRespuesta = 176
        AutoevaluaciónRespuesta = 177
        OrdenarDirecciones = 178
        OrdenarTipos = 179
        ''' <summary>
        ''' TestMedida is 180, the highest value in this enumeration.
        ''' </summary>
        TestMedida = 180
    End Enum

    ''' <summary>
    ''' Review areas 1 to 5 form the base set, and the other members reach 31.
    ''' </summary>
    Public Enum acRevisionActividad As Byte
        DatosCliente = 1
        Documentacion = 2
        Seguimiento = 3
        Referencias = 4
        Repaso = 5

        ' Other names the callers in 001 and 002 use: another member's value where the callers show
        ' the member they stand for, else numbered on from the members above. 001's activity review
        ' stores its area under these names and reads the stored area back as the codes 1 to 5.
        Ninguna = 0
        ''' <summary>
        ''' Five aliases fold into the base codes: Correo is 4, ManualEstado 5, ListaContactos 3,
        ''' CargarVariosDocumentos 2 and CargarDocumento 1. For example, an area set to
        ''' CargarDocumento holds 1 and compares equal to DatosCliente.
        ''' </summary>
        Correo = Referencias
        ManualEstado = Repaso
        ''' <summary>
        ''' Servicio is 8 because the two aliases above took the places of 6 and 7. Those two
        ''' values, along with 10 to 12, belong to no member.
        ''' </summary>
        Servicio = 8
        Revision = 9
        ListaContactos = Seguimiento
        CargarVariosDocumentos = Documentacion
        CargarDocumento = DatosCliente
        ''' <summary>
        ''' Refaccion is 13, after the three aliases above took the places of 10 to 12.
        ''' </summary>
        Refaccion = 13
        JuntaPreviaPrincipal = 14
        Refacturacion = 15
        Autorizacion = 16
        Inhabilitar = 17
        Registro = 18
        FacturacionTrabajo = 19
        Asamblea = 20
        Traslado = 21
        Cierre = 22
        DatoLibre = 23
        Digitalizar = 24
        Dictamen = 25
        Resumen = 26
        OtroTipo = 27
        acEnviada = 28
        Captura = 29
        Consulta = 30
        ''' <summary>
        ''' Cancelacion is 31, the highest code in this enumeration.
        ''' </summary>
        Cancelacion = 31
    End Enum

End Namespace
