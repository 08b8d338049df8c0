' Lists received payment documents for the current record and maps toolbar actions onto them.
' Configure builds the list once, or again for a new element. PrepararInterfaz fills it from a
' query keyed by RecordId, and ExecuteCommand opens the detail form for a new or selected item,
' runs a command for the selected id, or reloads the list. During loading, a folio with a marker
' prefix has the text after its first four characters decoded, and a command is sent with the
' re-encoded name and the row's iddoctopago. GuardarReporte and EditSelectedItem share one path to
' the detail form and pass AddListItem so that form can add rows here.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ProcessFormController

    Public Overrides Sub Configure(
          ByVal NuevoElemento As Boolean, _
          ByVal IdElemento As Long, _
          ByVal TipoObjeto As Long, _
          ByVal EstadoObjeto As Long, _
          ByVal InfoTablaConexion As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(NuevoElemento, IdElemento, TipoObjeto, EstadoObjeto, InfoTablaConexion)

        ' IsLoaded is set last, so an exception while filling leaves it False and the next
        ' Configure tries again; UpdateControls runs after the items exist.
        If NuevoElemento Or Not IsLoaded Then
            InitializeList()
            PrepararInterfaz()
            UpdateControls()
            IsLoaded = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Accion As String)
        ' Commands that arrive after the form is disposed are ignored.
        If Me.IsDisposed Then Exit Sub

        If Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Nuevo Then
            '.:: Nuevo
            GuardarReporte(True)

        ElseIf Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Modificar Then
            '.:: Editar
            GuardarReporte(False)

        ElseIf Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Borrar Then
            '.:: Eliminar
            Dim NumEliminados As Long = GetSelectedItemId(False, False)
            ' The command runs only for a positive id; 0 or less skips it.
            If NumEliminados > 0 Then
                FormManager.Connection.Ejecutar("dlookup(""toma_pantalla"",""dcTiposObjeto"",""idtipoobjeto=" & NumEliminados & """)", False)
            End If

        ElseIf Accion = StringResolver.Decode(-2072583286) Then
            PrepararInterfaz()
        End If
    End Sub


#Region "Elementos de Lista"
    Private Sub PrepararInterfaz()

        ' Every row is added between BeginListUpdate and the matching EndListUpdate.
        BeginListUpdate(True)

        Dim Nombre As String
        Dim Notas As String
        Dim objRow As DataRow

        Using dtLista As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072557244) & RecordId & StringResolver.Decode(-2072590634), True)

            For Each objRow In dtLista.Rows
                ' Notas is reset for each row so a null notes column does not inherit the previous
                ' row's text.
                Notas = StringResolver.Decode(-2072637500)
                Nombre = String.Empty
                ' Prefixed folios keep the prefix in the displayed name. Only the part after the
                ' first four characters is decoded, then re-encoded for the command below.
                If CStr(objRow.Item("folio")).StartsWith(StringResolver.Decode(-2072557539)) Then
                    Nombre = SessionManager.DecodeText(CStr(objRow.Item("folio")).Substring(4))
                    Nombre = StringResolver.Decode(-2072557539) & Nombre
                    ' This runs for every prefixed row on every load, refresh included.
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072557546) & SessionManager.EncodeText(Nombre) & StringResolver.Decode(-2072596586) & CLng(objRow.Item("iddoctopago")) & StringResolver.Decode(-2072618526), False)
                Else
                    Nombre = SessionManager.DecodeText(CStr(objRow.Item("folio")))
                End If
                ' The DBNull check comes before CStr, which would fail on a null column.
                If Not objRow.IsNull(StringResolver.Decode(-2072557452)) Then
                    Notas = SessionManager.DecodeText(CStr(objRow.Item(StringResolver.Decode(-2072557452))))
                End If
                ' The iddoctopago value becomes the item id that ItemID later returns when
                ' editing.
                AddListItem(
                    CLng(objRow.Item("iddoctopago")), _
                    Nombre, _
                    CStr(objRow.Item(StringResolver.Decode(-2072616119))), _
                    Notas, _
                    False, _
                    String.Empty, _
                    String.Empty, _
                    String.Empty)

            Next
        End Using

        EndListUpdate(False)

    End Sub

#End Region

    Protected Overrides Sub EditSelectedItem()
        GuardarReporte(False)
    End Sub

    Private Sub GuardarReporte(ByVal NuevoRegistro As Boolean)
        Dim IdOrigen As Long
        ' Editing needs a selection, and ItemID returning 0 opens nothing; a new record is opened
        ' with source id 0.
        If Not NuevoRegistro Then
            IdOrigen = FormManager.Functions.ItemID(ItemListView)
            If IdOrigen = 0 Then Exit Sub
        Else
            IdOrigen = 0
        End If
        ' AddListItem goes in as the refresh delegate, so the detail form can add rows to this
        ' list.
        FormManager.OpenOrFocusForm("Pago Recibido de Proveedor", RecordId, IdOrigen, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072614350)
        End Get
    End Property

End Class
