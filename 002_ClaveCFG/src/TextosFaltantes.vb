' Stand-in: the texts, keys and SQL fragments these named constants held are missing from this copy.
' Each holds its own name and decodes nothing: as a key (column, button, table or setting name) it works
' as one; as message text or SQL it is only its name.
Friend Module TextosFaltantes
    Friend Const AccionGeneral As String = "AccionGeneral"
    Friend Const Agregar As String = "Agregar"
    Friend Const Aplicacion As String = "Aplicacion"
    Friend Const app__FlujoSimplificado As String = "app__FlujoSimplificado"
    Friend Const app__GuardandoInformacion As String = "app__GuardandoInformacion"
    Friend Const app__NuevoRegistro As String = "app__NuevoRegistro"
    Friend Const Archivo As String = "Archivo"
    Friend Const CampoCodigoEmpresaGrupoTrabajo As String = "CampoCodigoEmpresaGrupoTrabajo"
    Friend Const CampoCodigoGrupoTrabajo As String = "CampoCodigoGrupoTrabajo"
    Friend Const CampoId As String = "CampoId"
    Friend Const CampoIndice As String = "CampoIndice"
    Friend Const CampoNombreGrupoTrabajo As String = "CampoNombreGrupoTrabajo"
    Friend Const CampoOpcion As String = "CampoOpcion"
    Friend Const CampoSeleccionar As String = "CampoSeleccionar"
    Friend Const CampoTipo As String = "CampoTipo"
    Friend Const CampoValidadoIdioma As String = "CampoValidadoIdioma"
    Friend Const Campo_ControlEstados As String = "Campo_ControlEstados"
    Friend Const Campo_EmpresaLlave As String = "Campo_EmpresaLlave"
    Friend Const Campo_EsSistema As String = "Campo_EsSistema"
    Friend Const Campo_Indice As String = "Campo_Indice"
    Friend Const Campo_LLave As String = "Campo_LLave"
    Friend Const Campo_system_guid As String = "Campo_system_guid"
    Friend Const Campo_tipo_folio As String = "Campo_tipo_folio"
    Friend Const CAPTION As String = "CAPTION"
    Friend Const cBloqueo As String = "cBloqueo"
    Friend Const cCadena As String = "cCadena"
    Friend Const CFG_Adicionales As String = "CFG_Adicionales"
    Friend Const CFG_Detalle As String = "CFG_Detalle"
    Friend Const CFG_EliminarDetalle As String = "CFG_EliminarDetalle"
    Friend Const CFG_Ficha_Cobertura_Deducible As String = "CFG_Ficha_Cobertura_Deducible"
    Friend Const CFG_Nombre_Aplicacion As String = "CFG_Nombre_Aplicacion"
    Friend Const CFG_OBJ_V5 As String = "CFG_OBJ_V5"
    Friend Const cIgual As String = "cIgual"
    Friend Const CLAVE_DICCIONARIO_DATOS_TIPOOBJETO As String = "CLAVE_DICCIONARIO_DATOS_TIPOOBJETO"
    Friend Const cNumero2Decimales As String = "cNumero2Decimales"
    Friend Const CReferencia As String = "CReferencia"
    Friend Const CurrentApp As String = "CurrentApp"
    ' Sent with SendKeys: its own name would be typed into the window, so it sends nothing.
    Friend Const dcActualizarTamaño As String = ""
    Friend Const dcCMA As String = "dcCMA"
    Friend Const DeshabilitarAvisosSobrecarga As String = "DeshabilitarAvisosSobrecarga"
    Friend Const dvSeparador As String = "dvSeparador"
    Friend Const Editar As String = "Editar"
    Friend Const EditarContenedor As String = "EditarContenedor"
    Friend Const EliminarConcepto As String = "EliminarConcepto"
    Friend Const fC1 As String = "fC1"
    Friend Const fC2 As String = "fC2"
    Friend Const fCell As String = "fCell"
    Friend Const fCEst As String = "fCEst"
    Friend Const fCOr2 As String = "fCOr2"
    Friend Const fCOrde As String = "fCOrde"
    Friend Const fCP As String = "fCP"
    Friend Const fCPI As String = "fCPI"
    Friend Const fCSEC As String = "fCSEC"
    Friend Const fCTOB As String = "fCTOB"
    Friend Const fCTPS As String = "fCTPS"
    Friend Const fFrac As String = "fFrac"
    Friend Const fNomb As String = "fNomb"
    Friend Const fParX As String = "fParX"
    Friend Const fSE As String = "fSE"
    Friend Const fTitu As String = "fTitu"
    Friend Const gDocumentos As String = "gDocumentos"
    Friend Const gFolios As String = "gFolios"
    Friend Const gSubTitulo As String = "gSubTitulo"
    Friend Const gTitulo As String = "gTitulo"
    Friend Const HabilitarAvisosSobrecarga As String = "HabilitarAvisosSobrecarga"
    Friend Const MasContenedor As String = "MasContenedor"
    Friend Const MenosContenedor As String = "MenosContenedor"
    Friend Const Mensaje_Alias As String = "Mensaje_Alias"
    Friend Const Mensaje_PorFavor As String = "Mensaje_PorFavor"
    Friend Const Moneda As String = "Moneda"
    Friend Const MsgTitulo As String = "MsgTitulo"
    Friend Const NombreAplicacion As String = "NombreAplicacion"
    Friend Const NombreSistema As String = "NombreSistema"
    Friend Const Objeto As String = "Objeto"
    Friend Const OtrasOpcionesClave As String = "OtrasOpcionesClave"
    Friend Const Predeterminado As String = "Predeterminado"
    Friend Const ptActividad As String = "ptActividad"
    Friend Const ptDiseno As String = "ptDiseno"
    Friend Const QRig As String = "QRig"
    Friend Const sConsultaVacia As String = "sConsultaVacia"
    Friend Const sDatos As String = "sDatos"
    Friend Const SQLSeleccionarNombreGrupoTrabajo As String = "SQLSeleccionarNombreGrupoTrabajo"
    Friend Const SQLSeleccionarPermisosGrupoTrabajo As String = "SQLSeleccionarPermisosGrupoTrabajo"
    Friend Const SQL_SELECT_METODOS_PAGO As String = "SQL_SELECT_METODOS_PAGO"
    Friend Const Tabla_Folios As String = "Tabla_Folios"
    Friend Const TABLA_METODO_PAGO As String = "TABLA_METODO_PAGO"
    Friend Const TC_And_DELETE_OK As String = "TC_And_DELETE_OK"
    Friend Const Titulo_FolioConcepto As String = "Titulo_FolioConcepto"
    Friend Const Titulo_Validacion As String = "Titulo_Validacion"
    Friend Const UsuarioOculto As String = "UsuarioOculto"
