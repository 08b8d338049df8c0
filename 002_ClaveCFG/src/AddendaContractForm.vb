' Shows a list of rows loaded for the current record and opens an editor form for new or selected
' items. Configure runs the base setup, then fills the list once through LoadRows. ExecuteCommand
' maps each decoded command string to an action: open a new item, open the selected one, run a
' statement on the selected id, or reload. OpenContract passes RecordId and ObjectType, kept by
' the base class, on to the editor form.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class AddendaContractForm

    Public Overrides Sub Configure(ByVal reload As Boolean, ByVal id As Long, ByVal parentId As Long, ByVal extraId As Long, ByVal objectType As dcTipoObjeto)
        MyBase.Configure(reload, id, parentId, extraId, objectType)

        ' Loads only on the first call or when reload is requested; IsLoaded is set after loading so
        ' later calls skip the query.
        If reload Or Not IsLoaded Then
            InitializeList()
            LoadRows()
            IsLoaded = True
        End If

    End Sub


    Protected Overrides Sub ExecuteCommand(ByVal command As String)
        ' Stops any command from touching controls once the form is disposed.
        If Me.IsDisposed Then Return

        Dim id As Long

        Select Case command
            Case StringResolver.Decode(-2072617754)
                OpenContract(True)
            Case StringResolver.Decode(-2072617155)
                OpenContract(False)
            Case StringResolver.Decode(-2072617195)
                id = GetSelectedItemId(False, False)
                ' Only a positive id runs the statement, so with nothing selected nothing is
                ' executed.
                If id > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072592386) & CType(id, String) & StringResolver.Decode(-2072618526), False)
                End If
            Case StringResolver.Decode(-2072583286)
                LoadRows()
        End Select
    End Sub

    Private Sub LoadRows()
        ' The begin and end list update calls bracket the whole reload, and the Using block
        ' disposes the query result before EndListUpdate runs.
        BeginListUpdate(True)

        Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072592429) & CType(RecordId, String) & StringResolver.Decode(-2072592805), True)
            Dim row As DataRow

            For Each row In table.Rows
                ' Each row becomes one list item: the first two columns are passed as they are,
                ' and the third goes through SessionManager.DecodeText.
                AddListItem(row(StringResolver.Decode(-2072614484)), row(StringResolver.Decode(-2072623971)), SessionManager.DecodeText(row(StringResolver.Decode(-2072614497))), String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next row
        End Using

        EndListUpdate(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()
        OpenContract(False)
    End Sub

    Private Sub OpenContract(ByVal isNew As Boolean)
        Dim id As Long
        ' SI se va a editar se ocupa id

        If Not isNew Then
            id = FormManager.Functions.ItemID(ItemListView)

            ' An id of 0 means no item is selected, so no editor opens.
            If id = 0 Then Return
        Else
            ' A new item opens the editor with id 0, but only after the dialog closes without
            ' Cancel.
            id = 0
            Using dialog As New ClaveCFG.frmAddendaContra
                dialog.ShowDialog(Me.FindForm())
                If dialog.DialogResult = Windows.Forms.DialogResult.Cancel Then Return
            End Using
        End If

        ' AddListItem is handed to the editor as a callback.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587271), RecordId, id, AddressOf AddListItem, 0, 0, ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072613975)
        End Get
    End Property
End Class
