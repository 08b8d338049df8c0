Imports DrataLor.Estructuras

Partial Public NotInheritable Class ReportFormController

    ''' <summary>
    ''' Runs the base setup first, then builds the list only for a new element or on the first load;
    ''' IsLoaded is set afterwards, so later calls with NuevoElemento False keep the existing rows.
    ''' </summary>
    Public Overrides Sub Configure(
          ByVal NuevoElemento As Boolean, _
          ByVal IdElemento As Long, _
          ByVal TipoObjeto As Long, _
          ByVal EstadoObjeto As Long, _
          ByVal InfoTablaConexion As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(NuevoElemento, IdElemento, TipoObjeto, EstadoObjeto, InfoTablaConexion)

        If NuevoElemento Or Not IsLoaded Then
            InitializeList()
            PrepararInterfaz()
            IsLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Toolbar actions arrive as strings and are compared in order against the shared action
    ''' constants; a form that is already disposed ignores every command.
    ''' </summary>
    Protected Overrides Sub ExecuteCommand(ByVal Accion As String)
        If Me.IsDisposed Then Exit Sub

        If Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Nuevo Then
            '.:: Nuevo
            GuardarReporte(True)

        ElseIf Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Modificar Then
            '.:: Editar
            GuardarReporte(False)

        ElseIf Accion = clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Borrar Then
            '.:: Eliminar
            Dim NumEliminados As Long = GetSelectedItemId(False, True)
            ' With nothing removed, neither the second pass nor the lookup runs. The second pass
            ' swaps the two flags of the first.
            If NumEliminados > 0 Then
                GetSelectedItemId(True, False)
                FormManager.Connection.Ejecutar("dlookup(""toma_pantalla"",""dcTiposObjeto"",""idtipoobjeto=" & NumEliminados & """)", False)
            End If

        ElseIf Accion = StringResolver.Decode(-2072583286) Then
            ' This action rebuilds the list from the database, re-running the same query and row
            ' filling as the first load.
            PrepararInterfaz()
        End If
    End Sub


#Region "Elementos de Lista"
    ''' <summary>
    ''' Fills the list with one row per payment document of the current record, taking id, folio and
    ''' two formatted dates from each row; the trailing flag and three empty strings are passed
    ''' unchanged to every row.
    ''' </summary>
    Private Sub PrepararInterfaz()

        BeginListUpdate(True)

        Dim objRow As DataRow

        ' The query text is the current RecordId placed between two decoded fragments; the table
        ' is disposed when the loop ends.
        Using dtLista As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072594464) & RecordId & StringResolver.Decode(-2072594916), True)

            For Each objRow In dtLista.Rows
                ' CDate throws on a null date, so both dates must be present. MMM is rendered with
                ' the current culture's month abbreviations.
                AddListItem(
                    CLng(objRow.Item("iddoctopago")), _
                    CStr(objRow.Item("folio")), _
                    Format(CDate(objRow.Item("fechaelaboracion")), "dd-MMM-yyyy"), _
                    Format(CDate(objRow.Item("fechavencimiento")), "dd-MMM-yyyy"), _
                    False, _
                    String.Empty, _
                    String.Empty, _
                    String.Empty)

            Next
        End Using

        ' Closes the update block opened by BeginListUpdate(True), after every row has been added.
        EndListUpdate(False)

    End Sub

#End Region

    ''' <summary>
    ''' Editing from the list takes the same path as the Modificar toolbar action.
    ''' </summary>
    Protected Overrides Sub EditSelectedItem()
        GuardarReporte(False)
    End Sub

    ''' <summary>
    ''' The editor gets AddListItem as its refresh handler, so it can add rows back into this list;
    ''' IdOrigen is 0 for a new record or the selected item's id otherwise.
    ''' </summary>
    Private Sub GuardarReporte(ByVal NuevoRegistro As Boolean)
        Dim IdOrigen As Long
        If Not NuevoRegistro Then
            IdOrigen = FormManager.Functions.ItemID(ItemListView)
            If IdOrigen = 0 Then Exit Sub
        Else
            IdOrigen = 0
        End If
        ' A 0 id opens the editor for a new record; a 0 from ItemID in edit mode opens nothing.
        FormManager.OpenOrFocusForm("Pagos recibidos de proveedores", RecordId, IdOrigen, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            ' The name is decoded again on every read; nothing is cached.
            Return StringResolver.Decode(-2072614063)
        End Get
    End Property

End Class
