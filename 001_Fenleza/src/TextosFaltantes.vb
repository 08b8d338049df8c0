' Stand-in: the texts, keys and SQL fragments these named constants held are missing from this copy.
' Each holds its own name and decodes nothing: as a key (grid column, toolbar button, collection or
' setting name) it works as one; as message text or SQL it is only its name.
Friend Module TextosFaltantes
    Friend Const CAMPO_PREFIJO_IMPUESTO As String = "CAMPO_PREFIJO_IMPUESTO"
    Friend Const CAMPO_PREFIJO_NOMBRE_IMPUESTO As String = "CAMPO_PREFIJO_NOMBRE_IMPUESTO"
    Friend Const CAMPO_PREFIJO_PORCENTAJE_IMPUESTO As String = "CAMPO_PREFIJO_PORCENTAJE_IMPUESTO"
    Friend Const CAPTIONPRINCIPAL As String = "CAPTIONPRINCIPAL"
    Friend Const CMDFOLIOFISCALPERIODO As String = "CMDFOLIOFISCALPERIODO"
    Friend Const CMDVISUALIZAR As String = "CMDVISUALIZAR"
    Friend Const COL_ITEMID As String = "COL_ITEMID"
    Friend Const C_AND_FIRMA_ELECTRONICA As String = "C_AND_FIRMA_ELECTRONICA"
    Friend Const C_AND_ID_USUARIO As String = "C_AND_ID_USUARIO"
    Friend Const C_CAMPO_DOMINIO As String = "C_CAMPO_DOMINIO"
    Friend Const C_CAMPO_DOMINIO_PADRE As String = "C_CAMPO_DOMINIO_PADRE"
    Friend Const C_CAMPO_EQUIPO As String = "C_CAMPO_EQUIPO"
    Friend Const C_CAMPO_ID_DOMINIO_RAIZ As String = "C_CAMPO_ID_DOMINIO_RAIZ"
    Friend Const C_CAMPO_ID_UNICO As String = "C_CAMPO_ID_UNICO"
    Friend Const C_CAMPO_ID_USUARIO As String = "C_CAMPO_ID_USUARIO"
    Friend Const C_CAMPO_TIPO As String = "C_CAMPO_TIPO"
    Friend Const C_CAMPO_TIPO_FIRMA As String = "C_CAMPO_TIPO_FIRMA"
    Friend Const C_CAMPO_TOTAL_DEPENDENCIAS As String = "C_CAMPO_TOTAL_DEPENDENCIAS"
    Friend Const C_CAMPO_VISIBLE As String = "C_CAMPO_VISIBLE"
    Friend Const C_CFG_CONSULTA_DEPENDENCIAS As String = "C_CFG_CONSULTA_DEPENDENCIAS"
    Friend Const C_CFG_DIAS_VIGENCIA As String = "C_CFG_DIAS_VIGENCIA"
    Friend Const C_CFG_LINEAS_MENSAJE As String = "C_CFG_LINEAS_MENSAJE"
    Friend Const C_CFG_MARGEN_SUPERIOR As String = "C_CFG_MARGEN_SUPERIOR"
    Friend Const C_CFG_MOSTRAR_FIRMA As String = "C_CFG_MOSTRAR_FIRMA"
    Friend Const C_CFG_TABLA_ACCESO As String = "C_CFG_TABLA_ACCESO"
    Friend Const C_CFG_TABLA_CONSTRUCCION As String = "C_CFG_TABLA_CONSTRUCCION"
    Friend Const C_CFG_TABLA_DOMINIO As String = "C_CFG_TABLA_DOMINIO"
    Friend Const C_CFG_TABLA_FIRMAS As String = "C_CFG_TABLA_FIRMAS"
    Friend Const C_CFG_TABLA_VENTANA As String = "C_CFG_TABLA_VENTANA"
    Friend Const C_CTA_DOMINIO_TIPO_FIRMA_TODOS As String = "C_CTA_DOMINIO_TIPO_FIRMA_TODOS"
    Friend Const C_CTA_ID_TIPO_DOMINIO As String = "C_CTA_ID_TIPO_DOMINIO"
    Friend Const C_CTA_INDICE_DOMINIO As String = "C_CTA_INDICE_DOMINIO"
    Friend Const C_FRM_CANCELAR As String = "C_FRM_CANCELAR"
    Friend Const C_FRM_COPIAR_FORMATO As String = "C_FRM_COPIAR_FORMATO"
    Friend Const C_FRM_CREDENCIALES As String = "C_FRM_CREDENCIALES"
    Friend Const C_FRM_DATOS_PERSONALES As String = "C_FRM_DATOS_PERSONALES"
    Friend Const C_FRM_DOMINIOS As String = "C_FRM_DOMINIOS"
    Friend Const C_FRM_EDITAR As String = "C_FRM_EDITAR"
    Friend Const C_FRM_GUARDAR As String = "C_FRM_GUARDAR"
    Friend Const C_FRM_NUEVO As String = "C_FRM_NUEVO"
    Friend Const C_FRM_PARAMETROS As String = "C_FRM_PARAMETROS"
    Friend Const C_FRM_SEPARADOR_EDITAR As String = "C_FRM_SEPARADOR_EDITAR"
    Friend Const C_FRM_SEPARADOR_GUARDAR As String = "C_FRM_SEPARADOR_GUARDAR"
    Friend Const C_FRM_TITULO_EDITOR As String = "C_FRM_TITULO_EDITOR"
    Friend Const C_MSG_VALIDACION As String = "C_MSG_VALIDACION"
    Friend Const C_SOLO_ACTIVOS As String = "C_SOLO_ACTIVOS"
    Friend Const C_SQL_DEPURAR_VENTANA As String = "C_SQL_DEPURAR_VENTANA"
    Friend Const C_SQL_FIN_EQUIPO As String = "C_SQL_FIN_EQUIPO"
    Friend Const C_STR_ACTIVO As String = "C_STR_ACTIVO"
    Friend Const C_STR_VACIO As String = "C_STR_VACIO"
    Friend Const C_TABLA_CONSTRUCCION As String = "C_TABLA_CONSTRUCCION"
    Friend Const C_TABLA_FIRMAS As String = "C_TABLA_FIRMAS"
    Friend Const C_TABLA_VENTANA As String = "C_TABLA_VENTANA"
    Friend Const C_TITULO_MENSAJE As String = "C_TITULO_MENSAJE"
    Friend Const IMAGEN_CORREOLEIDO As String = "IMAGEN_CORREOLEIDO"
    Friend Const IMAGEN_CORREONOLEIDO As String = "IMAGEN_CORREONOLEIDO"
    Friend Const MSG_CANCELAR_CAPTURA As String = "MSG_CANCELAR_CAPTURA"
    Friend Const MSG_DESEA_ACCION As String = "MSG_DESEA_ACCION"
    Friend Const MSG_ES_NECESARIO_1 As String = "MSG_ES_NECESARIO_1"
    Friend Const NOMBRE_CONTENIDOCAMPOIDENTIFICADOR As String = "NOMBRE_CONTENIDOCAMPOIDENTIFICADOR"
    Friend Const NO_DISPONIBLE_EN_LINEAS_VACIAS_38 As String = "NO_DISPONIBLE_EN_LINEAS_VACIAS_38"
    Friend Const PREFIJO_LLAVE_IMPUESTO As String = "PREFIJO_LLAVE_IMPUESTO"
    Friend Const SEGUIMIENTO_PROCESOS_37 As String = "SEGUIMIENTO_PROCESOS_37"
    Friend Const TABLA_CONTENIDO_ASUNTO As String = "TABLA_CONTENIDO_ASUNTO"
    Friend Const TABLA_CONTENIDO_EMISOR As String = "TABLA_CONTENIDO_EMISOR"
    Friend Const TABLA_CONTENIDO_ICONO As String = "TABLA_CONTENIDO_ICONO"
    Friend Const TABLA_CONTENIDO_SISTEMA As String = "TABLA_CONTENIDO_SISTEMA"
    Friend Const TABLA_CONTENIDO_TIPO As String = "TABLA_CONTENIDO_TIPO"
    Friend Const TAG_IDIOMA_ACCION_MOVER As String = "TAG_IDIOMA_ACCION_MOVER"
    Friend Const TAG_IDIOMA_ACCION_OPCIONAMENSAJE As String = "TAG_IDIOMA_ACCION_OPCIONAMENSAJE"
    Friend Const TODO_TOOLBAR_PELVALIA As String = "TODO_TOOLBAR_PELVALIA"
