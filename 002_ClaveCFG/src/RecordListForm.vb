' Lists the records of CFG_OBJ_V5 whose TIPO equals RecordId, ordered by NUMERO, and maps the
' list's commands to new, duplicate, delete and refresh. Configure fills the list once,
' ExecuteCommand dispatches each command string, and NuevoVinculo opens the "v" editor form with
' the current record id.
Option Explicit On
Option Strict On

Partial Public NotInheritable Class RecordListForm


    Public Overrides Sub Configure( _
          ByVal Inicializado As Boolean,
          ByVal MiID As Long, _
          ByVal Actual As Long, _
          ByVal Clave As Long, _
          ByVal tipo As DrataLor.Estructuras.dcTipoObjeto
        )

        MyBase.Configure(Inicializado, MiID, Actual, Clave, tipo)

        ' Loads only on an explicit re-initialisation or the first call; IsLoaded is set
        ' afterwards so later calls skip the reload.
        If Inicializado Or Not IsLoaded Then
            ' Debe de redefinirse en el fomulario de contenidos
            Call InitializeList(OP.Nuevo, OP.Duplicar, OP.Eliminar, OP.Actualizar)
            Call ListaDatos()
            IsLoaded = True
        End If

    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal sender As String)

        ' Commands can arrive after the form is closed, so they are ignored then.
        If Me.IsDisposed Then
            Exit Sub
        End If

        Dim v As Long = 0
        Select Case sender
            Case OP.Duplicar
                NuevoVinculo(True)
            Case OP.Nuevo
                NuevoVinculo(False)
            Case OP.Eliminar
                ' A result of zero or less means no usable selection, so nothing is deleted.
                v = GetSelectedItemId(False, False)
                If v > 0 Then
                    FormManager.Connection.Ejecutar("DELETE FROM " & CFG_OBJ_V5 & " WHERE ID = " & v & TC_And_DELETE_OK, False)
                End If
            Case OP.Actualizar
                ListaDatos()
        End Select

    End Sub


    Private Sub ListaDatos()

        BeginListUpdate(True)

        ' Rows are added between BeginListUpdate and EndListUpdate, and the table is disposed when
        ' the loop ends.
        Using dtDatos = FormManager.Connection.Consultar("SELECT * FROM " & CFG_OBJ_V5 & " WHERE TIPO = " & RecordId & " ORDER BY NUMERO", True)
            For Each dr As DataRow In dtDatos.Rows
                ' Only ID and NUMERO are shown; the other columns stay empty.
                AddListItem(CLng(dr("ID")), CStr(dr("NUMERO")), "", "", False, "", "", "")
            Next

        End Using

        Call EndListUpdate(False)

    End Sub

    Protected Overrides Sub EditSelectedItem()
        NuevoVinculo(False)
    End Sub

    Private Sub NuevoVinculo(ByVal duplicar As Boolean)

        ' nueva propiedad
        Dim c As Long = 0
        ' Duplicating keeps c at 0; any other call needs a selected item, and with none, no editor
        ' opens.
        If Not duplicar Then
            c = FormManager.Functions.ItemID(ItemListView)
            If c = 0 Then
                Exit Sub
            End If
        End If

        ' AddListItem is the callback the editor uses to report back to this list.
        FormManager.OpenOrFocusForm("v", RecordId, c, AddressOf AddListItem, 0, 0, ObjectType, Nothing)

    End Sub


    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return "saludo"
        End Get
    End Property

End Class
