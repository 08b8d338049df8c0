Imports DrataLor.Estructuras

Public NotInheritable Class RecordSyncForm
    Inherits BaseForm

    Public Overrides Sub LoadState(ByVal e_Forzar As Boolean, ByVal e_Codigo As Long, ByVal e_Padre As Long, ByVal e_Auxiliar As Long, ByVal e_Tipo As dcTipoObjeto)

        MyBase.LoadState(e_Forzar, e_Codigo, e_Padre, e_Auxiliar, e_Tipo)

        ' Cargado is set only after listing succeeds, so if Listar throws, the next call loads
        ' again.
        If e_Forzar Or Not Me.Cargado Then
            Me.InicializarControles()
            Me.Listar()
            Me.Cargado = True
        End If

    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal e_Comando As String)

        ' Ignore commands once the form is disposed so its controls are not used.
        If Me.IsDisposed Then Exit Sub

        Dim l_Codigo As Long

        Select Case e_Comando
            Case ""
                Me.AbrirItem(True)
            Case ""
                Me.AbrirItem(False)
            Case ""
                l_Codigo = Me.ObtenerSeleccion(False, False)
                ' The database action runs only for a positive code, so nothing runs without a
                ' selection.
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

        Me.ListB(True)

        Using l_Datos As DataTable = FormManager.Connection.Consultar("" & Me.Codigo & "", True)
            For Each f_DtsInfo In l_Datos.Rows
                Me.CargarItem(CLng(f_DtsInfo.Item("")), CStr(f_DtsInfo.Item("")), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.FinalizarListado(False)

    End Sub

    Protected Overrides Sub __n9e069e98dfbadef91e0e3dd5()

        Me.AbrirItem(False)

    End Sub

    Private Sub AbrirItem(ByVal e_Clonar As Boolean)

        Dim l_Codigo As Long

        If Not e_Clonar Then
            l_Codigo = FormManager.Functions.ItemID(Me.DatalistOne())
            If l_Codigo = 0 Then Exit Sub
        Else
            ' Code 0 opens the editing window for a new record; the parent code is still passed
            ' in.
            l_Codigo = 0
        End If

        FormManager.OpenOrFocusForm("", Me.Codigo, l_Codigo, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.CargarItem), 0, 0, Me.TipoObjeto, Nothing)

    End Sub

    Public Overrides Function GetCaption() As String
        Return ""
    End Function

End Class