End Module

Friend Module gVariables
    Friend Const CampoAlias As String = "CampoAlias"
    Friend Const CampoArriba As String = "CampoArriba"
    Friend Const CampoCantidad As String = "CampoCantidad"
    Friend Const CampoCentro As String = "CampoCentro"
    Friend Const CampoCodigo As String = "CampoCodigo"
    Friend Const CampoCodigoFichero As String = "CampoCodigoFichero"
    Friend Const CampoCodigoObjeto As String = "CampoCodigoObjeto"
    Friend Const CampoCodigoPadre As String = "CampoCodigoPadre"
    Friend Const CampoCodigoVentana As String = "CampoCodigoVentana"
    Friend Const CampoCodigo_Fichero As String = "CampoCodigo_Fichero"
    Friend Const CampoContable As String = "CampoContable"
    Friend Const CampoContador As String = "CampoContador"
    Friend Const CampoDescripcion As String = "CampoDescripcion"
    Friend Const CampoEjercicio As String = "CampoEjercicio"
    Friend Const CampoFecha As String = "CampoFecha"
    Friend Const CampoGeneral As String = "CampoGeneral"
    Friend Const CampoImporteExtra As String = "CampoImporteExtra"
    Friend Const CampoListado As String = "CampoListado"
    Friend Const CampoNumero As String = "CampoNumero"
    Friend Const CampoOperador As String = "CampoOperador"
    Friend Const CampoReferencia As String = "CampoReferencia"
    Friend Const CampoSerie As String = "CampoSerie"
    Friend Const CampoTipo As String = "CampoTipo"
    Friend Const CampoTipoCarpeta As String = "CampoTipoCarpeta"
    Friend Const CampoTipoObjeto As String = "CampoTipoObjeto"
    Friend Const CampoTitulo As String = "CampoTitulo"
    Friend Const CampoUnidades As String = "CampoUnidades"
    Friend Const CampoVisible As String = "CampoVisible"
    Friend Const Campo_Cantidad As String = "Campo_Cantidad"
    Friend Const Campo_Fecha As String = "Campo_Fecha"
    Friend Const Campo_Importe_Extra As String = "Campo_Importe_Extra"
    Friend Const Campo_Operador As String = "Campo_Operador"
    Friend Const Campo_Titulo As String = "Campo_Titulo"
    Friend Const LITERAL_GUION As String = "LITERAL_GUION"
    Friend Const TablaFichas As String = "TablaFichas"
    Friend Const TablaFiltros As String = "TablaFiltros"
    Friend Const TablaListados As String = "TablaListados"
