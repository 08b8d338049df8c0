' Lists the records belonging to this form's record and opens a data form to add or edit them.
' Configure fills the list on first load or whenever parametros is True. ExecuteCommand compares
' the incoming message with encoded command strings and then opens the data form, runs a statement
' for the selected item, or reloads the list. AddListItem is passed to the data form so that it
' can add items to this list.
Partial Public NotInheritable Class ItemListForm
    Inherits BaseForm

    Public Overrides Sub Configure(ByVal parametros As Boolean, ByVal id_pth As Long, ByVal id_opr As Long, ByVal id_padre As Long, ByVal id_tpo As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(parametros, id_pth, id_opr, id_padre, id_tpo)

        ' Or evaluates both operands. IsLoaded is set only after loading, so a later call with
        ' parametros False keeps the current list.
        If parametros = True Or Me.IsLoaded = False Then

            InitializeList()

            RecuperarObjetos()

            Me.IsLoaded = True
        End If

    End Sub
    Protected Overrides Sub ExecuteCommand(ByVal mensaje As String)

        ' Commands can still arrive after the form is disposed, and this check ignores them.
        If Me.IsDisposed = True Then Exit Sub

        Dim l_pth_id As Long

        If mensaje = StringResolver.Decode(-2072617754) Then

            NuevoObjeto(True)

        ElseIf mensaje = StringResolver.Decode(-2072617155) Then

            NuevoObjeto(False)

        ElseIf mensaje = StringResolver.Decode(-2072617195) Then

            l_pth_id = GetSelectedItemId(True, True)

            If l_pth_id > 0 Then
                ' The id is read a second time with different flags, and the statement uses that
                ' second value.
                l_pth_id = GetSelectedItemId(False, False)

                FormManager.Connection.Ejecutar(StringResolver.Decode(-2072556941) & CStr(l_pth_id) & StringResolver.Decode(-2072618526), False)
            End If

        ElseIf mensaje = StringResolver.Decode(-2072583286) Then

            RecuperarObjetos()

        End If
    End Sub

    Private Sub RecuperarObjetos()
        ' Every row is added between BeginListUpdate and EndListUpdate.
        BeginListUpdate(True)

        Using l_tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556972) & CStr(Me.RecordId) & StringResolver.Decode(-2072556928), True)
            For Each l_fila As DataRow In l_tabla.Rows
                AddListItem(CLng(l_fila(StringResolver.Decode(-2072614484))), CStr(l_fila(StringResolver.Decode(-2072623971))), CStr(l_fila(StringResolver.Decode(-2072614497))), CStr(l_fila(StringResolver.Decode(-2072616119))), False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        EndListUpdate(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()

        ' Editing opens the same data form, using the selected item's id.
        NuevoObjeto(False)

    End Sub
    Private Sub NuevoObjeto(ByVal pEsRaiz As Boolean)
        Dim l_ItemID As Long = 0
        If pEsRaiz = False Then
            l_ItemID = FormManager.Functions.ItemID(Me.ItemListView)
            ' With no item selected the id is 0, and nothing opens.
            If l_ItemID = 0 Then Exit Sub
        Else
            l_ItemID = 0
        End If

        ' A root opens with item id 0. AddListItem is handed over so the new item is added to
        ' this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587283), Me.RecordId, l_ItemID, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, Me.ObjectType, Nothing)

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072613987)
        End Get
    End Property

End Class
