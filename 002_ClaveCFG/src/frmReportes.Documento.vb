' Lists reports for the current record, filtered by the object type given to Configure and kept in
' mTipoReporte. Configure registers five toolbar actions and builds the list once. ExecuteCommand
' handles create, edit, a command for the selected id, a confirmed schedule regeneration and a
' reload. PrepararInterfaz turns mTipoReporte into a type name embedded in the query, and adds one
' item per row using idreporte and memo_2. GuardarReporte opens the report form with the same
' type, for a new record or for the selected item.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class PlanningFormController

    ''' <summary>
    ''' Set on every Configure call; read by PrepararInterfaz for the filter and passed to the
    ''' opened report form.
    ''' </summary>
    Private mTipoReporte As dcTipoObjeto

    ''' <summary>
    ''' The base call runs first so RecordId and ObjectType are set before the list is
    ''' rebuilt. The list is reloaded only for a new element or on the first call, so reconfiguring
    ''' an already loaded element keeps its items.
    ''' </summary>
    Public Overrides Sub Configure(
          ByVal NuevoElemento As Boolean, _
          ByVal IdElemento As Long, _
          ByVal TipoObjeto As Long, _
          ByVal EstadoObjeto As Long, _
          ByVal InfoTablaConexion As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(NuevoElemento, IdElemento, TipoObjeto, EstadoObjeto, InfoTablaConexion)

        ' The Long is cast straight to the enum; a value matching neither case below leaves the
        ' filter name empty.
        mTipoReporte = CType(TipoObjeto, dcTipoObjeto)

        If NuevoElemento Or Not IsLoaded Then
            ' The fourth action is the same decoded text that ExecuteCommand tests for the
            ' schedule regeneration branch.
            InitializeList(clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Nuevo, clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Modificar, clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Borrar, StringResolver.Decode(-2072582723), clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Refrescar)
            PrepararInterfaz()
            IsLoaded = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Accion As String)
        ' Commands that arrive after disposal are ignored.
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
            ' Only a positive selected id triggers the command.
            If NumEliminados > 0 Then
                FormManager.Connection.Ejecutar("dlookup(""toma_pantalla"",""dcTiposObjeto"",""idtipoobjeto=" & NumEliminados & """)", False)
            End If

        ElseIf Accion = StringResolver.Decode(-2072582723) Then
            ' The answer is stored in FormManager.LastMessageResult; No returns before any
            ' workflow object is built.
            FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName(), "Info.ReportesNoDisponibles", 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringResolver.Decode(-2072613549))
            If FormManager.LastMessageResult = MsgBoxResult.No Then Exit Sub

            ' The workflow line is bound to RecordId with workflow 1, phase EjercerControl, stage
            ' EjecutarControl and type dcReporte. Its IndicePasoFlujoTrabajo is the step index
            ' handed to RegenerateSchedule.
            Dim objLinea As New DrataLor.clsLineaFlujoTrabajo(
                  RecordId, CType(1, DrataLor.Estructuras.flFlujoTrabajo), _
                  DrataLor.Estructuras.flFase.EjercerControl, _
                  DrataLor.Estructuras.flEtapa.EjecutarControl, _
                  DrataLor.Estructuras.dcTipoObjeto.dcReporte, _
                  0, _
                  FormManager.Connection)
            FormManager.RegenerateSchedule(DrataLor.Estructuras.dcTipoObjeto.dcReporte, _
                                           objLinea.IndicePasoFlujoTrabajo, _
                                           Me.FindForm)
            ' The workflow line is disposed only after RegenerateSchedule returns, because its
            ' step index is read in that call.
            objLinea.Dispose()
            objLinea = Nothing

        ElseIf Accion = StringResolver.Decode(-2072583286) Then
            PrepararInterfaz()
        End If
    End Sub

#Region "Elementos de Lista"
    Private Sub PrepararInterfaz()

        BeginListUpdate(True)

        Dim NomTipoObjeto As String = String.Empty
        ' Example: dcArea and dcNodo each pick their own decoded name; any other type leaves
        ' NomTipoObjeto empty, and the query is built with an empty segment.
        Select Case mTipoReporte
            Case DrataLor.Estructuras.dcTipoObjeto.dcArea
                NomTipoObjeto = StringResolver.Decode(-2072608752)
            Case DrataLor.Estructuras.dcTipoObjeto.dcNodo
                NomTipoObjeto = StringResolver.Decode(-2072608655)
        End Select

        Dim objRow As DataRow

        ' The query is built from RecordId and the type name placed between fixed text pieces; the
        ' True flag is passed through to Consultar unchanged.
        Using dtLista As DataTable = FormManager.Connection.Consultar(
            StringResolver.Decode(-2072608669) & RecordId & StringResolver.Decode(-2072608603) & NomTipoObjeto & StringResolver.Decode(-2072608634), True)

            For Each objRow In dtLista.Rows
                ' Only idreporte and memo_2 are shown; the remaining display fields stay empty and
                ' the item is added unchecked.
                AddListItem(
                    CLng(objRow.Item("idreporte")), _
                    CStr(objRow.Item("memo_2")), _
                    String.Empty, _
                    String.Empty, _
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
        If Not NuevoRegistro Then
            ' Without a selection ItemID returns 0 and no form is opened.
            IdOrigen = FormManager.Functions.ItemID(ItemListView)
            If IdOrigen = 0 Then Exit Sub
        Else
            IdOrigen = 0
        End If
        ' AddListItem is handed over as the refresh delegate so the opened form can call
        ' back into this list.
        FormManager.OpenOrFocusForm("Reporte de Factura", RecordId, IdOrigen, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), mTipoReporte, 0, ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072605087)
        End Get
    End Property

End Class