End Module
Friend Module gVarGlobales
    Friend Const PREFIJO_CONTENEDOR_OPCIONESGRID As String = "PREFIJO_CONTENEDOR_OPCIONESGRID"
    Friend Const PREFIJO_OPCION_DESPLEGABLE As String = "PREFIJO_OPCION_DESPLEGABLE"
End Module
Friend Module clcDocumento
    Friend Const dcCampoCantidadEsperada As String = "dcCampoCantidadEsperada"
    Friend Const dcCampoCodigoCliente As String = "dcCampoCodigoCliente"
    Friend Const dcCampoComentario As String = "dcCampoComentario"
    Friend Const dcCampoDiasSeparado As String = "dcCampoDiasSeparado"
    Friend Const dcCampoDocCodigo As String = "dcCampoDocCodigo"
    Friend Const dcCampoDocCodigoExterno As String = "dcCampoDocCodigoExterno"
    Friend Const dcCampoEnviadoRecepcionCC As String = "dcCampoEnviadoRecepcionCC"
    Friend Const dcCampoEstado As String = "dcCampoEstado"
    Friend Const dcCampoEstadoProduccion As String = "dcCampoEstadoProduccion"
    Friend Const dcCampoEstadoSurtido As String = "dcCampoEstadoSurtido"
    Friend Const dcCampoFechaCaptura As String = "dcCampoFechaCaptura"
    Friend Const dcCampoFechaFirmado As String = "dcCampoFechaFirmado"
    Friend Const dcCampoFechaMovimiento As String = "dcCampoFechaMovimiento"
    Friend Const dcCampoFechaSeparado As String = "dcCampoFechaSeparado"
    Friend Const dcCampoIndice As String = "dcCampoIndice"
    Friend Const dcCampoNombreCliente As String = "dcCampoNombreCliente"
    Friend Const dcCampoNombreSucursalSC As String = "dcCampoNombreSucursalSC"
    Friend Const dcCampoNumeroCopiasImp As String = "dcCampoNumeroCopiasImp"
    Friend Const dcCampoOrigen As String = "dcCampoOrigen"
    Friend Const dcCampoPrecio As String = "dcCampoPrecio"
    Friend Const dcCampoProductosDevueltos As String = "dcCampoProductosDevueltos"
    Friend Const dcCampoReferencia As String = "dcCampoReferencia"
    Friend Const dcCampoSeparado As String = "dcCampoSeparado"
    Friend Const dcCampoSubTipoObjeto As String = "dcCampoSubTipoObjeto"
    Friend Const dcCampoTimbrado As String = "dcCampoTimbrado"
    Friend Const dcCampoTipoObjeto As String = "dcCampoTipoObjeto"
    Friend Const dcCampoTipoObjetoCodigo As String = "dcCampoTipoObjetoCodigo"
    Friend Const dcCampoTotal As String = "dcCampoTotal"
    Friend Const dcCampoTotalDevolucion As String = "dcCampoTotalDevolucion"
    Friend Const dcCampoUsuario As String = "dcCampoUsuario"
    Friend Const dcColumnaEstado As String = "dcColumnaEstado"
    Friend Const dcColumnaEstadoSurtido As String = "dcColumnaEstadoSurtido"
    Friend Const dcColumnaFechaCaptura As String = "dcColumnaFechaCaptura"
    Friend Const dcColumnaFechaMovimiento As String = "dcColumnaFechaMovimiento"
    Friend Const dcColumnaFechaSeparado As String = "dcColumnaFechaSeparado"
    Friend Const dcColumnaPrecio As String = "dcColumnaPrecio"
    Friend Const dcColumnaSubTipoObjeto As String = "dcColumnaSubTipoObjeto"
    Friend Const dcColumnaTipoObjeto As String = "dcColumnaTipoObjeto"
    Friend Const dcColumnaUsuario As String = "dcColumnaUsuario"
