' Edits one folio record and the two lists attached to it: the record's concepts and its payment
' methods. Cargar builds the toolbars and list columns, and opening a tab calls FichaBuild and
' then FichaRefresh. Loading the record's data is driven by tab 1, which also fills both lists.
' Each tab has enabled, flagged and locked states in GetRecordList(). Enabled means the tab is
' built, flagged means it has unsaved edits, and locked means it is already loaded. Guardar and
' Cancelar unlock tab 1 so that FichaRefresh reloads it, and rows in either list are added or
' edited in a modal child form.
#Region "Importaciones"
Imports DrataLor.Estructuras
Imports DrataLor.Constantes
Imports objCaptura
Imports objFichas
Imports objContenidos

#End Region

Public Class frmFolioDocumento

#Region "Declare"
    ''' <summary>
    ''' Document type of the record. Cargar sets it from its argument, and loading tab 1 replaces it
    ''' with the stored value. It then drives the list queries, the child forms, the window label
    ''' and the type written into a new row.
    ''' </summary>
    Private mTipoDocumento As dcTipoObjeto
#End Region

#Region "Carga"
    ''' <summary>
    ''' The mTipoDocumento parameter shadows the field of the same name, so the field has to be
    ''' assigned through Me.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, Opcion2, mTipoObjetoPropietario)
        ' The Long argument is converted implicitly to dcTipoObjeto.
        Me.mTipoDocumento = mTipoDocumento

        FichaBuild()
        TerminarCarga()

        TituloVentana(lblMetodosPago)
        txtFolio.CharacterCasing = CharacterCasing.Upper
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the tab is built and refreshed, and is cleared before the base
        ' class handles the click.
        Cargando = True

        FichaBuild(IndiceContenido)
        FichaRefresh(IndiceContenido)

        ' Tabs 1, 2 and 3 put focus on the concepts summary, the concepts list and the payment
        ' methods list respectively.
        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(lstDocumentoConceptos, False)
            Case 2
                Functions.DarFoco(ListView1, False)
            Case 3
                Functions.DarFoco(List_Contenedor, False)
        End Select

        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Called with 0, it builds the form chrome once at load. Called with a tab number, it only
    ''' marks that tab as built.
    ''' </summary>
    Private Sub FichaBuild(Optional ByVal IndiceContenido As Long = 0)
        If IndiceContenido = 0 Then
            'Barra Botones
            BotonGeneral(Toolbar_Principal)

            ' The configuration menu entry is added only while the record list has no items yet.
            If GetRecordList().GetItemCount() = 0 Then AgregarMenuConfig((gDocumentos & " " & gFolios), 1, 1)

            'Lista Conceptos
            If ListView1.Columns.Count = 0 Then
                ' The column checks here and the item-count checks on the toolbars below make it
                ' harmless to build twice, because nothing is duplicated.
                Languages.AgregarColumna(Nombre, ListView1, Constantes.Nombre, 1, 80, HorizontalAlignment.Left, String.Empty)
                Languages.AgregarColumna(Nombre, ListView1, "Folio(s)", 2, 350, HorizontalAlignment.Left, String.Empty)
            End If

            'Lista MetodosPago
            If List_Contenedor.Columns.Count = 0 Then
                Languages.AgregarColumna(Nombre, List_Contenedor, Constantes.Nombre, 1, 80, HorizontalAlignment.Left, String.Empty)
                Languages.AgregarColumna(Nombre, List_Contenedor, "Folio(s)", 2, 350, HorizontalAlignment.Left, String.Empty)
            End If

            'Toolbar Concepto
            If toolbarControles.Items.Count = 0 Then
                AddSeparator(toolbarControles, StringDecoder.Decode(-2072617850))
                ' Every button routes to BarraBotonClick, and BotonClick tells them apart by the
                ' name passed here, such as Agregar or EliminarConcepto.
                AddToolStripButton(String.Empty, toolbarControles, Agregar, 8, Comun.Opciones, String.Empty, 0, AddressOf BarraBotonClick, 1)

                AddToolStripButton(String.Empty, toolbarControles, Editar, 2, Comun.AgregarConcepto, String.Empty, 0, AddressOf BarraBotonClick, 1)
                AddToolStripButton(String.Empty, toolbarControles, EliminarConcepto, 3, StringDecoder.Decode(-2072617195), String.Empty, 0, AddressOf BarraBotonClick, 1)
            End If

            'Toolbar Pago
            If toolbarControles2.Items.Count = 0 Then
                AddSeparator(toolbarControles2, StringDecoder.Decode(-2072617850))
                AddToolStripButton(String.Empty, toolbarControles2, MasContenedor, 8, Comun.Opciones, String.Empty, 0, AddressOf BarraBotonClick, 1)

                AddToolStripButton(String.Empty, toolbarControles2, EditarContenedor, 2, Comun.AgregarConcepto, String.Empty, 0, AddressOf BarraBotonClick, 1)
                AddToolStripButton(String.Empty, toolbarControles2, MenosContenedor, 3, StringDecoder.Decode(-2072617195), String.Empty, 0, AddressOf BarraBotonClick, 1)
            End If

            ' The save button stays hidden until Modificar or a new record shows it.
            MostrarGuardar(False)
        Else
            ' A tab that is already enabled has been built, so the method leaves early and does no
            ' repeated work.
            If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub

            GetRecordList().SetEnabledById(IndiceContenido, True)

        End If

    End Sub

    ''' <summary>
    ''' A tab loads only while it is unlocked, and each run locks it again at the end.
    ''' </summary>
    Private Sub FichaRefresh(Optional ByVal IndiceContenido As Long = 0)
        Dim ListaItem As ListViewItem
        Dim DatosRow As DataRow

        ' A locked tab is already loaded. Guardar and Cancelar unlock tab 1 before calling this to
        ' force a reload.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' A new record has nothing to read. Tab 1 is enabled, marked clean and locked, and the
        ' save button is shown.
        If Nuevo = True Then
            FichaBuild(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)

        Else

            Select Case IndiceContenido

                ' Only tab 1 queries anything, and it fills both lists too, so tabs 2 and 3 are
                ' only marked clean and locked below.
                Case 1
                    ' Abre conexion
                    Using DatosTabla As DataTable = Connection.Consultar("select * from " & Tablas.Folio & " where " & CampoIndice & " = " & Indice, True)

                        Connection.CargarCamposVentana(Me, Campos, DatosTabla, Tablas.Folio, False)

                        ' Rows(0) takes the single row matched by the record index.
                        With DatosTabla.Rows(0)
                            mTipoDocumento = .Item(CampoTipo)

                            ' The window label shows the document type that was read from the
                            ' stored row.
                            lblMetodosPago.Text = Variables.MostrarTipoObjeto(mTipoDocumento)
                        End With
                    End Using

                    Dim strNombreDocumento As String = String.Empty
                    ' Only the first six search types give a table name. Every other type leaves
                    ' strNombreDocumento empty, and that empty value is still passed to the
                    ' procedure. For example, with BusquedaFactura and Empresa = 3, the command
                    ' starts with "exec spFoliosConcepto 3" and ends with Tablas.Factura.
                    Select Case mTipoDocumento
                        Case dcTipoObjeto.BusquedaFactura
                            strNombreDocumento = Tablas.Factura
                        Case dcTipoObjeto.BusquedaRemision
                            strNombreDocumento = Tablas.Remision
                        Case dcTipoObjeto.BusquedaCancelacionFiscal
                            strNombreDocumento = StringDecoder.Decode(-2072634268)
                        Case dcTipoObjeto.BusquedaCancelacionAdministrativa
                            strNombreDocumento = StringDecoder.Decode(-2072634286)
                        Case dcTipoObjeto.BusquedaOrdendeCompra
                            strNombreDocumento = StringDecoder.Decode(-2072634304)
                        Case dcTipoObjeto.BusquedaCotizaciones
                            strNombreDocumento = StringDecoder.Decode(-2072634178)
                        Case dcTipoObjeto.BusquedaNotasCredito
                        Case dcTipoObjeto.BusquedaNotasCargo
                        Case dcTipoObjeto.BusquedaPagosCliente
                        Case dcTipoObjeto.BusquedaPagosProveedor
                        Case dcTipoObjeto.BusquedaComplementoPago
                        Case dcTipoObjeto.BusquedaDevoluciones
                        Case dcTipoObjeto.BusquedaPedidos
                        Case dcTipoObjeto.BusquedaEntradasAlmacen
                        Case dcTipoObjeto.BusquedaSalidasAlmacen
                        Case dcTipoObjeto.BusquedaTraspasos
                        Case dcTipoObjeto.BusquedaAnticipos
                    End Select

                    ' Abre conexion
                    Using DatosTabla As DataTable = Connection.Consultar("exec spFoliosConcepto " & Empresa & StringDecoder.Decode(-2072634152) & strNombreDocumento, True)

                        ' The summary list is cleared before filling, so a reload never duplicates
                        ' its rows.
                        lstDocumentoConceptos.Items.Clear()
                        For Each DatosRow In DatosTabla.Rows
                            ListaItem = New ListViewItem
                            With ListaItem
                                ' The fields are joined with " - ". A row with Concepto "FAC",
                                ' Descripción "Factura" and Cantidad 10 shows as "FAC - Factura -
                                ' 10".
                                .Text = CStr(DatosRow("Concepto")) & " - " & CStr(DatosRow("Descripción")) & " - " & CStr(DatosRow("Cantidad"))
                                .Tag = CLng(DatosRow(CampoIndice))
                                ' The key is Campo_Indice followed by the row index, so index 42
                                ' gets Campo_Indice & "42". This lets the ListView find the item
                                ' by key.
                                .Name = Campo_Indice & CStr(DatosRow(CampoIndice))
                            End With

                            lstDocumentoConceptos.Items.Add(ListaItem)
                            ListaItem = Nothing
                        Next
                    End Using

                    ' For the listed types, the record-list entry keyed Documento.Serie &
                    ' Documento.Es is removed and the list is highlighted. Any other type leaves
                    ' the entry in place.
                    If GetRecordList().Items.Contains(Documento.Serie & Documento.Es) Then
                        Select Case mTipoDocumento
                            Case dcTipoObjeto.Cliente, dcTipoObjeto.Proveedor, dcTipoObjeto.Factura, dcTipoObjeto.Remision, dcTipoObjeto.NotaCredito, dcTipoObjeto.PagoCliente, dcTipoObjeto.PagoProveedor, dcTipoObjeto.BusquedaPagosCliente, dcTipoObjeto.BusquedaPagosProveedor, dcTipoObjeto.BusquedaComplementoPago, dcTipoObjeto.BusquedaDevoluciones, dcTipoObjeto.BusquedaTraspasos, dcTipoObjeto.OrdenCompra, dcTipoObjeto.ComplementoPago, dcTipoObjeto.Anticipo, dcTipoObjeto.Producto, dcTipoObjeto.Cotizacion, dcTipoObjeto.BusquedaFactura, dcTipoObjeto.BusquedaOrdendeCompra, dcTipoObjeto.BusquedaCancelacionFiscal, dcTipoObjeto.BusquedaCotizaciones, dcTipoObjeto.EntradaAlmacen, dcTipoObjeto.SalidaAlmacen, dcTipoObjeto.Traspaso, dcTipoObjeto.BusquedaAnticipos, dcTipoObjeto.BusquedaSalidasAlmacen, dcTipoObjeto.Pedido, dcTipoObjeto.BusquedaEntradasAlmacen, dcTipoObjeto.Devolucion
                                GetRecordList().RemoveItem(Documento.Serie & Documento.Es)
                                GetRecordList().SetHighlighted(True)
                        End Select
                    End If

                    ' Both lists are reloaded whenever tab 1 loads.
                    RefrescarConceptos()
                    RefrescarMetodosPago()

            End Select

            ' After loading, the tab is marked clean and locked, so later clicks on it skip the
            ' queries.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub

    ''' <summary>
    ''' The query is built from the company and the document type as an integer. Each returned row
    ''' adds an item whose text is the type column, with one subitem, and whose Tag is the row
    ''' index.
    ''' </summary>
    Private Sub RefrescarConceptos()
        Dim ListaItem As ListViewItem
        Dim UltimoIndice As Integer

        ' Abre conexion
        Using DatosTabla As DataTable = Connection.Consultar(StringDecoder.Decode(-2072630678) & Empresa & StringDecoder.Decode(-2072630621) & CInt(mTipoDocumento) & StringDecoder.Decode(-2072630635), True)
            ' The current selection is captured here and restored by SeleccionarUltimo after the
            ' rows are added, so the user keeps their place.
            Functions.ObtenerUltimo(ListView1, UltimoIndice, True)

            For Each DatosRow As DataRow In DatosTabla.Rows
                ListaItem = New ListViewItem
                With ListaItem
                    .Text = CStr(DatosRow(CampoTipo))
                    .SubItems.Add(CStr(DatosRow(StringDecoder.Decode(-2072623971))))
                    .Tag = CLng(DatosRow(CampoIndice))
                End With

                ListView1.Items.Add(ListaItem)
                ListaItem = Nothing
            Next

            Functions.SeleccionarUltimo(ListView1, UltimoIndice, False, False)
        End Using
    End Sub

    ''' <summary>
    ''' Works like RefrescarConceptos and shares the same query prefix, but the query ends
    ''' differently and fills List_Contenedor.
    ''' </summary>
    Private Sub RefrescarMetodosPago()
        Dim ListaItem As ListViewItem
        Dim UltimoIndice As Integer

        ' Abre conexion
        Using DatosTabla As DataTable = Connection.Consultar(StringDecoder.Decode(-2072630678) & Empresa & StringDecoder.Decode(-2072630621) & CInt(mTipoDocumento) & StringDecoder.Decode(-2072619000), True)
            Functions.ObtenerUltimo(List_Contenedor, UltimoIndice, True)

            For Each DatosRow As DataRow In DatosTabla.Rows
                ListaItem = New ListViewItem
                With ListaItem
                    .Text = CStr(DatosRow(CampoTipo))
                    .SubItems.Add(CStr(DatosRow(StringDecoder.Decode(-2072623971))))
                    .Tag = CLng(DatosRow(CampoIndice))
                End With

                List_Contenedor.Items.Add(ListaItem)
                ListaItem = Nothing
            Next

            Functions.SeleccionarUltimo(List_Contenedor, UltimoIndice, False, False)
        End Using
    End Sub
