' Shows the records that belong to RecordId as a list and opens an editor form for the selected
' record or for a new one. Configure fills the list on first use or when forced, and
' ExecuteCommand routes commands to opening, running a statement on the selected id, or reloading.
' The editor gets AddListItem as its callback, so it can push entries back into this list.
Imports DrataLor.Estructuras

Public NotInheritable Class RecordSyncForm
    Inherits BaseForm

    Public Overrides Sub Configure(ByVal e_Forzar As Boolean, ByVal e_Codigo As Long, ByVal e_Padre As Long, ByVal e_Auxiliar As Long, ByVal e_Tipo As dcTipoObjeto)

        MyBase.Configure(e_Forzar, e_Codigo, e_Padre, e_Auxiliar, e_Tipo)

        ' IsLoaded is set only after listing succeeds, so if Listar throws, the next call loads
        ' again.
        If e_Forzar Or Not Me.IsLoaded Then
            Me.InitializeList()
            Me.Listar()
            Me.IsLoaded = True
        End If

    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal e_Comando As String)

        ' Commands that arrive after the form is disposed are ignored, so nothing touches its list
        ' or connection.
        If Me.IsDisposed Then Exit Sub

        Dim l_Codigo As Long

        Select Case e_Comando
            Case ""
                Me.AbrirItem(True)
            Case ""
                Me.AbrirItem(False)
            Case ""
                l_Codigo = Me.GetSelectedItemId(False, False)
                ' A result of 0 or less means no usable selection, so nothing is executed.
                If l_Codigo > 0 Then
                    FormManager.Connection.Ejecutar("" & l_Codigo & "", False)
                End If
            Case ""
                Me.Listar()
        End Select

    End Sub

    'Listados

    Private Sub Listar()

        Dim f_DtsInfo As DataRow

        Me.BeginListUpdate(True)

        Using l_Datos As DataTable = FormManager.Connection.Consultar("" & Me.RecordId & "", True)
            For Each f_DtsInfo In l_Datos.Rows
                ' Each row supplies a numeric id and a display text, and every other column is
                ' left empty.
                Me.AddListItem(CLng(f_DtsInfo.Item("")), CStr(f_DtsInfo.Item("")), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.EndListUpdate(False)

    End Sub

    Protected Overrides Sub EditSelectedItem()

        Me.AbrirItem(False)

    End Sub

    Private Sub AbrirItem(ByVal e_Clonar As Boolean)

        Dim l_Codigo As Long

        ' An id of 0 opens the editor for a new record. Without a selection, an edit does nothing.
        If Not e_Clonar Then
            l_Codigo = FormManager.Functions.ItemID(Me.ItemListView)
            If l_Codigo = 0 Then Exit Sub
        Else
            l_Codigo = 0
        End If

        FormManager.OpenOrFocusForm("", Me.RecordId, l_Codigo, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), 0, 0, Me.ObjectType, Nothing)

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return ""
        End Get
    End Property

End Class
