''' <summary>
''' Shows the items read for the current record as a flat list and opens an editing window to create
''' or change them. Configure reloads only on activation or before the first load. The reload is one
''' query keyed by RecordId, and each row becomes one list entry holding an ID and one text.
''' ExecuteCommand maps command names to new, edit, a statement on the selected item, and reload.
''' </summary>
Public NotInheritable Class SimpleListForm

    Public Overrides Sub Configure(ByVal val_Activacion As Boolean, ByVal val_Seleccionado As Long, ByVal val_Recursivo As Long, ByVal val_Contador As Long, ByVal val_Tipo_ID As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(val_Activacion, val_Seleccionado, val_Recursivo, val_Contador, val_Tipo_ID)

        ' Or evaluates both sides. A first call with val_Activacion False still loads, because
        ' IsLoaded starts out False.
        If val_Activacion = True Or Me.IsLoaded = False Then
            Me.InitializeList()
            Me.p4_Datos_Leer()
            Me.IsLoaded = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Elemento_Pulsado As String)
        If Me.IsDisposed = True Then Exit Sub

        Dim i_Resultado As Long

        Select Case Elemento_Pulsado

            Case StringResolver.Decode(-2072617754)
                Call Me.p_Abrir_Ficha(True)

            Case StringResolver.Decode(-2072617155)
                Call Me.p_Abrir_Ficha(False)

            Case StringResolver.Decode(-2072617195)
                i_Resultado = Me.GetSelectedItemId(False, False)
                ' The follow-up statement runs only for a positive ID from GetSelectedItemId, and that ID
                ' is joined into its text.
                If i_Resultado > 0 Then
                    ' The selected ID sits between a fixed head and tail, so for an ID of 42 the
                    ' statement text is head & "42" & tail.
                    Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072557470) & i_Resultado & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                ' A reload clears and rebuilds the list through the same single query.
                Call Me.p4_Datos_Leer()

        End Select
    End Sub

    Private Sub p4_Datos_Leer()
        Dim odRow As System.Data.DataRow

        Me.BeginListUpdate(True)

        ' The RecordId is joined between two fixed parts of the query, so each reload shows only
        ' rows for the current record.
        Using odTable As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072557391) & Me.RecordId & StringResolver.Decode(-2072557325), True)
            For Each odRow In odTable.Rows
                ' Each entry gets the row's ID and a single text column. Every other display field
                ' and the group are empty, so this list has no grouping.
                Call Me.AddListItem(CLng(odRow(StringResolver.Decode(-2072614484))), CStr(odRow(StringResolver.Decode(-2072614497))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.EndListUpdate(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()
        Call Me.p_Abrir_Ficha(False)
    End Sub

    Private Sub p_Abrir_Ficha(ByVal val_Nuevo As Boolean)
        Dim i_Seleccionado As Long

        If Not val_Nuevo Then
            i_Seleccionado = FormManager.Functions.ItemID(Me.ItemListView)
            ' When no item ID comes back (zero), nothing opens.
            If i_Seleccionado = 0 Then Exit Sub
        Else
            ' A new item is opened with ID 0, and AddListItem is passed so the result can come
            ' back to this list.
            i_Seleccionado = 0
        End If

        ' AddListItem is handed over so the editing window can put its result back into this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587604), Me.RecordId, i_Seleccionado, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), 0, 0, Me.ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072614317)
        End Get
    End Property

End Class
