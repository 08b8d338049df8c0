Imports DrataLor.Estructuras

Partial Public NotInheritable Class AddendaContractForm

    Public Overrides Sub OnLoadForm(ByVal reload As Boolean, ByVal id As Long, ByVal parentId As Long, ByVal extraId As Long, ByVal objectType As dcTipoObjeto)
        MyBase.OnLoadForm(reload, id, parentId, extraId, objectType)

        ' Loads only on the first call or when reload is requested; qq is set after loading so
        ' later calls skip the query.
        If reload Or Not qq Then
            qv()
            LoadRows()
            qq = True
        End If

    End Sub


    Protected Overrides Sub ExecuteCommand(ByVal command As String)
        ' A disposed form ignores every command.
        If Me.IsDisposed Then Return

        Dim id As Long

        Select Case command
            Case StringResolver.Decode(-2072617754)
                OpenContract(True)
            Case StringResolver.Decode(-2072617155)
                OpenContract(False)
            Case StringResolver.Decode(-2072617195)
                id = rc(False, False)
                ' Only a positive id runs the statement; zero or less does nothing.
                If id > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072592386) & CType(id, String) & StringResolver.Decode(-2072618526), False)
                End If
            Case StringResolver.Decode(-2072583286)
                LoadRows()
        End Select
    End Sub

    Private Sub LoadRows()
        rd(True)

        Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072592429) & CType(qr, String) & StringResolver.Decode(-2072592805), True)
            Dim row As DataRow

            For Each row In table.Rows
                re(row(StringResolver.Decode(-2072614484)), row(StringResolver.Decode(-2072623971)), SessionManager.DecodeText(row(StringResolver.Decode(-2072614497))), String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next row
        End Using

        rg(False)
    End Sub

    Protected Overrides Sub __n9e069e98dfbadef91e0e3dd5()
        OpenContract(False)
    End Sub

    Private Sub OpenContract(ByVal isNew As Boolean)
        Dim id As Long
        ' SI se va a editar se ocupa id

        If Not isNew Then
            id = FormManager.Functions.ItemID(__n1f593609153f9ba2f6943b93())

            ' With no selected item the id is 0 and the editor is not opened.
            If id = 0 Then Return
        Else
            id = 0
            Using dialog As New ClaveCFG.frmAddendaContra
                dialog.ShowDialog(Me.FindForm())
                ' Cancelling stops here; once accepted, the editor opens with id 0 as a new
                ' record.
                If dialog.DialogResult = Windows.Forms.DialogResult.Cancel Then Return
            End Using
        End If

        ' re is handed to the editor as a callback.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587271), qr, id, AddressOf re, 0, 0, qs, Nothing)
    End Sub

    Public Overrides ReadOnly Property FormTitle() As String
        Get
            Return StringResolver.Decode(-2072613975)
        End Get
    End Property
End Class