#End Region

#Region "Guardar Registro"

    ''' <summary>
    ''' Runs both checks on tab 1, which also writes the record, and then hands off to the base
    ''' class's Guardar.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits on tab 1 has nothing to save.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False
        If Not FichaRequired(1) Then Return False
        ' FichaValidate performs the actual write and sets Indice.
        If Not FichaValidate(1) Then Return False

        If Nuevo Then
            ' After a new record is stored, Indice goes back to 0 and the window is cleared.
            ' Refreshing tab 1 then takes the Nuevo branch, which readies the form for another
            ' entry.
            Indice = 0

            Functions.LimpiarVentana(Me)

            GetRecordList().SelectByNumber(1)

            GetRecordList().SetLockedById(1, False)
            FichaRefresh(1)
        Else
            ' An existing record stays on screen. Only the save button and the unsaved-edits flag
            ' are reset.
            MostrarGuardar(False)

            GetRecordList().SetFlaggedById(1, False)

        End If

        Return MyBase.Guardar

    End Function

    ''' <summary>
    ''' Returns True without checking when the tab has no unsaved edits.
    ''' </summary>
    Private Function FichaRequired(ByVal IndiceContenido As Long) As Boolean
        Dim ValidacionDatos As ValidacionCampo

        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ValidacionDatos = Connection.ValidarCamposVentana(Me, Campos, Tablas.Folio, False)

                If Not ValidacionDatos.Valido Then
                    ' On failure, the tab holding the invalid field is selected, a message is
                    ' shown, and that field gets focus before False is returned.
                    GetRecordList().SelectByNumber(ValidacionDatos.IndiceContenido)

                    MsgBox(Variables.MostrarSistema(gSubTitulo, ValidacionDatos.MensajeError), MsgBoxStyle.Information, gTitulo)

                    Functions.DarFoco(ValidacionDatos.Objeto, True)
                    Return False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Despite the name, this writes the record. A new record gets a fresh row, and an existing one
    ''' updates the row found by Indice.
    ''' </summary>
    Private Function FichaValidate(ByVal IndiceContenido As Long) As Boolean
        Dim DatosRow As DataRow

        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ' Abre conexion
                Using DatosTabla As DataTable = Connection.Consultar("select * from " & Tablas.Folio & " where " & CampoIndice & " = " & Indice, StringDecoder.Decode(-2072623920), True, True)

                    If Nuevo Then
                        DatosRow = DatosTabla.NewRow

                        ' Company and document type are set only on a new row, because the window
                        ' fields do not carry them.
                        DatosRow(Documento.Empresa & Documento.Es) = Empresa
                        DatosRow(CampoTipo) = mTipoDocumento

                        DatosTabla.Rows.Add(DatosRow)
                    Else
                        DatosRow = DatosTabla.Rows(0)
                    End If

                    ' Window field values are copied into the table, and Connection.Guardar then
                    ' stores them.
                    Connection.GuardarCamposVentana(Me, Campos, DatosTabla, Tablas.Folio, False)
                    Connection.Guardar(StringDecoder.Decode(-2072623920), True)

                    ' The index is read back from the saved row, so a new record's Indice points
                    ' at its stored row.
                    Indice = CLng(DatosRow(CampoIndice))
                    ' The record-list entry is updated with the type name and the window label.
                    ActualizarListaDatos(Indice, Variables.MostrarTipoObjeto(mTipoDocumento), Me.lblMetodosPago.Text, String.Empty, String.Empty, String.Empty, String.Empty)

                    DatosRow = Nothing
                End Using

        End Select

        Return True
    End Function
