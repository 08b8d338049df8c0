Namespace Estructuras

    ''' <summary>
    ''' All numbering starts at 1, so an unset field (0) names no member.
    ''' </summary>
    Public Enum grTipoBaseOrigen As Byte
        Clave30 = 1
        SAE46 = 2
        AdminPAQ4 = 3
        SAE50 = 4
        Excel = 5
        AdminPAQ5 = 6
        Access = 7
    End Enum

    Public Enum grTipoBitacora As Integer
        InicioSesion = 1
        CierreSesion = 2
        Nuevo = 3
        ctNueva = Nuevo
        Modificado = 4
        Cancelado = 5
        Eliminado = 6
        Consultado = 7
        Impresion = 8
        InicioSesionCFG = 9
        CierreSesionCFG = 10
        IniAppMovil = 11
        FinAppMovil = 12
        IniIntermedioAppMovil = 13
        FinIntermedioAppMovil = 14

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        Baja = 15
        Actualizacion = 16
        Modificar = 17
        Creacion = 18
        Creado = 19
        Alta = 20
        Insertar = 21
        wbtGuardadoModificado = 22
        wbtGuardadoAdicion = 23
        Salida = 24
        btInsertarRegistro = 25
        btActualizarRegistro = 26
        Agregar = 27
        Consulta = 28
        Modificacion = 29
        ctEditada = 30
        ModificacionNueva = 31
        ModificacionGuardar = 32
        Cambiado = 33
        dcBitModificacion = 34
        Visualizacion = 35
        grSinFecha = 36
        Login = 37
    End Enum

    Public Enum evErroresValidacion As Byte
        FechaInvalida = 1
        CampoRequerido = 2
        ValorInvalido = 3
        RFCInvalido = 4
        SeleccionarOpcion = 5
        CorreoElectronicoInvalido = 6

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        CampoNuloConDefault = 7
        ValorRequerido = 8
        TipoDatoInvalido = 9
    End Enum

    Public Enum grTipoNotificacion As Byte
        Ninguno = 1
        Iusacell = 2
        CorreoElectronico = 3

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        nNotificacionViaSMS = 4
        nNotificacionEmail = 5
        nNotificacionViaDocumento = 6
    End Enum

    ''' <summary>
    ''' Explicit numbers with gaps (5 to 9, 11 to 20). Add members without reusing or shifting
    ''' existing numbers.
    ''' </summary>
    Public Enum grTipoPeriodo As Byte
        Diario = 1
        Semanal = 2
        Quincenal = 3
        Mensual = 4
        Personalizado = 10
        Volumen = 21
        Requerimiento = 22

        ' Other names the callers in 001 and 002 use: another member's value where the callers show
        ' the member they stand for, else numbered on from the members above.
        Semanas = Semanal
        Meses = Mensual
        Dias = Diario
        Quincenas = Quincenal
        QuincenasA_B = Quincenal
        Días = Diario
    End Enum

    Public Enum grTipoTiempo As Byte
        DiasHoras = 1
        HorasMinutos = 2
        Horas_Minutos = HorasMinutos
        MinutosSegundos = 3
        HorasMinutosSegundos = 4
        Dias = 5
        tpt_Dias = Dias
        DiasMeses = 6

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        grHoraMinuto = 7
        Horas = 8
        dctCorto = 9
        ctgMinuto = 10
        MostrarDias = 11
        SegundosHoras = 12
        Minutos = 13
        MostrarHoras = 14
        SegundosMinutos = 15
    End Enum

    ' Enumerations that 001 and 002 name in Estructuras, with only the members they use. Where no
    ' caller or kin shows a value, the members are numbered from 1 in the order the callers use
    ' them, and a "none" or "all" member is 0.

    ''' <summary>The positions LineCaptureControl hands SeleccionGeneral: 1 type, 2 part number,
    ''' 3 product code, 4 unit factor, 5 warehouse.</summary>
    Public Enum csPosicionSeleccion As Integer
        csPosicionTipo = 1
        csPosicionNumPartida = 2
        csPosicionCodigoProducto = 3
        csPosicionFactorUnidad = 4
        csPosicionAlmacen = 5
        csPosicionConcepto = 6
        csPosicionRedactor = 7
    End Enum

    ''' <summary>clsConexion.Conectar's result; 3 is connected.</summary>
    Public Enum enumEstadoConexion As Byte
        Conectado = 3
    End Enum

    ''' <summary>The index of ocxHTML.ContenidoBin that holds a message.</summary>
    Public Enum hcTipoContenidoHTML As Integer
        Mensaje = 1
    End Enum

    ''' <summary>The kind CargarOpcionesVentana lays out: 1 a form, 2 a user control.</summary>
    Public Enum btnCategoria As Byte
        GestionContactoPersona = 1
    End Enum

    Public Enum tpIU As Byte
        Busqueda = 2
    End Enum

    ''' <summary>A workflow's state, as dcEstadoDocumento.Abierto.</summary>
    Public Enum EstadoFlujoTrabajo As Byte
        Abierto = dcEstadoDocumento.Abierto
    End Enum

    Public Enum srTipoContadorTomado As Byte
        NormalizoFalla = 1
        Reinicio = 2
    End Enum

    Public Enum tiTipoMensaje As Integer
        Informacion = 1
        Pregunta = 2
    End Enum

    Public Enum pfPlanesFicheros As Byte
        Responsables = 1
        Ficheros = 2
    End Enum

    Public Enum regLogico As Byte
        Inactivo = 0
    End Enum

    Public Enum dcCatalogoEmpleado As Byte
        Todos = 0
    End Enum

    Public Enum eSegmentoCatalogoContable As Byte
        Ninguno = 0
    End Enum

    Public Enum dcSistemas As Integer
        Producto = 1
    End Enum

    Public Enum cTablasGrupos As Byte
        Cobertura_Dscto_Adicional = 1
    End Enum

    Public Enum dcTipoDocumento As Byte
        Notificacion_electronica_Envio = 1
    End Enum

    Public Enum tpTipoDocumento As Byte
        Notificacion_electronica = 1
    End Enum

    Public Enum actTipoActuacion As Byte
        Envio_notificacion = 1
    End Enum

    Public Enum egEstadosGeneral As Byte
        Privado = 1
    End Enum

    Public Enum Privilegios As Byte
        Perfil = 1
    End Enum

    Public Enum dcTipoOrden As Byte
        DescuentosAutorizados = 1
    End Enum

    Public Enum tvCvePrivilegio As Byte
        TotalDescuento = 1
    End Enum

    Public Enum uaUnidadAdministrativa As Byte
        caSistema = 1
    End Enum

    Public Enum tsgOpcionesVisibles As Byte
        Producto = 1
    End Enum

    Public Enum tmTipoCatalogo As Byte
        Productos = 1
    End Enum

    ''' <summary>
    ''' The modes of ocxSeleccionFecha.TipoFecha (1 week, 2 to the day, 3 from the day, 4 range,
    ''' 5 fortnight). dcMes is mode 2, the one that starts on the first day of the month.
    ''' </summary>
    Public Enum tsgTipoFechaSelector As Byte
        dcMes = 2
    End Enum

    ''' <summary>The text kind of a folio field (002's fiscal folios): a memo or a single line.</summary>
    Public Enum tsSubTipoObjeto As Byte
        tsTextoMemo = 1
        tsTextoMonoLinea = 2
    End Enum

    ''' <summary>The 1-based line of ocxDocumentacion.NombreArchivo that 002's activities name.</summary>
    Public Enum tsCampoNombre As Byte
        tsNumerico1 = 1
    End Enum

End Namespace
