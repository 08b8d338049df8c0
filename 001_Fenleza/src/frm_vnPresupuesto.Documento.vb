' Loads and shows a sales document (an order or a supplier-product record) in the form, builds its
' tax summary panel, and fills its line controls. LoadDocument is the entry point for each tab
' button: it either sets up a new document or reads the stored header row, then calls
' ComputeTaxes, BuildTaxSummary and LoadLines in that order. ComputeTaxes fills the shared _taxes
' collection and _taxAmounts array that BuildTaxSummary and the totals use. IndiceDocumentoModelo
' must hold the loaded document's key before LoadLines runs, because LoadLines queries the lines
' by it.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frm_vnPresupuesto
    Inherits Fenleza.frmDatos
    ''' <summary>
    ''' Read from the loaded order row in LoadDocument; nothing else in this file assigns it.
    ''' </summary>
    Private _relatedDocumentId As Long
    ''' <summary>
    ''' Subtype of the loaded order, cast from a header row column in LoadDocument.
    ''' </summary>
    Private _subType As DrataLor.Estructuras.dcSubTipoObjeto
    ''' <summary>
    ''' Rebuilds the two-column label table in the series panel from the current _taxes collection,
    ''' then locks grid tax columns that have no matching loaded tax. It reads _taxes as
    ''' ComputeTaxes left it, so it must run after ComputeTaxes.
    ''' </summary>
    Private Sub BuildTaxSummary()
        Dim tax As DrataLor.Estructuras.celImpuesto
        Dim table As System.Windows.Forms.Control
        Dim index As Integer
        Dim count As Integer
        
        ' The row count is three fixed rows before the taxes, one row per tax, and one row after
        ' them. With 2 taxes that gives 4 + 2 = 6 rows.
        count = 4 + Me._taxes.Count
        
        ' Two extra rows for payment details appear only when a payment form is chosen and Save is
        ' hidden. With 2 taxes this gives 6 + 2 = 8 rows. The same test at the later AddLabelPair
        ' calls must match, so the table has exactly as many rows as pairs added.
        If Me.GetPaymentTermsControl().IndiceFormaPago > 0 And Not Me.GuardarVisible Then
            count = count + 2
        End If
        
        Me.GetPanelDocument().Size = New System.Drawing.Size(110, 110)
        ' The table is created in the series panel with the row count worked out above.
        table = AppGlobals.CreateTwoColumnTable(Me.GetPanelSeries(), count)
        
        AppGlobals.AddLabelPair(table, StringTable.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943603826), 1, ""))
        AppGlobals.AddLabelPair(table, StringTable.GetString(-943563680), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943603826), 2, ""))
        AppGlobals.AddLabelPair(table, StringTable.GetString(-943512443), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943653910), 3, ""))
        
        ' Each tax gets one row, labelled with a fixed prefix plus its Numero and showing its
        ' Nombre.
        For Each tax In Me._taxes
            AppGlobals.AddLabelPair(table, (StringTable.GetString(-943707745) & tax.Numero), tax.Nombre)
        Next
        
        AppGlobals.AddLabelPair(table, StringTable.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943653910), 4, ""))
        If Me.GetPaymentTermsControl().IndiceFormaPago > 0 And Not Me.GuardarVisible Then
            AppGlobals.AddLabelPair(table, StringTable.GetString(-943512425), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943653910), 5, ""))
            AppGlobals.AddLabelPair(table, StringTable.GetString(-943512390), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943653910), 6, ""))
        End If
        
        ' Resizes the series panel to fit the table after all rows are added.
        AppGlobals.FitHeaderPanel(Me.GetPanelSeries())
        table = Nothing
        
        ' Only tax slots 1 and 2 are checked, matching the two entries in _taxAmounts. When no tax
        ' with that key was loaded, the grid column built from the same prefix used for the tax
        ' labels is made non-editable. The Contains check on Columnas avoids setting a column the
        ' grid does not have.
        For index = 1 To 2
            If Me._taxes.Contains((StringTable.GetString(-943694192) & index)) = False Then
                If Me.GetCaptureRecord().Columnas.Contains((StringTable.GetString(-943707745) & index)) Then
                    Me.GetCaptureRecord().ColumnaEditable(StringTable.GetString(-943707745) & index) = objCaptura.Captura.celEditable.NoEditable
                End If
            End If
        Next
        
        If Me.GetCaptureRecord().Dibujar Then
            Me.GetCaptureRecord().Dibujar = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the content for tab button lBoton once. For a new document it resets every control to
    ''' defaults. For an existing one it reads the header row, the taxes and the lines, then sets
    ''' which toolbar actions the current user gets.
    ''' </summary>
    Private Sub LoadDocument(ByVal lBoton As Long)
        ' A tab already marked loaded is not read again. Every path below sets this flag, so later
        ' clicks on the same tab are cheap.
        If Me.ObtenerFichas().BotonCargado(lBoton) = True Then
            Exit Sub
        End If
        
        ' New document: tabs 1 to 3 are initialised and marked loaded together, so no later call
        ' tries to read stored data for them.
        If Me.Nuevo Then
            Me.GetTaxCatalog().CodigoFiscal = ""
            Me.InitializeFicha(1)
            Me.InitializeFicha(2)
            Me.InitializeFicha(3)
            Me.ObtenerFichas().BotonModificando(1) = False
            Me.ObtenerFichas().BotonCargado(1) = True
            Me.ObtenerFichas().BotonCargado(2) = True
            Me.ObtenerFichas().BotonCargado(3) = True
            
            Me.GetCurrencyDisplayControl().IndiceMoneda(0) = 0
            Me.OcultarBoton = False
            ' Totals are recalculated now, while the document has no lines and currency index 0.
            Me.RecalculateTotals()
            
            Select Case Me._objectType
                
                Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                    
                    ' An order reuses its existing workflow line and advances it. A new workflow
                    ' line is created only when there is none or it has no process.
                    If Me.LineaFlujoTrabajo Is Nothing OrElse Me.LineaFlujoTrabajo.SinProceso Then
                        Me.LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(Me.Empresa, DrataLor.Estructuras.flFlujoTrabajo.Venta, DrataLor.Estructuras.flFase.Preparacion, DrataLor.Estructuras.flEtapa.Inicial, Me._objectType, Me.GetClientCodeControl().IndiceCliente, AppGlobals.Connection)
                    Else
                        Me.LineaFlujoTrabajo.AvanzarDocumento(DrataLor.Estructuras.dcTipoObjeto.Pedido)
                    End If
                    
                    Me.GetDocumentFolioControl().CargarNuevo(True, "", "")
                    Me.GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Me.Empresa)
                    ' Passing Nothing makes ComputeTaxes load the sales taxes fresh for the
                    ' selected client and redraw the tax summary and totals.
                    Me.ComputeTaxes(Nothing)
                    
            End Select
            
            Me.GetPaymentTermsControl().IndiceFormaPago = 0
            Me.IndiceDocumentoModelo = 0
            Me.GetCheckBoxAutoNumber().Checked = True
            ' Each of the three classification boxes gets its remembered default in Tag. The key
            ' joins the numeric object type, a fixed string and the company, and the value falls
            ' back to 0 when nothing is stored.
            Me.GetTextBoxDate().Tag = CLng(AppGlobals.ReadKeyValue((CInt(Me._objectType) & StringTable.GetString(-943658181) & Me.Empresa), 0))
            Me.GetTextBoxSeries().Tag = CLng(AppGlobals.ReadKeyValue((CInt(Me._objectType) & StringTable.GetString(-943658170) & Me.Empresa), 0))
            Me.GetTextBoxClassification().Tag = CLng(AppGlobals.ReadKeyValue((CInt(Me._objectType) & StringTable.GetString(-943658139) & Me.Empresa), 0))
            
            ' For supplier-product records the text shows the classification code, a separator and
            ' the name, looked up from the Tag value.
            If Me._objectType = DrataLor.Estructuras.dcTipoObjeto.ProveedoresProductos Then
                Me.GetTextBoxDate().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxDate().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxDate().Tag))
                Me.GetTextBoxSeries().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxSeries().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxSeries().Tag))
                Me.GetTextBoxClassification().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxClassification().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxClassification().Tag))
            End If
            
            Me.GetPrintFormatControl().Tag = 0
            Me.GetSummaryView().Hide()
            Me.GetPanelNotes().Hide()
            
            ' A new document opens with Save shown; the summary view and notes panel stay hidden.
            Me.MostrarGuardar(True)
            
        Else
            
            ' An existing document is read only when tab button 1 is loaded. Any other button just
            ' gets marked loaded at the end.
            Select Case lBoton
                
                Case 1
                    
                    Select Case Me._objectType
                        
                        Case DrataLor.Estructuras.dcTipoObjeto.ProveedoresProductos
                            
                            Dim classificationTable As Data.DataTable
                            ' Supplier-product records first read a classification row by
                            ' _documentId. They fill the window fields and the control Tags from
                            ' its first row, so the query must return at least one row.
                            classificationTable = AppGlobals.Connection.Consultar((StringTable.GetString(-943666821) & Me._documentId), True)
                            
                            Try
                                
                                AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, classificationTable, StringTable.GetString(-943666786), False)
                                
                                With classificationTable.Rows(0)
                                    
                                    Me.GetCurrencyDisplayControl().IndiceMoneda(0) = CLng(.Item(StringTable.GetString(-943666773)))
                                    Me.GetTextBoxDate().Tag = CLng(.Item(StringTable.GetString(-943656568)))
                                    Me.GetTextBoxSeries().Tag = CLng(.Item(StringTable.GetString(-943656574)))
                                    Me.GetTextBoxClassification().Tag = CLng(.Item(StringTable.GetString(-943656548)))
                                    Me.GetPrintFormatControl().Tag = CLng(.Item(StringTable.GetString(-943699405)))
                                    Me.GetTaxCatalog().CodigoFiscal = CStr(.Item(StringTable.GetString(-943694197)))
                                    
                                End With
                                
                                Me.GetTextBoxDate().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxDate().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxDate().Tag))
                                Me.GetTextBoxSeries().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxSeries().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxSeries().Tag))
                                Me.GetTextBoxClassification().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(Me.GetTextBoxClassification().Tag)) & StringTable.GetString(-943711179) & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(Me.GetTextBoxClassification().Tag))
                                Me.GetPrintFormatControl().Text = AppGlobals.Variables.MostrarFormatoImpresion(AppGlobals.Connection, CLng(Me.GetPrintFormatControl().Tag))
                                
                                ' A Tag of 0 means no print format is stored, so a system text is
                                ' shown instead of a looked-up name.
                                If CLng(Me.GetPrintFormatControl().Tag) = 0 Then
                                    Me.GetPrintFormatControl().Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 16)
                                End If
                                
                            Finally
                                ' The Finally block disposes the table even when reading a column
                                ' or casting it fails.
                                If classificationTable IsNot Nothing Then
                                    classificationTable.Dispose()
                                End If
                            End Try
                            
                            Me.CheckHasRecords()
                            
                    End Select
                    
                    Dim query As String
                    query = ""
                    
                    ' The header query depends on the type. Supplier products use _documentId, the
                    ' object type and the company. Orders use IndiceDocumentoModelo as it stands
                    ' before it is reassigned from the row further down.
                    Select Case Me._objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.ProveedoresProductos
                            query = StringTable.GetString(-943666427) & Me._documentId & StringTable.GetString(-943666717) & CInt(Me._objectType) & StringTable.GetString(-943682064) & Me.Empresa
                        Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                            query = StringTable.GetString(-943659660) & Me.IndiceDocumentoModelo
                    End Select
                    
                    Dim documentTable As Data.DataTable
                    documentTable = AppGlobals.Connection.Consultar(query, True)
                    
                    Dim showCancel As Boolean
                    
                    Try
                        
                        AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, documentTable, StringTable.GetString(-943654285), False)
                        
                        With documentTable.Rows(0)
                            
                            Select Case Me._objectType
                                
                                Case DrataLor.Estructuras.dcTipoObjeto.ProveedoresProductos
                                    Me.GetSummaryView().Hide()
                                    Me.GetPanelNotes().Hide()
                                    
                                Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                                    ' For orders, the currency index parameter comes from one
                                    ' column of the row and the currency value from another.
                                    Me.GetCurrencyDisplayControl().IndiceMoneda(CDec(.Item(StringTable.GetString(-943717442)))) = CLng(.Item(StringTable.GetString(-943703060)))
                                    Me.GetPanelNotes().Show()
                                    Me.GetStatusLabel().Tag = CDate(.Item(StringTable.GetString(-943714849)))
                                    Me.GetStatusLabel().Text = AppGlobals.Functions.Formato(CDate(.Item(StringTable.GetString(-943714849))), DrataLor.Estructuras.tvTipoCampo.Fecha, 0, True, False)
                                    Me._creatorId = CLng(.Item(StringTable.GetString(-943694078)))
                                    Me.GetDocumentFolioControl().IndiceFolio = CLng(.Item(StringTable.GetString(-943694072)))
                                    Me.GetDocumentFolioControl().Serie = CStr(.Item(StringTable.GetString(-943715989)))
                                    Me.GetDocumentFolioControl().Folio = CLng(.Item(StringTable.GetString(-943715995)))
                                    Me.GetClientCodeControl().IndiceCliente = CLng(.Item(StringTable.GetString(-943716875)))
                                    Me.GetClientCodeControl().MostrarGuardar(False, False)
                                    Me.GetPersonalControl().IndicePersonal = CLng(.Item(StringTable.GetString(-943699405)))
                                    Me.ShowClientData()
                                    Me._documentStatus = CType(.Item(StringTable.GetString(-943704759)), DrataLor.Estructuras.dcEstadoDocumento)
                                    Me.GetDocumentFolioControl().EstadoDocumento(Me._documentStatus, DateTime.MinValue)
                                    ' Any previous workflow line is disposed before a new one is
                                    ' built from the stored workflow key, so only one stays
                                    ' attached to the form.
                                    If Me.LineaFlujoTrabajo IsNot Nothing Then
                                        Me.LineaFlujoTrabajo.Dispose()
                                        Me.LineaFlujoTrabajo = Nothing
                                    End If
                                    Me.LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(CLng(.Item(StringTable.GetString(-943717844))), Me.IndiceDocumentoModelo, Me._objectType, AppGlobals.Connection)
                                    Me.GetDocumentFolioControl().EstadoPaso(Me.LineaFlujoTrabajo)
                                    ' Both toolbar buttons start hidden. They are shown again
                                    ' further down only if the status and the user's rights allow
                                    ' it.
                                    AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943684645), False, True)
                                    AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943661133), False, True)
                                    Me._workOrderIndex = CLng(.Item(StringTable.GetString(-943699129)))
                                    Me._originWorkOrderIndex = CLng(.Item(StringTable.GetString(-943536550)))
                                    Me._relatedDocumentId = CLng(.Item(StringTable.GetString(-943636990)))
                                    Me._serviceRepresentativeIndex = CLng(.Item(StringTable.GetString(-943636718)))
                                    Me._subType = CType(.Item(StringTable.GetString(-943714562)), DrataLor.Estructuras.dcSubTipoObjeto)
                                    Me.GetSummaryView().Show()
                                    Me.GetSummaryView().SetValue(CDate(.Item(StringTable.GetString(-943717819))), DrataLor.Estructuras.tvTipoCampo.FechaHora, CStr(.Item(StringTable.GetString(-943686608))))
                                    
                            End Select
                            
                            Me.GetPaymentTermsControl().IndiceFormaPago = CLng(.Item(StringTable.GetString(-943685348)))
                            Me.SubTotal = CDec(.Item(StringTable.GetString(-943714825)))
                            Me.TotalConImpuestos = CDec(.Item(StringTable.GetString(-943715327)))
                            Me.TotalFinanciado = CDec(.Item(StringTable.GetString(-943716328)))
                            ' Taxes are loaded from this header row before BuildTaxSummary, so the
                            ' summary uses the document's stored taxes and not the client
                            ' defaults.
                            Me.ComputeTaxes(documentTable.Rows(0))
                            Me.BuildTaxSummary()
                            ' IndiceDocumentoModelo is set from the row here. The observations
                            ' read and LoadLines both depend on this value.
                            Me.IndiceDocumentoModelo = CLng(.Item(StringTable.GetString(-943717056)))
                            
                            Select Case Me._objectType
                                Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                                    Me.GetObservationsBox().Text = AppGlobals.Connection.LeerObservaciones(Me._objectType, Me.IndiceDocumentoModelo)
                            End Select
                            
                        End With
                        
                    Finally
                        If documentTable IsNot Nothing Then
                            documentTable.Dispose()
                        End If
                    End Try
                    
                    ' Lines are loaded after the header is disposed. LoadLines then recalculates
                    ' totals from them.
                    Me.LoadLines()
                    
                    Me.ObtenerFichas().BotonCargado(1) = True
                    Me.ObtenerFichas().BotonCargado(2) = True
                    ' For orders, the two toolbar buttons and Cancel are offered only under the
                    ' rules below. showCancel records whether the buttons were granted.
                    If Me._objectType = DrataLor.Estructuras.dcTipoObjeto.Pedido Then
                        showCancel = False
                        ' An open order unlocks the buttons when the user has the named
                        ' permission, is the assigned staff member, or created the document.
                        If Me._documentStatus = DrataLor.Estructuras.dcEstadoDocumento.Abierto And Me._documentStatus <> DrataLor.Estructuras.dcEstadoDocumento.Cancelado Then
                            If LicenseManager.HasPermission(StringTable.GetString(-943512371), Me.Empresa) Or Me.GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Me.Empresa) Or Me._creatorId = LicenseManager.CurrentUser.ID Then
                                
                                AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943684645), True, True)
                                AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943661133), True, True)
                                
                                showCancel = True
                            End If
                        Else
                            If Me._documentStatus <> DrataLor.Estructuras.dcEstadoDocumento.Cancelado Then
                                
                                Dim relatedTable As Data.DataTable
                                ' An order that is neither open nor cancelled counts related
                                ' records by this document's Indice, the order type and the
                                ' authorised and open states. The buttons are unlocked only when
                                ' that count is 0 and the same user check passes.
                                relatedTable = AppGlobals.Connection.Consultar((StringTable.GetString(-943512344) & Me.Indice & StringTable.GetString(-943593817) & CInt(DrataLor.Estructuras.dcTipoObjeto.Pedido) & StringTable.GetString(-943511770) & CByte(DrataLor.Estructuras.dcEstadoDocumento.Autorizado) & StringTable.GetString(-943511733) & CByte(DrataLor.Estructuras.dcEstadoDocumento.Abierto) & StringTable.GetString(-943695351)), True)
                                
                                Try
                                    
                                    If CLng(relatedTable.Rows(0).Item(StringTable.GetString(-943711212))) = 0 Then
                                        If LicenseManager.HasPermission(StringTable.GetString(-943512371), Me.Empresa) Or Me.GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Me.Empresa) Or Me._creatorId = LicenseManager.CurrentUser.ID Then
                                            
                                            AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943684645), True, True)
                                            AppGlobals.Functions.BotonVisible(Me.GetToolbar(), StringTable.GetString(-943661133), True, True)
                                            
                                            showCancel = True
                                        End If
                                    End If
                                    
                                Finally
                                    If relatedTable IsNot Nothing Then
                                        relatedTable.Dispose()
                                    End If
                                End Try
                                
                            End If
                        End If
                        ' Cancel needs both the buttons granted and the current user being the
                        ' assigned staff member. A creator with only the permission sees the
                        ' buttons but gets no Cancel.
                        If showCancel And Me.GetPersonalControl().IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Me.Empresa) Then
                            Me.MostrarCancelar(Me.GetToolbar())
                        End If
                        
                        AppGlobals.ShowNotesForType(Me, DrataLor.Estructuras.dcTipoObjeto.Embarque, Indice)
                    End If
                    
            End Select
            
            ' Whichever button was loaded is marked not modifying and loaded, which makes the
            ' early exit above take effect next time.
            Me.ObtenerFichas().BotonModificando(lBoton) = False
            Me.ObtenerFichas().BotonCargado(lBoton) = True
            
        End If
        
    End Sub
    ''' <summary>
    ''' Replaces all line controls and grid lines with the rows stored for IndiceDocumentoModelo,
    ''' then recalculates totals. The Using block disposes the table even if adding a line throws.
    ''' </summary>
    Private Sub LoadLines()
        
        Using linesTable As Data.DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943511718) & Me.IndiceDocumentoModelo & StringTable.GetString(-943511622), True)
            
            With Me.GetHistoryInfo()
                
                ' Drawing of the history list is switched off while it is cleared and refilled,
                ' and switched back on after the loop.
                .Dibujar = False
                .ClearButtons()
                
                ' Old line controls and grid lines are removed before adding, so loading twice
                ' does not duplicate lines.
                ClearLineControls()
                Me.GetCaptureRecord().BorrarLineas(True)
                
                If linesTable.Rows.Count <> 0 Then
                    
                    'Cargar las partidas
                    For Each row As Data.DataRow In linesTable.Rows
                        ' Each row becomes one line through AddLine. Its observations are read
                        ' with the purchase-product object type and the line's own key, and the
                        ' fixed False argument is passed for every stored line.
                        AddLine(CStr(row.Item(StringTable.GetString(-943716328))), AppGlobals.Connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.CompraProducto, CLng(row.Item(StringTable.GetString(-943717056)))), CDec(row.Item(StringTable.GetString(-943714819))), CLng(row.Item(StringTable.GetString(-943717056))), CByte(row.Item(StringTable.GetString(-943694197))), CDec(row.Item(StringTable.GetString(-943714825))), False, CByte(row.Item(StringTable.GetString(-943715301))), CByte(row.Item(StringTable.GetString(-943658020))), CLng(row.Item(StringTable.GetString(-943640417))))
                    Next
                End If
                
                .Dibujar = True
                ' After refilling, the first item is selected.
                .SelectItem(0, False, False)
                
            End With
            
        End Using
        
        Me.RecalculateTotals()
        
    End Sub
    ''' <summary>
    ''' Removes every ProductLinesControl from the actions panel, detaching its event handlers first
    ''' so a disposed line can no longer call back into the form.
    ''' </summary>
    Private Sub ClearLineControls()
        Dim index As Integer
        
        index = 0
        ' The loop uses an index instead of For Each because disposing a control removes it from
        ' its parent's Controls collection while the loop runs.
        Do While index < Me.GetPanelActions().Controls.Count
            Dim control As System.Windows.Forms.Control
            control = Me.GetPanelActions().Controls(index)
            
            If TypeOf control Is Fenleza.ProductLinesControl Then
                Dim line As Fenleza.ProductLinesControl
                line = CType(control, Fenleza.ProductLinesControl)
                
                line.RemoveTextChanged(AddressOf UpdateLineDescription)
                line.RemoveValidationFailed(AddressOf SelectLine)
                line.RemoveEditingChanged(AddressOf SetSaveVisibility)
                line.RemoveTotalsChanged(AddressOf UpdateLineAmount)
                line.RemoveActionRequested(AddressOf RemoveLine)
                ' ReleaseWindow is called on the line before its control is disposed.
                line.ReleaseWindow()
                
                line = Nothing
                control.Dispose()
                
                ' Stepping the index back one cancels the increment below, so the control that
                ' moved into the freed slot is checked next. For [label, line, line], index 1 is
                ' disposed, the index goes back to 0 then 1, and the second line is handled.
                index = index - 1
            End If
            index = index + 1
        Loop
        
        AppGlobals.Functions.LimpiarMemoria()
        
    End Sub
    ''' <summary>
    ''' Fills _taxes and _taxAmounts. With a header row, amounts and flags come from that row. With
    ''' Nothing, the client's default taxes are loaded and the summary and totals are redrawn at
    ''' once.
    ''' </summary>
    Private Sub ComputeTaxes(ByVal row As Data.DataRow)
        Dim tax As DrataLor.Estructuras.celImpuesto
        
        If row IsNot Nothing Then
            Dim index As Integer
            
            With row
                ' ReDim without Preserve clears the array to two slots, 0 and 1, so tax numbers 1
                ' and 2 map to slots 0 and 1.
                ReDim Me._taxAmounts(1)
                ' Taxes load for the selected client using the customer and company RFCs. The
                ' final True is the flag that differs from the call made when no row is given.
                AppGlobals.Connection.CargarImpuestos(Me._taxes, Me.Empresa, DrataLor.Estructuras.imImpuestos.Ventas, Me.GetClientCodeControl().IndiceCliente, DrataLor.Estructuras.dcTipoObjeto.Cliente, Me._customer.RFC, _datosEmpresa.RFC, True)
                
                For Each tax In Me._taxes
                    ' Each stored amount is divided by the current exchange rate. A stored 160
                    ' with rate 20 gives 8.
                    Me._taxAmounts(tax.Numero - 1) = CDec(.Item(StringTable.GetString(-943677344) & tax.Base)) / Me.GetCurrencyDisplayControl().TipoCambio
                    ' Only invoices, credit notes and delivery notes take the percentage stored on
                    ' the row; other types keep the loaded percentage.
                    Select Case Me._objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.NotaCredito, DrataLor.Estructuras.dcTipoObjeto.Remision
                            tax.Porcentaje = CDec(.Item(StringTable.GetString(-943677335) & tax.Base))
                    End Select
                Next
                
                ' A 1-based loop drops each tax whose flag column on the row is 0. After a Remove,
                ' the index steps back so the item that moved into that position is also checked.
                index = 1
                Do While Me._taxes.Count >= index
                    Dim item As DrataLor.Estructuras.celImpuesto
                    item = CType(Me._taxes(index), DrataLor.Estructuras.celImpuesto)
                    If CByte(.Item(StringTable.GetString(-943677346) & item.Base)) = 0 Then
                        ' The removed tax is disposed before it leaves the collection.
                        item.Dispose()
                        Me._taxes.Remove(index)
                        index = index - 1
                    End If
                    index = index + 1
                Loop
            End With
        Else
            ' Without a row, the two amount slots are cleared before the taxes are reloaded.
            ReDim Me._taxAmounts(1)
            AppGlobals.Connection.CargarImpuestos(Me._taxes, Me.Empresa, DrataLor.Estructuras.imImpuestos.Ventas, Me.GetClientCodeControl().IndiceCliente, DrataLor.Estructuras.dcTipoObjeto.Cliente, Me._customer.RFC, _datosEmpresa.RFC, False)
            ' Without a row the summary and totals are refreshed here. With a row, LoadDocument
            ' calls BuildTaxSummary itself after this method returns.
            Me.BuildTaxSummary()
            Me.ShowTotals()
        End If
    End Sub
End Class
