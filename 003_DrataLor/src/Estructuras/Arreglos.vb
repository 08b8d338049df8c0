Namespace Estructuras

    ''' <summary>
    ''' Counter readings of one serial number, kept per counter type: at most one initial and one
    ''' final reading, each with its record key and date.
    ''' </summary>
    Public Class celNumeroSerieServicio
        Implements IDisposable

        Private disposedValue As Boolean = False        ' To detect redundant calls
        Private msCONICCO_I As New Collection   'Colección que servirá para guardar el contador inicial por tipo de contador
        Private msCONICCO_F As New Collection   'Colección que servirá para guardar el contador final por tipo de contador
        Private mlKEY_CCO_I As New Collection   'Llave primaria de la óbtención del contador inicial
        Private mlKEY_CCO_F As New Collection   'Llave primaria de la óbtención del contador final
        Private msFechainI As New Collection     'Colección que servirá para guardar la fecha del contador inicial
        Private msFechainF As New Collection     'Colección que servirá para guardar la fecha del contador final

        Public IndiceNumeroSerie As Long 'Referencia a la llave primaria en la tabla de ct_numerosserie
        Public Sucursal As String 'Sucursal a la que pertenece el número de serie (Para relacionar la realizada en la cotización contra compras posteriores)
        Public NumeroSerie As String 'Número de serie
        Public FechaI As Date 'Fecha del contador inicial del número de serie (Para las cotizaciones, rango de compras)
        Public FechaF As Date 'Fecha del contador final del número de serie (Para las cotizaciones, rango de compras)
        Public Modelo As String  'Clave del modelo del contrato
        Public TipoContador() As Long = {} 'Lee TODOS los tipos de contadores asignados al número de serie => Cada TipoContador CARGADO, será un ticket de servicio
        Public IndiceCondicionContrato As Long ' Indice del condicion contrato que mantiene vigente para facturar el cobro del servicio de un número de serie tomado de la CONTRATO_COND
        Public FechaContador As Date ' Fecha del Contador que ocupa como fecha inicial de entrada de la primera lectura si no tiene contador inicial

        'Esta propiedad nos indica si hubo almenos un contador inicial cargado
        Public ContieneContadorI As Boolean = False

        ''' <summary>
        ''' Grows the array by one on every call, copying it each time. The same type may be added
        ''' more than once.
        ''' </summary>
        Public Sub AgregarTipoContador(ByVal IndiceTipoContador As Long)
            ReDim Preserve Me.TipoContador(Me.TipoContador.Length)
            Me.TipoContador(Me.TipoContador.Length - 1) = IndiceTipoContador
        End Sub

        Public Sub AgregarContadorI(ByVal IndiceTipoContador As Long, ByVal mContI As Decimal, ByVal mIndiceI As Long, ByVal mFechaIn As Date)
            ' The first reading stored for a counter type wins. Later calls with the same type are
            ' ignored silently, including their key and date, so the three collections stay in
            ' step under one key.
            If Not Me.msCONICCO_I.Contains("CONIccoI" & IndiceTipoContador) Then
                Me.msCONICCO_I.Add(mContI, "CONIccoI" & IndiceTipoContador)
                Me.mlKEY_CCO_I.Add(mIndiceI, "CONIccoI" & IndiceTipoContador)
                Me.msFechainI.Add(mFechaIn, "CONIccoI" & IndiceTipoContador)
                ' Once true, this flag is never reset, not even by Dispose.
                Me.ContieneContadorI = True
            End If
        End Sub
        Public Sub AgregarContadorF(ByVal IndiceTipoContador As Long, ByVal mContF As Decimal, ByVal mIndiceF As Long, ByVal mFechaFn As Date)
            ' Final readings use the same key text as initial ones but live in separate
            ' collections, so the keys never clash.
            If Not Me.msCONICCO_F.Contains("CONIccoI" & IndiceTipoContador) Then
                Me.msCONICCO_F.Add(mContF, "CONIccoI" & IndiceTipoContador)
                Me.mlKEY_CCO_F.Add(mIndiceF, "CONIccoI" & IndiceTipoContador)
                Me.msFechainF.Add(mFechaFn, "CONIccoI" & IndiceTipoContador)
            End If
        End Sub

        ''' <summary>
        ''' Returns 0 both when no reading was loaded and when the stored reading is 0. The two
        ''' cases cannot be told apart here.
        ''' </summary>
        Public ReadOnly Property ContI(ByVal IndiceTipoContador As Long) As Decimal
            Get
                If Me.msCONICCO_I.Contains("CONIccoI" & IndiceTipoContador) Then Return Me.msCONICCO_I("CONIccoI" & IndiceTipoContador)
                Return 0
            End Get
        End Property

        Public ReadOnly Property ContF(ByVal IndiceTipoContador As Long) As Decimal
            Get
                If Me.msCONICCO_F.Contains("CONIccoI" & IndiceTipoContador) Then Return Me.msCONICCO_F("CONIccoI" & IndiceTipoContador)
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Yield for one counter type: final reading minus initial reading, plus the net of the
        ''' usage movements recorded between the two reading dates. Returns -1 when no final reading
        ''' was loaded for that type, and 0 when the total is zero or negative. Example: initial
        ''' 1000, final 1500, one movement row with CantidadUsadaA 120 and CantidadUsada 100 gives
        ''' 500 + 20 = 520.
        ''' </summary>
        Public ReadOnly Property Rendimiento(ByVal Conexion As clsConexion, ByVal IndiceTipoContador As Long) As Decimal
            Get
                Dim SEC_REN As Decimal
                Dim CONICCO_I As Decimal
                Dim CONICCO_F As Decimal
                Dim KEY_CCO_I As Long = 0
                Dim KEY_CCO_F As Long = 0
                Dim drCONREN As DataRow
                ' These locals hide the public FechaI and FechaF fields. The dates used for the
                ' query come from the per-type collections, not from the fields.
                Dim FechaI As Date, FechaF As Date
                Dim ExisteContadorI As Boolean = False

                'Si el contador existe dentro d ela colección
                If Me.msCONICCO_I.Contains("CONIccoI" & IndiceTipoContador) Then
                    'Obtenemos el valor de la colección
                    CONICCO_I = Me.msCONICCO_I("CONIccoI" & IndiceTipoContador)
                    KEY_CCO_I = Me.mlKEY_CCO_I("CONIccoI" & IndiceTipoContador)
                    FechaI = CType(Me.msFechainI("CONIccoI" & IndiceTipoContador), Date)
                Else
                    'Si no existe, inicializamos
                    CONICCO_I = 0 : KEY_CCO_I = 0
                End If
                'Si el contador existe dentro d ela colección
                If Me.msCONICCO_F.Contains("CONIccoI" & IndiceTipoContador) Then
                    'Obtenemos el valor de la colección
                    CONICCO_F = Me.msCONICCO_F("CONIccoI" & IndiceTipoContador)
                    KEY_CCO_F = Me.mlKEY_CCO_F("CONIccoI" & IndiceTipoContador)
                    FechaF = CType(Me.msFechainF("CONIccoI" & IndiceTipoContador), Date)
                    ' The -1 result depends only on this flag, and the flag is set only when a
                    ' final reading exists. A missing initial reading counts as 0, so the result
                    ' is then the whole final reading.
                    ExisteContadorI = True
                Else
                    'Si no existe, inicializamos
                    CONICCO_F = 0 : KEY_CCO_F = 0
                End If

                If ExisteContadorI Then
                    ' The difference is rounded to 6 decimals before any movement rows are added.
                    SEC_REN = Decimal.Round(CONICCO_F - CONICCO_I, 6)

                    ' The movement query runs only when both readings carry a key above 0. Both
                    ' keys can be non-zero only if both collections held an entry, so FechaI and
                    ' FechaF are always assigned here. Without keys the yield is the plain
                    ' difference of the readings.
                    If KEY_CCO_I > 0 And KEY_CCO_F > 0 Then
                        'Obtenemos el rendimiento definido durante el periodo de facturación
                        Using dtCONREN As DataTable = Conexion.Consultar("SELECT IndiceLecturaContador,IndiceLecturaContadorA, CantidadUsada, CantidadUsadaA FROM VerMovimientosContador WHERE (VerMovimientosContador.IndiceNumeroSerie=" & Me.IndiceNumeroSerie & "  AND VerMovimientosContador.IndiceTipoContador=" & IndiceTipoContador & " AND VerMovimientosContador.IndiceTipoMovimiento=" & CByte(4) & ") AND (VerMovimientosContador.FechaEmision BETWEEN '" & AppUtilities.FormatDate(FechaI, True) & "' AND '" & AppUtilities.FormatDate(FechaF, True) & "')", True)
                            For Each drCONREN In dtCONREN.Rows
                                ' CDec fails on DBNull, so both quantity columns must hold a value
                                ' in every returned row. Each row adds its own difference, which
                                ' may be negative.
                                SEC_REN = SEC_REN + (CDec(drCONREN("CantidadUsadaA")) - CDec(drCONREN("CantidadUsada")))
                            Next
                        End Using
                    End If

                    'Obtenemos en rendimiento
                    If SEC_REN > 0 Then
                        Return SEC_REN
                    Else
                        Return 0
                    End If
                Else
                    Return -1
                End If
            End Get
        End Property

#Region "IDisposable Support"
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If Not Me.msCONICCO_I Is Nothing Then Me.msCONICCO_I.Clear()
                If Not Me.msCONICCO_F Is Nothing Then Me.msCONICCO_F.Clear()
                ' After Dispose these collections are Nothing, so AgregarContadorI,
                ' AgregarContadorF, ContI, ContF and Rendimiento throw NullReferenceException. A
                ' second Dispose does nothing.
                Me.msCONICCO_I = Nothing
                Me.msCONICCO_F = Nothing
            End If
            Me.disposedValue = True
        End Sub
#End Region

        Public Sub New(ByVal mIndiceNumeroSerie As Long, Optional ByVal mNumeroSerie As String = "", Optional ByVal mModelo As String = "")
            Me.IndiceNumeroSerie = mIndiceNumeroSerie
            Me.NumeroSerie = mNumeroSerie
            Me.Modelo = mModelo
        End Sub

#Region "IDisposable Support"
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A document line: price, quantity and tax data rounded to 6 decimals, plus the serial, lot
    ''' and customs-entry elements that belong to it.
    ''' </summary>
    Public Class celPartida
        Implements IDisposable

        ''' <summary>
        ''' Five tax slots, indices 0 to 4. Any other index throws IndexOutOfRangeException.
        ''' </summary>
        Private mdImpuestoPorcentaje(4) As Decimal
        Private mdCantidadUnidades As Decimal
        Private Tipocam As Decimal
        Private mdCantidadMaxima As Decimal
        Private mdExistencia As Decimal
        Private mdPrecio As Decimal
        Private mdCosteActivo As Decimal

        Public ColeccionSerieLotePedimento As New Collection    'Colección que servirá para guardar las series, lotes o pedimentos de la PARTIDA
        Public NumeroIdentificadorPartida() As Long = {}   'Numero Identificador ligado a la Partida (Ubicación), indicará tambien el sentido de movimiento (positivo, negativo)
        Public IndiceProducto_FactorUnidad As Long = 0
        'Indice de la unidad en la cual se venden los productos (Esto puede ser fijado por el usuario durante la captura o trae por predeterminado el valor que se captura en la ficha del producto)
        Public IndiceTipoUnidad As Long = 0
        Public TipoProducto As dcTipoObjeto
        Public ImpuestoIndependiente As Byte = 0    'Indica si la partida calcula su impuesto (1) o lo calcula el documento (0)
        Public IndiceMonedaPrecio As Long = 0
        'En caso de requerirse en algunos cuadros, se obtendrá el documento del cual fué tomado este movimiento, es decir en qué documento fué adquirido o dado de baja. 
        'En los costeos se ocupa el método de Mov. Entrada debido a que este método calcula el costo del inventario y lo actualiza, así que se tiene qu tomar una identificación del movimiento específico
        Public IndiceMovimientoOrigen As Long = 0
        'Cuando se requiere procesar los documentos padres, es necesario tener la identificación del documento
        'Esta versión de documentos está diseñada para tener compatibilidad en el desarrollo con precios que no requieren moverse en todo el sistema en tiempo real, statu quo
        'tambien con la necesidad de que se pueda ir variando a un método de asegurar los precio independiente por movimiento
        Public IndiceDocumentoOrigen As Long = 0
        'Este método nos sirve para saber el método de costeo que tiene almacenado el producto
        Public MetodoCosteo As prMetodoCosteo = prMetodoCosteo.Servicio
        'Registra si el producto maneja series, lotes o pedimentos, de forma obligada o no; 0-No maneja
        Public ManejaNumeroSerie As Byte = 0 '1-Lo tiene que ocupar U-Lo ocupa de forma opcional
        Public ManejaLote As Byte = 0
        Public ManejaPedimento As Byte = 0
        Public ManejaUbicacion As Byte = 0
        Public UnidadEntera As Byte = 0   'COINCide con la UnidadEntera de la tabla ca_unidad
        Public PermitirCambiarPrecio As Byte = 0 'Indica la posibilidad que se tenga de cambiar el precio del producto, de una partida nueva y no de ajuste
        Public AlmacenProcesado As Byte = 0 'Indica que el detalle ya se proceso y se grabaron los movimientos correspondientes a la partida que lo detono
        Public Visible As Byte = 0  'Indica que la partida se mostrará (1), o no se mostrará en el documento (0); usado para el momento en el que haya partidas fantasmas
        Public IndiceProducto As Long = 0   'Indica la llave primaria del producto que estamos capturando
        Public IndiceFactorUnidad As Long = 0
        Public IndiceAlmacen As Long = 0   'Indice I del Almacen que ocupa el documento para actualizarse
        Public NombreProducto As String  'Nombre del producto que estamos capturando
        Public IndiceClasificacion As Long = 0  'PAra asignar una clasificación later
        Public TipoComisionInteres As Byte = 0
        Public IndiceCondicionContrato As Long = 0     'PAra saber si el contrato cobra cargo por suministros y servicio
        Public IndiceEventoAplicado As Long = 0
        Public IndiceServicioNumeroSerie As Long = 0
        Public CodigoProducto As String         'Contiene el código del producto (Es igual al campo CVE_PROD)
        Public Margen As Decimal = 0               'Margen original con el cual salió el producto
        Public MinimoMargen As Byte = 0                'Margen mínimo a aplicar por archivo de productos almacén
        Public Serie As String = String.Empty         'Serie del producto
        Public Volumen As Decimal = 0              'Volumen que ocupa el producto
        Public TipoContador As Long = 0             'Indice que contiene el tipo de contador que se aplicó
        Public CrearTicketAtencion As Boolean = False   'Property que define si esta partida creará un ticket de servicio o no
        Public IndiceTipoTicket As Long = 0             'Indice que se ocupará para crear un ticket de servicio desde la partida
        Public IndiceModelo As Long = 0
        Public Comentarios As String = String.Empty
        Public IndiceFormatoCotizacion As Long = 0
        Public IndiceCriterioDescuento As Long = 0
        Public TienePendientes As Byte = 0       'Describe si el movimiento de la partida ya tiene pendientes
        Public CadenaCompras As String = String.Empty       'Cadena ocupada para cargar las partidas de compras CVEPROD|DATOSALMACENFISICO/DATOSNUMEROSERIE
        Public IndiceAlmacenFisico As Long = 0            'Ocupado para guardar el indice del almacen fisico asignado para la compra de series
        Public IndicePartida As Long = 0  'Indice con el numero de partida
        Public IndiceGrupoCompatible As Long = 0
        Public ActualizarSeries As Boolean = False
        Public PermitirPrecioNegativo As Byte = 0
        Public CodigoFiscal As String = String.Empty
        Public UnidadFiscal As String = String.Empty
        Public IndiceDireccion As Long = 0
        Public Property ImpuestoPorcentaje(ByVal Index As Integer) As Decimal
            Get
                Return Me.mdImpuestoPorcentaje(Index)
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Round with no mode rounds halves to even: 1.0000005 becomes 1.000000 and
                ' 1.0000015 becomes 1.000002. The same 6-decimal rounding applies to every decimal
                ' property below.
                Me.mdImpuestoPorcentaje(Index) = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property Precio() As Decimal
            Get
                Return Me.mdPrecio
            End Get
            Set(ByVal value As Decimal)
                Me.mdPrecio = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property CostoActual() As Decimal
            Get
                Return Me.mdCosteActivo
            End Get
            Set(ByVal value As Decimal)
                Me.mdCosteActivo = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property CantidadUnidades() As Decimal
            Get
                Return Me.mdCantidadUnidades
            End Get
            Set(ByVal value As Decimal)
                Me.mdCantidadUnidades = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property TipoCambioPrecio() As Decimal
            Get
                Return Me.Tipocam
            End Get
            Set(ByVal value As Decimal)
                Me.Tipocam = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property CantidadMaxima() As Decimal
            Get
                Return Me.mdCantidadMaxima
            End Get
            Set(ByVal value As Decimal)
                Me.mdCantidadMaxima = Decimal.Round(value, 6)
            End Set
        End Property
        Public Property Existencia() As Decimal
            Get
                Return Me.mdExistencia
            End Get
            Set(ByVal value As Decimal)
                Me.mdExistencia = Decimal.Round(value, 6)
            End Set
        End Property

