' Lists records tied to RecordId for one object type, either as a flat list or split into ListView
' groups. Configure stores the mode and type before loading, because CargarListado and ScreenName
' both read them. ExecuteCommand sends commands to NuevoElemento, to a delete guarded by a
' reference count in mode 1, or to a reload. The edit form is opened with AddListItem as its
' callback, so it can add to this list itself.
Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Lists the object types of the type passed in IdAuxiliar. mModo, taken from IdAuxiliar2, picks a
''' flat list (1) or a grouped list (2). Any other value loads nothing between BeginListUpdate and
''' EndListUpdate.
''' </summary>
Public NotInheritable Class ObjectTypeListForm

    Private mTipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' CByte raises an OverflowException if IdAuxiliar2 is outside 0 to 255.
    ''' </summary>
    Private mModo As Byte

    Public Overrides Sub Configure(ByVal Inicio As Boolean, ByVal Identificador As Long, ByVal IdAuxiliar As Long, ByVal IdAuxiliar2 As Long, ByVal TipoObjetoAuxiliar As dcTipoObjeto)
        MyBase.Configure(Inicio, Identificador, IdAuxiliar, IdAuxiliar2, TipoObjetoAuxiliar)
        mModo = CByte(IdAuxiliar2)
        mTipoObjeto = CType(IdAuxiliar, dcTipoObjeto)

        ' Or evaluates both sides. Once the list is loaded, a later call with Inicio False only
        ' updates the fields, and the list stays as it was until the reload command.
        If Inicio Or Not IsLoaded Then
            InitializeList()

            CargarListado()
            IsLoaded = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Evento As String)
        ' Control de errores 
        If Me.IsDisposed Then Exit Sub

        ' Gestion de eventos
        Select Case Evento
            ' The first two commands both go to NuevoElemento: the first opens the form with code
            ' 0 for a new item, and the second opens the selected item.
            Case StringResolver.Decode(-2072617754)
                NuevoElemento(True)
            Case StringResolver.Decode(-2072617155)
                NuevoElemento(False)

            Case StringResolver.Decode(-2072617195)

                ' The id is read here with (False, True). The call with (True, False) runs only
                ' after the reference check passes, and a value of zero or less deletes nothing.
                Dim nElementos As Long = GetSelectedItemId(False, True)
                If nElementos > 0 Then

                    ' Only mode 1 counts references, so in mode 2 the delete runs without that
                    ' check. For example, a count of 3 shows the message and stops, while 0 lets
                    ' the delete run.
                    If mModo = 1 Then
                        Dim dtComprobar As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594831) & RecordId & StringResolver.Decode(-2072594873) & nElementos & StringResolver.Decode(-2072618137), True)
                        Using dtComprobar
                            If CLng(dtComprobar.Rows(0).Item(StringResolver.Decode(-2072625316))) > 0 Then
                                MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                                ' Leaving here skips the second GetSelectedItemId call and
                                ' the delete statement.
                                Exit Sub
                            End If
                        End Using
                    End If

                    ' The return value is discarded, and the delete statement uses nElementos from
                    ' the first call.
                    GetSelectedItemId(True, False)
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072594775) & nElementos & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                CargarListado()

        End Select
    End Sub

    ''' <summary>
    ''' Each load is wrapped in BeginListUpdate and EndListUpdate. Mode 1 adds one item per row with
    ''' only an id and a name. Mode 2 first builds groups and then adds each item with a group key
    ''' made of the same prefix plus a row value.
    ''' </summary>
    Private Sub CargarListado()
        BeginListUpdate(True)

        Select Case mModo
            Case 1
                Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594812) & RecordId & StringResolver.Decode(-2072623250) & CInt(mTipoObjeto) & StringResolver.Decode(-2072630159), True)
                    For Each drDatos As DataRow In dtDatos.Rows
                        AddListItem(CLng(drDatos.Item(StringResolver.Decode(-2072614484))), CStr(drDatos.Item(StringResolver.Decode(-2072614497))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
                    Next
                End Using

            Case 2
                ' Unit types get three fixed groups with suffixes 1, 2 and 3, whose captions come
                ' from MostrarSistema. Other types get one group per row, keyed by the prefix plus
                ' that row's id.
                If mTipoObjeto = dcTipoObjeto.toUnidad Then
                    With ItemListView.Groups
                        .Clear()
                        .Add(StringResolver.Decode(-2072617090) & 1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072629808), 1))
                        .Add(StringResolver.Decode(-2072617090) & 2, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072629808), 2))
                        .Add(StringResolver.Decode(-2072617090) & 3, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072629808), 3))
                    End With
                Else
                    ' Other types lose the fourth column, and the Case Else branch below passes
                    ' String.Empty where the unit branch passes strValor. The count guard keeps a
                    ' repeated load from removing more columns: after the first removal the count
                    ' is 3, so nothing else is removed.
                    If ItemListView.Columns.Count > 3 Then
                        ItemListView.Columns.RemoveAt(3)
                    End If

                    Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594812) & RecordId & StringResolver.Decode(-2072623250) & CInt(mTipoObjeto) & StringResolver.Decode(-2072630159), True)
                        With ItemListView.Groups
                            ' The groups are cleared so that each load rebuilds them from the
                            ' current rows.
                            .Clear()

                            For Each drDatos As DataRow In dtDatos.Rows
                                .Add(StringResolver.Decode(-2072617090) & CStr(drDatos.Item(StringResolver.Decode(-2072614484))), CStr(drDatos.Item(StringResolver.Decode(-2072614497))))
                            Next
                        End With
                    End Using
                End If

                Using dtElementos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594746) & RecordId & StringResolver.Decode(-2072623250) & CInt(mTipoObjeto) & StringResolver.Decode(-2072596116), True)
                    For Each drDatos As DataRow In dtElementos.Rows
                        Dim strValor As String
                        Select Case mTipoObjeto
                            Case dcTipoObjeto.toUnidad
                                ' An empty column value is replaced by a fixed string. IIf
                                ' evaluates both branches here, but each of them only reads the
                                ' same column.
                                strValor = CStr(IIf(CStr(drDatos.Item(StringResolver.Decode(-2072630114))).Length = 0, StringResolver.Decode(-2072596035), CStr(drDatos.Item(StringResolver.Decode(-2072630114)))))
                                ' CByte requires a column value from 0 to 255. A value of 2 gives
                                ' the prefix plus "2", which matches the second fixed group above.
                                AddListItem(CLng(drDatos.Item(StringResolver.Decode(-2072614484))), CStr(drDatos.Item(StringResolver.Decode(-2072616119))), CStr(drDatos.Item(StringResolver.Decode(-2072614497))), strValor, False, StringResolver.Decode(-2072617090) & CByte(drDatos.Item(StringResolver.Decode(-2072623181))), String.Empty, String.Empty)
                            Case Else
                                ' The key uses another column's value as text, and it lines up
                                ' with the group keys built from row ids above.
                                AddListItem(CLng(drDatos.Item(StringResolver.Decode(-2072614484))), CStr(drDatos.Item(StringResolver.Decode(-2072616119))), CStr(drDatos.Item(StringResolver.Decode(-2072614497))), String.Empty, False, StringResolver.Decode(-2072617090) & CStr(drDatos.Item(StringResolver.Decode(-2072623698))), String.Empty, String.Empty)
                        End Select
                    Next
                End Using
        End Select

        EndListUpdate(False)
    End Sub

    ''' <summary>
    ''' Editing reuses NuevoElemento with Inicio False, so nothing opens unless an item is selected.
    ''' </summary>
    Protected Overrides Sub EditSelectedItem()
        NuevoElemento(False)
    End Sub

    ''' <summary>
    ''' With Inicio True the code is 0, which opens the form for a new item. Otherwise the selected
    ''' id is used, and a 0 (nothing selected) returns without opening anything.
    ''' </summary>
    Private Sub NuevoElemento(ByVal Inicio As Boolean)
        Dim nCodigo As Long

        If Not Inicio Then
            nCodigo = FormManager.Functions.ItemID(ItemListView)
            If nCodigo = 0 Then Exit Sub
        Else
            nCodigo = 0
        End If

        ' AddListItem is passed as the refresh callback so the edit form can update this list.
        ' The type and mode go with it.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587517), RecordId, nCodigo, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), CInt(mTipoObjeto), mModo, ObjectType, Nothing)
    End Sub

    ''' <summary>
    ''' The name depends on the mode, and the delete message passes it to MensajePantallaReferencia.
    ''' </summary>
    Public Overrides ReadOnly Property ScreenName As String
        Get
            If mModo = 1 Then
                Return StringResolver.Decode(-2072596054)
            Else
                Return StringResolver.Decode(-2072596088)
            End If
        End Get
    End Property

End Class
