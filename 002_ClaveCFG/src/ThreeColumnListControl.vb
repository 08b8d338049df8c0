' Shows a three-level hierarchy of Contents records (families, groups, subgroups) in three
' side-by-side lists, each with its own toolbar for add, edit and delete. LoadWindow does the
' one-time setup: it builds the toolbars and then fills the lists in a cascade, where loading the
' left list reloads the middle one from its selection, and the middle one reloads the right one.
' Selections are stored through FormManager keys and restored on the next load. The shared
' _isUpdating flag stops selection changes made in code from starting the cascade again. Add and
' edit open the data form with OnDataChanged as its callback, which reloads whichever level the
' form reports.
#Region " Imports "

Imports DrataLor.Estructuras

#End Region

''' <summary>
''' Each list item is a celValores built from a row's Content_id and Content. Every id-based action
''' reads the id back from the selected item with FormManager.Functions.ItemID.
''' </summary>
Public NotInheritable Class ThreeColumnListControl

#Region " Constructors "

    Public Sub New()

        ' Llamada necesaria para el diseñador.

        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' True while lists are being filled from code. List_SelectedIndexChanged returns at once while
    ''' it is set, so restoring a saved selection during a load neither writes keys nor starts a
    ''' second reload.
    ''' </summary>
    Private _isUpdating As Boolean = False
    Private _windowName As String = String.Empty

    Public _isEditable As Boolean

    ''' <summary>
    ''' Set True at the end of the first LoadWindow call. Once it is set, later calls skip the
    ''' setup, so toolbar buttons are not added a second time.
    ''' </summary>
    Public _isLoaded As Boolean = False

#End Region

#Region " Operations "

    ''' <summary>
    ''' Can be called repeatedly, but only the first call loads the window's language options,
    ''' clears the window, creates the toolbars and fills the lists.
    ''' </summary>
    Public Sub LoadWindow()

        ' ------------------------------------------------------------------------------------------------------------------------
        ' Cargar Diccionario Idiomas y Opciones Ventana
        ' ------------------------------------------------------------------------------------------------------------------------

        _isUpdating = True

        If Me._isLoaded = False Then
            FormManager.Languages.CargarOpcionesVentana(Me, 2, Me.GetWindowKey(), False, True, Nothing, True, Nothing)
            FormManager.Functions.LimpiarVentana(Me)
            ' ------------------------------------------------------------------------------------------------------------------------
            ' Crear las Barras de herramientas
            ' ------------------------------------------------------------------------------------------------------------------------
            Me.CreateToolbars()
            ' ------------------------------------------------------------------------------------------------------------------------
            ' Cargar las Listas Superiores
            ' ------------------------------------------------------------------------------------------------------------------------
            Me.LoadLists()
        End If

        ' Both flags are reset even when setup was skipped, so a repeat call leaves the control
        ' idle and marked as loaded.
        _isUpdating = False
        Me._isLoaded = True

    End Sub
    ''' <summary>
    ''' Builds all three strips the same way: an add button, an edit button, a separator, and a
    ''' third button whose click deletes the selected item. All buttons share ToolButton_Click,
    ''' which tells them apart only by the name given here, so each name must be unique across the
    ''' three strips.
    ''' </summary>
    Private Sub CreateToolbars()

        ' ------------------------------------------------------------------------------------------------------------------------
        ' Crear la Barra de las Listas
        ' ------------------------------------------------------------------------------------------------------------------------

        FormManager.AddSeparator(Me.LeftToolStrip, "ToolBoxes")

        ' ------------------------------------------------------------------------------------------------------------------------
        ' TypeFamily
        ' ------------------------------------------------------------------------------------------------------------------------

        FormManager.AddToolStripButton(String.Empty, Me.LeftToolStrip, "ADD_TAB", 1, "ttAddTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddToolStripButton(String.Empty, Me.LeftToolStrip, "EDIT_TAB", 2, "ttEditTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddSeparator(Me.LeftToolStrip, "Separator")
        FormManager.AddToolStripButton(String.Empty, Me.LeftToolStrip, "ADD_MIDDLE", 3, "ttAddMiddleObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddSeparator(Me.LeftToolStrip, "ToolBoxes")

        FormManager.AddToolStripButton(String.Empty, Me.MiddleToolStrip, "ADD_DB", 1, "ttAddTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddToolStripButton(String.Empty, Me.MiddleToolStrip, "EDIT_DB", 2, "ttEditTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddSeparator(Me.MiddleToolStrip, "Separator")
        FormManager.AddToolStripButton(String.Empty, Me.MiddleToolStrip, "ADD_Middle", 3, "ttAddMiddleObject", String.Empty, 0, AddressOf ToolButton_Click, 1)

        FormManager.AddToolStripButton(String.Empty, Me.RightToolStrip, "ADD_END", 1, "ttAddTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddToolStripButton(String.Empty, Me.RightToolStrip, "EDIT_END", 2, "ttEditTopObject", String.Empty, 0, AddressOf ToolButton_Click, 1)
        FormManager.AddSeparator(Me.RightToolStrip, "Separator")
        FormManager.AddToolStripButton(String.Empty, Me.RightToolStrip, "ADD_FIN", 3, "ttAddMiddleObject", String.Empty, 0, AddressOf ToolButton_Click, 1)

        ' ------------------------------------------------------------------------------------------------------------------------
        ' Colorear las cabeceras de las columnas
        ' ------------------------------------------------------------------------------------------------------------------------

        Me.LeftHeader.BackColor = FormManager.Colors.FondoMarco
        ' All three headers get the same frame colors. The active column is marked instead by
        ' SetColumnActive, through its panel background and width.
        Me.LeftHeader.ForeColor = FormManager.Colors.TextoMarco

        Me.MiddleHeader.BackColor = FormManager.Colors.FondoMarco
        Me.MiddleHeader.ForeColor = FormManager.Colors.TextoMarco

        Me.RightHeader.BackColor = FormManager.Colors.FondoMarco
        Me.RightHeader.ForeColor = FormManager.Colors.TextoMarco

    End Sub
    ''' <summary>
    ''' Fixed key used both when loading the window's language options and when looking up the
    ''' message texts shown during deletion.
    ''' </summary>
    Public Function GetWindowKey() As String
        Return "IDD_MENU"
    End Function

#End Region

#Region " Methods "

    ''' <summary>
    ''' Refills all three lists, because LoadFamilies chains into LoadGroups and that into
    ''' LoadSubgroups. The flag stays set throughout, so the selections restored along the way do
    ''' not trigger the change handler's reload.
    ''' </summary>
    Private Sub LoadLists()
        _isUpdating = True
        Me.LoadFamilies()
        _isUpdating = False
    End Sub
    ''' <summary>
    ''' Fills the left list with active families (Status = 1) and reselects the one whose id is
    ''' stored under LastF. Example: with LastF = 7 and rows with ids 3, 7 and 9, the item for 7 is
    ''' the second one added, so Items.Count - 1 gives SelectedIndex 1. If no row matches, nothing
    ''' is selected and LoadGroups leaves the middle list empty.
    ''' </summary>
    Private Sub LoadFamilies()

        ' BeginUpdate and EndUpdate bracket the refill so the list redraws only once. Every exit
        ' path must reach EndUpdate.
        Me.LeftListBox.BeginUpdate()
        Me.LeftListBox.Items.Clear()
        Dim lastId As Long = CType(FormManager.ReadKey("LastF", 0), Long)

        Using dt As DataTable = FormManager.Connection.Consultar("SELECT Content_id , Content FROM Contents WHERE TypeID = " & _
                                                                dcTipoObjeto.oFamily & _
                                                                " AND Status = 1 ", True)
            For Each row As DataRow In dt.Rows
                Me.LeftListBox.Items.Add(New celValores(CType(row("Content_id"), Long), _
                                                CType(row("Content"), String), _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty))
                ' The match is checked while rows are being added, so Items.Count - 1 is the index
                ' of the item just added.
                If lastId = CType(row("Content_id"), Long) Then
                    Me.LeftListBox.SelectedIndex = Me.LeftListBox.Items.Count - 1
                End If
            Next
        End Using
        Me.LeftListBox.EndUpdate()
        ' Runs after the refill, so the middle list is built from whichever family is now
        ' selected.
        Me.LoadGroups()
    End Sub
    ''' <summary>
    ''' Fills the middle list with the active groups whose ParentID is the selected family, and
    ''' reselects the one stored under LastGroup.
    ''' </summary>
    Private Sub LoadGroups()

        Me.MiddleListBox.BeginUpdate()
        Me.MiddleListBox.Items.Clear()

        ' With no family selected there is no parent id to query. The list stays cleared,
        ' EndUpdate is still called to balance BeginUpdate, and LoadSubgroups is not reached, so
        ' the right list is not refreshed on this path.
        If Me.LeftListBox.SelectedItem Is Nothing Then
            Me.MiddleListBox.EndUpdate()
            Return
        End If

        Dim lastId As Long = CType(FormManager.ReadKey("LastGroup", 0), Long)
        Dim parentId As Long = FormManager.Functions.ItemID(Me.LeftListBox)

        Using dt As DataTable = FormManager.Connection.Consultar("SELECT Content_id , Content FROM Contents WHERE TypeID = " & _
                                                                dcTipoObjeto.oGroup & _
                                                                " AND ParentID = " & parentId & _
                                                                " AND Status = 1 ", True)
            For Each row As DataRow In dt.Rows
                Me.MiddleListBox.Items.Add(New celValores(CType(row("Content_id"), Long), _
                                                CType(row("Content"), String), _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty))
                If lastId = CType(row("Content_id"), Long) Then
                    Me.MiddleListBox.SelectedIndex = Me.MiddleListBox.Items.Count - 1
                End If
            Next
        End Using
        Me.MiddleListBox.EndUpdate()
        Me.LoadSubgroups()
    End Sub
    ''' <summary>
    ''' Same pattern one level down: it loads the active subgroups of the selected group and
    ''' restores the selection stored under LastSubgroup. This ends the cascade.
    ''' </summary>
    Private Sub LoadSubgroups()

        Me.RightListBox.BeginUpdate()
        Me.RightListBox.Items.Clear()
        If Me.MiddleListBox.SelectedItem Is Nothing Then
            Me.RightListBox.EndUpdate()
            Return
        End If

        Dim lastId As Long = CType(FormManager.ReadKey("LastSubgroup", 0), Long)
        Dim parentId As Long = FormManager.Functions.ItemID(Me.MiddleListBox)

        Using dt As DataTable = FormManager.Connection.Consultar("SELECT Content_id , Content FROM Contents WHERE TypeID = " & _
                                                                dcTipoObjeto.oSubgroup & _
                                                                " AND ParentID = " & parentId & _
                                                                " AND Status = 1 ", True)
            For Each row As DataRow In dt.Rows
                Me.RightListBox.Items.Add(New celValores(CType(row("Content_id"), Long), _
                                                CType(row("Content"), String), _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty, _
                                                String.Empty))
                If lastId = CType(row("Content_id"), Long) Then
                    Me.RightListBox.SelectedIndex = Me.RightListBox.Items.Count - 1
                End If
            Next
        End Using
        Me.RightListBox.EndUpdate()
    End Sub
    ''' <summary>
    ''' One handler serves all three lists. It stores the new selection's id so the next load
    ''' restores it, then reloads only the list to its right, which cascades further. Branches are
    ''' chosen by control Name, so the left, middle and right lists must be named List3, List2 and
    ''' List1, matching the mapping used in ToolButton_Click.
    ''' </summary>
    Private Sub List_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LeftListBox.SelectedIndexChanged, MiddleListBox.SelectedIndexChanged, RightListBox.SelectedIndexChanged
        ' --------------------------------------------------------------------------------------------------------------------
        ' Cambia Seleccion
        ' --------------------------------------------------------------------------------------------------------------------
        If _isUpdating = True Then Return
        Select Case DirectCast(sender, Control).Name
            Case "List3"
                ' The key is written only when an item is selected, so clearing a selection keeps
                ' the previously stored id.
                If Me.LeftListBox.SelectedItem IsNot Nothing Then FormManager.WriteKey("LastF", FormManager.Functions.ItemID(Me.LeftListBox))
                ' Reloading sets SelectedIndex on the dependent list, which raises this handler
                ' again. The flag makes that nested call return immediately.
                _isUpdating = True
                Me.LoadGroups()
                _isUpdating = False
            Case "List2"
                If Me.MiddleListBox.SelectedItem IsNot Nothing Then FormManager.WriteKey("LastGroup", FormManager.Functions.ItemID(Me.MiddleListBox))
                _isUpdating = True
                Me.LoadSubgroups()
                _isUpdating = False
            Case "List1"
                ' The right list has no dependent list, so only its selection is stored.
                If Me.RightListBox.SelectedItem IsNot Nothing Then FormManager.WriteKey("LastSubgroup", FormManager.Functions.ItemID(Me.RightListBox))
                _isUpdating = True
                _isUpdating = False
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Widens and highlights the column of the list that gained focus and narrows the other two.
    ''' ToolButton_Click also calls it directly with a list as sender, so a toolbar action activates
    ''' its column even when the list has no focus.
    ''' </summary>
    Private Sub List_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles LeftListBox.GotFocus, MiddleListBox.GotFocus, RightListBox.GotFocus
        ' --------------------------------------------------------------------------------------------------------------------
        ' Entra Captura
        ' --------------------------------------------------------------------------------------------------------------------
        Select Case DirectCast(sender, Control).Name
            Case "List3"
                Me.SetColumnActive(0, True)
                Me.SetColumnActive(1, False)
                Me.SetColumnActive(2, False)
            Case "List2"
                Me.SetColumnActive(0, False)
                Me.SetColumnActive(1, True)
                Me.SetColumnActive(2, False)
            Case "List1"
                Me.SetColumnActive(0, False)
                Me.SetColumnActive(1, False)
                Me.SetColumnActive(2, True)
        End Select
    End Sub

    ''' <summary>
    ''' Column indexes run 0 to 2 from left to right. An active column gets width 50 and a white
    ''' panel, and an inactive one gets width 25 and the disabled color, so after List_GotFocus the
    ''' widths are 50, 25 and 25 in some order. The panel is found by name, with column 0 mapping to
    ''' Panel1. It must exist, because the first result of Find is indexed directly.
    ''' </summary>
    Private Sub SetColumnActive(ByVal column As Integer, ByVal active As Boolean)

        Select Case active
            Case True
                Me.ColumnsLayout.ColumnStyles(column).Width = 50
                Me.ColumnsLayout.Controls.Find("Panel" & CStr(column + 1), True)(0).BackColor = Color.White
            Case False
                Me.ColumnsLayout.ColumnStyles(column).Width = 25
                Me.ColumnsLayout.Controls.Find("Panel" & CStr(column + 1), True)(0).BackColor = FormManager.Colors.FondoInhabilitado
        End Select
    End Sub

    ''' <summary>
    ''' Dispatches on the button names set in CreateToolbars. Each branch first activates the
    ''' matching column, then opens the editor in add or edit mode or deletes the selected item. The
    ''' third button of every strip leads to DeleteContent.
    ''' </summary>
    Private Sub ToolButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' --------------------------------------------------------------------------------------------------------------------
        ' Clickan Botones
        ' --------------------------------------------------------------------------------------------------------------------

        Select Case DirectCast(sender, ToolStripItem).Name
            Case "ADD_TAB"
                Me.List_GotFocus(Me.LeftListBox, Nothing)
                Me.OpenContentEditor(True, "List3")
            Case "EDIT_TAB"
                Me.List_GotFocus(Me.LeftListBox, Nothing)
                Me.OpenContentEditor(False, "List3")
            Case "ADD_MIDDLE"
                Me.List_GotFocus(Me.LeftListBox, Nothing)
                Me.DeleteContent("List3")

            Case "ADD_DB"
                Me.List_GotFocus(Me.MiddleListBox, Nothing)
                Me.OpenContentEditor(True, "List2")
            Case "EDIT_DB"
                Me.List_GotFocus(Me.MiddleListBox, Nothing)
                Me.OpenContentEditor(False, "List2")
            Case "ADD_Middle"
                Me.List_GotFocus(Me.MiddleListBox, Nothing)
                Me.DeleteContent("List2")

            Case "ADD_END"
                Me.List_GotFocus(Me.RightListBox, Nothing)
                Me.OpenContentEditor(True, "List1")
            Case "EDIT_END"
                Me.List_GotFocus(Me.RightListBox, Nothing)
                Me.OpenContentEditor(False, "List1")
            Case "ADD_FIN"
                Me.List_GotFocus(Me.RightListBox, Nothing)
                Me.DeleteContent("List1")

        End Select

    End Sub
    ''' <summary>
    ''' Gathers what the data form needs. In edit mode that is the selected item's id and type. In
    ''' add mode it is id 0 plus the parent id from the list to the left: a new family needs no
    ''' parent, a new group passes familyId, and a new subgroup passes groupId while familyId stays
    ''' 0.
    ''' </summary>
    Private Sub OpenContentEditor(ByVal isNew As Boolean, ByVal listName As String)

        ' --------------------------------------------------------------------------------------------------------------------
        ' Crea un contenido
        ' --------------------------------------------------------------------------------------------------------------------

        Dim objectType As dcTipoObjeto
        Dim id As Long, groupId As Long, familyId As Long

        ' Editing opens nothing if no item is selected or if the selected item's id is 0.
        If isNew = False Then
            Select Case listName
                Case "List3"
                    If Me.LeftListBox.SelectedItem Is Nothing Then Return
                    id = FormManager.Functions.ItemID(Me.LeftListBox)
                    objectType = dcTipoObjeto.oFamily
                Case "List2"
                    If Me.MiddleListBox.SelectedItem Is Nothing Then Return
                    id = FormManager.Functions.ItemID(Me.MiddleListBox)
                    objectType = dcTipoObjeto.oGroup
                Case "List1"
                    If Me.RightListBox.SelectedItem Is Nothing Then Return
                    id = FormManager.Functions.ItemID(Me.RightListBox)
                    objectType = dcTipoObjeto.oSubgroup
            End Select
            If id = 0 Then Return
        Else
            id = 0
            Select Case listName
                Case "List3"
                    objectType = dcTipoObjeto.oFamily
                Case "List2"
                    ' Adding a group or subgroup requires a selected parent; without one, nothing
                    ' opens.
                    If Me.LeftListBox.SelectedItem Is Nothing Then Return
                    familyId = FormManager.Functions.ItemID(Me.LeftListBox)
                    objectType = dcTipoObjeto.oGroup
                Case "List1"
                    If Me.MiddleListBox.SelectedItem Is Nothing Then Return
                    groupId = FormManager.Functions.ItemID(Me.MiddleListBox)
                    objectType = dcTipoObjeto.oSubgroup
            End Select
        End If

        ' OnDataChanged is passed as the callback so the form can make this control reload the
        ' affected list.
        FormManager.OpenOrFocusForm("frmDatos", 0, id, AddressOf Me.OnDataChanged, familyId, groupId, objectType, Nothing)

    End Sub
    ''' <summary>
    ''' Only level is used. Values 1, 2 and 3 reload families, groups or subgroups, and since each
    ''' load cascades to the lists on its right, level 1 refreshes all three. Any other level does
    ''' nothing.
    ''' </summary>
    Protected Sub OnDataChanged(ByVal level As Long, ByVal key As String, ByVal text As String, ByVal code As String, ByVal flag As Boolean, ByVal value1 As String, _
                        ByVal value2 As String, ByVal value3 As String)

        ' --------------------------------------------------------------------------------------------------------------------
        ' Mantenimiento de Contenidos
        ' --------------------------------------------------------------------------------------------------------------------

        Select Case level
            Case 1
                ' Cargar Familias
                Me.LoadFamilies()
            Case 2
                ' Cargar Grupos
                Me.LoadGroups()
            Case 3
                ' Cargar Subgrupos
                Me.LoadSubgroups()
        End Select

    End Sub
    ''' <summary>
    ''' Deletes the selected item of the named list after a child check and a confirmation, then
    ''' reloads that list so the removed row disappears.
    ''' </summary>
    Private Sub DeleteContent(ByVal listName As String)

        Select Case listName
            Case "List3"
                ' Borrar una Familia
                If Me.LeftListBox.SelectedItem Is Nothing Then Return

                Dim familyId As Long = FormManager.Functions.ItemID(Me.LeftListBox)

                ' Counts the family's child groups with no Status filter, so even children hidden
                ' from the lists by Status = 1 block the deletion.
                Using dt As DataTable = FormManager.Connection.Consultar("SELECT COUNT(*) As Registros FROM Contents WHERE TypeID = " & _
                                                                        dcTipoObjeto.oGroup & _
                                                                        " AND ParentID = " & familyId & _
                                                                        " ", True)

                    ' COUNT(*) without grouping returns exactly one row, so Rows(0) exists. A
                    ' count above zero shows message 4 and stops before anything changes.
                    If CType(dt.Rows(0)("Registros"), Long) > 0 Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetWindowKey(), "IDD_MENU", 4, String.Empty), MsgBoxStyle.Information, "Mantenimiento")
                        Return
                    End If
                End Using
                ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
                ' deletion.
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetWindowKey(), "IDD_MENU", 1, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Mantenimiento") = MsgBoxResult.No Then Return
                FormManager.Connection.Ejecutar("DELETE FROM Contents WHERE Content_id = " & familyId & " ", False)
                ' LastF still holds the deleted id, so after the reload no family is selected and
                ' the middle list stays empty.
                Me.LoadFamilies()
            Case "List2"
                ' Borrar un Grupo
                If Me.MiddleListBox.SelectedItem Is Nothing Then Return

                Dim groupId As Long = FormManager.Functions.ItemID(Me.MiddleListBox)

                ' Same guard one level down: a group with subgroups of any Status cannot be
                ' deleted, and message 5 is shown instead.
                Using dt As DataTable = FormManager.Connection.Consultar("SELECT COUNT(*) As Registros FROM Contents WHERE TypeID = " & _
                                                                        dcTipoObjeto.oSubgroup & _
                                                                        " AND ParentID = " & groupId & _
                                                                        " ", True)

                    If CType(dt.Rows(0)("Registros"), Long) > 0 Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetWindowKey(), "IDD_MENU", 5, String.Empty), MsgBoxStyle.Information, "Mantenimiento")
                        Return
                    End If

                End Using
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetWindowKey(), "IDD_MENU", 2, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Mantenimiento") = MsgBoxResult.No Then Return
                FormManager.Connection.Ejecutar("DELETE FROM Contents WHERE Content_id = " & groupId & " ", False)
                Me.LoadGroups()
            ' Subgroups are the lowest level, so no child count is made before the confirmation
            ' with message 3.
            Case "List1"
                ' Borrar un Subgrupo
                If Me.RightListBox.SelectedItem Is Nothing Then Return
                Dim subgroupId As Long = FormManager.Functions.ItemID(Me.RightListBox)
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetWindowKey(), "IDD_MENU", 3, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Mantenimiento") = MsgBoxResult.No Then Return
                FormManager.Connection.Ejecutar("DELETE FROM Contents WHERE Content_id = " & subgroupId & " ", False)
                Me.LoadSubgroups()
        End Select

    End Sub

End Class
