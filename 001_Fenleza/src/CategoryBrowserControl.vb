' A Windows Forms user control that shows a category tree beside a list of items for the selected
' category, each with its own add, edit and delete toolbar. LoadForContext stores mlngAmuleto,
' which keys every tree query and opened form, and on the first call builds the toolbars, the list
' column and the tree. mblnCargado blocks the AfterSelect and splitter handlers until that load is
' done. Selecting a node fills the list through LoadItemsList. Edits open a shared editor form
' whose save callback, OnSaved, refreshes only the list.
#Region " Bibliotecas "
Imports System.ComponentModel
#End Region

Public NotInheritable Class CategoryBrowserControl

#Region " Código generado por el Diseñador "

    Public Sub New()
        MyBase.New()
        ' Double buffering and user painting are switched on before InitializeComponent, so the
        ' child controls are created with the final styles.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        MyBase.UpdateStyles()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    Private mblnCargado As Boolean = False
    Private mlngAmuleto As Long
    ''' <summary>
    ''' Whether primeraVez is true or false, mlngAmuleto is updated. Toolbars and the tree are
    ''' rebuilt only when primeraVez is true or the control has never loaded, so a later call with a
    ''' new value and primeraVez false keeps the old tree.
    ''' </summary>
    Public Sub LoadForContext(ByVal primeraVez As Boolean, ByVal amuleto As Long)
        mlngAmuleto = amuleto
        If primeraVez Or Not mblnCargado Then
            Call AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            Call ConfigureToolbars()
            Call LoadCategoryTree()
            mblnCargado = True
        End If
    End Sub

    ''' <summary>
    ''' This value is the key for every language lookup, message and toolbar or column registration
    ''' in this control.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Nombre = StringDecoder.GetString(-943711414)
        End Get
    End Property
    ''' <summary>
    ''' Each block checks its collection count first, so repeated loads do not add duplicate buttons
    ''' or columns.
    ''' </summary>
    Private Sub ConfigureToolbars()

        ' Herramientas
        If Me.TreeToolStrip.Items.Count = 0 Then
            ' The three tree buttons share one handler, which tells them apart by the item Name
            ' passed as the third argument.
            Call AppGlobals.AddToolStripSeparator(Me.TreeToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.TreeToolStrip, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf TreeToolStripButton_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.TreeToolStrip, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf TreeToolStripButton_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.TreeToolStrip, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf TreeToolStripButton_Click, String.Empty, 1)
        End If

        ' Acciones de la lista
        If Me.ListToolStrip.Items.Count = 0 Then
            Call AppGlobals.AddToolStripSeparator(Me.ListToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            ' Only the first list button is registered with Me.Nombre. The other buttons pass
            ' String.Empty.
            Call AppGlobals.AddToolStripButton(Me.Nombre, Me.ListToolStrip, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf ListToolStripButton_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.ListToolStrip, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf ListToolStripButton_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, Me.ListToolStrip, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf ListToolStripButton_Click, String.Empty, 1)
        End If
        If Me.ItemsListView.Columns.Count = 0 Then
            Call AppGlobals.Languages.AgregarColumna(Me.Nombre, Me.ItemsListView, StringDecoder.GetString(-943692250), 1, 400, HorizontalAlignment.Left, String.Empty)
        End If

    End Sub
    Private Sub TreeToolStripButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        ' The names matched here must equal the names given to the buttons in ConfigureToolbars.
        ' The first button creates a child category, the second edits the selected one, and the
        ' third deletes at tree level 1.
        Select Case DirectCast(eventSender, ToolStripItem).Name
            Case StringDecoder.GetString(-943642693)
                Call EditCategory(True)
            Case StringDecoder.GetString(-943684645)
                Call EditCategory(False)
            Case StringDecoder.GetString(-943684690)
                Call DeleteSelected(1)
        End Select
    End Sub
    Private Sub ListToolStripButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        ' Same name mapping as the tree toolbar, but it works on list items (models): create,
        ' edit, delete at level 2.
        Select Case DirectCast(eventSender, ToolStripItem).Name
            Case StringDecoder.GetString(-943642693)
                Call EditModel(True)
            Case StringDecoder.GetString(-943684645)
                Call EditModel(False)
            Case StringDecoder.GetString(-943684690)
                Call DeleteSelected(2)
        End Select
    End Sub
    ''' <summary>
    ''' The key goes into Name so that TreeNodes.Find can locate the node later, and the GUID is
    ''' stored in Tag. A Tag of 0 marks the root, and the other methods refuse to edit or delete it.
    ''' </summary>
    Private Function CreateNode(ByVal stecKey As String, ByVal stecNombre As String, ByVal stecGUID As Long, ByVal secExpando As Boolean) As TreeNode
        Dim lnodNodo As New TreeNode
        With lnodNodo
            .Text = stecNombre
            .Name = stecKey
            .Tag = CObj(stecGUID)
            If secExpando Then .Expand()
        End With
        Return lnodNodo
    End Function
    Private Sub LoadCategoryTree()

        ' Asigno el enfoque del mouse al FORM de carga
        AppGlobals.SetFormCursor(Me.FindForm, True)

        Dim lrowFilas As DataRow
        Dim lintContador As Integer
        Dim lstrProceso As String
        Dim lstrRoot As String

        ' One query, filtered by mlngAmuleto, returns every category. The tree is built in a
        ' single pass over it.
        Using ltblDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943667612) + CStr(mlngAmuleto) + StringDecoder.GetString(-943667552), True)

            Me.CategoryTree.BeginUpdate()

            Dim lnodNodos As TreeNodeCollection

            ' Agrego el nodo RAIZ
            lnodNodos = Me.CategoryTree.Nodes
            lnodNodos.Clear()
            ' The root node gets the same key that top-level rows set as lstrRoot, and its Tag is
            ' 0.
            lnodNodos.Add(Me.CreateNode(StringDecoder.GetString(-943667464), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), 0, False))

            lstrRoot = String.Empty
            lstrProceso = String.Empty
            For Each lrowFilas In ltblDatos.Rows
                ' Rows with zero in this column hang directly under the root. Their key combines a
                ' prefix with the row id.
                If CLng(lrowFilas(StringDecoder.GetString(-943667467))) = 0 Then

                    lstrRoot = StringDecoder.GetString(-943667464)
                    lstrProceso = StringDecoder.GetString(-943668977) + CStr(lrowFilas(StringDecoder.GetString(-943668968)))
                    lnodNodos(0).Nodes.Add(Me.CreateNode(lstrProceso, lrowFilas(StringDecoder.GetString(-943717029)), lrowFilas(StringDecoder.GetString(-943668968)), False))

                Else
                    ' Deeper rows hold ancestor ids in five numbered level columns. The scan goes
                    ' from 5 down to 1, so the deepest non-zero column becomes the parent.
                    ' Example: if the level-3 column holds 17 and the row id is 42, the parent key
                    ' is prefix, Format(3), separator, 17, and the new node's key is prefix,
                    ' Format(4), separator, 42.
                    For lintContador = 5 To 1 Step -1
                        If CLng(lrowFilas(StringDecoder.GetString(-943667685) + Format(lintContador, StringDecoder.GetString(-943684253)))) > 0 Then
                            lstrRoot = StringDecoder.GetString(-943679844) + Format(lintContador, StringDecoder.GetString(-943684253)) + StringDecoder.GetString(-943716936) + CStr(CLng(lrowFilas(StringDecoder.GetString(-943667685) + Format(lintContador, StringDecoder.GetString(-943684253)))))
                            lstrProceso = StringDecoder.GetString(-943679844) + Format(lintContador + 1, StringDecoder.GetString(-943684253)) + StringDecoder.GetString(-943716936) + CStr(CLng(lrowFilas(StringDecoder.GetString(-943668968))))
                            Exit For
                        End If
                    Next lintContador

                    ' Find(...)(0) needs the parent node to exist already, so the query must
                    ' return parents before their children.
                    Me.CategoryTree.Nodes.Find(lstrRoot, True)(0).Nodes.Add(Me.CreateNode(lstrProceso, lrowFilas(StringDecoder.GetString(-943717029)), lrowFilas(StringDecoder.GetString(-943668968)), False))

                End If
            Next

            ' Selecting the root fires AfterSelect. On the first load mblnCargado is still false
            ' at this point, so the list is not filled yet.
            Me.CategoryTree.SelectedNode = Me.CategoryTree.Nodes(0)

            Me.CategoryTree.EndUpdate()

        End Using

        ' Siempre devuelvo el enfoque del mouse al DOCUMENTO
        AppGlobals.SetFormCursor(Me.FindForm, False)

    End Sub
    Private Sub CategoryTree_AfterSelect(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles CategoryTree.AfterSelect
        ' This guard skips the selection raised while the tree is being built.
        If Not Me.mblnCargado Then Exit Sub

        eventArgs.Node.Expand()

        ' Muestro los datos de la ventana a partir del nodo seleccionado
        Call LoadItemsList()

    End Sub
    ''' <summary>
    ''' stecNivel 1 deletes the selected tree category and 2 deletes the selected list item. Both
    ''' build the same delete statement around the GUID.
    ''' </summary>
    Private Sub DeleteSelected(ByVal stecNivel As Byte)

        Dim lnodSeleccionado As TreeNode = Nothing

        ' Verifico que haya un nodo seleccionado en el treeview
        Dim lintGUID As Long
        If stecNivel = 1 Then
            lnodSeleccionado = Me.CategoryTree.SelectedNode
            If lnodSeleccionado Is Nothing Then Exit Sub
            lintGUID = lnodSeleccionado.Tag
            ' A GUID of 0 is the root node, which cannot be deleted.
            If lintGUID = 0 Then Exit Sub

            ' No se puede eliminar una categoria con subcategorias
            If lnodSeleccionado.Nodes.Count > 0 Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            ' Pido confirmación de eliminación del elemento seleccionado en el TreeView
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, StringDecoder.GetString(-943712925))

        Else
            lintGUID = AppGlobals.Functions.ItemID(Me.ItemsListView)
            If lintGUID = 0 Then Exit Sub

            ' Pido confirmación de eliminación del elemento seleccionado en el ListView
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, StringDecoder.GetString(-943712925))

        End If
        ' The answer from either branch is kept in the shared AppGlobals.LastMsgBoxResult, so this
        ' single check covers both levels.
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' Elimino
        Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943435280) + CStr(lintGUID) + StringDecoder.GetString(-943703518), False)

        ' Quito el ITEM de la lista
        If stecNivel = 1 Then
            ' The UI is updated only after the delete command runs, without reloading from the
            ' database.
            Call lnodSeleccionado.Remove()
        Else
            Call Me.ItemsListView.Items.Remove(Me.ItemsListView.SelectedItems(0))
        End If

    End Sub
    Private Sub MainSplitter_SplitterMoved(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved
        If Not Me.CategoryTree.Visible Or Not Me.mblnCargado Then Exit Sub
        ' After a splitter drag, focus goes back to the tree. This applies only while the tree is
        ' visible and loaded.
        Me.ActiveControl = Me.CategoryTree
    End Sub
    Private Sub LoadItemsList()

        ' Obtengo el GUID de la última fila seleccionada
        Dim lrowGUID As Integer
        ' The last selected row is remembered before the reload and reselected at LIMPIAR. That
        ' path runs even when no query runs.
        Call AppGlobals.Functions.ObtenerUltimo(Me.ItemsListView, lrowGUID, True)

        ' Valido que tenga un nodo seleccionado
        Dim lnodSeleccionado As TreeNode = Me.CategoryTree.SelectedNode
        If lnodSeleccionado Is Nothing Then
            Me.ListPanel.Enabled = False
            GoTo LIMPIAR
        End If

        ' Verifico que el nodo seleccionado no sea la raíz
        Dim lintGUID As Long = lnodSeleccionado.Tag
        ' The root, with Tag 0, has no items, so the list panel is disabled and only the cleanup
        ' runs.
        If lintGUID = 0 Then
            Me.ListPanel.Enabled = False
            GoTo LIMPIAR
        End If
        Me.ListPanel.Enabled = True

        Using ltblDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943435729) + CStr(CLng(lnodSeleccionado.Tag)) + StringDecoder.GetString(-943435679), True)
            For Each lrowFilas As DataRow In ltblDatos.Rows
                ' secGUID is False, so each row is added as a new item without a key lookup.
                Call AddListItem(lrowFilas(StringDecoder.GetString(-943668968)), lrowFilas(StringDecoder.GetString(-943717029)), String.Empty, String.Empty, False, String.Empty)
            Next
        End Using

