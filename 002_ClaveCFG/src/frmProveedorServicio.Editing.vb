' Partial form class that saves a provider-service record, switches content 1 in and out of edit
' mode, and turns selection-dialog picks into list view items, button captions and capture-grid
' lines. A select or clear button's name ends in a two-digit part number. ShowSelectionDialog
' passes that part to SeleccionGeneral with FillSelection as the callback, and FillSelection uses
' it to choose the target control. Every editing path marks entry 1 of GetRecordList as flagged.
' Cancelar reads that flag to decide whether to reload the stored values. MostrarGuardar sets grid
' locking, the tool strip button and the photo panel from the edit state and ServiceType.
Partial Public Class frmProveedorServicio
    Inherits frmDatos

#Region "Declaraciones"
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Loads the header row for Indice, creating it when absent, then sets its name and saves it. A
    ''' new header gets two companion rows, one of object type tpProveedorServicio and one of type
    ''' tpProveedorServicioLinea. An existing header has its tpProveedorServicio row updated with
    ''' the two type arguments. The key read back from the saved header is returned, so for a new
    ''' record the result comes from the row, not from the Indice passed in.
    ''' </summary>
    Private Function SaveProviderService(ByVal Nombre As String, ByVal Indice As Long, ByVal EmpresaProveedor As Long, ByVal TipoProveedorServicio As Byte, ByVal TipoProveedor As Byte) As Long
        ' Set only when the header row had to be created; it chooses between inserting the
        ' companion rows and updating them.
        Dim NuevoProveedorServicio As Boolean = False
        Dim IndiceLinea As Long

        'Obtener el proveedorservicio
        Using Tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072591166) & Indice, StringResolver.Decode(-2072590567), True, True)
            Dim Fila As DataRow = Nothing
            ' No stored row matches Indice, so a header row is built with the company and the
            ' ProveedorServicio workflow, Servicio phase and Primera stage.
            If Tabla.Rows.Count = 0 Then
                Fila = Tabla.NewRow
                Tabla.Rows.Add(Fila)
                ' Runs after the row joins the table and before the explicit assignments, so the
                ' values written below take precedence over anything it fills in.
                FormManager.Connection.ValoresPredeterminados(Tabla, Fila)
                Fila(StringResolver.Decode(-2072623281)) = Empresa
                Fila(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.flFlujoTrabajo.ProveedorServicio
                Fila(StringResolver.Decode(-2072621564)) = DrataLor.Estructuras.flFase.Servicio
                Fila(StringResolver.Decode(-2072623181)) = DrataLor.Estructuras.flEtapa.Primera

                NuevoProveedorServicio = True
            Else
                ' An existing header is edited in place; only the name and the flag column below
                ' change.
                Fila = Tabla.Rows(0)
            End If

            'Actualizamos los valores del proveedorservicio
            Fila(StringResolver.Decode(-2072614497)) = Nombre
            Fila(StringResolver.Decode(-2072623977)) = 1
            FormManager.Connection.Guardar(StringResolver.Decode(-2072590567), True)
            ' Read only after Guardar, so for a new row it holds whatever the save wrote back;
            ' Indice then carries this key into the companion rows and the return value.
            Indice = CLng(Fila(StringResolver.Decode(-2072614484)))
            Fila = Nothing
        End Using

        ' Only a header created in this call gets companion rows; an existing one goes to the
        ' update branch.
        If NuevoProveedorServicio Then
            Using Tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072590579), StringResolver.Decode(-2072590567), True, True)
                Dim Fila As DataRow

                ' First companion row: it points at the header through Indice, carries order value
                ' 1 and object type tpProveedorServicio, and is the only row that stores the
                ' service type and provider type arguments.
                Fila = Tabla.NewRow
                Tabla.Rows.Add(Fila)
                FormManager.Connection.ValoresPredeterminados(Tabla, Fila)
                Fila(StringResolver.Decode(-2072623281)) = Indice
                Fila(StringResolver.Decode(-2072614497)) = 1
                Fila(StringResolver.Decode(-2072616119)) = 1
                Fila(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicio
                Fila(StringResolver.Decode(-2072621564)) = 1
                Fila(StringResolver.Decode(-2072623077)) = 1
                Fila(StringResolver.Decode(-2072630114)) = TipoProveedorServicio
                Fila(StringResolver.Decode(-2072588911)) = TipoProveedor
                Fila(StringResolver.Decode(-2072637979)) = 1
                Fila(StringResolver.Decode(-2072623977)) = 1
                FormManager.Connection.Guardar(StringResolver.Decode(-2072590567), False)
                ' IndiceLinea takes this row's key and is replaced by the second row's key after
                ' the next save.
                IndiceLinea = CLng(Fila(StringResolver.Decode(-2072614484)))

                ' Second companion row, same parent key but order value 2 and object type
                ' tpProveedorServicioLinea; it carries no type arguments.
                Fila = Tabla.NewRow
                Tabla.Rows.Add(Fila)
                FormManager.Connection.ValoresPredeterminados(Tabla, Fila)
                Fila(StringResolver.Decode(-2072623281)) = Indice
                Fila(StringResolver.Decode(-2072614497)) = 1
                Fila(StringResolver.Decode(-2072616119)) = 2
                Fila(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicioLinea
                Fila(StringResolver.Decode(-2072621564)) = 1
                Fila(StringResolver.Decode(-2072623077)) = 2
                Fila(StringResolver.Decode(-2072637979)) = 1
                Fila(StringResolver.Decode(-2072623977)) = 1
                FormManager.Connection.Guardar(StringResolver.Decode(-2072590567), True)
                IndiceLinea = CLng(Fila(StringResolver.Decode(-2072614484)))
            End Using
        Else
            'En caso contrario, actualizamos los valores
            Using Tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072590494) & Indice & StringResolver.Decode(-2072623250) & DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicio, StringResolver.Decode(-2072590567), True, True)
                With Tabla.Rows(0)
                    IndiceLinea = CLng(.Item(StringResolver.Decode(-2072614484)))
                    ' Only the two type fields change on an existing record; the order and flag
                    ' values set at creation are left as they were.
                    .Item(StringResolver.Decode(-2072630114)) = TipoProveedorServicio
                    .Item(StringResolver.Decode(-2072588911)) = TipoProveedor
                End With
                FormManager.Connection.Guardar(StringResolver.Decode(-2072590567), True)
            End Using

            ' Same lookup for the tpProveedorServicioLinea row, with the same requirement that the
            ' row exists.
            Using Tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072590411) & Indice & StringResolver.Decode(-2072623250) & DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicioLinea, StringResolver.Decode(-2072590567), True, True)
                With Tabla.Rows(0)
                    IndiceLinea = CLng(.Item(StringResolver.Decode(-2072614484)))
                End With
                FormManager.Connection.Guardar(StringResolver.Decode(-2072590567), True)
            End Using
        End If

        Return Indice
    End Function
#End Region

    ''' <summary>
    ''' For content 1, hands focus to both customer code controls, the second list view and the
    ''' third text box, then shows the save controls. Any other index only shows the save controls.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                GetCustomerCode1().DarFoco()
                GetCustomerCode2().DarFoco()

                FormManager.Functions.DarFoco(GetListView2(), False)
                FormManager.Functions.DarFoco(GetTextBox3(), False)
        End Select

        MostrarGuardar(True)
    End Sub

