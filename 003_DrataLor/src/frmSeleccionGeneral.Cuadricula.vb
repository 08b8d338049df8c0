Partial Public Class frmSeleccionGeneral
    Inherits Form

    Private Sub LoadSelectionData(ByVal texto As String)
        Dim mArreglo() As String = {}
        Dim mLista As String = ResourceStringDecoder.GetString(1884983792)

        Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983801) & _cityFilter & ResourceStringDecoder.GetString(1884968472) & CStr(_currentId) & ResourceStringDecoder.GetString(1884952375), True)
            For Each Dr As DataRow In Dt.Rows
                mLista = mLista & ResourceStringDecoder.GetString(1884949069) & CStr(CLng(Dr(ResourceStringDecoder.GetString(1884948574))))
            Next
            mLista &= ResourceStringDecoder.GetString(1884953069)
        End Using
        Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983621) & mLista & ResourceStringDecoder.GetString(1884952355) & CStr(11) & ResourceStringDecoder.GetString(1884969173) & CStr(9) & ResourceStringDecoder.GetString(1884968959) & CStr(5) & ResourceStringDecoder.GetString(1884991182), True)
            CadenaBuscar(texto, mArreglo)
            BeginReload(True)
            For Each Dr As DataRow In Dt.Rows
                Dim mArr() As String = {CStr(Dr(ResourceStringDecoder.GetString(1884949251)))}
                If ContainsAllTerms(mArr, mArreglo) = 1 AndAlso IsExcluded(CLng(Dr(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                    AddRow(CLng(Dr(ResourceStringDecoder.GetString(1884948574))), mArr, String.Empty, String.Empty)
                End If
            Next
            EndReload()
        End Using
        'Buscar los nodos o hacer visibles los que deben aparecer
        RefreshListView(texto, mArreglo)
    End Sub
    ''' <summary>
    ''' Crea un nuevo nodo
    ''' </summary>
    Private Function CreateTreeNode(ByVal nombreNodo As String, ByVal texto As String, ByVal llave As Long, ByVal colorTexto As Color, ByVal expandir As Boolean) As TreeNode
        Dim mNodo As New TreeNode
        With mNodo
            .Text = texto
            .Name = nombreNodo
            .Tag = llave
            .ForeColor = colorTexto
            If expandir Then .Expand()
        End With
        Return mNodo
    End Function
    ''' <summary>
    '''     Evento que se genera cuando se selecciona un nodo en el treeview.
    ''' </summary>
    Private Sub HandleTreeNodeSelected(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles _navigationTree.AfterSelect
        Dim nodSeleccionado As TreeNode = CType(sender, TreeView).SelectedNode
        'Debe haber algún nodo seleccionado
        If nodSeleccionado Is Nothing Then Exit Sub
        'Si no es un nodo válido salir
        If CLng(nodSeleccionado.Tag) = 0 Then Exit Sub
        'Si no se va a cambiar el tipo, entonces salir
        If Not _isLoaded Then Exit Sub
        'Verificar que no se quiera hacer una selección automática basada en las letras del nodo
        If GetSearchBox().Text.Length > 0 Then Exit Sub
        'Si se está expandiendo un nodo, entonces sólo dejarlo expandido
        Select Case _selectionType
            Case Estructuras.tsgTipoSeleccion.CategoriasModelos
                If nodSeleccionado.Name.Substring(0, 3) <> ResourceStringDecoder.GetString(1884983861) Then e.Node.Expand()
                If nodSeleccionado.Name.Substring(0, 3) = ResourceStringDecoder.GetString(1884983861) Then
                    e.Node.Expand()
                    Exit Sub
                End If
                LoadChildNodes(nodSeleccionado)
        End Select
    End Sub
    Private Sub HandleConfirmClick(ByVal sender As Object, ByVal e As EventArgs) Handles _navigationTree.DoubleClick
        ConfirmSelection()
    End Sub
    Private Sub FillGrid(ByVal texto As String)
        Dim mValores As Estructuras.celValores
        Dim mFila As Integer = GetResultsGrid().RowCount
        GetResultsGrid().RowCount = GetResultsGrid().RowCount + GetSearchList().Items.Count
        For Each mElemento As Estructuras.celValores In GetSearchList().Items
            mValores = mElemento
            GetResultsGrid().Rows(mFila).Cells(0).Value = mValores.Nombre
            If mValores.NombreCompleto <> String.Empty Then GetResultsGrid().Rows(mFila).Cells(1).Value = mValores.NombreCompleto
            GetResultsGrid().Rows(mFila).Tag = New Estructuras.celValores(mValores.Indice, mValores.Nombre, mValores.NombreCompleto, mValores.ID, String.Empty, String.Empty, String.Empty, String.Empty)
            mFila += 1
        Next
        If GetResultsGrid().RowCount > 15 Then
            'Calcular el ancho
            For Each Dr As DataGridViewRow In (GetResultsGrid().Rows)
                If Dr.Cells(1).Value Is Nothing Then Exit For
                If GetListView().Columns.Count = 1 Then
                    Dim mListView As ListView = GetListView()
                    UiHelpers.AddListViewColumn(Nombre, mListView, String.Empty, 1, Me.Width - 450, HorizontalAlignment.Left, String.Empty)
                    SetListView(mListView)
                End If
                Exit For
            Next
            Dim mArreglo() As String = {}
            CadenaBuscar(texto, mArreglo)
            BeginReload(True)
            For Each mRenglon As DataGridViewRow In GetResultsGrid().Rows
                mValores = CType(mRenglon.Tag, Estructuras.celValores)
                Dim mTextos() As String = {mValores.Nombre, mValores.NombreCompleto}
                If ContainsAllTerms(mTextos, mArreglo) = 1 Then AddRow(mValores.Indice, mTextos, String.Empty, String.Empty)
            Next
            EndReload()
            'Buscar los nodos o hacer visibles los que deben aparecer
            RefreshListView(texto, mArreglo)

        Else
            ConfigureGridLayout()
        End If
    End Sub
    Private Sub HandleGridCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles _resultsGrid.CellMouseDown
        If e.RowIndex < 0 Then Exit Sub
        GetResultsGrid().Rows(e.RowIndex).Selected = True
        ConfirmSelection()
    End Sub
    Private Sub HandleGridCellSelect(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles _resultsGrid.CellMouseEnter
        If e.RowIndex < 0 Then Exit Sub
        GetResultsGrid().Rows(e.RowIndex).Selected = True
    End Sub
    Private Sub HandleGridCellDeselect(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles _resultsGrid.CellMouseLeave
        If e.RowIndex < 0 Then Exit Sub
        GetResultsGrid().Rows(e.RowIndex).Selected = False
    End Sub
    Private Sub HandleGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _resultsGrid.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                If GetResultsGrid().SelectedRows.Count = 0 AndAlso GetResultsGrid().Rows.Count > 0 Then
                    GetResultsGrid().Rows(0).Selected = True
                    Exit Sub
                End If
                ConfirmSelection()
                e.SuppressKeyPress = True
        End Select
    End Sub
    Private Sub ConfigureGridLayout()
        GetResultsGrid().Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        GetResultsGrid().Columns(1).Visible = False
        For Each Fila As DataGridViewRow In CType(GetResultsGrid().Rows, IEnumerable)
            If Fila.Cells(1).Value Is Nothing Then Exit For
            GetResultsGrid().Columns(1).Visible = True
            GetResultsGrid().Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            GetResultsGrid().Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Exit For
        Next
        If GetResultsGrid().RowCount = 0 Then GetResultsGrid().RowCount = 1
        GetTopPanel().Visible = False
        GetResultsGrid().Dock = DockStyle.Fill
        Me.Padding = New Padding(5)
        Me.BackColor = Color.Gainsboro
        GetToolbar().Visible = False
        'Calcular el tamaño para el grid, en filas y ver cuánto cabe en el área de trabajo
        Dim ALibre As Integer = Me.Height - Me.ClientRectangle.Height
        Dim AForm As Integer = GetResultsGrid().RowCount * GetResultsGrid().Rows(0).Height + ALibre + 10 + 2
        If AForm < 200 Then AForm = GetResultsGrid().Rows(0).Height * 8 + ALibre + 10 + 2
        If AForm > Screen.GetWorkingArea(AppUtilities.MainForm).Height - 250 Then
            AForm = Screen.GetWorkingArea(AppUtilities.MainForm).Height - 250
            GetResultsGrid().ScrollBars = ScrollBars.Vertical
        End If
        GetResultsGrid().Cursor = Cursors.Hand
        Me.Height = AForm
        'Asignar el ancho
        Me.Width = 500
        GetResultsGrid().Visible = True
        Me.ControlBox = False
        For Each Fila As DataGridViewRow In CType(GetResultsGrid().Rows, IEnumerable)
            Fila.Selected = False
            Fila.DefaultCellStyle.BackColor = Color.White
            Fila.DefaultCellStyle.ForeColor = Color.Black
        Next
        If GetResultsGrid().RowCount > 0 Then GetResultsGrid().Rows(0).Selected = True
    End Sub
    Private Sub LoadSelectionItems(ByVal texto As String, ByVal modo As Byte)
        If modo = 1 Then
            Dim mArreglo() As String = {}
            GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979387), AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 3, String.Empty))
            GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979332), AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 4, String.Empty))

            Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884991107) & CStr(_currentId) & ResourceStringDecoder.GetString(1884983933) & _cityFilter & ResourceStringDecoder.GetString(1884985734), True)
                CadenaBuscar(texto, mArreglo)
                BeginReload(True)
                For Each Dr As DataRow In Dt.Rows
                    Dim mArr() As String = {CStr(Dr(ResourceStringDecoder.GetString(1884949251)))}
                    If ContainsAllTerms(mArr, mArreglo) = 1 Then
                        Dim mLlave As Long = CLng(Dr(ResourceStringDecoder.GetString(1884948574)))
                        If IsExcluded(mLlave) = 1 Then AddRow(mLlave, mArr, ResourceStringDecoder.GetString(1884979332), String.Empty)
                    End If
                Next
                EndReload()
            End Using
            'Buscar los nodos o hacer visibles los que deben aparecer
            RefreshListView(texto, mArreglo)

        Else
            Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884991107) & CStr(_currentId) & ResourceStringDecoder.GetString(1884983933) & _cityFilter & ResourceStringDecoder.GetString(1884985734), True)
                GetResultsGrid().RowCount = Dt.Rows.Count
                Dim i As Integer = 0
                For Each Dr As DataRow In Dt.Rows
                    Dim mT0 As String = CStr(Dr(ResourceStringDecoder.GetString(1884949251)))
                    GetResultsGrid().Rows(i).Cells(0).Value = mT0
                    GetResultsGrid().Rows(i).Tag = New Estructuras.celValores(CLng(Dr(ResourceStringDecoder.GetString(1884948574))), CStr(Dr(ResourceStringDecoder.GetString(1884949251))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    i = i + 1
                Next
            End Using
            FillGrid(String.Empty)
        End If
    End Sub
    Private Sub LoadRowsForCode(ByVal texto As String)
        Dim mArreglo() As String = {}
        'Buscar los datos
        Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884991045) & _cityFilter & ResourceStringDecoder.GetString(1884968915) & CStr(116), True)
            CadenaBuscar(texto, mArreglo)
            BeginReload(True)
            For Each Dr As DataRow In Dt.Rows
                Dim mArr() As String = {CStr(Dr(ResourceStringDecoder.GetString(1884948583))), CStr(Dr(ResourceStringDecoder.GetString(1884949251))), CStr(Dr(ResourceStringDecoder.GetString(1884991374))), CStr(Dr(ResourceStringDecoder.GetString(1884991344)))}
                If ContainsAllTerms(mArr, mArreglo) = 1 Then
                    Dim mLlave As Long = CLng(Dr(ResourceStringDecoder.GetString(1884948574)))
                    If IsExcluded(mLlave) = 1 Then AddRow(mLlave, mArr, ResourceStringDecoder.GetString(1884979332), String.Empty)
                End If
            Next
            EndReload()
        End Using
        'Buscar los nodos o hacer visibles los que deben aparecer
        RefreshListView(texto, mArreglo)
    End Sub
    Private Sub LoadRowsForSelection(ByVal texto As String)
        Dim mArreglo() As String = {}
        'Buscar los datos
        Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884991359) & CStr(_currentId) & ResourceStringDecoder.GetString(1884987045) & _cityFilter, True)
            CadenaBuscar(texto, mArreglo)
            BeginReload(True)
            For Each Dr As DataRow In Dt.Rows
                Dim TxtBusq() As String = {SecurityProbe.DecodeText(CStr(Dr(ResourceStringDecoder.GetString(1884949251))))}
                If ContainsAllTerms(TxtBusq, mArreglo) = 1 Then
                    Dim mLlave As Long = CLng(Dr(ResourceStringDecoder.GetString(1884948574)))
                    If IsExcluded(mLlave) = 1 Then AddRow(mLlave, TxtBusq, String.Empty, String.Empty)
                End If
            Next
            EndReload()
        End Using
        'Buscar los nodos o hacer visibles los que deben aparecer
        RefreshListView(texto, mArreglo)
    End Sub
    ''' <summary>
    '''     Este subproceso se dispara cuando se presiona una tecla en el evento de KeyDown del área de teclas.
    ''' </summary>
    ''' <param name="sender">Parámetro que regresa la referencia al control que recibe el evento.</param>
    ''' <param name="e">Parámetro que contiene los datos del evento.</param>
    Private Sub HandleTreeKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _navigationTree.KeyDown
        If e.Control Then Exit Sub
        Select Case e.KeyData
            Case Keys.Enter
                ConfirmSelection()
                e.SuppressKeyPress = True
        End Select
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If (msg.Msg = 256 Or msg.Msg = 260) AndAlso Me.ActiveControl IsNot Nothing Then
            Dim mNombreControl As String = Me.ActiveControl.Name
            If mNombreControl = ResourceStringDecoder.GetString(1884975370) OrElse mNombreControl = ResourceStringDecoder.GetString(1884980129) Then
                Select Case keyData
                    Case Keys.A To Keys.Z, Keys.D0 To Keys.D9
                        GetSearchBox().Select()
                        GetSearchBox().Text = CStr(Chr(CInt(keyData)))
                        GetSearchBox().SelectionStart = 1
                        Return True
                    Case Keys.NumPad0 To Keys.NumPad9
                        GetSearchBox().Select()
                        GetSearchBox().Text = CStr(Chr(CInt(keyData) - 48))
                        GetSearchBox().SelectionStart = 1
                        Return True
                End Select
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Public Sub BorrarLlave(ByVal Llave As String)
        Dim I As Integer = 0
        While I < GetNavigationTree().Nodes.Count
            Dim mNodo As TreeNode = GetNavigationTree().Nodes(I)
            If mNodo.Nodes.Count > 0 Then BorrarLlave(Llave, mNodo)
            If mNodo.Name.Substring(0, 3) = Llave Then
                mNodo.Nodes.Clear()
                mNodo.Remove()
                I -= 1
            End If
            I += 1
        End While
    End Sub
    Public Sub BorrarLlave(ByVal Llave As String, ByVal mNodo As TreeNode)
        Dim I As Integer = 0
        While I < mNodo.Nodes.Count
            Dim mNodo2 As TreeNode = mNodo.Nodes(I)
            If mNodo2.Nodes.Count > 0 Then BorrarLlave(Llave, mNodo2)
            If mNodo2.Name.Substring(0, 3) = Llave Then
                mNodo2.Nodes.Clear()
                mNodo2.Remove()
                I -= 1
            End If
            I += 1
        End While
    End Sub
    Private Sub LoadItemsOrSearch(ByVal texto As String, ByVal modo As Byte)
        If modo = 2 Then
            'Nada más poner el texto
            Dim mArreglo() As String = {}
            CadenaBuscar(texto, mArreglo)
            RefreshListView(texto, mArreglo)
        Else
            Using Dt As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884991233) & _cityFilter & ResourceStringDecoder.GetString(1884990615), True)
                GetResultsGrid().RowCount = Dt.Rows.Count
                Dim mi As Integer = 0
                For Each Dr As DataRow In Dt.Rows
                    Dim mT0 As String = CStr(Dr(ResourceStringDecoder.GetString(1884949251)))
                    GetResultsGrid().Rows(mi).Cells(0).Value = mT0
                    GetResultsGrid().Rows(mi).Tag = New Estructuras.celValores(CLng(Dr(ResourceStringDecoder.GetString(1884948574))), CStr(Dr(ResourceStringDecoder.GetString(1884949251))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    mi += 1
                Next
            End Using
            FillGrid(String.Empty)
        End If
    End Sub
End Class
