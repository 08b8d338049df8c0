' Manages the form's product lines: each line is a ProductLinesControl in the actions panel, a
' button in the history list and a row in the capture record, all tied to one id. AddLine creates
' all three and wires five handlers from the control back into this form. RemoveLine removes the
' same three and unhooks the same handlers. Edits in a line control flow back through
' UpdateLineDescription and UpdateLineAmount into the capture record and the totals. Most other
' methods open selection pickers, the cancellation form or the inventory form, and wait for the
' child form by polling.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frm_vnPresupuesto
    Inherits frmDatos

    ''' <summary>
    ''' Written only by PropiedadesServicio.
    ''' </summary>
    Private _serviceConclusionIndex As Long
    ''' <summary>
    ''' Backing field for SubTipoObjeto; the setter also pushes the value to the folio control.
    ''' </summary>
    Private _subTipoObjeto As dcSubTipoObjeto

    ''' <summary>
    ''' The id links the three pieces of a line: the history button key, the control name (decoded
    ''' prefix plus id) and the capture record line ID. Passing 0 asks for a fresh negative id, so
    ''' generated lines never collide with positive ids from stored data.
    ''' </summary>
    Private Sub AddLine(ByVal tlDescripcion As String, _
                        ByVal tlNotas As String, _
                        ByVal hdcPrecio As Decimal, _
                        ByVal ilIdProducto As Long, _
                        ByVal ilNuevaPadre As Byte, _
                        ByVal hdcPrecioDolares As Decimal, _
                        ByVal ilNuevo As Boolean, _
                        ByVal ilIva As Byte, _
                        ByVal iluen As Byte, _
                        ByVal ilIndicePadre As Long)


        ' Draws ids in the range -1 to -5000000 until one is not already used as a button
        ' ItemName.
        If ilIdProducto = 0 Then
            '------------------------
            'Numero de linea a crear
            '------------------------
            Rnd(-1)
            Randomize(GetHistoryInfo().TotalBotones)
            Do
                ilIdProducto = -CLng(Int(Rnd() * 5000000) + 1)

                ' On a match, GoTo jumps to the label at the bottom of the loop body, so Loop
                ' draws another id. Only a free id reaches Exit Do.
                For Each dc As ButtonListPanel.ListButton In GetHistoryInfo()._buttons
                    If dc.ItemName = StringDecoder.GetString(-943694192) & ilIdProducto Then
                        GoTo EncontroLlave
                    End If
                Next

                Exit Do

EncontroLlave:

            Loop
        End If

        ' The button key and ItemName are built exactly as the control name below.
        ' ShowLineControl, RemoveLine and the handlers look controls up by that name.
        GetHistoryInfo().AddButton(ilIdProducto, StringDecoder.GetString(-943694192) & ilIdProducto, tlDescripcion, ilIdProducto, String.Empty)

        Dim flFicha As New ProductLinesControl
        With flFicha
            .LoadWindow(Empresa, _datosEmpresa, GetCurrencyDisplayControl(), OcultarBoton, _contractConditionIndex, _serialServiceIndex, _objectType)
            .GetNotesBox().Text = tlNotas
            .GetDescriptionBox().Text = tlDescripcion
            ' Each flag turns its check box on only when it is exactly 1; any other byte leaves it
            ' unchecked.
            .GetShowCustomerCheck().Checked = ilNuevaPadre = 1
            .GetDiscountCheck().Checked = ilIva = 1
            .GetNoInterestCheck().Checked = iluen = 1

            ' The price is shown as currency with six decimals.
            .ProductCodeBox.Text = Functions.Formato(hdcPrecio, tvTipoCampo.Moneda, 6, True, False)

            .Left = 300
            .Dock = DockStyle.Fill
            .Visible = False
            .Name = StringDecoder.GetString(-943694192) & ilIdProducto
            .LoadLines(IndiceDocumentoModelo, ilIdProducto, GetClientCodeControl().IndiceCliente, ilIndicePadre)
            ' A new document forces the show-customer check on for a line flagged new, or for the
            ' only line in the list.
            If (ilNuevo Or GetHistoryInfo()._buttons.Count = 1) And Nuevo = True Then .GetShowCustomerCheck().Checked = True
            .EliminarVisible = True

            ' These five subscriptions must match the five removals in RemoveLine, or the form
            ' keeps handlers on a disposed control.
            Call .AddTextChanged(AddressOf UpdateLineDescription)
            Call .AddValidationFailed(AddressOf SelectLine)
            Call .AddEditingChanged(AddressOf SetSaveVisibility)
            Call .AddTotalsChanged(AddressOf UpdateLineAmount)
            Call .AddActionRequested(AddressOf RemoveLine)
        End With
        ' The control is added hidden (Visible = False); ShowLineControl or ShowOnlyLine reveals
        ' it when its button is chosen.
        GetPanelActions().Controls.Add(flFicha)
        flFicha.BringToFront()


        ' Dibujar is turned off around the two value writes, so the record redraws once instead of
        ' per value.
        With GetCaptureRecord().AgregarLinea(ilIdProducto, False, Nothing, False, 0)
            GetCaptureRecord().Dibujar = False
            .Valor(StringDecoder.GetString(-943706398)) = tlDescripcion
            ' The stored amount is grossed up by the percentage, e.g. 90 with 10 gives 90 / (1 -
            ' 0.10) = 100. From 100 up the amount stays as stored, as the line's own total does,
            ' since the divisor would be zero or negative.
            .Valor(StringDecoder.GetString(-943605289)) = If(hdcPrecio >= 100, hdcPrecioDolares, hdcPrecioDolares / (1 - (hdcPrecio / 100)))
            GetCaptureRecord().Dibujar = True
        End With

        flFicha = Nothing
    End Sub

    ''' <summary>
    ''' Hides every other line control and shows and focuses the named one. Layout is suspended so
    ''' the panel does not re-layout after each Hide. The named control must exist, or Controls.Item
    ''' returns Nothing.
    ''' </summary>
    Private Sub ShowLineControl(ByVal foFicha As objFichas.Fichas, ByVal tlNombreFicha As String, ByVal ilIndicePadre As Long, ByRef CambioFoco As Boolean, ByVal CambioNumeroLinea As Boolean)

        Dim flFicha As Control

        Call GetPanelActions().SuspendLayout()

        For Each flFicha In GetPanelActions().Controls
            If TypeOf flFicha Is ProductLinesControl Then
                If flFicha.Name <> tlNombreFicha Then flFicha.Hide()
            End If
        Next

        GetPanelActions().Show()
        GetPanelActions().Controls.Item(tlNombreFicha).Show()
        Call Functions.DarFoco(GetPanelActions().Controls.Item(tlNombreFicha), False)
        Call GetPanelActions().ResumeLayout()
    End Sub

    ''' <summary>
    ''' Runs when a line control requests removal. It asks for confirmation, and No is the default
    ''' button. It then deletes the matching capture rows, unhooks handlers, disposes the control,
    ''' drops its button and recalculates totals.
    ''' </summary>
    Private Sub RemoveLine(ByVal flSender As ProductLinesControl)
        Dim flFichaProductoIva As ProductLinesControl

        LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        Select Case LastMsgBoxResult
            Case MsgBoxResult.No
                Exit Sub
            Case Else
        End Select

        flFichaProductoIva = GetPanelActions().Controls.Item(flSender.Name)


        For Each glSeleccion As capLinea In GetCaptureRecord().Lineas
            ' Capture rows are matched by the control's OrderIndex, the same key
            ' UpdateLineDescription and UpdateLineAmount use.
            If glSeleccion.ID = flFichaProductoIva.OrderIndex Then GetCaptureRecord().EliminarLinea(glSeleccion.Index, True)
        Next

        Call flFichaProductoIva.RemoveTextChanged(AddressOf UpdateLineDescription)
        Call flFichaProductoIva.RemoveValidationFailed(AddressOf SelectLine)
        Call flFichaProductoIva.RemoveEditingChanged(AddressOf SetSaveVisibility)
        Call flFichaProductoIva.RemoveTotalsChanged(AddressOf UpdateLineAmount)
        Call flFichaProductoIva.RemoveActionRequested(AddressOf RemoveLine)

        GetPanelActions().Controls.Remove(flFichaProductoIva)
        flFichaProductoIva.Dispose()
        flFichaProductoIva = Nothing

        Call GetHistoryInfo().RemoveButton(flSender.Name)
        ' After removal the history list selects index 0, so no button points at the disposed
        ' control.
        Call GetHistoryInfo().SelectItem(0, False, False)

        Call RecalculateTotals()

        ' Marks the document as modified so the save state reflects the removed line.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Handler for a line's description text. It flags the button and the document as modified and
    ''' mirrors the text into the button and the capture row.
    ''' </summary>
    Private Sub UpdateLineDescription(ByVal flSender As ProductLinesControl, ByVal tlDescripcion As String)
        Dim tlIdioMensa As String = StringDecoder.GetString(-943512523)
        Dim tlIdioTitulo As String = String.Empty

        GetHistoryInfo()(flSender.Name) = True
        ObtenerFichas().BotonModificando(1) = True

        ' An empty description would leave a blank button, so the same placeholder text that
        ' AddNewLine uses is shown instead. The capture row still receives the empty string.
        If tlDescripcion.Length > CInt(0) Then
            Call GetHistoryInfo().SetButtonText(flSender.Name, tlDescripcion)
        Else
            Call GetHistoryInfo().SetButtonText(flSender.Name, Languages.MensajePantallaReferencia(Nombre, tlIdioMensa, 1, tlIdioTitulo))
        End If

        For Each glSeleccion As capLinea In GetCaptureRecord().Lineas
            If glSeleccion.ID = flSender.OrderIndex Then

                glSeleccion.Valor(StringDecoder.GetString(-943706398)) = tlDescripcion
            End If
        Next


    End Sub

    ''' <summary>
    ''' Handler for a failed validation in a line control; it selects that line's button so the
    ''' failing line is shown.
    ''' </summary>
    Private Sub SelectLine(ByVal flSender As ProductLinesControl)
        ObtenerFichas().BotonSeleccionado(False, False) = 2

        GetHistoryInfo().SelectByName(flSender.Name, False)


    End Sub


    ''' <summary>
    ''' Sets OcultarBoton from a count-like column in the first row of a query keyed by _documentId.
    ''' Any value above 0 sets it true. The query must return at least one row. Lines added later
    ''' pass OcultarBoton to LoadWindow, so this must run before AddLine to affect them.
    ''' </summary>
    Private Sub CheckHasRecords()

        Using dtCliente As DataTable = Connection.Consultar(StringDecoder.GetString(-943511567) & _documentId, True)
            If CLng(dtCliente.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                OcultarBoton = True
            Else
                OcultarBoton = False
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The flag comes from the line control's editing event. True hides the save option on both
    ''' controls; false shows it again.
    ''' </summary>
    Private Sub SetSaveVisibility(ByVal ilId As Boolean)
        GetClientCodeControl().MostrarGuardar(Not (ilId), Me.GuardarVisible)
        GetCurrencyDisplayControl().MostrarGuardar(Not (ilId))
    End Sub

    ''' <summary>
    ''' Stores the amount reported by the line control as given, without the gross-up that AddLine
    ''' applies, then recalculates totals.
    ''' </summary>
    Private Sub UpdateLineAmount(ByVal flSender As ProductLinesControl, ByVal hdcPrecio As Decimal)

        For Each glSeleccion As capLinea In GetCaptureRecord().Lineas
            If glSeleccion.ID = flSender.OrderIndex Then
                glSeleccion.Valor(StringDecoder.GetString(-943605289)) = hdcPrecio
            End If
        Next

        RecalculateTotals()

    End Sub

    ''' <summary>
    ''' Callback for General.SeleccionGeneral; ilTipoForma echoes the number HandleAction passed (6,
    ''' 7, 8 or 12). Only the first selected item is used, and an empty collection changes nothing.
    ''' </summary>
    Private Sub ApplySelection(ByVal ilEmpresa As Long, ByVal ilTipoForma As Integer, ByVal colCarpetasSeleccionadas As Collection, ByRef pblCancelar As Boolean)
        If colCarpetasSeleccionadas.Count = 0 Then Exit Sub

        Dim tbsValores As celValores = colCarpetasSeleccionadas.Item(1)

        Select Case ilTipoForma
            Case 6
                ' Tag keeps the chosen Indice; HandleAction reads it back as the current value the
                ' next time the picker opens. The text shows the first two columns joined by a
                ' decoded separator.
                GetTextBoxDate().Tag = tbsValores.Indice
                GetTextBoxDate().Text = tbsValores.ColN(1) & StringDecoder.GetString(-943711179) & tbsValores.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 7
                GetTextBoxSeries().Tag = tbsValores.Indice
                GetTextBoxSeries().Text = tbsValores.ColN(1) & StringDecoder.GetString(-943711179) & tbsValores.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 8
                GetTextBoxReference().Tag = tbsValores.Indice
                GetTextBoxReference().Text = tbsValores.ColN(1) & StringDecoder.GetString(-943711179) & tbsValores.ColN(2)
                ObtenerFichas().BotonModificando(1) = True

            Case 12
                ' The category shows only the first column, unlike cases 6 to 8.
                GetTextBoxCategory().Text = tbsValores.ColN(1)
                GetTextBoxCategory().Tag = tbsValores.Indice
                ObtenerFichas().BotonModificando(1) = True

            ' Types 9, 10 and 11 and any other value are accepted without changing anything.
            Case 9
            Case 10
            Case 11
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Opens the picker matching the action name. A cancelled date or series pick returns early,
    ''' and otherwise focus moves on to the next box (date, then series, then reference).
    ''' </summary>
    Private Sub HandleAction(ByVal tlAccion As String)
        Dim colSeleccion As New Collection
        Dim pblCancelar As Boolean = False

        Select Case tlAccion
            Case StringDecoder.GetString(-943657424)
                Call General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ValoresPlantilla, Empresa, 0, CLng(GetTextBoxDate().Tag), AddressOf ApplySelection, True, 6, StringDecoder.GetString(-943655258), Nothing, 0, pblCancelar, String.Empty, String.Empty, Me, Nothing, False)
                If pblCancelar Then Exit Sub
                Call Functions.DarFoco(GetTextBoxSeries(), False)
            Case StringDecoder.GetString(-943657426)
                Call General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ValoresPlantilla, Empresa, 0, CLng(GetTextBoxSeries().Tag), AddressOf ApplySelection, True, 7, StringDecoder.GetString(-943655224), Nothing, 0, pblCancelar, String.Empty, String.Empty, Me, Nothing, False)
                If pblCancelar Then Exit Sub
                Call Functions.DarFoco(GetTextBoxReference(), False)
            Case StringDecoder.GetString(-943657444)
                Call General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ValoresPlantilla, Empresa, 0, CLng(GetTextBoxReference().Tag), AddressOf ApplySelection, True, 8, StringDecoder.GetString(-943655206), Nothing, 0, pblCancelar, String.Empty, String.Empty, Me, Nothing, False)

            Case StringDecoder.GetString(-943658665)
                ' Only the category picker receives a preset entry, built from a system value. The
                ' cleanup loop below disposes it. Early exits on cancel happen only in cases where
                ' the collection is still empty.
                colSeleccion.Add(New celValores(CLng(0), Variables.MostrarSistema(StringDecoder.GetString(-943710376), CLng(16)), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Call General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ValoresPlantillaSeleccion, Empresa, 0, Val(GetTextBoxCategory().Tag), AddressOf ApplySelection, True, 12, StringDecoder.GetString(-943658431) & 22 & StringDecoder.GetString(-943660208), colSeleccion, 0, pblCancelar, String.Empty, String.Empty, Me, Nothing, False)

            Case Else

        End Select

        ' Disposes and removes items from the end, since Collection indexes start at 1 and
        ' removing the last keeps earlier indexes valid.
        Do While colSeleccion.Count > 0
            CType(colSeleccion.Item(colSeleccion.Count), celValores).Dispose()

            colSeleccion.Remove(colSeleccion.Count)
        Loop

    End Sub

    ''' <summary>
    ''' Confirms, then shows the cancellation form non-modally and keeps the form disabled while
    ''' polling until that form closes. The document turns cancelled only when that form reports it
    ''' was not itself cancelled.
    ''' </summary>
    Private Sub CancelDocument()
        Dim tlIdioMensa As String = StringDecoder.GetString(-943717423)
        Dim tlIdioTitulo As String = String.Empty


        Select Case MsgBox(Languages.MensajePantallaReferencia(Nombre, tlIdioMensa, 4, tlIdioTitulo), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
            Case MsgBoxResult.No
                Exit Sub
            Case Else
        End Select

        Using Cancelacion As New frm_flCancelarDocumento
            With Cancelacion
                Call .Cargar(Empresa, Indice, _objectType, LineaFlujoTrabajo, False, False)
                Call Functions.CentrarForma(Me, Cancelacion)
                .ShowInTaskbar = False
                Call .Show(Me)

                Call GeneralHabilitado(False)
                Do While .Abierto : System.Windows.Forms.Application.DoEvents() : System.Threading.Thread.Sleep(PollIntervalMs) : Loop
                Call GeneralHabilitado(True)

                If Not (.Cancelado) Then
                    _documentStatus = dcEstadoDocumento.Cancelado
                    ' Updates the folio control with the new status and workflow step, then hides
                    ' two toolbar buttons.
                    Call GetDocumentFolioControl().EstadoDocumento(_documentStatus, Date.MinValue)
                    Call GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)
                    Call Functions.BotonVisible(GetToolbarButtons(), StringDecoder.GetString(-943683305), False, True)
                    Call Functions.BotonVisible(GetToolbarButtons(), StringDecoder.GetString(-943683265), False, True)
                End If
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Stores the service-related indexes for this form.
    ''' </summary>
    Public Sub PropiedadesServicio(ByVal mIndiceCondicionContrato As Long, ByVal mIndiceOrdenTrabajo As Long, ByVal mIndiceConclusionServicio As Long, ByVal mIndiceServicioNumeroSerie As Long, ByVal mIndiceRepresentanteServicio As Long, ByVal mIndiceOrdenTrabajoOrigen As Long)
        ' _contractConditionIndex and _serialServiceIndex are passed to every new line's LoadWindow, so
        ' these values must be set before lines are added.
        _contractConditionIndex = mIndiceCondicionContrato
        _workOrderIndex = mIndiceOrdenTrabajo
        _serviceConclusionIndex = mIndiceConclusionServicio
        _serialServiceIndex = mIndiceServicioNumeroSerie
        _serviceRepresentativeIndex = mIndiceRepresentanteServicio
        _originWorkOrderIndex = mIndiceOrdenTrabajoOrigen
    End Sub

    ''' <summary>
    ''' The setter forwards every value to the folio control, so reading the property back and the
    ''' folio display stay in step.
    ''' </summary>
    Public Property SubTipoObjeto() As dcSubTipoObjeto
        Get
            Return _subTipoObjeto
        End Get
        Set(ByVal value As dcSubTipoObjeto)
            _subTipoObjeto = value
            Call GetDocumentFolioControl().SubTipoDocumento(_subTipoObjeto)
            If _subTipoObjeto = dcSubTipoObjeto.Directo Or _subTipoObjeto = dcSubTipoObjeto.ProyectosParciales Then

            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens a message form for the current client through OpenFormInstance, with the current
    ''' user's ID.
    ''' </summary>
    Private Sub ShowNotification(ByVal ilEstadoAnterior As Boolean)
        Dim frmMensaje As frm_crMensaje = CType(OpenFormInstance(GetClientCodeControl().IndiceCliente, StringDecoder.GetString(-943717132), Empresa, 0, -2, GetClientCodeControl().IndiceCliente, 0, 0, dcTipoObjeto.Cliente, LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
    End Sub

    Public Overrides Sub OcultarFunciones()
    End Sub

    ''' <summary>
    ''' Passing id 0 makes AddLine generate a fresh negative id. The new line gets the placeholder
    ''' description and zero amounts. The button at the end of the list is then selected and its
    ''' control focused, expecting it to be the one just added.
    ''' </summary>
    Private Sub AddNewLine()
        Call AddLine(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943512523), 1, String.Empty), String.Empty, 0D, 0, 0, 0D, False, 0, 0, 0)

        With GetHistoryInfo()
            .SelectByName(CType(._buttons(._buttons.Count), ButtonListPanel.ListButton).ItemName, False)
            ObtenerFichas().BotonModificando(1) = True
            Call Functions.DarFoco(GetPanelActions().Controls(CType(._buttons(._buttons.Count), ButtonListPanel.ListButton).ItemName), False)
        End With
    End Sub

    ''' <summary>
    ''' Same hide-all-but-one pass as ShowLineControl, but the chosen control focuses its
    ''' description box. A name that matches no control hides every line.
    ''' </summary>
    Private Sub ShowOnlyLine(ByVal tlNombreFicha As String, ByVal ilIndice As Long, ByVal ilIndicePadre As Long)

        Dim flFicha As Control

        Call GetPanelActions().SuspendLayout()

        For Each flFicha In GetPanelActions().Controls
            If TypeOf flFicha Is ProductLinesControl Then
                If flFicha.Name <> tlNombreFicha Then
                    flFicha.Hide()
                Else
                    flFicha.Show()
                    CType(flFicha, ProductLinesControl).FocusDescription()
                End If
            End If
        Next

        Call GetPanelActions().ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds one entry per product and warehouse from the selected line's inventory rows and opens
    ''' the inventory form with them. It does nothing when the selected field equals the decoded
    ''' value or when the line has no rows.
    ''' </summary>
    Private Sub OpenInventorySelection()
        If ObtenerCampos().BotonSeleccionado = StringDecoder.GetString(-943674868) Then Exit Sub

        ' The history selection is a control name, because buttons and line controls share names.
        Dim flFicha As ProductLinesControl = CType(GetPanelActions().Controls(GetHistoryInfo().BotonSeleccionado), ProductLinesControl)
        If flFicha.GetLineGrid().TotalLineas() = 0 Then Exit Sub

        Dim colPartidas As New Collection
        Dim tlLlave As String

        For Each glLinea As capLinea In flFicha.GetLineGrid().Lineas
            If glLinea.Objeto IsNot Nothing Then
                Dim clPartida As celPartida = CType(glLinea.Objeto, celPartida)
                If clPartida.TipoProducto = dcTipoObjeto.Inventario Then
                    ' The key joins product index and warehouse index with a decoded separator.
                    ' For example, rows for product 5 in warehouse 2 with quantities 3 and 4 share
                    ' one key and give one entry with CantidadMaxima 7. That entry keeps the first
                    ' row's ID and code.
                    tlLlave = clPartida.IndiceProducto & StringDecoder.GetString(-943716936) & clPartida.IndiceAlmacen
                    ' Only the first line for each product and warehouse pair is kept. Later lines
                    ' with the same key add their quantity to CantidadMaxima.
                    If Not colPartidas.Contains(tlLlave) Then
                        Dim clNueva As New celPartida
                        clNueva.IndiceProducto = clPartida.IndiceProducto
                        clNueva.IndiceGrupoCompatible = clPartida.IndiceGrupoCompatible
                        clNueva.IndiceAlmacen = clPartida.IndiceAlmacen
                        clNueva.IndiceClasificacion = clPartida.IndiceClasificacion
                        clNueva.CodigoProducto = CStr(glLinea.Valor(StringDecoder.GetString(-943692747)))
                        clNueva.CantidadMaxima += CDec(glLinea.Valor(StringDecoder.GetString(-943707827)))
                        clNueva.IndicePartida = glLinea.ID
                        clNueva.MetodoCosteo = clPartida.MetodoCosteo
                        colPartidas.Add(clNueva, tlLlave)
                    Else
                        CType(colPartidas.Item(tlLlave), celPartida).CantidadMaxima += CDec(glLinea.Valor(StringDecoder.GetString(-943707827)))
                    End If
                End If
            End If
        Next

        ' No inventory rows leads to an information message and no inventory form.
        If colPartidas.Count = 0 Then
            MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Exit Sub
        End If

        Using frmInventario As New frm_dcInventario
            With frmInventario
                Call .Cargar(Empresa, colPartidas, GetPersonalControl().IndicePersonal, _objectType)
                Call Functions.CentrarForma(Me, frmInventario)
                .ShowInTaskbar = False
                Call .Show(Me)

                Call GeneralHabilitado(False)
                ' Same polling wait as CancelDocument. The form stays disabled until the inventory
                ' form reports it is closed, and then focus returns to the line grid.
                Do While .Abierto : System.Windows.Forms.Application.DoEvents() : System.Threading.Thread.Sleep(PollIntervalMs) : Loop
                Call GeneralHabilitado(True)
            End With
        End Using

        CType(flFicha.GetLineGrid(), Control).Select()
        flFicha = Nothing
    End Sub

End Class