#Region "IDisposable Support"
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                Me.LimpiarSerieLotePedimento()
            End If
            Me.disposedValue = True
        End Sub
#End Region

        Private disposedValue As Boolean = False        ' To detect redundant calls
        Public Sub LimpiarSerieLotePedimento()
            Dim SerieLotePedimento As celSerieLotePedimento
            If Not Me.ColeccionSerieLotePedimento Is Nothing Then
                ' Every item must be a celSerieLotePedimento. Any other object in this public
                ' collection makes the loop throw InvalidCastException.
                For Each SerieLotePedimento In Me.ColeccionSerieLotePedimento
                    SerieLotePedimento.Dispose()
                Next
                ' The collection is cleared but kept, so the line can be filled again after
                ' LimpiarSerieLotePedimento or Dispose.
                Me.ColeccionSerieLotePedimento.Clear()
            End If
        End Sub

        Public Sub AgregarSerieLotePedimento(ByVal NumeroSerie As String, ByVal NumeroLote As String, ByVal FechaCaducidad As Date, ByVal FechaFabricacion As Date, ByVal NumeroPedimento As String, ByVal Aduana As String, ByVal FechaPedimento As Date, ByVal TipoCambio As Decimal, ByVal NumeroAduana As Long, ByVal ManejaNumeroSerie As Byte, ByVal ManejaLote As Byte, ByVal ManejaPedimento As Byte, ByVal Cantidad As Decimal, ByVal Indice As Long, ByVal IndiceMovimientoEntrada As Long, ByVal Identificador As Long, ByVal IndiceUbicacion As Long)
            ' Each call creates a new element. Nothing checks for a repeated serial, lot or
            ' customs number.
            Dim celSerieLotePedimento As New celSerieLotePedimento(ManejaNumeroSerie, ManejaLote, ManejaPedimento)
            With celSerieLotePedimento
                .NumeroSerie = NumeroSerie
                .NumeroLote = NumeroLote
                .FechaCaducidad = FechaCaducidad
                .FechaFabricacion = FechaFabricacion
                .NumeroPedimento = NumeroPedimento
                .Aduana = Aduana
                .FechaPedimento = FechaPedimento
                .TipoCambio = TipoCambio
                .NumeroAduana = NumeroAduana
                .Indice = Indice
                ' The Cantidad setter checks the element's handling flags, so the flags must
                ' already be in place before this assignment. Otherwise the serial-only rule that
                ' forces 1 is not applied.
                .Cantidad = Cantidad
                .IndiceMovimientoEntrada = IndiceMovimientoEntrada
                .NumeroIdentificador.Identificador = Identificador
                .NumeroIdentificador.IndiceUbicacion = IndiceUbicacion
                Me.ColeccionSerieLotePedimento.Add(celSerieLotePedimento)
            End With
            ' Renumbers the whole collection on every add, so each element's Index equals its
            ' 1-based position, which SerieLotePedimento(Index) uses with Collection.Item.
            ' Removing an element straight from the collection leaves these numbers stale.
            Dim Index As Integer = 1
            For Each Elemento As celSerieLotePedimento In Me.ColeccionSerieLotePedimento
                Elemento.Index = Index
                Index = Index + 1
            Next
        End Sub

        ''' <summary>
        ''' Pads the collection with blank entries up to Index before returning that entry. Example:
        ''' with 2 entries and Index 5, entries 3, 4 and 5 are added, each with the current date and
        ''' time, exchange rate 1 and the given Cantidad. An Index of 0 or below is not padded, and
        ''' Collection.Item throws.
        ''' </summary>
        Public Function SerieLotePedimento(ByVal Index As Integer, ByVal ManejaNumeroSerie As Byte, ByVal ManejaLote As Byte, ByVal ManejaPedimento As Byte, ByVal Cantidad As Decimal) As celSerieLotePedimento
            Dim i As Integer
            'Si el Index que nos mandan
            If Index > Me.ColeccionSerieLotePedimento.Count Then
                For i = Me.ColeccionSerieLotePedimento.Count + 1 To Index
                    Me.AgregarSerieLotePedimento(String.Empty, String.Empty, Now, Now, String.Empty, String.Empty, Now, 1, 0, ManejaNumeroSerie, ManejaLote, ManejaPedimento, Cantidad, 0, 0, 0, 0)
                Next
            End If
            Return CType(Me.ColeccionSerieLotePedimento.Item(Index), celSerieLotePedimento)
        End Function


        ''' <summary>
        ''' There is no padding here: an Index outside 1 to Count throws.
        ''' </summary>
        Public Function SerieLotePedimento(ByVal Index As Integer) As celSerieLotePedimento
            Return CType(Me.ColeccionSerieLotePedimento.Item(Index), celSerieLotePedimento)
        End Function

        Public Sub AgregarNumeroIdentificadorPartida(ByVal mNumeroIdentificadorPartida As Long)
            ' Grows by one on every call. Values keep the order in which they were added, and
            ' duplicates are allowed.
            ReDim Preserve Me.NumeroIdentificadorPartida(Me.NumeroIdentificadorPartida.Length)
            Me.NumeroIdentificadorPartida(Me.NumeroIdentificadorPartida.Length - 1) = mNumeroIdentificadorPartida
        End Sub


#Region "IDisposable Support"
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    Partial Public Class celSerieLotePedimento
        Implements IDisposable

        Private pdTipoCambio As Decimal             'Tipo de cambio a la fecha del pedimento
        'Siempre que se instancia una colección de Series lotes o pedimentos, se asigna un valor consecutivo de 1 a N respecto a la colección como ÚNICO, en función de la ubicación que contenga en la ColeccionSerieLotePedimento
        Public NumeroSerie As String                            'Número de serie del producto
        Public NumeroLote As String                             'Número de lote del producto
        Private pdtFechaCaducidad As DateTime                   'Validez del producto según el lote
        Private pdtFechaFabricacion As DateTime                 'Validez del producto según el lote
        Private pdtFechaPedimento As DateTime                   'Fecha de validez del traspaso legal para la nacionalización del producto
        Public NumeroPedimento As String                        'Número de Pedimento
        Public Aduana As String                                 'String donde se guarda la sección aduanal para el pedimento
        Public NumeroAduana As Long                             'Indice de la aduana donde se ingresa el respectivo pedimento
        Public Indice As Long                                   'indice para el respaldo de la llave primaria
        Public Index As Integer                               'Índice consecutivo para ubicar a la serie/lote/pedimento en la colección de ColecciónSerieLotePedimento
        Private pdCantidad As Decimal                      'Cantidad a utilziar por la serie, pedimento o lote específico                                
        Public IndiceMovimientoEntrada As Long          'Indice que hace referencia a la partida en la cual se va a guardar en la entrada original de este elemento
        Public IndiceMovimientoEntradaAnterior As Long  'Indica el movimiento anterior de esta misma partida de la cuál se está obteniendo el elemento, para que pueda ser tomada en afectación en cascada
        Public NumeroIdentificador As celNumeroIdentificador    'Estructura con la referencia al IndiceUbicacion e Identificador -> ESTA ESTRUCTURA DEBE SER SÓLO PARA GUARDAR EN BASE DE DATOS, DEBE SER VOLÁTIL Y CONVERTIBLE, SOLO SERA OCUPADA PARA EL GRABADO DIRECTO A BD
        Public Procesado As Byte                    'Registra si el componente de la serie, lote o pedimento ya fué afectado en el componente ubicación general
        Private disposedValue As Boolean = False        ' To detect redundant calls

        Public Property Cantidad() As Decimal
            Get
                Return Me.pdCantidad
            End Get
            Set(ByVal value As Decimal)
                Me.pdCantidad = value
                'Se resetea a "1", en caso que el número de serie sea manejado de forma obligada, en caso de ser incorrecto
                If Me.pdCantidad > 1 Or Me.pdCantidad < 1 Then
                    If Me.pbManejaNumeroSerie = 1 And Me.pbManejaLote = 0 And Me.pbManejaPedimento = 0 Then Me.pdCantidad = 1
                End If
            End Set
        End Property
        Private pbManejaNumeroSerie As Byte           'Valores para definir que campos maneja la PARTIDA ---> Se conecta con ManejaNumeroSerie de la clase celPartida
        Private pbManejaLote As Byte
        Private pbManejaPedimento As Byte
        Public ReadOnly Property ManejaNumeroSerie() As Byte
            Get
                Return Me.pbManejaNumeroSerie
            End Get
        End Property
        Public ReadOnly Property ManejaLote() As Byte
            Get
                Return Me.pbManejaLote
            End Get
        End Property
        Public ReadOnly Property ManejaPedimento() As Byte
            Get
                Return Me.pbManejaPedimento
            End Get
        End Property
        Public Property FechaCaducidad() As DateTime
            Get
                Return Me.pdtFechaCaducidad
            End Get
            Set(ByVal value As DateTime)
                Me.pdtFechaCaducidad = value
            End Set
        End Property
        Public Property FechaFabricacion() As DateTime
            Get
                Return Me.pdtFechaFabricacion
            End Get
            Set(ByVal value As DateTime)
                Me.pdtFechaFabricacion = value
            End Set
        End Property
        Public Property FechaPedimento() As DateTime
            Get
                Return Me.pdtFechaPedimento
            End Get
            Set(ByVal value As DateTime)
                Me.pdtFechaPedimento = value
            End Set
        End Property

        ''' <summary>
        ''' The Texto argument only selects this overload. The date is formatted the same way
        ''' whatever value is passed.
        ''' </summary>
        ReadOnly Property FechaCaducidad(ByVal Texto As Boolean) As String
            Get
                Return AppUtilities.FormatFieldValue(Me.pdtFechaCaducidad, tvTipoCampo.Fecha, 0, True, False)
            End Get
        End Property

        ReadOnly Property FechaFabricacion(ByVal Texto As Boolean) As String
            Get
                Return AppUtilities.FormatFieldValue(Me.pdtFechaFabricacion, tvTipoCampo.Fecha, 0, True, False)
            End Get
        End Property

        ReadOnly Property FechaPedimento(ByVal Texto As Boolean) As String
            Get
                Return AppUtilities.FormatFieldValue(Me.pdtFechaPedimento, tvTipoCampo.Fecha, 0, True, False)
            End Get
        End Property

        Public Property TipoCambio() As Decimal
            Get
                ' The exchange rate is stored unrounded and rounded to 6 decimals only on read,
                ' unlike the celPartida values, which are rounded when set.
                Return Decimal.Round(Me.pdTipoCambio, 6)
            End Get
            Set(ByVal value As Decimal)
                Me.pdTipoCambio = value
            End Set
        End Property

        ''' <summary>
        ''' Reapplies the quantity rule of Cantidad, so switching an element to serial-only handling
        ''' after its quantity was set still leaves it at 1. Relaxing the flags later does not
        ''' restore the earlier quantity.
        ''' </summary>
        Public Sub ColocarManejo(ByVal intManejaNumeroSerie As Byte, ByVal intManejaLote As Byte, ByVal intManejaPedimento As Byte)
            Me.pbManejaNumeroSerie = intManejaNumeroSerie : Me.pbManejaLote = intManejaLote : Me.pbManejaPedimento = intManejaPedimento

            'Reseteamos la cantidad a "1" si el producto no debe de ser manejado por Lote, o Pedimento
            If Me.pdCantidad > 1 Or Me.pdCantidad < 1 Then
                If Me.pbManejaNumeroSerie = 1 And Me.pbManejaLote = 0 And Me.pbManejaPedimento = 0 Then Me.pdCantidad = 1
            End If
        End Sub

#Region "IDisposable Support"
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                ' After Dispose, NumeroIdentificador is Nothing, so reading its Identificador or
                ' IndiceUbicacion throws NullReferenceException.
                Me.NumeroIdentificador = Nothing  'La destruimos
            End If
            Me.disposedValue = True
        End Sub
#End Region

#Region "IDisposable Support"
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Dispose is empty because this structure holds nothing to release. Being a value type, it is
    ''' copied on assignment.
    ''' </summary>
    Public Structure celTipoContador
        Implements IDisposable

        Public Nombre As String         'Guardar el nombre del contador
        Public Indice As Long           'Guardar la identificación del indice del contador
        Public PermitirContadorMenor As Byte        'Indica si el tipo de contador permite ingresar contador menor

        Public Sub Dispose() Implements IDisposable.Dispose

        End Sub

    End Structure

End Namespace
