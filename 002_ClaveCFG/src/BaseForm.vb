Imports DrataLor.Estructuras

''' <summary>
''' Base of the list pages that MainForm shows in its content panel: a toolbar over a list of
''' records. A page fills the list in Configure, handles its toolbar buttons in ExecuteCommand and
''' opens the selected row in EditSelectedItem (double click or Enter).
''' </summary>
Public Class BaseForm
    Inherits System.Windows.Forms.UserControl

    ' Named as the pages' own main toolbars are (ItemListControl, WorkGroupsControl).
    Private mStrip As New ToolStrip With {.Name = StringResolver.Decode(-2072621807), .Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Protected WithEvents ItemListView As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}

    ' Set by Configure: the record the page lists for and the object type passed on to the
    ' record windows.
    Protected RecordId As Long
    Protected ObjectType As dcTipoObjeto
    ' True once the page has filled its list; Configure(False, ...) keeps the list then.
    Protected IsLoaded As Boolean = False

    Public Sub New()
        ' One column per text of AddListItem; the pages title them.
        ItemListView.Columns.Add(String.Empty, 250)
        ItemListView.Columns.Add(String.Empty, 150)
        ItemListView.Columns.Add(String.Empty, 150)
        Controls.Add(ItemListView)
        Controls.Add(mStrip)
    End Sub

    Public Overridable Sub Configure(ByVal reload As Boolean, ByVal id As Long, ByVal parentId As Long, ByVal relatedId As Long, ByVal objectType As dcTipoObjeto)
        RecordId = id
        Me.ObjectType = objectType
    End Sub

    ''' <summary>Handles a toolbar button; the command is the button's name.</summary>
    Protected Overridable Sub ExecuteCommand(ByVal command As String)
    End Sub

    ''' <summary>Opens the selected row.</summary>
    Protected Overridable Sub EditSelectedItem()
    End Sub

    ''' <summary>The page's name in the language tables (window texts and messages).</summary>
    Public Overridable ReadOnly Property ScreenName() As String
        Get
            Return Me.Name
        End Get
    End Property

    Protected ReadOnly Property ItemStrip() As ToolStrip
        Get
            Return mStrip
        End Get
    End Property

    ''' <summary>
    ''' Loads the page's texts and builds the toolbar once, one button per command, each named with
    ''' the command ExecuteCommand receives: the page's own commands, or new, edit, delete and
    ''' refresh.
    ''' </summary>
    Protected Sub InitializeList(ByVal ParamArray commands As String())
        FormManager.Languages.CargarOpcionesVentana(Me, 2, ScreenName, False, True, Nothing, True, Nothing)
        If mStrip.Items.Count = 0 Then
            FormManager.AddSeparator(mStrip, StringResolver.Decode(-2072617850))
            If commands.Length = 0 Then commands = {StringResolver.Decode(-2072617754), StringResolver.Decode(-2072617155), StringResolver.Decode(-2072617195), StringResolver.Decode(-2072583286)}
            For i As Integer = 0 To commands.Length - 1
                AddCommand(commands(i), i + 1)
            Next
        End If
    End Sub

    Private Sub AddCommand(ByVal command As String, ByVal position As Integer)
        FormManager.AddToolStripButton(ScreenName, mStrip, command, position, command, String.Empty, 0, AddressOf Command_Click, 1)
    End Sub

    Private Sub Command_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExecuteCommand(CType(sender, ToolStripItem).Name)
    End Sub

    ''' <summary>Selects the first row when none is selected.</summary>
    Protected Sub UpdateControls()
        If ItemListView.Items.Count > 0 AndAlso ItemListView.SelectedItems.Count = 0 Then
            FormManager.Functions.SeleccionarUltimo(ItemListView, 0, True)
        End If
    End Sub

    ''' <summary>Stops drawing the list while it is filled; clear empties it first.</summary>
    Protected Sub BeginListUpdate(ByVal clear As Boolean)
        Me.Cursor = Cursors.WaitCursor
        ItemListView.BeginUpdate()
        If clear Then
            ItemListView.Items.Clear()
            ItemListView.Groups.Clear()
        End If
    End Sub

    ''' <summary>Draws the list again; selectLast selects its last row.</summary>
    Protected Sub EndListUpdate(ByVal selectLast As Boolean)
        ItemListView.EndUpdate()
        If selectLast AndAlso ItemListView.Items.Count > 0 Then
            FormManager.Functions.SeleccionarUltimo(ItemListView, ItemListView.Items.Count - 1)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a row keyed by its id, or with update True changes the row of that id (adding it
    ''' when missing). A record window calls it through ListRefreshHandler after saving.
    ''' </summary>
    Protected Function AddListItem(ByVal id As Long, ByVal text As String, ByVal text2 As String, ByVal text3 As String, ByVal update As Boolean, ByVal group As String, ByVal toolTip As String, Optional ByVal imageKey As String = "") As ListViewItem
        Dim item As ListViewItem
        Dim key As String = CStr(id)
        If update AndAlso ItemListView.Items.ContainsKey(key) Then
            item = ItemListView.Items(key)
            item.SubItems.Clear()
            item.Text = text
        Else
            item = New ListViewItem(text) With {.Name = key, .Tag = id}
            ItemListView.Items.Add(item)
        End If
        item.SubItems.Add(text2)
        item.SubItems.Add(text3)
        If group <> String.Empty Then item.Group = ItemListView.Groups(group)
        item.ToolTipText = toolTip
        If imageKey <> String.Empty Then item.ImageKey = imageKey
        If update Then FormManager.Functions.SeleccionarUltimo(ItemListView, item.Index)
        Return item
    End Function

    ''' <summary>Adds or changes a row as above, ticked or not (the pages whose rows carry tick boxes).</summary>
    Protected Sub AddListItem(ByVal id As Long, ByVal text As String, ByVal text2 As String, ByVal text3 As String, ByVal checked As Boolean, ByVal update As Boolean, ByVal group As String)
        AddListItem(id, text, text2, text3, update, group, String.Empty).Checked = checked
    End Sub

    ''' <summary>
    ''' The id of the selected row, 0 when none. Unless silent, asks first and gives 0 on No;
    ''' unless keep, the row leaves the list. The caller deletes the record itself.
    ''' </summary>
    Protected Function GetSelectedItemId(ByVal silent As Boolean, ByVal keep As Boolean) As Long
        Dim id As Long = FormManager.Functions.ItemID(ItemListView)
        If id = 0 Then Return 0
        If Not silent Then
            If MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, "MENSAJE", 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, ItemListView.SelectedItems(0).Text) <> MsgBoxResult.Yes Then Return 0
        End If
        If Not keep Then ItemListView.Items.Remove(ItemListView.SelectedItems(0))
        Return id
    End Function

    ''' <summary>Empties the list before the page is disposed.</summary>
    Public Sub ClearList()
        ItemListView.Items.Clear()
        ItemListView.Groups.Clear()
        IsLoaded = False
    End Sub

    Private Sub ItemListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListView.DoubleClick
        EditSelectedItem()
    End Sub

    Private Sub ItemListView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ItemListView.KeyDown
        If e.KeyCode = Keys.Enter Then EditSelectedItem()
    End Sub
End Class