End Module

' Groups of such named texts, each holding its own name.
Friend NotInheritable Class Comun
    Friend Const Opciones As String = "Opciones"
    Friend Const AgregarConcepto As String = "AgregarConcepto"
End Class

Friend NotInheritable Class Constantes
    Friend Const Nombre As String = "Nombre"
End Class

Friend NotInheritable Class Tablas
    Friend Const Folio As String = "Folio"
    Friend Const FolioConcepto As String = "FolioConcepto"
    Friend Const Factura As String = "Factura"
    Friend Const Remision As String = "Remision"
End Class

Friend NotInheritable Class Documento
    Friend Const Serie As String = "Serie"
    Friend Const Es As String = "Es"
    Friend Const Empresa As String = "Empresa"
End Class

Friend NotInheritable Class daContenidos
    Friend NotInheritable Class Serie
        Friend Const Folio_metodo_pago As String = "Folio_metodo_pago"
    End Class
End Class

Friend NotInheritable Class modRoot
    Friend Const sgICCFG_0127 As String = "sgICCFG_0127"
End Class

Friend NotInheritable Class Idioma
    Friend Const BOTON_CONSULTA As String = "BOTON_CONSULTA"
End Class

' The coverage table of frmTipoCobertura: as text its key (its own name), and its column names.
Friend NotInheritable Class TablaCoberturas
    Friend ReadOnly Property Empresa As String = "Empresa"
    Friend ReadOnly Property Cobertura As String = "Cobertura"
    Friend ReadOnly Property sPROVISIONAL As String = "sPROVISIONAL"
    Public Shared Widening Operator CType(ByVal tabla As TablaCoberturas) As String
        Return "clINFO_Coberturas"
    End Operator
End Class

Friend Module TablasFaltantes
    Friend ReadOnly clINFO_Coberturas As New TablaCoberturas
End Module

Friend NotInheritable Class ConstantesPermisos
    Friend Const Permiso_Modificacion As String = "Permiso_Modificacion"
End Class

' The columns of the tax table that frmImpuestoRetencion reads and writes (the callers named them
' DrataLor.imImpuestos.Campos, a name DrataLor gives to its tax-kind enum).
Friend NotInheritable Class CamposImpuesto
    Friend Const CodigoFiscal As String = "CodigoFiscal"
    Friend Const ImpuestoVenta As String = "ImpuestoVenta"
    Friend Const Numero As String = "Numero"
    Friend Const NumeroConcepto As String = "NumeroConcepto"
End Class

Friend NotInheritable Class Nombres
    Friend Const Ajustes As String = "Ajustes"
    Friend Const Restos As String = "Restos"
End Class