End Module
Friend Module clsMovimientosVenta
    Friend NotInheritable Class Nombres
        Friend Const Cantidad As String = "Cantidad"
        Friend Const CantidadUnidad As String = "CantidadUnidad"
        Friend Const Descuento As String = "Descuento"
        Friend Const ImporteCobrado As String = "ImporteCobrado"
        Friend Const ImporteTotal As String = "ImporteTotal"
        Friend Const Instrucciones As String = "Instrucciones"
        Friend Const PrecioUnidad As String = "PrecioUnidad"
        Friend Const Subtotal As String = "Subtotal"
        Friend Const TipoPrecio As String = "TipoPrecio"
    End Class
End Module
Friend Module clsProductos
    Friend NotInheritable Class Nombres
        Friend Const CategoriaDetalle1 As String = "CategoriaDetalle1"
        Friend Const CategoriaDetalle3 As String = "CategoriaDetalle3"
        Friend Const CodigoProd As String = "CodigoProd"
        Friend Const ProductoServicio As String = "ProductoServicio"
    End Class
End Module
Friend Module clsVentasCobros
    Friend NotInheritable Class Nombres
        Friend Const DiasCobro As String = "DiasCobro"
        Friend Const DiasVencidos As String = "DiasVencidos"
        Friend Const ImporteVencido As String = "ImporteVencido"
        Friend Const UltimaFechaCobro As String = "UltimaFechaCobro"
    End Class