#End Region

#Region "Modificar Ficha"
    ''' <summary>
    ''' Any modification on any tab just shows the save button.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        MostrarGuardar(True)
    End Sub
#End Region

#Region "Cancelar Registro"
    Protected Overrides Sub Cancelar()
        ' Unsaved edits on tab 1 are thrown away by unlocking the tab and reloading it from the
        ' database.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            FichaRefresh(1)
        End If

        MostrarGuardar(False)
    End Sub
#End Region

#Region "BotonClick"
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Clicks that reach a form already disposed are ignored.
        If Me.IsDisposed Then Exit Sub

        'Botones Contenedor
        Select Case mNombre
            Case Agregar
                ListView1Modificar(True)
            Case Editar
                ListView1Modificar(False)
            Case EliminarConcepto
                ListView1Eliminar()

            Case MasContenedor
                ListView2Modificar(True)
            Case EditarContenedor
                ListView2Modificar(False)
            Case MenosContenedor
                ListView2Eliminar()
        End Select

        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub
#End Region

#Region "Propiedades del registro"
    ''' <summary>
    ''' The Nuevo and Indice locals shadow the form's own members. Indice is 0 for a new concept, or
    ''' the selected item's ID when editing, and nothing happens when no item is selected.
    ''' </summary>
    Private Sub ListView1Modificar(Optional ByVal Nuevo As Boolean = False)
        Dim Indice As Long

        If Not Nuevo Then
            Indice = Functions.ItemID(ListView1)
            If Indice = 0 Then Exit Sub

        Else
            Indice = 0

        End If

        ' The child form opens modally with this document type. The list is refreshed after it
        ' closes, however it was closed.
        Using ObjetoVentana As New frmFolioConcepto
            With ObjetoVentana
                .Cargar(Indice, Empresa, mTipoDocumento, 0, TipoObjetoPropietario)
                .ShowDialog(Me)

                RefrescarConceptos()
            End With
        End Using


    End Sub

    ''' <summary>
    ''' Same flow as ListView1Modificar, but it opens frmFolioMetodoPago and refreshes the payment
    ''' methods list.
    ''' </summary>
    Private Sub ListView2Modificar(Optional ByVal Nuevo As Boolean = False)
        Dim Indice As Long

        If Not Nuevo Then
            Indice = Functions.ItemID(List_Contenedor)
            If Indice = 0 Then Exit Sub

        Else
            Indice = 0
        End If

        Using ObjetoVentana As New frmFolioMetodoPago
            With ObjetoVentana
                .Cargar(Indice, Empresa, mTipoDocumento, 0, TipoObjetoPropietario)
                .ShowDialog(Me)

                RefrescarMetodosPago()
            End With
        End Using


    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. It then sets Estatus to 0 on the
    ''' selected row instead of deleting it, and reloads the list.
    ''' </summary>
    Private Sub ListView1Eliminar()
        Dim Indice As Long
        Dim Mensaje As String

        Indice = Functions.ItemID(ListView1)
        If Indice = 0 Then Exit Sub

        Mensaje = Languages.MensajePantallaReferencia(Nombre, AccionGeneral, 4, String.Empty)

        LastMessageResult = MsgBox(Mensaje, MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, gTitulo)
        If LastMessageResult = MsgBoxResult.No Then Exit Sub

        ' Abre conexion
        Connection.Ejecutar("update " & Tablas.FolioConcepto & " set Estatus = 0 where " & CampoIndice & "  = " & Indice & StringDecoder.Decode(-2072618526), False)

        RefrescarConceptos()
    End Sub

    ''' <summary>
    ''' Same as ListView1Eliminar but works on List_Contenedor, uses message 5, and updates the same
    ''' Tablas.FolioConcepto table.
    ''' </summary>
    Private Sub ListView2Eliminar()
        Dim Indice As Long
        Dim Mensaje As String

        Indice = Functions.ItemID(List_Contenedor)
        If Indice = 0 Then Exit Sub

        Mensaje = Languages.MensajePantallaReferencia(Nombre, AccionGeneral, 5, String.Empty)

        LastMessageResult = MsgBox(Mensaje, MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, gTitulo)
        If LastMessageResult = MsgBoxResult.No Then Exit Sub

        ' Abre conexion
        Connection.Ejecutar("update " & Tablas.FolioConcepto & " set Estatus = 0 where " & CampoIndice & "  = " & Indice & StringDecoder.Decode(-2072618526), False)

        RefrescarMetodosPago()
    End Sub

    ''' <summary>
    ''' A double-click edits the selected concept.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ListView1Modificar(False)
    End Sub

    ''' <summary>
    ''' A double-click edits the selected payment method.
    ''' </summary>
    Private Sub List_Contenedor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List_Contenedor.DoubleClick
        ListView2Modificar(False)
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        Select Case e.KeyData
            ' Enter edits the selected row. SuppressKeyPress stops the key from being processed
            ' further.
            Case Keys.Return
                ListView1Modificar(False)
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub List_Contenedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles List_Contenedor.KeyDown
        Select Case e.KeyData
            ' Enter edits the selected payment method, as in ListView1_KeyDown.
            Case Keys.Return
                ListView2Modificar(False)
                e.SuppressKeyPress = True
        End Select
    End Sub


#End Region

End Class
