''' <summary>
''' Lists the items read for the current record in two list groups, and opens an editing window to
''' create or change them. Configure reloads only on activation or before the first load, and it
''' must create the groups before any rows are read, because each row is filed under one of those
''' two group keys. Reading the rows takes two queries: the first reads a flag that decides whether
''' a filter is added to the second. ExecuteCommand maps command names to four actions: new, edit, a
''' statement on the selected item, and reload. The editing window reports back through AddListItem.
''' </summary>
Public NotInheritable Class GroupedListForm

    Public Overrides Sub Configure(ByVal val_Activacion As Boolean, ByVal val_Seleccionado As Long, ByVal val_Recursivo As Long, ByVal val_Contador As Long, ByVal val_Tipo_ID As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(val_Activacion, val_Seleccionado, val_Recursivo, val_Contador, val_Tipo_ID)

        ' Or evaluates both sides, which is harmless here. A first call with val_Activacion False
        ' still fills the list, because IsLoaded starts out False.
        If val_Activacion = True Or Me.IsLoaded = False Then
            Me.InitializeList()
            ' This must run before p4_Datos_Leer, since the group keys added here are the same
            ' keys that p4_Datos_Leer gives each row.
            Me.p3_Cargar_Controles_Predeterminados()
            Me.p4_Datos_Leer()
            Me.IsLoaded = True
        End If
    End Sub

    Private Sub p3_Cargar_Controles_Predeterminados()
        ' The group headers come from the language lookup with indexes 1 and 2, so the first group
        ' uses entry 1 and the second uses entry 2.
        Call Me.ItemListView.Groups.Add(StringResolver.Decode(-2072592831), FormManager.Languages.MensajePantallaReferencia(StringResolver.Decode(-2072592705), StringResolver.Decode(-2072592723), 1, String.Empty))
        Call Me.ItemListView.Groups.Add(StringResolver.Decode(-2072592737), FormManager.Languages.MensajePantallaReferencia(StringResolver.Decode(-2072592705), StringResolver.Decode(-2072592723), 2, String.Empty))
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
                    Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072592645) & i_Resultado & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                ' A reload rebuilds the whole list from both queries again.
                Call Me.p4_Datos_Leer()

        End Select
    End Sub

    Private Sub p4_Datos_Leer()
        Dim odRow As System.Data.DataRow

        ' BeginListUpdate and EndListUpdate bracket every AddListItem call made by this read.
        Me.BeginListUpdate(True)

        Using odDefecto As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072592682) & Me.RecordId, True)
            Dim str_Filtro As String = String.Empty
            ' The first row of the first query must exist. When its flag column converts to byte
            ' 0, the filter text is placed between the record ID and the tail of the second query.
            ' For example, a flag of 0 adds the filter, while a flag of 1 leaves str_Filtro empty
            ' and adds nothing.
            If CByte(odDefecto.Rows(0)(StringResolver.Decode(-2072591160))) = 0 Then
                str_Filtro = StringResolver.Decode(-2072594129)
            End If

            Using odTable As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594157) & Me.RecordId & StringResolver.Decode(-2072637500) & str_Filtro & StringResolver.Decode(-2072593960), True)
                For Each odRow In odTable.Rows
                    Dim str_Texto As String = String.Empty
                    ' A null text column leaves the item text empty; any other value is passed
                    ' through SessionManager.DecodeText first.
                    If Not odRow.IsNull(StringResolver.Decode(-2072593977)) Then
                        str_Texto = SessionManager.DecodeText(CStr(odRow(StringResolver.Decode(-2072593977))))
                    End If

                    Dim str_Grupo As String
                    ' A value of 0 puts the row in the first group. Any other value, negative ones
                    ' included, puts it in the second.
                    If CLng(odRow(StringResolver.Decode(-2072630772))) = 0 Then
                        str_Grupo = StringResolver.Decode(-2072592831)
                    Else
                        str_Grupo = StringResolver.Decode(-2072592737)
                    End If

                    Call Me.AddListItem(CLng(odRow(StringResolver.Decode(-2072614484))), CStr(odRow(StringResolver.Decode(-2072616119))), CStr(odRow(StringResolver.Decode(-2072614497))), String.Empty, False, str_Grupo, str_Texto, String.Empty)
                Next
            End Using
        End Using

        Me.EndListUpdate(False)
    End Sub

    ''' <summary>
    ''' Editing the selected item, for example from the list itself, follows the same path as the
    ''' edit command.
    ''' </summary>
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
            ' A new item is opened with ID 0.
            i_Seleccionado = 0
        End If

        ' AddListItem is handed over so the editing window can put its result back into this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072618589), Me.RecordId, i_Seleccionado, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), 0, 0, Me.ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072615070)
        End Get
    End Property

End Class