End Module
Friend Module serVentas
    Friend Const CantidadCalculada As String = "CantidadCalculada"
    Friend NotInheritable Class Ventas
        Friend Const IEPSObjetoMaterialCartera As String = "IEPSObjetoMaterialCartera"
        Friend Const ISRObjetoMaterialCartera As String = "ISRObjetoMaterialCartera"
        Friend Const ISRRetenidoObjetoMaterialCartera As String = "ISRRetenidoObjetoMaterialCartera"
        Friend Const IVAObjetoMaterialCartera As String = "IVAObjetoMaterialCartera"
        Friend Const IVARetenidoObjetoMaterialCartera As String = "IVARetenidoObjetoMaterialCartera"
        Friend Const OtrosImpuestosTrasladadosObjetoMaterialCartera As String = "OtrosImpuestosTrasladadosObjetoMaterialCartera"
        Friend Const ParidadObjetoMaterialCartera As String = "ParidadObjetoMaterialCartera"
        Friend Const PrecioVentaObjetoMaterialCartera As String = "PrecioVentaObjetoMaterialCartera"
    End Class
End Module
Friend Module clsVentas
    Friend NotInheritable Class Nombres
        Friend Const DiasVencidos As String = "DiasVencidos"
        Friend Const Estatus As String = "Estatus"
        Friend Const EstatusSerieEspecial As String = "EstatusSerieEspecial"
        Friend Const Fecha As String = "Fecha"
        Friend Const Folio As String = "Folio"
        Friend Const FolioOriginal As String = "FolioOriginal"
    End Class
End Module
Friend Module KT
    Friend Const IIM_Campo_Cantidad_Venta As String = "IIM_Campo_Cantidad_Venta"
    Friend Const IIM_Campo_Precio_Costo As String = "IIM_Campo_Precio_Costo"
    Friend Const IIM_Campo_Precio_Detalle_Neto As String = "IIM_Campo_Precio_Detalle_Neto"
    Friend Const IIM_Campo_Precio_Detalle_Real As String = "IIM_Campo_Precio_Detalle_Real"
    Friend Const Venta As String = "Venta"
    Friend Const fCR_Caption As String = "fCR_Caption"
End Module
Friend Module cTablasFijas
    Friend Const tbControl As String = "tbControl"
    Friend Const tbDocumentos As String = "tbDocumentos"
    Friend Const tbFichas As String = "tbFichas"
End Module
Friend Module clsContactosDatosFactura
    Friend NotInheritable Class Nombres
        Friend Const ID As String = "ID"
        Friend Const _CodigoContacto As String = "_CodigoContacto"
    End Class
End Module

' Stand-in enumerations: the members other code versions named; their values only tell them apart.
Friend Module IconosGeneral8Nombres
    Friend Const Correo As String = "Correo"
    Friend Const pdf As String = "pdf"
End Module
Friend Enum PosiblesEstados
    Reportado = 0
    Clasificado = 1
    Mantenido = 2
End Enum
Friend Enum TipoIDFicha
    ID = 0
