Partial Module ModelTypes

    Partial Public NotInheritable Class DisposableHolder
        Implements IDisposable

        Public Tag As Object
        Public Record As ActivityRecord
        Private disposedValue As Boolean = False

        Private Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                Me.Tag = Nothing
                Me.Record = Nothing
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public NotInheritable Class WorkScheduleRule
        Implements IDisposable

        Private disposedValue As Boolean = False
        Private workStart As TimeSpan
        Private workEnd As TimeSpan
        Public WeekDay As Integer

        Public Sub New(ByVal dayNumber As Integer, ByVal startTime As TimeSpan, ByVal endTime As TimeSpan)
            MyBase.New()
            Me.WeekDay = dayNumber
            Me.workStart = startTime
            Me.workEnd = endTime
        End Sub

        Public Function CountWorkTicks(ByVal startDate As DateTime, ByVal endDate As DateTime) As Long
            If Date.Compare(endDate, startDate) < 0 Then Return 0L
            Dim ticks As Long = 0L
            Dim dayTicks As Long = Me.workEnd.Ticks - Me.workStart.Ticks
            If Date.Compare(startDate.Date, endDate.Date) = 0 Then
                If CInt(startDate.DayOfWeek) = Me.WeekDay Then
                    If endDate.TimeOfDay < Me.workStart Then Return ticks
                    If startDate.TimeOfDay < Me.workEnd Then ticks += Me.workEnd.Ticks - startDate.TimeOfDay.Ticks
                    If startDate.TimeOfDay < Me.workStart Then ticks -= Me.workStart.Ticks - startDate.TimeOfDay.Ticks
                    If endDate.TimeOfDay < Me.workEnd Then ticks -= Me.workEnd.Ticks - endDate.TimeOfDay.Ticks
                End If
                Return ticks
            End If
            Dim currentDay As Date = startDate.Date
            If CInt(startDate.DayOfWeek) = Me.WeekDay Then
                If startDate.TimeOfDay < Me.workEnd Then ticks += Me.workEnd.Ticks - startDate.TimeOfDay.Ticks
                If startDate.TimeOfDay < Me.workStart Then ticks -= Me.workStart.Ticks - startDate.TimeOfDay.Ticks
                currentDay = currentDay.AddDays(7.0)
            End If
            If CInt(endDate.DayOfWeek) = Me.WeekDay Then
                If endDate.TimeOfDay > Me.workStart Then ticks += endDate.TimeOfDay.Ticks - Me.workStart.Ticks
                If endDate.TimeOfDay > Me.workEnd Then ticks -= endDate.TimeOfDay.Ticks - Me.workEnd.Ticks
            End If
            Dim lastDay As Date = endDate.Date
            Do While CInt(currentDay.DayOfWeek) <> Me.WeekDay
                currentDay = currentDay.AddDays(1.0)
            Loop
            Do While Date.Compare(currentDay.Date, lastDay.Date) < 0
                ticks += Me.workEnd.Ticks - Me.workStart.Ticks
                currentDay = currentDay.AddDays(7.0)
            Loop
            Return ticks
        End Function

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public Structure MoneyValue
        Implements IDisposable

        Private amountValue As Decimal
        Public Label As String
        Public Number As Integer

        Public Property Amount() As Decimal
            Get
                Return Math.Round(Me.amountValue, 6)
            End Get
            Set(ByVal value As Decimal)
                Me.amountValue = Math.Round(value, 6)
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Public Function FormatNumber() As String
            Return Format(Me.Number, ResourceStrings.LookupString(1581184044))
        End Function

    End Structure

    Public NotInheritable Class ActivityRecord
        Implements IDisposable

        Public Title As String
        Public Notes As String
        Public Priority As Integer
        Public Code As String
        Public Owner As String
        Public Status As ActivityStatus
        Public Sequence As Integer
        Public Duration As Integer
        Public Level As Byte
        Public Location As String
        Public ExpiryTicks As Long
        Public Contact As String
        Public Email As String
        Private disposedValue As Boolean = False

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public Structure TickRange

        Private rangeStart As Long
        Private rangeEnd As Long

        Public Sub New(ByVal startValue As Long, ByVal endValue As Long)
            Me.rangeStart = startValue
            Me.rangeEnd = endValue
        End Sub

        Public Property StartTicks() As Long
            Get
                Return Me.rangeStart
            End Get
            Set(ByVal value As Long)
                Me.rangeStart = value
            End Set
        End Property

        Public Property EndTicks() As Long
            Get
                Return Me.rangeEnd
            End Get
            Set(ByVal value As Long)
                Me.rangeEnd = value
            End Set
        End Property

    End Structure

    Public Structure Attachment
        Implements IDisposable

        Public FileName As String
        Public Size As Long
        Public Kind As Byte

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Structure

    Public Structure SlotTable

        Public Name As String
        Public Total As Long
        Public Mode As Byte
        Public Items As Collection
        Private values() As Long

        Public Function GetValue(ByVal index As Long) As Long
            If index > Me.values.Length - 1 Then
                Return 0L
            End If
            Return Me.values(CInt(index))
        End Function

        Public Sub SetValue(ByVal index As Long, ByVal value As Long)
            If CInt(index) > Me.values.Length - 1 Then
                ReDim Preserve Me.values(CInt(index))
            End If
            Me.values(CInt(index)) = value
        End Sub

        Public Sub AddItem(ByVal item As Long)
            Me.Items.Add(item, Nothing, Nothing, Nothing)
        End Sub

        Public Function ContainsValue(ByVal value As Long) As Boolean
            Dim item As Long
            For Each item In Me.Items
                If item = value Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub Reset()
            If Me.Items IsNot Nothing Then
                Me.Items.Clear()
            End If
            Me.Items = New Collection()
            Me.Name = String.Empty
            Me.Total = 0L
            Me.Mode = 0
            Me.values = New Long(0) {}
        End Sub

    End Structure

    Public NotInheritable Class RecordLine
        Implements IDisposable

        Private fields(4) As String
        Public Title As String
        Public Subtitle As String
        Public Number As Long
        Private disposedValue As Boolean = False

        Public Sub New()
            Me.Title = String.Empty
            Me.Subtitle = String.Empty
            Me.Number = 0
        End Sub

        Public Sub New(ByVal ID As Long, ByVal field1 As String, Optional ByVal field2 As String = "", Optional ByVal field3 As String = "", Optional ByVal field4 As String = "", Optional ByVal field5 As String = "", Optional ByVal titleText As String = "", Optional ByVal subtitleText As String = "")

            Me.Title = String.Empty
            Me.Subtitle = String.Empty
            Me.Number = 0

            Me.fields(0) = field1
            Me.fields(1) = field2
            Me.fields(2) = field3
            Me.fields(3) = field4
            Me.fields(4) = field5

            Me.Title = titleText
            Me.Subtitle = subtitleText

            Me.Number = ID

        End Sub

        Public Function GetField(ByVal index As Integer) As String
            Return Me.fields(index - 1)
        End Function

        Public Sub SetField(ByVal index As Integer, ByVal value As String)
            Me.fields(index - 1) = value
        End Sub

        Public Overrides Function ToString() As String
            Return Me.fields(0)
        End Function

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public NotInheritable Class RowSynchronizer
        Implements IDisposable

        Private disposedValue As Boolean = False
        Private entries As Collection
        Private session As DataSession

        Public Sub New(ByVal ownerSession As DataSession, ByVal documentId As Long)

            MyBase.New()

            Me.session = ownerSession
            Me.entries = New Collection()

            Dim row As DataRow

            Using table As DataTable = Me.session.QueryTable(ResourceStrings.LookupString(1581141745) & CStr(documentId))
                For Each row In table.Rows
                    Me.AddEntry(CInt(row(ResourceStrings.LookupString(1581183455))), CDec(row(ResourceStrings.LookupString(1581181871))), CDec(row(ResourceStrings.LookupString(1581178516))))
                Next
            End Using

        End Sub

        Public Sub SyncRows(ByVal documentId As Long)

            Using table As DataTable = Me.session.QueryTable(ResourceStrings.LookupString(1581141577) & CStr(documentId), ResourceStrings.LookupString(1581141621) & CStr(documentId), True)

                Dim row As DataRow
                Dim matches As DataRow()

                For Each row In table.Rows
                    row(ResourceStrings.LookupString(1581178542)) = 0
                Next

                Dim entry As GroupEntry
                For Each entry In Me.entries

                    matches = table.Select(ResourceStrings.LookupString(1581141526) & CStr(entry.Kind) & ResourceStrings.LookupString(1581179830) & CStr(Math.Round(entry.Rate)))
                    row = Nothing

                    If matches.Length = 0 Then
                        row = table.NewRow()
                        table.Rows.Add(row)
                        row(ResourceStrings.LookupString(1581183429)) = documentId
                        row(ResourceStrings.LookupString(1581183455)) = entry.Kind

                        Select Case entry.Kind
                            Case 1
                                row(ResourceStrings.LookupString(1581183465)) = ResourceStrings.LookupString(1581141539)
                            Case 2
                                row(ResourceStrings.LookupString(1581183465)) = ResourceStrings.LookupString(1581141565)
                        End Select
                    Else
                        row = matches(0)
                    End If

                    row(ResourceStrings.LookupString(1581181871)) = Math.Round(entry.Rate, 6)
                    row(ResourceStrings.LookupString(1581178516)) = Math.Round(entry.Total, 6)
                    row(ResourceStrings.LookupString(1581178542)) = 1
                Next

                Me.session.QueryTable(ResourceStrings.LookupString(1581141621) & CStr(documentId), True)

                For Each row In table.Rows
                    If CByte(row(ResourceStrings.LookupString(1581178542))) = 0 Then
                        Me.session.ExecuteCommand(ResourceStrings.LookupString(1581140424) & CStr(CLng(row(ResourceStrings.LookupString(1581184399)))) & ResourceStrings.LookupString(1581185011), False)
                    End If
                Next

            End Using

        End Sub

        Public Sub AddEntry(ByVal kind As Integer, ByVal rate As Decimal, ByVal amount As Decimal)

            If kind = 2 And rate = 0D Then Return

            Dim entry As GroupEntry = Nothing
            Dim key As String = CStr(kind) & ResourceStrings.LookupString(1581173886) & CStr(Math.Round(rate, 6))

            If Me.entries.Contains(key) = False Then
                entry = New GroupEntry()
                entry.Kind = kind
                entry.Rate = rate
                Me.entries.Add(entry, key, Nothing, Nothing)
            Else
                entry = CType(Me.entries(key), GroupEntry)
            End If

            With entry
                .Total += amount
            End With

        End Sub

        Public Sub Clear()
            Me.entries.Clear()
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)

            If Not Me.disposedValue Then

                If Me.session IsNot Nothing Then
                    Me.session = Nothing
                End If

                If Me.entries IsNot Nothing Then
                    Me.entries.Clear()
                    Me.entries = Nothing
                End If

            End If

            Me.disposedValue = True

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        Public NotInheritable Class GroupEntry
            Public Kind As Integer
            Public Rate As Decimal
            Public Total As Decimal
        End Class

    End Class

    Public Enum ActivityType As Byte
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
    End Enum

    Public Structure SalesDocument
        Public Folio As String
        Public Series As String
        Public Reference As String
        Public Customer As String
        Public Address As String
        Public City As String
        Public State As String
        Public ZipCode As String
        Public Phone As String
        Public EmailAddress As String
        Public ContactName As String
        Public Currency As String
        Public Remarks As String
        Public Status As Byte
        Public Days As Integer
        Public Subtotal As Decimal
        Public Total As Decimal
        Public DocumentType As Byte
        Public Salesperson As String
        Public IsPaid As Byte
        Public IsCancelled As Byte
        Public IsPosted As Byte
        Public OrderNumber As String
        Public TrackingCode As String
        Public Timestamp As Long
        Public Comment As String
        Public FlagA As Byte
        Public FlagB As Byte
        Public FlagC As Byte
        Public FlagD As Byte
        Public Year As Integer
        Public Month As Integer
        Public DayOfMonth As Integer
        Public Hour As Integer
    End Structure

    Public Structure TextPair
        Public Key As String
        Public Value As String
    End Structure

    Public Structure ProductRecord
        Public Code As String
        Public Description As String
        Public Brand As String
        Public Model As String
        Public Stock As Integer
        Public MinStock As Integer
        Public MaxStock As Integer
        Public ReorderPoint As Integer
        Public LeadDays As Integer
        Public Weight As Integer
        Public IsActive As Byte
        Public IsService As Byte
        Public Unit As String
        Public Barcode As String
        Public CategoryName As String
        Public LineName As String
        Public Family As String
        Public Supplier As String
        Public StorageLocation As String
        Public Color As String
        Public Size As String
        Public Grade As String
        Public Material As String
        Public Observations As String
        Public Tags As String()
    End Structure

    Public NotInheritable Class StatusMessage
        Public Text As String
        Public IsError As Boolean
    End Class

    Public Enum EntityType As Integer

        ''' <summary>
        ''' Personal.
        ''' </summary>
        Personal = 1

        ''' <summary>
        ''' Clientes.
        ''' </summary>
        Cliente = 2

        ''' <summary>
        ''' Proveedores.
        ''' </summary>
        Proveedor = 3

        ''' <summary>
        ''' Almacenes.
        ''' </summary>
        Almacen = 4

        ''' <summary>
        ''' Productos.
        ''' </summary>
        Producto = 5

        ''' <summary>
        ''' Servicios.
        ''' </summary>
        Servicio = 6

        ''' <summary>
        ''' Paquetes.
        ''' </summary>
        Paquete = 7

        ''' <summary>
        ''' Seguimientos.
        ''' </summary>
        Seguimiento = 8

        ''' <summary>
        ''' Actividades.
        ''' </summary>
        Actividad = 9

        ''' <summary>
        ''' Pasos.
        ''' </summary>
        PasoFlujoTrabajo = 11

        ''' <summary>
        ''' Usuarios.
        ''' </summary>
        Usuario = 12

        ''' <summary>
        ''' Grupos de Trabajo.
        ''' </summary>
        GrupoTrabajo = 13

        ''' <summary>
        ''' Autorización.
        ''' </summary>
        Autorizacion = 14

        ''' <summary>
        ''' Empresas.
        ''' </summary>
        Empresa = 15

        ''' <summary>
        ''' Flujos de Trabajo.
        ''' </summary>
        FlujoTrabajo = 16

        ''' <summary>
        ''' Cuentas de Correo.
        ''' </summary>
        CuentaCorreo = 17

        ''' <summary>
        ''' Avisos.
        ''' </summary>
        Aviso = 18

        ''' <summary>
        ''' Cuenta del Cliente.
        ''' </summary>
        ReferenciaCliente = 19

        CorreoElectronico = 20

        FormaPago = 21

        ModuloDocumento = 22

        Contacto = 23

        ''' <summary>
        ''' Módulo de Tickets de Servicio.
        ''' </summary>
        ModuloTicket = 24

        ''' <summary>
        ''' Representante de Ventas.
        ''' </summary>
        RepresentanteVentas = 25

        ''' <summary>
        ''' Representante de Servicio.
        ''' </summary>
        RepresentanteServicio = 26

        ''' <summary>
        ''' Representante de Cobranza.
        ''' </summary>
        RepresentanteCobranza = 27

        ''' <summary>
        ''' Representante de Embarques.
        ''' </summary>
        RepresentanteEmbarques = 28

        AdquirirDocumento = 29

        LaborVenta = 30

        RotacionCliente = 31

        ''' <summary>
        ''' Flujos de Trabajo General.
        ''' </summary>
        FlujoVentaGeneral1 = 32

        ''' <summary>
        ''' Flujos de Trabajo Arrendamiento.
        ''' </summary>
        FlujoArrendamiento = 33

        ''' <summary>
        ''' Flujos de Trabajo Pólizas.
        ''' </summary>
        FlujoPoliza = 34

        ''' <summary>
        ''' Flujos de Trabajo Partes.
        ''' </summary>
        FlujoPartes = 35

        ''' <summary>
        ''' Flujos de Trabajo Eventual.
        ''' </summary>
        FlujoEventual = 36

        PresupuestoPlantilla = 37

        Clasificacion = 38

        Imp_ConceptoCargoCliente = 39

        Imp_ConceptoAbonoCliente = 40

        Imp_ConceptoCargoProveedor = 41

        Imp_ConceptoAbonoProveedor = 42

        Imp_ConceptoEntradas = 43

        Imp_ConceptoSalidas = 44

        ' Unidad de Medida.
        TipoUnidad = 45

        ' Factor de Unidad de Medida.
        TipoFactorUnidad = 46

        ' Moneda.
        Moneda = 47

        PartidaDocumento = 49

        FolioFiscal = 52

        ' Dir. de Clientes.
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

        ' Listas de Precios.
        ListaPrecios = 65

        Agenda = 66

        Cobranza = 67

        DescuentoPrecio = 68

        ' Zonas de Estado.
        ZonaEstado = 69

        ' Zonas de Ciudad.
        ZonaCiudad = 70

        ' Zonas de Colonia.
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

        ' Detalle de la serie del producto.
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

        ' Formatos de impresión.
        FormatoImpresion = 94

        ' Descuentos
        Descuento = 95

        ' Plantillas de correo electrónico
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

        dCertificadoFiscal = 128

        ProveedorCFDi = 129

        SerieDocumento = 130

        HorarioHabil = 131

        ReferenciaCreditoClienteProveedor = 138

        EventoClaveMonitor = 139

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

        Entrada = 401
        Salida = 402
        TraspasoAlmacen = 403
        EntradaInterno = 404
        SalidaInterno = 405

        ReciboNomina = 501
        EmisionReciboNomina = 502

        TicketAtencion = 601
        OrdenTrabajo = 602
        ConclusionOrdenTrabajo = 603
        ConclusionTicketAtencion = 604

        InicioSesion = 1001
        CierreSesion = 1002
        MovimientoAppMovil = 1003

    End Enum

    Public Enum ApprovalState As Byte
        SinEstado = 0
        Revisado = 1
        Autorizado = 2
        Declinado = 3
        Cancelado = 4
        Omitido = 5
    End Enum

    Public Enum AreaType As Byte
        EsfuerzoVentas = 1
        Administracion = 2
        AtencionCliente = 3
    End Enum

    Public Enum StepPhase As Byte
        Inicio = 1
        Labor = 2
        Conclusion = 3
    End Enum

    Public Enum WorkflowKind As Byte
        Administracion = 1
        VentaGeneral1 = 2
        Arrendamiento = 3
        Poliza = 4
        Partes = 5
        Eventual = 6
        AtencionCliente = 7
        VentaGeneral2 = 8
    End Enum

    Public Enum AccessGrant As Byte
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
        UsuarioClaveMonitorSinEventos = 57
    End Enum

    Public Structure ControlBinding
        Public Control As System.Windows.Forms.Control
        Public Token As Long
        Public Source As SourceKind
        Public IsBound As Boolean
    End Structure

    ' ActivityRecord.Status: the same members as DrataLor's Estructuras.tvTipoCampo.
    Public Enum ActivityStatus As Byte
        CampoSistema = 0
        NumeroDoble = 1
        Texto = 2
        NumeroEnteroLargo = 3
        NumeroEnteroMedio = 4
        NumeroEnteroPequeño = 5
        Moneda = 6
        Fecha = 7
        Telefono = 8
        RFC = 9
        CuadroTexto = 10
        CorreoElectronico = 11
        Hora = 12
        FechaHora = 13
        BotonSistema = 14
        FechaHoraLargo = 15
        FechaLargo = 16
        Checador = 17
        FechaDia = 18
        RFCCorto = 19
        CURP = 20
        Imagen = 21
        Video = 22
        AyudaPantalla = 23
        Porcentaje = 24
    End Enum

    ' ControlBinding.Source: the same members as DrataLor's Estructuras.evErroresValidacion.
    Public Enum SourceKind As Byte
        FechaInvalida = 1
        CampoRequerido = 2
        ValorInvalido = 3
        RFCInvalido = 4
        SeleccionarOpcion = 5
        CorreoElectronicoInvalido = 6
    End Enum

End Module
