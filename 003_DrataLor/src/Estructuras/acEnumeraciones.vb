Namespace Estructuras

    ''' <summary>
    ''' Numbering starts at 5. A default of 0 and the values 1 to 4 are not members, and
    ''' Enum.IsDefined returns False for them.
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
    End Enum

    ''' <summary>
    ''' 7 and 10 are unused. Byte backing caps new values at 255.
    ''' </summary>
    Public Enum acTipoActividad As Byte
        Seguimiento = 1
        MensajeCorreoAutomatico = 2
        Aviso = 3
        Autorizacion = 4
        Mensaje = 5
        Notas = 6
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
        Visita = 25
        Reprogramacion = 26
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
        CambioRepresentante = 43
        SuspensionProceso = 44
        MensajeSMSAutomatico = 45
        Ninguno = 46
        SinEspecificar = 47
    End Enum

    ''' <summary>
    ''' Starts at 1, so an unset field (0) names no member.
    ''' </summary>
    Public Enum acRevisionActividad As Byte
        DatosCliente = 1
        Documentacion = 2
        Seguimiento = 3
        Referencias = 4
        Repaso = 5
    End Enum

End Namespace