End Enum
Friend Enum ajoRelacionMensaje
    Dirigido = 0
End Enum
Friend Enum bdfSubtotales
    PrecioVentaObjetoMaterialCartera = 0
End Enum
Friend Module clsAlmacenes
    Friend NotInheritable Class Nombres
        Friend Const Nombre As String = "Nombre"
    End Class
End Module
Friend Module clsCategorias
    Friend NotInheritable Class Nombres
        Friend Const Nombre As String = "Nombre"
    End Class
End Module
Friend Module clsCentrosContables
    Friend NotInheritable Class Nombres
        Friend Const Nombre As String = "Nombre"
    End Class
End Module
Friend Module clsCondicionesPago
    Friend NotInheritable Class Nombres
        Friend Const Tipo As String = "Tipo"
    End Class
End Module
Friend Module clsImpuestosMovimientosVenta
    Friend Const NombreColumnaImp As String = "NombreColumnaImp"
End Module
Friend Module clsMensajes
    Friend Const WM_KEYDOWN As String = "WM_KEYDOWN"
    Friend Const WM_SYSKEYDOWN As String = "WM_SYSKEYDOWN"
End Module
Friend Module clsPrecio
    Friend NotInheritable Class Nombres
        Friend Const Precio As String = "Precio"
    End Class
End Module
Friend Module clsSeriesEspeciales
    Friend NotInheritable Class Nombres
        Friend Const Numero As String = "Numero"
    End Class
End Module
Friend Module clsUnidades
    Friend NotInheritable Class Nombres
        Friend Const Nombre As String = "Nombre"
        Friend Const Simbolo As String = "Simbolo"
    End Class
End Module
Friend Enum damFiltrosSQLServer
    AñoReporte = 0
End Enum
Friend Enum dcBooleana
    Si = 0
End Enum
Friend Enum dcCampos
    GrupoTrabajo = 0
End Enum
Friend Enum dcEstatusIngresoPoliza
    Adelanto = 0
End Enum
Friend Enum dcIndice
    Sin = 0
End Enum
Friend Enum dcModulos
    Solicitud = 0
End Enum
Friend Enum dcNombreBotonesEstado
    Estado = 0
    RestaurarReporte = 1
End Enum
Friend Enum dcParametroSistemaEntidad
    ReporteEstado = 0
End Enum
Friend Enum dcProcesoSistema
    DatosTotales = 0
End Enum
Friend Enum dcSiNo
    Si = 0
End Enum
Friend Enum dcTipoAperturaVariosObjetos
    Modal = 0
End Enum
Friend Enum dcTipoCampoEsp
    Otro = 0
End Enum
Friend Enum dcTipoContenido
    RTF = 0
    HTML = 1
End Enum
' The payment form's credit types 2 and 3 (ocxFormaPago.TipoCredito): the purchase screen checks
' the advance series for both, as the sales screen does, and adds no commission or interest lines
' for 3, as the sales screen's credit other than 3 does.
Friend Enum dcTipoCreditoCFD
    CuentaPorPagar = 3
    Cheque = 2
End Enum
Friend Enum dcTipoObjetoRelacion
    deSurtidoBI = 0
    deSurtidoFA = 1
    daFacturacion = 2
End Enum
Friend Enum dcTipoRelacion
    Representante = 0
End Enum
Friend Enum dcTrueFalse
    Falso = 0
End Enum
Friend Enum dctTablas
    TiposContacto = 0
End Enum
Friend Enum dtTipoEvento
    Documento = 0
End Enum
Friend Enum eClaveSistemas
    CuentaCorriente = 0
End Enum
Friend Enum eModulosTraduccion
    Forma = 0
End Enum
Friend Enum flSentido
    Salida = 0
End Enum
Friend Enum flTipoFiliacion
    Invocacion = 0
End Enum
Friend Enum gpTipoSubClaseELDETOR
    CodigoRespuesta = 0
