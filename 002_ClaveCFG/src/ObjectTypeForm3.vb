''' <summary>
''' Lists the objects tied to the current record for one stored type code and opens an editor for
''' the selected one. Configure stores the code and, on first use or reload, builds, fills and
''' refreshes the list. LoadObjects picks a query filter for that code, queries the connection with
''' RecordId and the filter, and adds only rows whose own type is in an accepted set. The two
''' handled commands either edit the selection or reload the list. Editing chooses between two forms
''' by the type text in the focused item's third column and hands over AddListItem as the refresh
''' callback.
''' </summary>
Public NotInheritable Class ObjectTypeForm3

    ''' <summary>
    ''' Type code that selects the query filter in LoadObjects; it is taken from the typeCode
    ''' argument, not from objectType.
    ''' </summary>
    Private ctlTipoObjeto As DrataLor.Estructuras.dcTipoObjeto

    Public Overrides Sub Configure(reload As Boolean, objectId As Long, typeCode As Long, parentId As Long, objectType As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(reload, objectId, typeCode, parentId, objectType)

        ' This runs on every call, even when the block below is skipped, so a later reload command
        ' filters by the most recent code.
        ctlTipoObjeto = typeCode

        ' The block runs on the first call and on every reload; IsLoaded is set at the end, so a repeat
        ' call without reload leaves the list as it is.
        If reload Or Not IsLoaded Then
            InitializeList()
            LoadObjects()
            UpdateControls()
            IsLoaded = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(command As String)
        ' Commands that arrive after the form is disposed are ignored, so neither handler touches
        ' a released list view.
        If IsDisposed Then Exit Sub

        ' Only two command strings are handled; any other command does nothing.
        Select Case command
            Case StringResolver.Decode(-2072617155)
                EditSelected()
            Case StringResolver.Decode(-2072583286)
                LoadObjects()
        End Select
    End Sub

    Private Sub LoadObjects()
        Dim filtro As String
        Dim tipo As DrataLor.Estructuras.dcTipoObjeto
        ' Starting empty means a code outside the six cases below adds no filter text; for
        ' example, Cotizacion leaves filtro empty.
        filtro = String.Empty
        ' Agrupador and Pagina wrap the code in the same two pieces, Tabla also appends the
        ' Registro code, and the other three cases use fixed text that does not include the code.
        Select Case ctlTipoObjeto
            Case DrataLor.Estructuras.dcTipoObjeto.Agrupador
                filtro = StringResolver.Decode(-2072595982) & ctlTipoObjeto & StringResolver.Decode(-2072596000)
            Case DrataLor.Estructuras.dcTipoObjeto.Tabla
                filtro = StringResolver.Decode(-2072595982) & ctlTipoObjeto & StringResolver.Decode(-2072596008) & DrataLor.Estructuras.dcTipoObjeto.Registro & StringResolver.Decode(-2072596000)
            Case DrataLor.Estructuras.dcTipoObjeto.RegionTablero
                filtro = StringResolver.Decode(-2072596428)
            Case DrataLor.Estructuras.dcTipoObjeto.Pagina
                filtro = StringResolver.Decode(-2072595982) & ctlTipoObjeto & StringResolver.Decode(-2072596000)
            Case DrataLor.Estructuras.dcTipoObjeto.Archivador
                filtro = StringResolver.Decode(-2072596460)
            Case DrataLor.Estructuras.dcTipoObjeto.Vista
                filtro = StringResolver.Decode(-2072596364)
        End Select
        ' The list stays in update mode until EndListUpdate at the end of the method, so rows are
        ' added in one batch.
        BeginListUpdate(True)

        Dim drDeo As DataRow
        ' The query text joins decoded pieces with RecordId and filtro; the Using block disposes
        ' the table once every row has been read.
        Using dtDeo As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072596396) & RecordId & StringResolver.Decode(-2072596339) & filtro & StringResolver.Decode(-2072596231), True)
            For Each drDeo In dtDeo.Rows
                ' resultado starts at 1 and only Case Else clears it, so the empty Case arms act
                ' as an allow-list: a row is shown only when its type equals one of the listed
                ' members.
                Dim resultado As Byte = 1
                tipo = drDeo.Item(StringResolver.Decode(-2072616119))
                Select Case tipo
                    Case DrataLor.Estructuras.dcTipoObjeto.Agrupador
                    Case DrataLor.Estructuras.dcTipoObjeto.Tabla
                    Case DrataLor.Estructuras.dcTipoObjeto.Pagina
                    Case DrataLor.Estructuras.dcTipoObjeto.Cotizacion
                    Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                    Case DrataLor.Estructuras.dcTipoObjeto.RegionTablero
                    Case DrataLor.Estructuras.dcTipoObjeto.DevolucionCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.NotaCreditoCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.DocumentoCargoCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.DocumentoAbonoCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.OrdenEmbarque
                    Case DrataLor.Estructuras.dcTipoObjeto.PresupuestoDocumento
                    Case DrataLor.Estructuras.dcTipoObjeto.Contrato
                    Case DrataLor.Estructuras.dcTipoObjeto.Entrega
                    Case DrataLor.Estructuras.dcTipoObjeto.ConclusionVentas
                    Case DrataLor.Estructuras.dcTipoObjeto.ComprobanteFiscalPago
                    Case DrataLor.Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                    Case DrataLor.Estructuras.dcTipoObjeto.AnticipoCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.OrdenCompra
                    Case DrataLor.Estructuras.dcTipoObjeto.Archivador
                    Case DrataLor.Estructuras.dcTipoObjeto.DevolucionProveedor
                    Case DrataLor.Estructuras.dcTipoObjeto.NotaCreditoProveedor
                    Case DrataLor.Estructuras.dcTipoObjeto.DocumentoCargoProveedor
                    Case DrataLor.Estructuras.dcTipoObjeto.DocumentoAbonoProveedor
                    Case DrataLor.Estructuras.dcTipoObjeto.Entrada
                    Case DrataLor.Estructuras.dcTipoObjeto.Salida
                    Case DrataLor.Estructuras.dcTipoObjeto.TraspasoAlmacen
                    Case DrataLor.Estructuras.dcTipoObjeto.TicketAtencion
                    Case DrataLor.Estructuras.dcTipoObjeto.OrdenTrabajo
                    Case DrataLor.Estructuras.dcTipoObjeto.ConclusionTicketAtencion
                    Case DrataLor.Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo
                    Case DrataLor.Estructuras.dcTipoObjeto.Registro
                    Case DrataLor.Estructuras.dcTipoObjeto.PerdidaCambiariaCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.PerdidaCambiariaProveedor
                    Case DrataLor.Estructuras.dcTipoObjeto.UtilidadCambiariaCliente
                    Case DrataLor.Estructuras.dcTipoObjeto.UtilidadCambiariaProveedor
                    Case Else
                        resultado = 0
                End Select
                If resultado = 1 Then
                    ' The type column is read twice, once formatted by MostrarTipoObjeto for
                    ' display and once passed raw; the last four arguments are always False and
                    ' empty strings.
                    AddListItem(drDeo.Item(StringResolver.Decode(-2072638336)), FormManager.Variables.MostrarTipoObjeto(drDeo.Item(StringResolver.Decode(-2072616119))), drDeo.Item(StringResolver.Decode(-2072614497)), drDeo.Item(StringResolver.Decode(-2072616119)), False, String.Empty, String.Empty, String.Empty)
                End If
            Next
        End Using

        ' Closes the batch opened by BeginListUpdate above.
        EndListUpdate(False)
    End Sub

    ''' <summary>
    ''' The base class's edit hook takes the same path as the edit command.
    ''' </summary>
    Protected Overrides Sub EditSelectedItem()
        EditSelected()
    End Sub

    Private Sub EditSelected()
        Dim ls As Long = FormManager.Functions.ItemID(ItemListView)
        ' A zero id means there is no item to open, so no form is shown.
        If ls = 0 Then Exit Sub
        ' CInt parses the focused item's third column as an integer and throws if that text is not
        ' numeric. RegionTablero and the codes 205, 206, 218 and 220 open the first form; every
        ' other type opens the second. Both calls pass RecordId, the item id, AddListItem as the
        ' callback and ObjectType.
        Select Case CInt(ItemListView.FocusedItem.SubItems(2).Text)
            Case DrataLor.Estructuras.dcTipoObjeto.RegionTablero, 205, 206, 218, 220
                FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587353), RecordId, ls, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)
            Case Else
                FormManager.OpenOrFocusForm(StringResolver.Decode(-2072588146), RecordId, ls, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)
        End Select
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            ' The name is decoded on every read; nothing is cached.
            Return StringResolver.Decode(-2072596243)
        End Get
    End Property
End Class
