Namespace Estructuras
''' <summary>
''' Tipos de campos
''' </summary>
Public Enum tvTipoCampo As Byte
    ''' <summary>
    ''' Campo del Sistema
    ''' </summary>
    CampoSistema = 0
    ''' <summary>
    ''' Each name from here to tvtEliminar is an alias whose value is CampoSistema, so it is stored
    ''' as 0. A field tagged with any of these names compares equal to CampoSistema. Converting such
    ''' a value back to text with ToString yields only one of the names that share 0, so code must
    ''' compare values rather than name strings.
    ''' </summary>
    Objeto = CampoSistema
    Columna = CampoSistema
    CampoCadena = CampoSistema
    ValidaCelda = CampoSistema
    campoBlanco = CampoSistema
    Clasificador40 = CampoSistema
    dcCombo = CampoSistema
    Vacio_255 = CampoSistema
    MenuCatalogo = CampoSistema
    Combinada = CampoSistema
    tvtTipos = CampoSistema
    CampoIdentificador = CampoSistema
    CampoTipo = CampoSistema
    Combo = CampoSistema
    LineaDelDatagrid = CampoSistema
    Id = CampoSistema
    tvtEliminar = CampoSistema
    ''' <summary>
    ''' Numero con decimales
    ''' </summary>
    NumeroDoble = 1
    ''' <summary>
    ''' Numeric aliases from here to Numericocontrol all resolve to NumeroDoble (1). Enum.Parse on
    ''' any of these names returns 1, so text stored under any alias reads back as the same value.
    ''' </summary>
    Numero = NumeroDoble
    Numerico = NumeroDoble
    ''' <summary>
    ''' Decimal is a Visual Basic keyword, so the brackets are required to use it as a member name;
    ''' callers write tvTipoCampo.Decimal.
    ''' </summary>
    [Decimal] = NumeroDoble
    Decimales = NumeroDoble
    tvDecimal = NumeroDoble
    tcDecimal6 = NumeroDoble
    tvtNumero = NumeroDoble
    tvtDecimal = NumeroDoble
    Cantidad = NumeroDoble
    cNumerico = NumeroDoble
    dcNumero = NumeroDoble
    tvNumeroDecimales = NumeroDoble
    Numero_Decimales2 = NumeroDoble
    DecimalSuperior = NumeroDoble
    tvNumerico = NumeroDoble
    tvtNumericoDecimales = NumeroDoble
    tcDecimal = NumeroDoble
    Numeric = NumeroDoble
    dcNumerico = NumeroDoble
    VariableNumero = NumeroDoble
    ''' <summary>
    ''' Alfanumerico and tNumeroTexto sit in the numeric group, so they hold 1 and never equal Texto
    ''' (2).
    ''' </summary>
    Alfanumerico = NumeroDoble
    tNumeroTexto = NumeroDoble
    tvcCantidad = NumeroDoble
    tvStandardNumerico = NumeroDoble
    Numerico_Decimales = NumeroDoble
    SoloNumeros = NumeroDoble
    CampoNumerico = NumeroDoble
    Numerica = NumeroDoble
    Number = NumeroDoble
    asDouble = NumeroDoble
    Numericocontrol = NumeroDoble
    ''' <summary>
    ''' Texto
    ''' </summary>
    Texto = 2
    ''' <summary>
    ''' Every text alias in this run, including the one-letter N, resolves to Texto (2). Within a
    ''' Select Case, a branch for any alias catches all of them.
    ''' </summary>
    Cadena = Texto
    CadenaListados = Texto
    dcTexto = Texto
    tvTexto = Texto
    Texto40Cadena = Texto
    Text = Texto
    CaracteresCarga = Texto
    Letras = Texto
    tvtTexto = Texto
    tcTexto = Texto
    tvcTexto = Texto
    tvCadena = Texto
    Caracteres = Texto
    tvtCadena = Texto
    enCadena = Texto
    campoNTexto = Texto
    vTexto = Texto
    caTexto = Texto
    Mayusculas = Texto
    TipoTexto = Texto
    tvtCadenaCL = Texto
    clTextoNormal = Texto
    N = Texto
    PROyecto = Texto
    tvCodigo = Texto
    Referencia = Texto
    asCadena = Texto
    TextoPlano = Texto
    TextoAMAYUSCULAS = Texto
    Varchar = Texto
    Descripcion = Texto
    tvtcTexto = Texto
    Multiples_Valores = Texto
    ''' <summary>
    ''' Numero entero
    ''' </summary>
    NumeroEnteroLargo = 3
    ''' <summary>
    ''' The long-integer aliases resolve to 3. Entero64 and Entero are the same value here, so this
    ''' enum does not tell them apart.
    ''' </summary>
    Entero = NumeroEnteroLargo
    tvtNumericoEntero = NumeroEnteroLargo
    tvtEntero = NumeroEnteroLargo
    tcEntero = NumeroEnteroLargo
    Entero64 = NumeroEnteroLargo
    tvtLargo = NumeroEnteroLargo
    EnteroLargo = NumeroEnteroLargo
    tvtInteger = NumeroEnteroLargo
    asLongInt = NumeroEnteroLargo
    tvstLargo = NumeroEnteroLargo
    tpEntero = NumeroEnteroLargo
    ''' <summary>
    ''' Numero Entero
    ''' </summary>
    NumeroEnteroMedio = 4
    ''' <summary>
    ''' The short-integer group has value 4 and stays distinct from NumeroEnteroLargo (3).
    ''' </summary>
    NumericoCorto = NumeroEnteroMedio
    Entero16 = NumeroEnteroMedio
    tvstCorto = NumeroEnteroMedio
    ''' <summary>
    ''' Numero entero
    ''' </summary>
    NumeroEnteroPequeño = 5
    ''' <summary>
    ''' Entero8 is the only alias of NumeroEnteroPequeño (5).
    ''' </summary>
    Entero8 = NumeroEnteroPequeño
    ''' <summary>
    ''' Moneda
    ''' </summary>
    Moneda = 6
    ''' <summary>
    ''' The currency aliases all hold 6.
    ''' </summary>
    Importe = Moneda
    Importes = Moneda
    ImporteSinCalculo = Moneda
    tvtMoneda = Moneda
    tvtImporte = Moneda
    tvImporte = Moneda
    clvImporte = Moneda
    tvcImporte = Moneda
    tvContabilidad = Moneda
    ''' <summary>
    ''' Fecha
    ''' </summary>
    Fecha = 7
    ''' <summary>
    ''' The date aliases, including Mes and tcDateYear, all equal Fecha (7). They do not equal
    ''' FechaLargo (16) or FechaHora (13).
    ''' </summary>
    tvtFecha = Fecha
    dtpFecha = Fecha
    DateNumber = Fecha
    SoloFecha = Fecha
    dcCampoFecha = Fecha
    vbFecha = Fecha
    _Fecha = Fecha
    Mes = Fecha
    tcFecha = Fecha
    FechaNumerica = Fecha
    vtFecha = Fecha
    _FechaRelativaSuccint = Fecha
    tvFecha = Fecha
    tvcFecha = Fecha
    tvFechaClave = Fecha
    FechaTexto = Fecha
    FechaListados = Fecha
    NumeroFecha = Fecha
    tcDateYear = Fecha
    tvDate = Fecha
    ''' <summary>
    ''' Numero telefónico
    ''' </summary>
    Telefono = 8
    ''' <summary>
    ''' The name is kept as written. Like tvtTelefono, it resolves to Telefono (8).
    ''' </summary>
    Telefono_999_999_99_99 = Telefono
    tvtTelefono = Telefono
    ''' <summary>
    ''' RFC
    ''' </summary>
    RFC = 9
    ''' <summary>
    ''' Texto largo
    ''' </summary>
    CuadroTexto = 10
    ''' <summary>
    ''' The long-text aliases resolve to CuadroTexto (10), which is distinct from Texto (2).
    ''' </summary>
    Textbox = CuadroTexto
    TextoLibre = CuadroTexto
    Memo = CuadroTexto
    StrMemo = CuadroTexto
    TipoTextoMultiLineas = CuadroTexto
    tcTextoMultilinea = CuadroTexto
    cpTextoGrande = CuadroTexto
    Parrafo = CuadroTexto
    Observaciones = CuadroTexto
    TextoExtenso = CuadroTexto
    TextoMultilinea = CuadroTexto
    ''' <summary>
    ''' Correo electrónico
    ''' </summary>
    CorreoElectronico = 11
    ''' <summary>
    ''' Correo is the only alias of CorreoElectronico (11).
    ''' </summary>
    Correo = CorreoElectronico
    ''' <summary>
    ''' Hora
    ''' </summary>
    Hora = 12
    ''' <summary>
    ''' The time aliases resolve to Hora (12).
    ''' </summary>
    tcHora = Hora
    _Hora = Hora
    Hora_o_Duracion = Hora
    HoraMostrandoMinutos = Hora
    chrHora = Hora
    ''' <summary>
    ''' Fecha y hora
    ''' </summary>
    FechaHora = 13
    ''' <summary>
    ''' Inside this enum, DateTime names a member with value 13. It is reached as
    ''' tvTipoCampo.DateTime and is unrelated to the System.DateTime type.
    ''' </summary>
    DateTime = FechaHora
    Fecha_Hora = FechaHora
    fcFechaHora = FechaHora
    tvFechaHora = FechaHora
    FechaHoraMinutos = FechaHora
    fch_FechaHora = FechaHora
    TipoFechaHora = FechaHora
    vbFechaHora = FechaHora
    Fecha_y_hora_local = FechaHora
    DateTimePicker = FechaHora
    tvcFechaHora = FechaHora
    ctFechaHora = FechaHora
    ctFechaHoraCompleta = FechaHora
    FechaHoraCorta = FechaHora
    vcFecha_Hora = FechaHora
    ''' <summary>
    ''' Botón de sistema
    ''' </summary>
    BotonSistema = 14
    ''' <summary>
    ''' The button aliases resolve to BotonSistema (14).
    ''' </summary>
    Boton = BotonSistema
    Bot = BotonSistema
    tvBoton = BotonSistema
    tvtBoton = BotonSistema
    ''' <summary>
    ''' Fecha y hora de segundos
    ''' </summary>
    FechaHoraLargo = 15
    ''' <summary>
    ''' Fecha de segundos
    ''' </summary>
    FechaLargo = 16
    ''' <summary>
    ''' FechaLarga and tvFechaLarga both equal FechaLargo (16). FechaHoraLargo (15) has no aliases.
    ''' </summary>
    FechaLarga = FechaLargo
    tvFechaLarga = FechaLargo
    ''' <summary>
    ''' Campo de checador
    ''' </summary>
    Checador = 17
    ''' <summary>
    ''' The Boolean aliases resolve to Checador (17).
    ''' </summary>
    Booleano = Checador
    SiNo = Checador
    tcBooleano = Checador
    tcCasilla = Checador
    tvCasilla = Checador
    Check = Checador
    tvcCheck = Checador
    ''' <summary>
    ''' Fecha de 2 digitos
    ''' </summary>
    FechaDia = 18
    ''' <summary>
    ''' RFC de 10 caracteres
    ''' </summary>
    RFCCorto = 19
    ''' <summary>
    ''' CURP de 18 dígitos y letras
    ''' </summary>
    CURP = 20
    ''' <summary>
    ''' Imágen tipo JPG
    ''' </summary>
    Imagen = 21
    ''' <summary>
    ''' Icono and Image both equal Imagen (21).
    ''' </summary>
    Icono = Imagen
    Image = Imagen
    ''' <summary>
    ''' Video con extensión WMV
    ''' </summary>
    Video = 22
    ''' <summary>
    ''' Campo sólo para ayuda de pantalla
    ''' </summary>
    AyudaPantalla = 23
    ''' <summary>
    ''' Porcentaje
    ''' </summary>
    Porcentaje = 24
    ''' <summary>
    ''' Porcentaje (24) is the largest value, which is well inside the Byte range the enum declares
    ''' as its storage type.
    ''' </summary>
    Percent = Porcentaje
    Porcentual = Porcentaje
End Enum

End Namespace