End Enum
Friend Module modLc_SolicitudPlantillasCredito
    Friend Const Nombre_Objeto_Usuario As String = "Nombre_Objeto_Usuario"
End Module
Friend Enum rsaRelacionEstadoActividad
    Enviada = 0
    Terminada = 1
End Enum
Friend Enum tcAgente
    Almacen = 0
End Enum
Friend Enum tcOperacion
    Ingreso = 0
End Enum
Friend Enum tnControlActivacionSerieLote
    PorcompraVenta_SinCaptura = 0
    EnCaptura = 1
End Enum
Friend Enum tpMovimientoP
    ecConsignacionEntrada = 0
End Enum
Friend Enum tvTipoAltaBaja
    Periodo = 0
End Enum
' The location types of UB.tipo that TotalsReportControl's branch query reads. No code of this
' copy writes that column, so the member holds 0, as the other missing members here do.
Friend Enum ubTipoUbicación
    Sucursal = 0
End Enum
Friend Module Tablas
    Friend NotInheritable Class TiposContacto
        Friend Const CampoEstaBorrado As String = "CampoEstaBorrado"
        Friend Const CampoIdioma As String = "CampoIdioma"
        Friend Const CampoIndice As String = "CampoIndice"
        Friend Const CampoTipoCampo As String = "CampoTipoCampo"
        Friend Const CampoTipoClaveTrabajo As String = "CampoTipoClaveTrabajo"
        Friend Const CampoTipoCliente As String = "CampoTipoCliente"
        Friend Const CampoTipoContacto As String = "CampoTipoContacto"
        Friend Const CampoTipoTipoObjeto As String = "CampoTipoTipoObjeto"
        Friend Const CampoValor As String = "CampoValor"
    End Class
End Module
Friend Module Iconos
    Friend Const Products As String = "Products"
    Friend Const Select_All As String = "Select_All"
    Friend Const Serial As String = "Serial"
End Module
Friend Enum Justificacion
    Left = 0
    Right = 1
    Center = 2
End Enum
Friend Enum SubModulo
    Productivo = 0
End Enum
Friend Module capFactorUnidadBasica
    Friend Const Name As String = "capFactorUnidadBasica"
End Module
Friend Module capIdentificador
    Friend Const Name As String = "capIdentificador"
End Module
Friend Module capLineaUnidades
    Friend Const Name As String = "capLineaUnidades"
End Module
Friend Module capNombreUnidadBasica
    Friend Const Name As String = "capNombreUnidadBasica"
End Module
Friend Module capUnidadBasica
    Friend Const Name As String = "capUnidadBasica"
End Module
Friend Module cnfRepository
    Friend Const Idioma_Detalle_Ficha As String = "Idioma_Detalle_Ficha"
End Module
Friend Enum dcTipoActividad
    Mensaje = 0
End Enum
Friend Module dgrCamposTablasELDETOR
    Friend Const Personas_Clientes_Ocultos As String = "Personas_Clientes_Ocultos"
    Friend Const Personas_Recepciones_Traslados_Filtros As String = "Personas_Recepciones_Traslados_Filtros"
End Module
Friend Module objFacturacion
    Friend Const mCnsOt As String = "mCnsOt"
End Module
Friend Module objInventario
    Friend Const mCns As String = "mCns"
    Friend Const mCnsF As String = "mCnsF"
End Module
Friend Enum ano
    TotalSeleccionado = 0
End Enum
Friend Enum dcEstado
    Agotado = 0
End Enum
' The layer number CargarOpcionesVentana takes: 2 is the one the other user controls pass.
Friend NotInheritable Class Capas
    Friend Enum enCapa As Byte
        Presentacion = 2
    End Enum
End Class
Friend Module ConstantesComunes
    Friend Const GuardarRetornarHistorial As String = "GuardarRetornarHistorial"
    Friend Const Historial As String = "Historial"
End Module
Friend Module It
    Friend Const HA0106 As String = "HA0106"
End Module
