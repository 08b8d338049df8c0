' Turns menu clicks, double-clicks and key presses on the results grid into actions on the
' document list this control shows, and decides which document form opens for a row or for a new
' document. Most paths end in OpenObject. For an existing row it reads the row's identifier, looks
' up the stored type, reference and number, and picks a form by type. For a new document it uses
' the control's own number and type and builds a fresh workflow line from _filterId. Every form it
' opens gets OnDataChanged, and most also get MoveSelectedRow. MoveSelectedRow lets an open form
' step to the previous or next grid row and reopen through OpenObject. Copy and print wrap the
' grid work in UpdateSumRow(True) and UpdateSumRow(False), so the sum row exists only while they
' run.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ColumnSetupControl
    Inherits UserControl

#Region "Declaraciones"

    ' Datos necesarios para generar documentos modelo
    Private _employeeIdFilter As Long

#End Region

#Region "Menú"

    ''' <summary>
    ''' Selects the action from the Name of the clicked item, so the sender must be a ToolStripItem
    ''' or the CType cast throws. The names are compared in order and the first match wins. A name
    ''' that matches no case does nothing.
    ''' </summary>
    Private Sub OnToolStripItemClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Each case compares against a string returned by StringDecoder.GetString for a fixed
        ' number, so renaming a menu item breaks its link to the case unless the matching string
        ' changes too.
        Select Case CType(sender, ToolStripItem).Name

            Case StringDecoder.GetString(-943642693) '====================================================================================================
                ' Passing Ninguno with forzar_carga True makes OpenObject fall back to
                ' _documentType, so this creates a new document of the control's own kind.
                OpenObject(True, dcTipoObjeto.Ninguno)

            Case StringDecoder.GetString(-943479903) '=================================================================================================
                ' Only PreFactura and PreAbono lists react to this item. For any other _objectType
                ' the click does nothing.
                Select Case _objectType
                    Case dcTipoObjeto.PreFactura
                        ' A PreFactura list creates a FacturaServicio, and a PreAbono list creates
                        ' an Abono. In both cases Carga_Doc_Ref stays 0, so later branches that
                        ' test the reference take their non-reference path.
                        OpenObject(True, dcTipoObjeto.FacturaServicio)
                    Case dcTipoObjeto.PreAbono
                        OpenObject(True, dcTipoObjeto.Abono)
                End Select

            Case StringDecoder.GetString(-943480214) '===================================================================================================
                ' Same mapping as the previous item, but to the detailed variants. Both land in
                ' OpenObject cases that test Carga_Doc_Ref, and because it is 0 they open the
                ' plain invoice form rather than the pre-invoice one.
                Select Case _objectType
                    Case dcTipoObjeto.PreFactura
                        OpenObject(True, dcTipoObjeto.FacturaServicioDetallada)
                    Case dcTipoObjeto.PreAbono
                        OpenObject(True, dcTipoObjeto.AbonoDetallado)
                End Select

            Case StringDecoder.GetString(-943479826) '======================================================================================================
                ' Only PreFactura has a Documento variant. A PreAbono list ignores this item.
                Select Case _objectType
                    Case dcTipoObjeto.PreFactura
                        OpenObject(True, dcTipoObjeto.Documento)
                End Select

            Case StringDecoder.GetString(-943684645)
                ' Opens the selected row, the same as a double-click or Enter on the grid.
                OpenObject(False, dcTipoObjeto.Ninguno)

            Case StringDecoder.GetString(-943481311) '======================================================================================================
                ' If the radio is not yet checked, setting Checked is left to drive the reload. If
                ' it is already checked, assigning True again changes nothing, so the records are
                ' reloaded directly with the VehiculoEnListado filter and no search text.
                If Not GetThirdRadio().Checked Then
                    GetThirdRadio().Checked = True
                Else
                    LoadRecords(grTipoFiltro.VehiculoEnListado, String.Empty)
                End If

            Case StringDecoder.GetString(-943617441) '====================================================================================================
                ' The row details are refreshed and the sum row is switched on before the copy,
                ' then switched off again, so the copied listing includes the totals but the grid
                ' keeps its normal look afterwards.
                Call RefreshRowDetails(True)
                UpdateSumRow(True)
                AppGlobals.Functions.CopiarListado(GetDocumentGrid(), True, True)
                UpdateSumRow(False)

            Case StringDecoder.GetString(-943617426) '==================================================================================
                ' Copies with both flags False. There is no row refresh and no sum row here,
                ' unlike the first copy item.
                AppGlobals.Functions.CopiarListado(GetDocumentGrid(), False, False)
            Case StringDecoder.GetString(-943617411) '=========================================================================================
                ' Same as the previous item except that the second flag is True. There is still no
                ' sum row and no row refresh.
                AppGlobals.Functions.CopiarListado(GetDocumentGrid(), False, True)
            Case StringDecoder.GetString(-943657894) '=====================================================================================================
                ' GridPrinter receives a list of allowed reference documents with exactly one
                ' entry and an empty list of allowed modification types.
                Dim permitido_doc_referencia() As String = New String() {StringDecoder.GetString(-943686942)}
                Dim permitido_tipo_modificacion() As String = New String() {}
                Call RefreshRowDetails(True)
                UpdateSumRow(True)
                ' Rows are refreshed and the sum row added before the printer is built, so the
                ' printout includes the totals. The Using block disposes the printer once
                ' PrintOrPreview returns.
                Using objFicha As GridPrinter = New GridPrinter(GetDocumentGrid(),
                                                                StringDecoder.GetString(-943487801),
                                                                _contextId,
                                                                True,
                                                                permitido_doc_referencia,
                                                                permitido_tipo_modificacion,
                                                                False)
                    ' The form that hosts this control is passed as the owner of the print or
                    ' preview dialog.
                    objFicha.PrintOrPreview(Nothing, Me.FindForm)
                End Using
                ' Removes the sum row again after printing, matching the UpdateSumRow(True) above.
                UpdateSumRow(False)

            Case StringDecoder.GetString(-943485207) '====================================================================================================
                ' Reloads the list with the OrdenPorTrabajadores filter and no search text,
                ' without touching any radio button.
                LoadRecords(grTipoFiltro.OrdenPorTrabajadores, String.Empty)

            Case StringDecoder.GetString(-943648226)
                ' Each of the remaining items hands off to a single method of the class.
                ApplyFilter(True)
            Case StringDecoder.GetString(-943663910)
                SaveSelectedItem()
            Case StringDecoder.GetString(-943480205)
                OpenDocument()
            Case StringDecoder.GetString(-943675873)
                ImportInvoices()
        End Select

    End Sub


#End Region

#Region "Utilidades de contenedor"

    ''' <summary>
    ''' Attached to CellDoubleClick despite its name. RowIndex is -1 for the column header, so
    ''' double-clicking a header opens nothing. OpenObject reads the grid's selected row, not
    ''' e.RowIndex.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles _resultsGrid.CellDoubleClick

        If e.RowIndex >= 0 Then

            ' The cell that was double-clicked is already selected by then, so the selected-row
            ' lookup in OpenObject finds it.
            OpenObject(False, dcTipoObjeto.Ninguno)

        End If

    End Sub

    ''' <summary>
    ''' Enter opens the selected row instead of doing the grid's default Enter handling.
    ''' </summary>
    Private Sub OnGridEnterKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _resultsGrid.KeyDown

        If e.KeyCode = Keys.Enter Then

            OpenObject(False, dcTipoObjeto.Ninguno)
            ' SuppressKeyPress stops the grid from also handling Enter itself, which would move
            ' the selection to the next row before or after the document opens.
            e.SuppressKeyPress = True

        End If

    End Sub

    ''' <summary>
    ''' Type-to-search: an ASCII letter or digit typed while the grid has focus is sent to the
    ''' search box. For example, "b" has code 98, inside 97 to 122, so it is forwarded. "-" has code
    ''' 45 and matches no range, so the grid keeps it.
    ''' </summary>
    Private Sub OnGridKeyPressSearch(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _resultsGrid.KeyPress

        Dim Codigo As Integer = Asc(e.KeyChar)

        ' The three ranges are ASCII upper-case letters, digits and lower-case letters. Spaces,
        ' punctuation and letters outside these ranges fall through to the grid.
        If (Codigo >= Asc("A") AndAlso Codigo <= Asc("Z")) OrElse
            (Codigo >= Asc("0") AndAlso Codigo <= Asc("9")) OrElse
            (Codigo >= Asc("a") AndAlso Codigo <= Asc("z")) Then

            ' The typed character goes to DarFoco so it becomes the first character of the search
            ' text rather than being lost when focus moves.
            GetSearchBox().DarFoco(CStr(e.KeyChar), False)

            ' Marking the key as handled stops the grid from also acting on it.
            e.Handled = True

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Abre el documento seleccionado en el listado o uno nuevo del tipo indicado
    ''' </summary>
    ''' <param name="forzar_carga">Nuevo documento con datos precargados (true) o el elemento seleccionado del listado (false)</param>
    ''' <remarks></remarks>
    Public Sub OpenObject(ByVal forzar_carga As Boolean, ByVal tipo_nuevo_doc As dcTipoObjeto)

        ' Gathers the type, reference, code, number and identifier of the document to open, then
        ' dispatches on the type. For a new document Carga_Doc_Ref and Carga_Doc_Codigo stay 0.
        ' For an existing row opened with an explicit type, the reference and number also stay 0.
        Dim Carga_Doc_Tipo As dcTipoObjeto
        Dim Carga_Doc_Num As Long
        Dim Carga_Doc_Ref As Long
        Dim Carga_Doc_Codigo As Long
        Dim Carga_Doc_Id As Long
        ' Stays Nothing when an existing row is opened. Only the forced path builds a workflow
        ' line.
        Dim Carga_Linea As clsLineaFlujoTrabajo = Nothing

        ' Caso 1.- Abrir el elemento seleccionado en el listado
        If Not forzar_carga Then

            ' Obtenemos el elemento seleccionado 100% actualizado (Podrían haberse confirmado cambios o demás) 
            Carga_Doc_Id = AppGlobals.Functions.ItemID(GetDocumentGrid())
            ' A zero identifier means nothing usable is selected, so the method ends without
            ' opening any form.
            If Carga_Doc_Id = 0 Then Exit Sub

            ' Obtener el tipo de documento desde la cache de datos abiertos
            If tipo_nuevo_doc = dcTipoObjeto.Ninguno Then

                ' Reads the row again from the database by its identifier, so the form opens with
                ' the current type, reference and number even if the grid is out of date. Rows(0)
                ' assumes the query returns at least one row. An empty result raises an exception.
                Using misRegistros As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662008) & CStr(Carga_Doc_Id), True)

                    With misRegistros.Rows(0)
                        ' The stored type decides the Select Case below. The stored reference
                        ' decides whether invoice and credit note rows open the pre-invoice or
                        ' pre-credit form.
                        Carga_Doc_Tipo = CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)
                        Carga_Doc_Ref = CLng(.Item(StringDecoder.GetString(-943714588)))
                        Carga_Doc_Codigo = CLng(.Item(StringDecoder.GetString(-943703066)))
                        Carga_Doc_Num = CLng(.Item(StringDecoder.GetString(-943716875)))
                    End With

                End Using

            Else

                ' With an explicit type no query runs, so Carga_Doc_Ref and Carga_Doc_Num stay 0.
                ' FacturaAnticipo and AbonoFabrica then take their Ref = 0 branch, and the
                ' detailed invoice and credit note types take their Else branch.
                Carga_Doc_Tipo = tipo_nuevo_doc

            End If

        ' Caso 2.- Insertar con datos precargados
        Else

            ' When the menu has the item used for a new document, a second menu item whose Tag is
            ' 1 blocks creation entirely. The Tag must convert to Byte for the CType to succeed.
            If GetMenuStrip().Items.ContainsKey(StringDecoder.GetString(-943642693)) Then

                If CType(GetMenuStrip().Items(StringDecoder.GetString(-943480185)).Tag, Byte) = 1 Then
                    Exit Sub
                End If

            End If

            ' An identifier of 0 tells the opened form to create a document. The number comes from
            ' this control's _documentNumber, and a new workflow line is built from _filterId and
            ' the shared connection.
            Carga_Doc_Id = 0
            Carga_Doc_Num = _documentNumber

            ' Ninguno means the menu asked for a document of the control's own kind, so
            ' _documentType is used.
            If tipo_nuevo_doc = dcTipoObjeto.Ninguno Then
                Carga_Doc_Tipo = _documentType
            Else
                Carga_Doc_Tipo = tipo_nuevo_doc
            End If

            ' Crear línea de flujo de trabajo
            Carga_Linea = New clsLineaFlujoTrabajo(_filterId,
                                                   AppGlobals.Connection)


        End If

        ' Ejecutar comando para proceder a insertar o editar la línea de documento
        Select Case Carga_Doc_Tipo

            ' Only the types listed below open a form. Any other type, including Ninguno when
            ' _documentType holds it, ends the method without doing anything.
            Case dcTipoObjeto.PresupuestoTrabajoDetallado

                Dim fvn As Fenleza.frm_vnPresupuesto

                ' Carga_Doc_Id is 0 only on the forced path, because the other path exits on a
                ' zero identifier. So this branch only creates new estimates from a ServicioTaller
                ' list, and Carga_Linea is always set here.
                If _objectType = dcTipoObjeto.ServicioTaller And Carga_Doc_Id = 0 Then

                    ' This call passes _flowIndex and _filterObjectType and no navigation
                    ' callback, because a document being created has no row to step from. The
                    ' returned form is cast to frm_vnPresupuesto so the service data can be set on
                    ' it.
                    fvn = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943663166),
                                                          _contextId,
                                                          Carga_Doc_Id,
                                                          Carga_Doc_Tipo,
                                                          _flowIndex,
                                                          Carga_Doc_Num,
                                                          _filterObjectType,
                                                          _objectType,
                                                          Carga_Linea,
                                                          Nothing,
                                                          AddressOf OnDataChanged,
                                                          Nothing,
                                                          False,
                                                          0,
                                                          0,
                                                          0), Fenleza.frm_vnPresupuesto)

                    ' Hands the six filter values to the new estimate. They use the same order as
                    ' the SetContext calls for the task list and work order forms.
                    fvn.PropiedadesServicio(_documentIdFilter,
                                            _customerIdFilter,
                                            _employeeIdFilter,
                                            _lastIndex,
                                            _firstIndex,
                                            _periodIdFilter)
                    ' Marks the estimate as created from model document lines. The task list form
                    ' gets the same setting, the work order form does not.
                    fvn.SubTipoObjeto = dcSubTipoObjeto.DesdeLineasDocumentosModelo
                    ' Clearing the local variable only drops this reference. It does not close or
                    ' dispose the form.
                    fvn = Nothing
                Else

                    ' Opening an existing estimate, or creating one outside a ServicioTaller list,
                    ' passes 0 for the flow index and filter type. It also passes MoveSelectedRow,
                    ' so the form can step through the grid rows.
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663166),
                                         _contextId,
                                         Carga_Doc_Id,
                                         Carga_Doc_Tipo,
                                         0,
                                         Carga_Doc_Num,
                                         0,
                                         _objectType,
                                         Carga_Linea,
                                         Nothing,
                                         AddressOf OnDataChanged,
                                         AddressOf MoveSelectedRow,
                                         False,
                                         0,
                                         0,
                                         0)


                End If

            Case dcTipoObjeto.ListaTareas

                ' Same split as the estimate case. Id 0 here also implies the forced path, so
                ' Carga_Linea is not Nothing when its start index is read below.
                If _objectType = dcTipoObjeto.ServicioTaller And Carga_Doc_Id = 0 Then
                    ' Llamada usada si estamos generando la lista de tareas a partir de las líneas de modelo que puede tener un servicio de tipo VN

                    ' En caso de que el documento de modelo anterior (pto. de trabajo) ya esté generado se avisa y no se abre el documento
                    Dim Dcto_modelo_anterior As clsLineaFlujoTrabajo = New clsLineaFlujoTrabajo(Carga_Linea.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                    ' Builds a second workflow line from the first line's
                    ' IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo. It then looks for an
                    ' earlier PresupuestoTrabajo model document. When none is found, the task list
                    ' opens without any check.
                    If Dcto_modelo_anterior.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.PresupuestoTrabajo, False) Then

                        ' Looks up the earlier model document by its IndiceDocumentoModelo. A flag
                        ' value of 1 in the first row shows an informational message and stops, so
                        ' no task list is opened.
                        Using mr As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943480173) & CStr(Dcto_modelo_anterior.IndiceDocumentoModelo), True)

                            With mr.Rows(0)

                                If CByte(.Item(StringDecoder.GetString(-943704759))) = 1 Then
                                    ' The message text comes from the language tables, keyed by
                                    ' this control's Nombre.
                                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    ' Disposed here because Exit Sub skips the Dispose call after
                                    ' the If block.
                                    Dcto_modelo_anterior.Dispose()
                                    Exit Sub
                                End If

                            End With

                        End Using

                    End If
                    ' Reached whether or not an earlier document was found, so the helper line is
                    ' disposed on every path that continues.
                    Dcto_modelo_anterior.Dispose()
                    Dcto_modelo_anterior = Nothing

                    ' Creates the task list form with the flow index and filter type and no
                    ' navigation callback, then casts it to DocumentEntryForm to set its origin
                    ' and context.
                    Dim frmLista As DocumentEntryForm = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943674854),
                                                    _contextId,
                                                    Carga_Doc_Id,
                                                    Carga_Doc_Tipo,
                                                    _flowIndex,
                                                    Carga_Doc_Num,
                                                    _filterObjectType,
                                                    _objectType,
                                                    Carga_Linea,
                                                    Nothing,
                                                    AddressOf OnDataChanged,
                                                    Nothing,
                                                    False,
                                                    0,
                                                    0,
                                                    0), DocumentEntryForm)
                    ' The SubTipoObjeto is set before SetContext, matching the order used for the
                    ' estimate form above.
                    frmLista.SubTipoObjeto = dcSubTipoObjeto.DesdeLineasDocumentosModelo
                    frmLista.SetContext(_documentIdFilter,
                                        _customerIdFilter,
                                        _employeeIdFilter,
                                        _lastIndex,
                                        _firstIndex,
                                        _periodIdFilter)
                    ' Only the local reference is dropped. The form itself stays as OpenFormByName
                    ' left it.
                    frmLista = Nothing

                Else

                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943674854),
                                                    _contextId,
                                                    Carga_Doc_Id,
                                                    Carga_Doc_Tipo,
                                                    0,
                                                    Carga_Doc_Num,
                                                    0,
                                                    _objectType,
                                                    Carga_Linea,
                                                    Nothing,
                                                    AddressOf OnDataChanged,
                                                    AddressOf MoveSelectedRow,
                                                    False,
                                                    0,
                                                    0,
                                                    0)
                End If

            ' Work orders follow the task list pattern without the check for an earlier model
            ' document.
            Case dcTipoObjeto.OrdenTrabajo

                If _objectType = dcTipoObjeto.ServicioTaller And Carga_Doc_Id = 0 Then

                    Dim frmOrden As DocumentEntryForm = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943717149),
                                                    _contextId,
                                                    Carga_Doc_Id,
                                                    Carga_Doc_Tipo,
                                                    _flowIndex,
                                                    Carga_Doc_Num,
                                                    _filterObjectType,
                                                    _objectType,
                                                    Carga_Linea,
                                                    Nothing,
                                                    AddressOf OnDataChanged,
                                                    Nothing,
                                                    False,
                                                    0,
                                                    0,
                                                    0), DocumentEntryForm)
                    ' Unlike the task list and estimate forms, no SubTipoObjeto is set on a work
                    ' order created from a service.
                    frmOrden.SetContext(_documentIdFilter,
                                        _customerIdFilter,
                                        _employeeIdFilter,
                                        _lastIndex,
                                        _firstIndex,
                                        _periodIdFilter)
                    frmOrden = Nothing

                Else

                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943717149),
                                                    _contextId,
                                                    Carga_Doc_Id,
                                                    Carga_Doc_Tipo,
                                                    0,
                                                    Carga_Doc_Num,
                                                    0,
                                                    _objectType,
                                                    Carga_Linea,
                                                    Nothing,
                                                    AddressOf OnDataChanged,
                                                    AddressOf MoveSelectedRow,
                                                    False,
                                                    0,
                                                    0,
                                                    0)
                End If

            ' From here on every case passes Nothing for the workflow line. So the line built for
            ' a new document only reaches the estimate, task list and work order forms.
            Case dcTipoObjeto.Pedido
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663126),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' With no reference the advance invoice opens in its own form. With a reference it
            ' opens in the pre-invoice form as a PreFactura. For example, a row with reference 57
            ' opens that form with 57 in the fourth argument and 0 as the number.
            Case dcTipoObjeto.FacturaAnticipo
                If Carga_Doc_Ref = 0 Then
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943674845),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            Carga_Doc_Tipo,
                                                            0,
                                                            Carga_Doc_Num,
                                                            0,
                                                            _objectType,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                Else
                    ' The object type is forced to PreFactura in both type arguments, and the
                    ' row's own type and number are not passed.
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            dcTipoObjeto.PreFactura,
                                                            Carga_Doc_Ref,
                                                            0,
                                                            0,
                                                            dcTipoObjeto.PreFactura,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                End If

            ' Albaran and AlbaranCombinado open the same form and differ only in the type passed.
            Case dcTipoObjeto.Albaran
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663459),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            Case dcTipoObjeto.AlbaranCombinado
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663459),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Inventory and transfer forms get 0 instead of Carga_Doc_Num, so a new one does not
            ' take the control's document number.
            Case dcTipoObjeto.InventarioRecambio
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663119),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        0,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            Case dcTipoObjeto.Traspaso
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663479),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        0,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' The test here is Ref > 0, while FacturaAnticipo tests Ref = 0, so a negative
            ' reference goes to the plain form here but to the pre-invoice form there. For
            ' example, the detailed invoice menu item on a PreFactura list leaves Ref at 0 and
            ' opens the plain invoice form with Id 0 and _documentNumber.
            Case dcTipoObjeto.FacturaServicioDetallada, dcTipoObjeto.FacturaServicioAgrupada, dcTipoObjeto.FacturaServicioResumida, dcTipoObjeto.Documento
                If Carga_Doc_Ref > 0 Then
                    ' Unlike the advance invoice, the number is passed along with the reference
                    ' when opening through the pre-invoice form.
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            dcTipoObjeto.PreFactura,
                                                            Carga_Doc_Ref,
                                                            Carga_Doc_Num,
                                                            0,
                                                            dcTipoObjeto.PreFactura,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                Else
                    ' This invoice form also serves Liquidacion, the plain invoice types and the
                    ' plain credit note types below. Each passes its own Carga_Doc_Tipo so the
                    ' form can tell them apart.
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            Carga_Doc_Tipo,
                                                            0,
                                                            Carga_Doc_Num,
                                                            0,
                                                            _objectType,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                End If

            ' Opens in the same invoice form as the plain invoices, with the same argument
            ' pattern.
            Case dcTipoObjeto.Liquidacion
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' All four invoice types share one form and the standard argument pattern: the row's
            ' type, the number and the navigation callback.
            Case dcTipoObjeto.FacturaServicio, dcTipoObjeto.FacturaRecambio, dcTipoObjeto.FacturaTallerExterno, dcTipoObjeto.FacturaDocumento
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Purchase receipts have their own form but follow the standard argument pattern.
            Case dcTipoObjeto.RecepcionCompra
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943664856),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Mirrors FacturaAnticipo. With no reference it opens its own form. Otherwise it opens
            ' the pre-credit form as a PreAbono, with the reference in the fourth argument and 0
            ' as the number.
            Case dcTipoObjeto.AbonoFabrica
                If Carga_Doc_Ref = 0 Then
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943664848),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            Carga_Doc_Tipo,
                                                            0,
                                                            Carga_Doc_Num,
                                                            0,
                                                            _objectType,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                Else
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            dcTipoObjeto.PreAbono,
                                                            Carga_Doc_Ref,
                                                            0,
                                                            0,
                                                            dcTipoObjeto.PreAbono,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                End If

            ' Incoming transfers, unlike Traspaso, pass the document number.
            Case dcTipoObjeto.TraspasoEntrada
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943664827),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Mirrors the detailed invoice case. A positive reference opens the pre-credit form
            ' with the reference and the number. Otherwise the invoice form opens with the row's
            ' own credit note type.
            Case dcTipoObjeto.AbonoDetallado, dcTipoObjeto.AbonoAgrupado, dcTipoObjeto.AbonoResumido
                If Carga_Doc_Ref > 0 Then
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            dcTipoObjeto.PreAbono,
                                                            Carga_Doc_Ref,
                                                            Carga_Doc_Num,
                                                            0,
                                                            dcTipoObjeto.PreAbono,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                Else
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528),
                                                            _contextId,
                                                            Carga_Doc_Id,
                                                            Carga_Doc_Tipo,
                                                            0,
                                                            Carga_Doc_Num,
                                                            0,
                                                            _objectType,
                                                            Nothing,
                                                            Nothing,
                                                            AddressOf OnDataChanged,
                                                            AddressOf MoveSelectedRow,
                                                            False,
                                                            0,
                                                            0,
                                                            0)
                End If

            ' The plain credit note types share the invoice form with the same argument pattern as
            ' the plain invoices.
            Case dcTipoObjeto.Abono, dcTipoObjeto.AbonoRecambio, dcTipoObjeto.AbonoTallerExterno
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Promissory notes, bills and cheques below each open their own form with the standard
            ' argument pattern.
            Case dcTipoObjeto.Pagare
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943661954),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Same argument pattern as the promissory note, with a different form.
            Case dcTipoObjeto.Efecto

                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943661950),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow,
                                                        False,
                                                        0,
                                                        0,
                                                        0)

            ' Same argument pattern, with the cheque form.
            Case dcTipoObjeto.Cheque

                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943661929),
                                                        _contextId,
                                                        Carga_Doc_Id,
                                                        Carga_Doc_Tipo,
                                                        0,
                                                        Carga_Doc_Num,
                                                        0,
                                                        _objectType,
                                                        Nothing,
                                                        Nothing,
                                                        AddressOf OnDataChanged,
                                                        AddressOf MoveSelectedRow, False, 0, 0, 0)

        End Select

    End Sub

    ''' <summary>
    ''' Navigation callback given to opened forms. direccion 1 steps to the previous row and 2 to
    ''' the next. Any other value keeps the current row and reopens it. cancelar returns True
    ''' whenever no move happened. For example, in 10 rows with index 9 selected, direccion 2 gives
    ''' 10 &gt; 9, so it exits.
    ''' </summary>
    Private Sub MoveSelectedRow(ByVal direccion As Byte, ByRef cancelar As Boolean)

        ' Set first so that every early exit reports a cancelled move to the calling form.
        cancelar = True

        ' With no selected row there is nothing to move from.
        If GetDocumentGrid().SelectedRows.Count = 0 Then Exit Sub

        Dim fila As Integer = GetDocumentGrid().SelectedRows(0).Index
        ' At either end of the list the row stays selected, and cancelar stays True.

        Select Case direccion
            Case 1
                If fila - 1 < 0 Then Exit Sub
                fila -= 1
            Case 2
                If fila + 1 > GetDocumentGrid().RowCount - 1 Then Exit Sub
                fila += 1
        End Select

        ' The old row is deselected before the new one is selected, so a grid that allows multiple
        ' selection still ends with just one selected row.
        GetDocumentGrid().SelectedRows(0).Selected = False
        GetDocumentGrid().Rows(fila).Selected = True

        ' Scrolls the new row into view by making its first visible cell the first displayed cell.
        ' The loop stops at the first visible cell even if the assignment fails.
        For Each celda As DataGridViewCell In GetDocumentGrid().Rows(fila).Cells
            If celda.Visible Then
                Try
                    ' FirstDisplayedCell can throw when the cell cannot be shown. The exception is
                    ' swallowed so that navigation still reopens the row.
                    GetDocumentGrid().FirstDisplayedCell = GetDocumentGrid().Rows(fila).Cells(celda.ColumnIndex)
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        ' Reopens through the existing-row path, so the row's type and reference are read again.
        ' The new row may therefore open in a different form than the one that asked to move.
        OpenObject(False, dcTipoObjeto.Ninguno)
        ' Set only after the reopen, so a form that gets False knows the move and the reopen both
        ' ran.
        cancelar = False

    End Sub

    ''' <summary>
    ''' Clears the grid only while _filterEnabled is set, and resets that flag, so a second call
    ''' does nothing until the flag is set again.
    ''' </summary>
    Public Sub ClearGrid()

        If Not _filterEnabled Then Exit Sub

        _filterEnabled = False
        GetDocumentGrid().Rows.Clear()

    End Sub

    ''' <summary>
    ''' Uses the same identifier lookup as OpenObject, so it gives the value OpenObject would open
    ''' for the current selection.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado As Long
        Get
            Return AppGlobals.Functions.ItemID(GetDocumentGrid())
        End Get
    End Property

    ''' <summary>
    ''' Fixed name of this screen, used as the key for its messages in the language tables, as in
    ''' the task list warning in OpenObject.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943665190)
        End Get
    End Property

End Class