LIMPIAR:
        Call AppGlobals.Functions.SeleccionarUltimo(Me.ItemsListView, lrowGUID, False, False)
        Call AppGlobals.Functions.LimpiarMemoria()

    End Sub
    ''' <summary>
    ''' This flag records whether the current sort on the last clicked column is descending.
    ''' </summary>
    Private mblnOrdenDescendente As Boolean = False
    Private Sub ItemsListView_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles ItemsListView.ColumnClick

        ' Alterno orden de columna

        ' Columna anteriormente ordenada
        Dim lintUltimaColumna As Integer = CInt(Me.ItemsListView.Tag)

        ' Tag starts as Nothing, so the first click on any column sorts ascending. Clicking the
        ' same column again alternates between ascending and descending.
        If Me.ItemsListView.Tag IsNot Nothing AndAlso lintUltimaColumna = eventArgs.Column AndAlso Not mblnOrdenDescendente Then
            ' Ya estaba ordenada por esta columna. Invierto el orden
            Me.ItemsListView.ListViewItemSorter = New DrataLor.clsFunciones.clsOrdenarLista(eventArgs.Column, DrataLor.clsFunciones.clsOrdenarLista.enumOrden.Descendente)
            ' Clicking the same column a third time finds the flag True, which takes the Else
            ' branch back to ascending. For example, column 0 goes ascending, then descending,
            ' then ascending.
            mblnOrdenDescendente = True
        Else
            mblnOrdenDescendente = False
            ' Nueva columna de ordenación. Inicio ordenado ascendentemente por la columna elegida
            Me.ItemsListView.ListViewItemSorter = New DrataLor.clsFunciones.clsOrdenarLista(eventArgs.Column, DrataLor.clsFunciones.clsOrdenarLista.enumOrden.Ascendente)
        End If

        ' Guardo la última columna según la cual se ordena
        Me.ItemsListView.Tag = eventArgs.Column

    End Sub
    ''' <summary>
    ''' secSubnivel True creates a child under the selected node, with GUID 0 meaning new. False
    ''' edits the selected node and gives the form that node's parent as its category.
    ''' </summary>
    Private Sub EditCategory(ByVal secSubnivel As Boolean)

        ' Verifico que haya un nodo seleccionado en el treeview
        Dim lnodSeleccionado As TreeNode = Me.CategoryTree.SelectedNode
        If lnodSeleccionado Is Nothing Then Exit Sub

        Dim lintGUID As Long
        If Not secSubnivel Then
            lintGUID = lnodSeleccionado.Tag
            If lintGUID = 0 Then Exit Sub
        Else
            ' The root is at Level 0, so this stops new nodes from going below depth 5, the number
            ' of level columns scanned when the tree loads.
            If lnodSeleccionado.Level >= 5 Then
                Call MsgBox(StringDecoder.GetString(-943435618), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If
            lintGUID = 0
        End If

        ' Envío a la creación o edición de categoría
        Dim lfrmCategoria As Fenleza.frm_alCategoriaModelo = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943668209), Me.mlngAmuleto, lintGUID, 1, 0, 0, 0, Nothing, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf OnSaved), Nothing, False, 0, 0, 0), Fenleza.frm_alCategoriaModelo)
        If secSubnivel Then
            lfrmCategoria.Categoria(False) = lnodSeleccionado
        Else
            lfrmCategoria.Categoria(False) = lnodSeleccionado.Parent
        End If

    End Sub
    ''' <summary>
    ''' A tree node must be selected, because it becomes the model's category. GUID 0 creates a
    ''' model, and otherwise the ID of the selected list item is edited.
    ''' </summary>
    Private Sub EditModel(ByVal secSubnivel As Boolean)

        ' Verifico que haya un nodo seleccionado en el treeview
        Dim lnodSeleccionado As TreeNode = Me.CategoryTree.SelectedNode
        If lnodSeleccionado Is Nothing Then Exit Sub

        Dim lintGUID As Long
        If Not secSubnivel Then
            lintGUID = AppGlobals.Functions.ItemID(Me.ItemsListView)
            If lintGUID = 0 Then Exit Sub
        Else
            lintGUID = 0
        End If

        ' This opens the same editor as EditCategory but with mode 2, for models.
        Dim lfrmModelo As Fenleza.frm_alCategoriaModelo = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943668209), Me.mlngAmuleto, lintGUID, 2, 0, 0, 0, Nothing, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf OnSaved), Nothing, False, 0, 0, 0), Fenleza.frm_alCategoriaModelo)
        lfrmModelo.Categoria(False) = lnodSeleccionado

    End Sub
    ''' <summary>
    ''' Only the item list is refreshed after a save, for both categories and models. The tree is
    ''' rebuilt only through LoadForContext.
    ''' </summary>
    Private Sub OnSaved(ByVal stelGUID As Long, ByVal secCorrecto As Boolean)
        Call LoadItemsList()
    End Sub

    ''' <summary>
    ''' With secGUID True, an item whose key is the prefix plus stelGUID is updated in place, and
    ''' otherwise it is added and selected. With secGUID False, a new item is always appended.
    ''' </summary>
    Protected Sub AddListItem(ByVal stelGUID As Long, ByVal stestTexto1 As String, ByVal stestTexto2 As String, ByVal stestTexto3 As String, ByVal secGUID As Boolean, ByVal stestGrupo As String)
        ' Debe insertar un registro en la lista

        ' ... DEFINICIONES
        Dim nuevo As Boolean = True
        ' Creo el item
        Dim itm As ListViewItem

        ' ... PROCESAMIENTO
        If secGUID Then
            ' Me veo obligado a buscar el registro. Si encuentro con el objeto por su key, debo utilizarlo para reemplazar contenido, si no, lo creo y lo agrego
            If Not Me.ItemsListView.Items.ContainsKey(StringDecoder.GetString(-943694192) + CStr(stelGUID)) Then
                ' Creo el objeto
                itm = New ListViewItem
            Else
                ' La llave existe. Uso el objeto encontrado en el listview como ítem a modificar
                itm = Me.ItemsListView.Items(StringDecoder.GetString(-943694192) + CStr(stelGUID))
                ' The update path writes SubItems(1) and SubItems(2) directly, so those subitems
                ' must already exist whenever texts two and three are given.
                nuevo = False
            End If
        Else
            itm = New ListViewItem
        End If

        ' Si es nuevo, lo completo y lo agrego a la lista
        If nuevo Then
            With itm
                .Text = stestTexto1
                If stestTexto2 <> String.Empty Then .SubItems.Add(stestTexto2)
                If stestTexto3 <> String.Empty Then .SubItems.Add(stestTexto3)
                If stestGrupo <> String.Empty Then .Group = Me.ItemsListView.Groups(stestGrupo)
                ' This key is the one ContainsKey looks up on later calls with secGUID True.
                .Name = StringDecoder.GetString(-943694192) + CStr(stelGUID)
                .Tag = stelGUID
            End With
            Me.ItemsListView.Items.Add(itm)

            If secGUID Then
                Call AppGlobals.Functions.SeleccionarUltimo(Me.ItemsListView, itm.Index, False, False)
            End If
        Else
            With itm
                .Text = stestTexto1
                If stestTexto2 <> String.Empty Then .SubItems(1).Text = stestTexto2
                If stestTexto3 <> String.Empty Then .SubItems(2).Text = stestTexto3
                If stestGrupo <> String.Empty Then .Group = Me.ItemsListView.Groups(stestGrupo)
            End With
        End If
        itm = Nothing

    End Sub

    Private Sub ItemsListView_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ItemsListView.DoubleClick
        ' Modificar
        Call EditModel(False)
    End Sub
End Class