#Region "Guardar/Cancelar"
    Protected Overloads Overrides Sub Cancelar()
        ' Reloading happens only when content 1 was flagged as changed, so cancelling with no
        ' edits skips ConfigurarControles. The flag is cleared first.
        If Me.GetRecordList().IsFlaggedById(1) Then
            Me.GetRecordList().SetFlaggedById(1, False)
            Me.RestoreRecord(1)
        End If

        'Mostramos los controles de guardado
        MostrarGuardar(False)
    End Sub

    ''' <summary>Loads the tab's stored values again, over the cancelled edits.</summary>
    Private Sub RestoreRecord(ByVal IndiceContenido As Long)
        ' Unlocks the entry before ConfigurarControles rewrites the controls for that content
        ' index.
        GetRecordList().SetLockedById(IndiceContenido, False)
        ConfigurarControles(IndiceContenido)
    End Sub
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' This value is passed as the reference name to MensajePantallaReferencia when an item is
    ''' removed from the list.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringResolver.Decode(-2072590454)
        End Get
    End Property
#End Region

#Region "Eventos"
    Private Sub OnSelectButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The last two characters of the button name give the part number; for example a name
        ' ending in 01 opens part 1. A name not ending in two digits makes CInt throw. No service
        ' key is passed, so IndiceServicio is 0.
        Dim Datos As String = CType(sender, Button).Name
        ShowSelectionDialog(CInt(Datos.Substring(Datos.Length - 2)), 0)
    End Sub

    Private Sub OnClearButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Same two-digit suffix convention as the select button, here choosing which list to
        ' remove from.
        Dim Datos As String = CType(sender, Button).Name
        RemoveListItem(CInt(Datos.Substring(Datos.Length - 2)))
    End Sub

    ''' <summary>
    ''' Each part opens SeleccionGeneral with FillSelection as the callback and the same part
    ''' number, which comes back to FillSelection to pick the target control. Parts 2 to 4 build a
    ''' filter string from workflow, phase and stage; part 4 uses the Segunda stage instead of
    ''' Primera.
    ''' </summary>
    Private Sub ShowSelectionDialog(ByVal Parte As Integer, ByVal IndiceServicio As Long)
        Dim SelectedItems = New Collection
        ' Starts empty. Part 1 fills it from the first list view before opening the dialog; parts
        ' 2 and 3 pass Nothing instead.
        Dim ListadoSalto As Long() = {}
        Dim Elemento As DrataLor.Estructuras.celValores

        Select Case Parte
            Case 1
                'Agrupación
                FormManager.Functions.ProcesarIndiceSaltar(ListadoSalto, GetListView1())
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.UsuarioProveedor, Empresa, 0, 0, AddressOf FillSelection, False, 1, String.Empty, Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicio), FindForm, ListadoSalto, False)
            Case 2
                'Producto
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.PedidoProducto, Empresa, 0, CLng(GetButton4().Tag), AddressOf FillSelection, True, 2, StringResolver.Decode(-2072590360) & DrataLor.Estructuras.flFlujoTrabajo.ProveedorServicio & StringResolver.Decode(-2072623236) & DrataLor.Estructuras.flFase.Servicio & StringResolver.Decode(-2072622648) & DrataLor.Estructuras.flEtapa.Primera, Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicio), FindForm, Nothing, False)
            Case 3
                'Servicios
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.PedidoProducto, Empresa, 0, CLng(GetButton5().Tag), AddressOf FillSelection, True, 3, StringResolver.Decode(-2072590360) & DrataLor.Estructuras.flFlujoTrabajo.ProveedorServicio & StringResolver.Decode(-2072623236) & DrataLor.Estructuras.flFase.Servicio & StringResolver.Decode(-2072622648) & DrataLor.Estructuras.flEtapa.Primera, Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tpProveedorServicio), FindForm, Nothing, False)
            Case 4
                'Proveedor de productos
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.UsuarioProveedorProductos, Empresa, IndiceServicio, 0, AddressOf FillSelection, True, 4, StringResolver.Decode(-2072590360) & DrataLor.Estructuras.flFlujoTrabajo.ProveedorServicio & StringResolver.Decode(-2072623236) & DrataLor.Estructuras.flFase.Servicio & StringResolver.Decode(-2072622648) & DrataLor.Estructuras.flEtapa.Segunda, Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tpProveedorProductos), FindForm, ListadoSalto, False)
            Case 5
                'A Proveedor de productos
                SelectedItems.Add(New DrataLor.Estructuras.celValores(-1, StringResolver.Decode(-2072590924), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.ProveedorProveedorServicio, Empresa, IndiceServicio, 0, AddressOf FillSelection, True, 5, StringResolver.Decode(-2072623455), SelectedItems, 0, False, String.Empty, FormManager.Variables.MostrarTipoActividad(11), FindForm, ListadoSalto, False)
        End Select

        'Dispose Collection.
        While SelectedItems.Count > 0
            ' Collection is 1-based, so Item(Count) is the last entry; disposing and removing from
            ' the end keeps the remaining positions valid until the loop empties it.
            Elemento = CType(SelectedItems.Item(SelectedItems.Count), DrataLor.Estructuras.celValores)
            Elemento.Dispose()
            SelectedItems.Remove(SelectedItems.Count)
        End While
    End Sub

    ''' <summary>
    ''' Callback for SeleccionGeneral. Part 1 appends every selected value to the first list view.
    ''' Parts 2 to 5 use only the first selected value. Each path that changes something flags
    ''' content 1 as modified.
    ''' </summary>
    Private Sub FillSelection(ByVal IndiceContenido As Long, ByVal Parte As Integer, ByVal ValoresSeleccionados As Collection, ByRef CambioPedido As Boolean)
        Dim actGeneral As DrataLor.Estructuras.celValores
        Dim elementoLV As ListViewItem
        Dim ccEnumerador As DrataLor.Estructuras.celValores
        Dim lineaCapturada As objCaptura.Captura.capLinea
        Dim ListaDestino As ListView = Nothing

        Select Case Parte
            Case 1
                'Agrupación
                Select Case Parte
                    Case 1
                        'Grupos
                        ListaDestino = GetListView1()
                End Select

                ' Each item is keyed by a fixed prefix plus its Indice, so picking the same value
                ' twice adds it only once.
                For Each ccEnumerador In ValoresSeleccionados
                    'Comprobamos que no está en la lista
                    If Not ListaDestino.Items.ContainsKey(StringResolver.Decode(-2072622682) & ccEnumerador.Indice) Then
                        'Colocarlo a la lista
                        elementoLV = New ListViewItem

                        With elementoLV
                            ' The first column becomes the visible text, and Tag keeps the Indice
                            ' for code that reads the list back.
                            .Text = ccEnumerador.ColN(1)
                            .Tag = ccEnumerador.Indice
                            .Name = StringResolver.Decode(-2072622682) & ccEnumerador.Indice
                        End With

                        'Añadirlo al listview
                        ListaDestino.Items.Add(elementoLV)
                        elementoLV = Nothing
                    End If
                Next

                FormManager.Functions.DarFoco(ListaDestino, False)
                GetRecordList().SetFlaggedById(1, True)

            Case 2, 3, 4, 5
                'Producto
                If ValoresSeleccionados.Count = 0 Then Exit Sub
                ' ValoresSeleccionados is a 1-based Collection, so index 1 is the first selected
                ' value.
                actGeneral = CType(ValoresSeleccionados(1), DrataLor.Estructuras.celValores)

                Select Case Parte
                    Case 2
                        GetButton4().Text = actGeneral.ColN(1)
                        GetButton4().Tag = actGeneral.Indice
                    Case 3
                        GetButton5().Text = actGeneral.ColN(1)
                        GetButton5().Tag = actGeneral.Indice
                    Case 4
                        ' If any line of the first capture grid already carries this ID, the
                        ' method returns without changing or flagging anything, so one provider
                        ' cannot appear on two lines.
                        For Each lineaCapturada In GetCapture1().Lineas
                            If lineaCapturada.ID = actGeneral.Indice Then Exit Sub
                        Next

                        ' IndiceContenido identifies the grid line being edited; that line's shown
                        ' value and ID are replaced with the selection.
                        lineaCapturada = CType(GetCapture1().Lineas.Item(CType(IndiceContenido, Object)), objCaptura.Captura.capLinea)
                        lineaCapturada.Valor(StringResolver.Decode(-2072589798)) = actGeneral.ColN(1)
                        lineaCapturada.ID = actGeneral.Indice
                        lineaCapturada = Nothing
                    Case 5
                        ' Same duplicate check and line update as part 4, applied to the second
                        ' capture grid.
                        For Each lineaCapturada In GetCapture2().Lineas
                            If lineaCapturada.ID = actGeneral.Indice Then Exit Sub
                        Next

                        lineaCapturada = CType(GetCapture2().Lineas.Item(CType(IndiceContenido, Object)), objCaptura.Captura.capLinea)
                        lineaCapturada.Valor(StringResolver.Decode(-2072589798)) = actGeneral.ColN(1)
                        lineaCapturada.ID = actGeneral.Indice
                        lineaCapturada = Nothing
                End Select

                'Marcar el contenido como que ha cambiado.
                GetRecordList().SetFlaggedById(1, True)

        End Select
    End Sub

    ''' <summary>
    ''' Only part 1 removes anything, through QuitarElemento with a message built from the form
    ''' name; the change flag is set for every part.
    ''' </summary>
    Private Sub RemoveListItem(ByVal Parte As Integer)
        Select Case Parte
            Case 1
                'Quitar el elemento de la lista
                FormManager.Functions.QuitarElemento(GetListView1(), FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 1, String.Empty))
        End Select

        'Marcar el contenido como que ha cambiado.
        GetRecordList().SetFlaggedById(1, True)
    End Sub
#End Region

#Region "Funciones"
    ''' <summary>
    ''' The base class runs first. The customer code controls take Nuevo, not Valor, so their state
    ''' follows whether the record is new. Both capture grids are locked whenever Valor is False.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)

        'Mostrar los controles de guardado
        GetCustomerCode1().MostrarGuardar(Nuevo, False)
        GetCustomerCode2().MostrarGuardar(Nuevo, False)
        GetCustomerCode3().MostrarGuardar(Nuevo, False)
        'Ponemos los controles del grid en modo edición
        GetCapture1().Bloqueado = Not Valor
        GetCapture2().Bloqueado = Not Valor

        'Colocar los botones
        FormManager.Functions.BotonVisible(GetToolStrip1(), StringResolver.Decode(-2072589366), Not Valor And ServiceType = DrataLor.Estructuras.srTipoProveedorServicio.Proveedor, False)

        'Mostrar u ocultar la foto
        GetPanel5().Visible = Valor And ServiceType = DrataLor.Estructuras.srTipoProveedorServicio.Producto
        GetPanel5().SendToBack()

    End Sub

    ''' <summary>
    ''' Handles a modification of the third customer code control: flags content 1 and moves focus
    ''' to the first grid.
    ''' </summary>
    Private Sub OnFocusEntered(ByVal sender As System.Object, ByVal Valor As Boolean) Handles CustomerCode3.Modificado
        Me.GetRecordList().SetFlaggedById(1, True)
        FormManager.Functions.DarFoco(Me.GetGrid1(), False)
    End Sub

    ''' <summary>
    ''' A modification of the first or second customer code control only flags content 1; focus is
    ''' not moved.
    ''' </summary>
    Private Sub OnFocusLeft(ByVal sender As System.Object, ByVal Valor As Boolean) Handles CustomerCode1.Modificado, CustomerCode2.Modificado
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub
#End Region


#Region "Eventos Parte 2"
    Protected Overloads Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        ' A disposed form skips both the base handler and the save.
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)

        'Comprobar qué botón/función se ha pulsado
        Select Case mNombre
            ' Same button name that MostrarGuardar shows or hides on the tool strip, so this save
            ' is reachable only when that button is visible.
            Case StringResolver.Decode(-2072589366)
                SaveDocument()
        End Select
    End Sub
#End Region


End Class
