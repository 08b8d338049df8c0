Imports DrataLor.Estructuras
Imports DrataLor.ocxDocumentacion

Partial Public NotInheritable Class ActivityReviewControl
    Inherits UserControl

    Private Sub SaveActivityReview()
        AppGlobals.Connection.Ejecutar("Call spIUFP_FlujoTrabajoIndiceActividad()", False)
        Dim elementos As DataTable
        Dim tabla As DataTable
        Dim obs As DataRow
        Dim documentos As DataTable
        Dim gs As DataRow
        Dim estadoElemento As flEstadoPaso
        ' One server time stamps every row written by this save, so all decisions from one save
        ' carry the same Fecha, FechaDia and FechaHora.
        Dim horaServidor As Date = AppGlobals.Connection.HoraServidor
        Dim notificar As Boolean = True
        Select Case ReviewState
            Case acRevisionActividad.JuntaPreviaPrincipal
                CambiarEstadoPaso(acRevisionActividad.JuntaPreviaPrincipal, ComputeStepState(acRevisionActividad.JuntaPreviaPrincipal))
                For Each ajp As ActivityOption In _activityItems
                    estadoElemento = ajp.MostrarEstado
                    elementos = AppGlobals.Connection.Consultar("Select * From FlujoTrabajoTransaccionDocumento Where IndiceFlujoTrabajoTransaccion=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " And IndiceTipoDocumento=1 And Contenido=" & QuoteSqlText(ajp._stepTitle), "FlujoTrabajoTransaccionDocumento", True, True)
                    Try
                        ' This is an upsert per item: a new row is added when none matches,
                        ' otherwise the first match is updated in place.
                        If elementos.Rows.Count = 0 Then
                            obs = elementos.NewRow
                            elementos.Rows.Add(obs)
                            tabla = elementos
                            ' Defaults are applied before the key columns are set, so they cannot
                            ' overwrite the values assigned below.
                            AppGlobals.Connection.ValoresPredeterminados(tabla, obs)
                            obs.Item("IndiceFlujoTrabajoTransaccion") = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                            obs.Item("IndiceTipoTransaccionFlujoTrabajo") = acRevisionActividad.JuntaPreviaPrincipal
                            obs.Item("Contenido") = ajp._stepTitle
                        Else
                            obs = elementos.Rows(0)
                        End If
                        obs.Item("Estado") = estadoElemento
                        obs.Item("Persona") = LicenseManager.CurrentUser.ID
                        obs.Item("Fecha") = horaServidor
                        obs.Item("FechaDia") = horaServidor.Date
                        obs.Item("FechaHora") = AppGlobals.FormatDateText(horaServidor)
                        obs.Item("NombreCompleto") = LicenseManager.CurrentUser.Nombre
                        AppGlobals.Connection.Guardar("FlujoTrabajoTransaccionDocumento", True)
                    Finally
                        If elementos IsNot Nothing Then elementos.Dispose()
                    End Try
                Next
            Case acRevisionActividad.Documentacion
                CambiarEstadoPaso(acRevisionActividad.Documentacion, ComputeStepState(acRevisionActividad.Documentacion))
                If GetDocumentationControl().Documentos Is Nothing Then Exit Select
                For Each elemento As celDocumento In GetDocumentationControl().Documentos
                    ' Only documents whose Contenido is 2 get a stored decision row. All documents
                    ' still count in ComputeStepState.
                    If elemento.Contenido = 2 Then
                        estadoElemento = elemento.MostrarEstado
                        documentos = AppGlobals.Connection.Consultar("Select * From FlujoTrabajoTransaccionDocumento Where IndiceFlujoTrabajoTransaccion=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " And IndiceTipoDocumento=2 And IndiceDocumento=" & elemento.Indice, "FlujoTrabajoTransaccionDocumento", True, True)
                        Try
                            If documentos.Rows.Count = 0 Then
                                gs = documentos.NewRow
                                documentos.Rows.Add(gs)
                                tabla = documentos
                                AppGlobals.Connection.ValoresPredeterminados(tabla, gs)
                                gs.Item("IndiceFlujoTrabajoTransaccion") = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                                gs.Item("IndiceTipoTransaccionFlujoTrabajo") = acRevisionActividad.Documentacion
                                gs.Item("IndiceDocumento") = elemento.Indice
                            Else
                                gs = documentos.Rows(0)
                            End If
                            gs.Item("Estado") = estadoElemento
                            gs.Item("Persona") = LicenseManager.CurrentUser.ID
                            gs.Item("Fecha") = horaServidor
                            gs.Item("FechaDia") = horaServidor.Date
                            gs.Item("FechaHora") = AppGlobals.FormatDateText(horaServidor)
                            gs.Item("NombreCompleto") = LicenseManager.CurrentUser.Nombre
                            AppGlobals.Connection.Guardar("FlujoTrabajoTransaccionDocumento", True)
                            gs = Nothing
                        Finally
                            If documentos IsNot Nothing Then documentos.Dispose()
                        End Try
                    End If
                Next
            Case acRevisionActividad.Asamblea
                ' This flag is passed to the activity handler. The Asamblea section is the only
                ' one that clears it.
                notificar = False
            Case acRevisionActividad.Registro
                CambiarEstadoPaso(acRevisionActividad.Registro, ComputeStepState(acRevisionActividad.Registro))
            Case acRevisionActividad.Cierre
        End Select
        ' The handler only hears about the save while the workflow line is still Pendiente, and it
        ' is told Abierto.
        If _workflowLine.Estado = flEstadoPaso.Pendiente Then
            ' The delegate is copied to a local first, so clearing the field between the check and
            ' the call cannot cause a null call.
            Dim handler As ActivityHandler = ReviewChangedEvent
            If handler IsNot Nothing Then handler.Invoke(0, flEstadoPaso.Abierto, horaServidor, notificar)
        End If
        AppGlobals.Connection.Ejecutar("Call spIUFP_FlujoTrabajoTransaccion()", False)
    End Sub

    Private Function ComputeStepState(ByVal actividad As acRevisionActividad) As flEstadoPaso
        ' The result starts as Aceptado. Any counted item in Rechazado wins at once and stops the
        ' scan. Any other non-accepted state gives Abierto. For example, selected items Aceptado
        ' and Abierto give Abierto, while Aceptado and Rechazado give Rechazado.
        Dim estado As flEstadoPaso = flEstadoPaso.Aceptado
        Dim contado As Boolean = False
        Select Case actividad
            Case acRevisionActividad.JuntaPreviaPrincipal
                For Each ajp As ActivityOption In _activityItems
                    ' Only selected meeting items take part in the result. Unselected ones are
                    ' ignored whatever their state.
                    If ajp._isSelected Then contado = True
                    If ajp._isSelected Then
                        If ajp.MostrarEstado = flEstadoPaso.Rechazado Then
                            estado = flEstadoPaso.Rechazado
                            Exit For
                        ElseIf ajp.MostrarEstado <> flEstadoPaso.Aceptado Then
                            estado = flEstadoPaso.Abierto
                        End If
                    End If
                Next
            Case acRevisionActividad.Documentacion
                If GetDocumentationControl().Documentos Is Nothing Then Exit Select
                contado = True
                For Each elemento As celDocumento In GetDocumentationControl().Documentos
                    If elemento.MostrarEstado = flEstadoPaso.Rechazado Then
                        estado = flEstadoPaso.Rechazado
                        Exit For
                    ElseIf elemento.MostrarEstado <> flEstadoPaso.Aceptado Then
                        estado = flEstadoPaso.Abierto
                    End If
                Next
            Case acRevisionActividad.Asamblea
                estado = flEstadoPaso.Aceptado
                For Each ctl As DataEntryControl In GetToolPanel().Controls
                    If ctl.ValidateFields(True) Is Nothing Then
                    Else
                        estado = flEstadoPaso.Abierto
                    End If
                Next
        End Select
        ' If no item was selected and no document list was found, nothing counted, and the step is
        ' treated as Aceptado.
        If contado = False Then estado = flEstadoPaso.Aceptado
        Return estado
    End Function

    Public Sub SelectTextOnEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim obb As TextBox = CType(sender, TextBox)
        ' A read-only box gets its caret at 0 with nothing selected. An editable box selects all
        ' its text, so typing replaces it.
        If obb.ReadOnly Then
            obb.Select(0, 0)
        Else
            obb.SelectAll()
        End If
    End Sub

    Public Sub ValidateField(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim octl As Control = CType(sender, Control)
        Dim ocf As celCampo
        Dim ovc As ValidacionCampo
        If octl.Tag Is Nothing Then Exit Sub
        ' Only controls tagged with an XmlEtiqueta key are validated. The tag is the key into
        ' _cellFields.
        If CType(octl.Tag, String).Contains("XmlEtiqueta=") = False Then Exit Sub
        Try
            ' A missing key or a failed check is swallowed, which leaves the control's colour
            ' unchanged.
            ocf = CType(_cellFields(octl.Tag), celCampo)
            ovc = AppGlobals.Connection.ValidarCampo(ocf, octl, True, False)
            If ovc.Valido = False Then octl.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
            Dim men As String = ovc.MensajeError
        Catch
        End Try
    End Sub

    Public Sub FormatTextField(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim obb As TextBox = CType(sender, TextBox)
        ' This guard stops re-entry from text changes made while FormatoTexto runs.
        If _formatting Then Exit Sub
        If obb.ReadOnly Then Exit Sub
        If _isDirty Then Exit Sub
        If _isConfigured = False Then Exit Sub
        If obb.Tag Is Nothing Then Exit Sub
        ' _actionFlags is indexed by the ReviewState value, so the array must cover the highest
        ' section value.
        _actionFlags(ReviewState) = True
        Dim changed As ActivityChangedHandler = ActivityChangedEvent
        If changed IsNot Nothing Then changed.Invoke(True)
        Dim ocf As celCampo
        ' Tags holding "XmlEtiqueta=" are keys into _cellFields and take their type and length
        ' from that field. Any other tag must be a number from 0 to 255 giving the field type.
        If CType(obb.Tag, String).Contains("XmlEtiqueta=") Then
            _formatting = True
            ocf = CType(_cellFields(obb.Tag), celCampo)
            AppGlobals.Functions.FormatoTexto(obb, ocf.Mensaje.TipoCampo, ocf.Mensaje.Longitud, False)
            _formatting = False
            Exit Sub
        End If
        _formatting = True
        ' Field type 10 allows 500 characters and every other type allows 255. For example, Tag
        ' "10" gives a limit of 500.
        If CType(obb.Tag, Byte) = 10 Then
            AppGlobals.Functions.FormatoTexto(obb, CType(obb.Tag, Byte), 500, False)
        Else
            AppGlobals.Functions.FormatoTexto(obb, CType(obb.Tag, Byte), 255, False)
        End If
        _formatting = False
    End Sub

    Private Sub LoadDocumentation()
        GetDocumentationControl().BorrarTodo()
        Dim lbg As Boolean
        ' These are the stored decisions for this step's type-2 documents, used below to restore
        ' each document's state by matching Contenido to Indice.
        Dim dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM MostrarDocumentacionFlujoTrabajoTransaccion WHERE IndiceFlujoTrabajoTransaccion=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " And IndiceTipoDocumento=" & 2, True)
        Dim oo As celDocumento
        Dim es As celDocumento
        Dim tps As tsSeccion
        Try
            Using td As DataTable = AppGlobals.Connection.Consultar("Select * From DocumentoFlujoTrabajo Where IndiceFlujoTrabajoTransaccionInicioDocumentoModelo=" & _workflowLine.IndiceLineaFlujoTrabajo & " And IndiceTipoDocumento=" & 8 & " And IndiceProyecto=" & _workflowLine.IndiceSubLinea & " And IndiceEstructuraFlujoTrabajo=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo, True)
                For Each gsd As DataRow In td.Rows
                    lbg = False
                    ' The edit flag depends on the model's module type. Types not listed keep
                    ' False.
                    Select Case AppGlobals.Variables.TipoModuloGeneral(_workflowLine.TipoDocumentoModelo)
                        Case dcTipoObjeto.ProyectoCierre
                            lbg = LicenseManager.HasPermission("ProyectoCerrar", _workflowLine.Empresa)
                        Case dcTipoObjeto.ProyectoEvolucion
                            lbg = LicenseManager.HasPermission("ProyectoVersionarEvolucion", _workflowLine.Empresa)
                        Case dcTipoObjeto.ProyectoRNT
                            lbg = LicenseManager.HasPermission("ProyectoVersionarRNT", _workflowLine.Empresa)
                        Case dcTipoObjeto.SeccionLinea
                            lbg = LicenseManager.HasPermission("SeccionLinea", _workflowLine.Empresa)
                        Case dcTipoObjeto.SeccionCliente
                    End Select
                    ' The receptor type chooses the owner index: 1 is the client, 2 is the
                    ' workflow line with its sub-line, and 3 is the start document model.
                    Select Case CType(gsd.Item("IndiceTipoReceptorDocumento"), Byte)
                        Case 1
                            GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceCliente, gsd.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, 0, lbg)
                        Case 2
                            GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceLineaFlujoTrabajo, gsd.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, _workflowLine.IndiceSubLinea, lbg)
                        Case 3
                            GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, gsd.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, _workflowLine.IndiceSubLinea, lbg)
                    End Select
                    ' Collection is 1-based, so the item at Count is the document just appended.
                    oo = CType(GetDocumentationControl().Documentos(GetDocumentationControl().Documentos.Count), celDocumento)
                    If dt.Select("Contenido=" & oo.Indice).Length > 0 Then oo.MostrarEstado = CType(dt.Select("Contenido=" & oo.Indice)(0).Item("Estado"), flEstadoPaso)
                    oo = Nothing
                Next
            End Using
            ' Linked section documents are loaded only when a linked id is set. Index 1 selects
            ' the prior-meeting section, and any other value selects project evolution
            ' documentation.
            If _linkedDocumentId > 0 Then
                tps = tsSeccion.DocumentacionAsamblea
                If _linkedDocumentIndex = 1 Then
                    tps = tsSeccion.JuntaPrevia
                Else
                    tps = tsSeccion.DocumentacionEvolucionProyecto
                End If
                Using dt2 As DataTable = AppGlobals.Connection.Consultar("Select * From DocumentoTipoSeccion Where IndiceSeccion=" & _linkedDocumentId & " And IndiceTipoModelo=" & 21 & " And IndiceFuncion=" & 9 & " And Funcion=" & CType(tps, Byte), True)
                    For Each lv As DataRow In dt2.Rows
                        lbg = False
                        Select Case AppGlobals.Variables.TipoModuloGeneral(_workflowLine.TipoDocumentoModelo)
                            Case dcTipoObjeto.ProyectoCierre
                                lbg = LicenseManager.HasPermission("ProyectoCerrar", _workflowLine.Empresa)
                            Case dcTipoObjeto.ProyectoEvolucion
                                lbg = LicenseManager.HasPermission("ProyectoVersionarEvolucion", _workflowLine.Empresa)
                            Case dcTipoObjeto.ProyectoRNT
                                lbg = LicenseManager.HasPermission("ProyectoVersionarRNT", _workflowLine.Empresa)
                            Case dcTipoObjeto.SeccionLinea
                                lbg = LicenseManager.HasPermission("SeccionLinea", _workflowLine.Empresa)
                        End Select
                        Select Case CType(lv.Item("IndiceTipoReceptorDocumento"), Byte)
                            Case 1
                                ' Documents already listed from the model are not added twice.
                                If GetDocumentationControl().VerfificarDocumentoExistente(1, _workflowLine.IndiceCliente, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), lbg) = False Then GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceCliente, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, 0, lbg)
                            Case 2
                                If GetDocumentationControl().VerfificarDocumentoExistente(2, _workflowLine.IndiceLineaFlujoTrabajo, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), lbg) = False Then GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceLineaFlujoTrabajo, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, _workflowLine.IndiceSubLinea, lbg)
                            Case 3
                                If GetDocumentationControl().VerfificarDocumentoExistente(3, _workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), lbg) = False Then GetDocumentationControl().AgregarDocumentos(dcTipoObjeto.ProcesoLineaFlujoTrabajo, _workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, lv.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo"), 0, _workflowLine.IndiceSubLinea, lbg)
                        End Select
                        es = CType(GetDocumentationControl().Documentos(GetDocumentationControl().Documentos.Count), celDocumento)
                        If dt.Select("Contenido=" & es.Indice).Length > 0 Then es.MostrarEstado = CType(dt.Select("Contenido=" & es.Indice)(0).Item("Estado"), flEstadoPaso)
                        es = Nothing
                    Next
                End Using
            End If
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try
        ' For these object types the document list is shown without review state.
        Select Case _objectType
            Case dcTipoObjeto.LineaAsamblea, dcTipoObjeto.Adquisicion
                GetDocumentationControl().OcultarEstado(True)
        End Select
    End Sub

    Private Sub ResetDocumentState(ByVal idDocumento As Long, ByVal estado As flEstadoPaso)
        ' Changes made before the control is configured are ignored.
        If _isConfigured = False Then Exit Sub
        ' Only a reset to Pendiente removes the stored entry for document idDocumento. Every change then
        ' reloads the activity.
        If estado = flEstadoPaso.Pendiente Then
            AppGlobals.Connection.Ejecutar("Call spIUFP_EliminarFlujoTrabajoTransaccionDocumento(" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " And IndiceTipoDocumento=" & 2 & " And IndiceDocumento=" & idDocumento, False)
        End If
        Me.ResetRevision(True)
    End Sub

    Private Shared Function QuoteSqlText(ByVal value As String) As String
        ' Nothing becomes an empty quoted string. Backslashes and single quotes are doubled, so
        ' a'b\c becomes 'a''b\\c'.
        If value Is Nothing Then value = String.Empty
        Return "'" & value.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Private Sub RaiseVisibilityChanged(ByVal valor As Boolean)
        ' The callback is copied to a local before the null check so that it cannot be cleared
        ' between the check and the call.
        Dim closed As ClosedHandler = DataLoadedEvent
        If closed IsNot Nothing Then closed.Invoke(valor)
    End Sub
End Class
