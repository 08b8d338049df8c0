' Edits a sales quote (presupuesto) form: it saves product/supplier rows, switches between edit
' and view, flags the record as modified from control events, recomputes and shows totals with
' taxes and financing, and routes keys and toolbar buttons to actions. RecalculateTotals fills the
' shared totals fields and _taxAmounts, then calls ShowTotals, which only formats those values.
' Several handlers set ObtenerFichas().BotonModificando(1), and Cancelar reads that flag to decide
' whether to reload. Texto_GotFocus moves the shared accBoton next to the focused box and stores
' the box name in its Tag, which OnAccionBotonClick later uses to dispatch.
Imports DrataLor.Estructuras

Partial Public Class frm_vnPresupuesto : Inherits frmDatos

#Region "Variables"

#End Region

    ''' <summary>
    ''' Finds the row by product, supplier and unit factor, or adds a new one. Key columns,
    ''' TipoObjeto and IndiceProducto_FactorUnidad are written only on a new row. The other columns
    ''' are rewritten on every call, and FechaAlta is restamped with server time even for an
    ''' existing row. The table is then saved, and a column of the row is returned.
    ''' </summary>
    Protected Function GuardarIndice(ByVal Datos As DataTable, _
                                     ByVal IndiceProducto As Long, ByVal Codigo As String, _
                                     ByVal Nombre As String, ByVal Descripcion As String, _
                                     ByVal ProductoVisible As Boolean, ByVal IndiceProveedor As Long, _
                                     ByVal IndiceFactorUnidad As Long, ByVal UnidadBasica As Byte, _
                                     ByVal IndiceProducto_FactorUnidad As Long) As Long

        ' Numeric values are concatenated into the filter, e.g. 5, 2, 1 gives "Indice=5 AND
        ' Proveedor=2 AND IndiceFactorUnidad=1"; if several rows match, only the first is used.
        Dim fr As DataRow() = Datos.Select("Indice=" & IndiceProducto & " AND Proveedor=" & IndiceProveedor & " AND IndiceFactorUnidad=" & IndiceFactorUnidad)
        Dim dr As DataRow
        Dim FechaAlta As Date = AppGlobals.Connection.HoraServidor

        If fr.Length = 0 Then
            ' The row is attached to the table before its columns are filled.
            dr = Datos.NewRow : Datos.Rows.Add(dr)
            dr.Item("Empresa") = Empresa
            dr.Item("Indice") = IndiceProducto
            dr.Item("Proveedor") = IndiceProveedor
            dr.Item("IndiceFactorUnidad") = IndiceFactorUnidad
            dr.Item("TipoObjeto") = _objectType
            dr.Item("IndiceProducto_FactorUnidad") = IndiceProducto_FactorUnidad
        Else
            dr = fr(0)
        End If

        ' The code is stored in upper case, while name and description are lowered and then passed
        ' through QuitarAcento.
        dr.Item("Codigo") = Codigo.ToUpper
        dr.Item("Nombre") = AppGlobals.Functions.QuitarAcento(Nombre.ToLower)
        dr.Item("Descripcion") = AppGlobals.Functions.QuitarAcento(Descripcion.ToLower)
        ' The Boolean is stored as a byte, 1 or 0.
        dr.Item("ProductoVisible") = CByte(IIf(ProductoVisible, 1, 0))
        dr.Item("UnidadBasica") = UnidadBasica
        dr.Item("FechaAlta") = FechaAlta
        dr.Item("Disponible") = 1

        ' Only credit type 3 turns on automatic average cost; every other type stores 0.
        If GetClientTypeControl().TipoCredito = 3 Then
            dr.Item("CostoPromedioAutomatico") = 1
        Else
            dr.Item("CostoPromedioAutomatico") = 0
        End If

        ' Persists by table name after all columns of the row are set, so the returned column is
        ' read after the save.
        AppGlobals.Connection.Guardar("Producto_Proveedor", False)
        GuardarIndice = dr.Item(StringTable.GetString(-943717056))
        dr = Nothing
    End Function

    ''' <summary>
    ''' Leaves only when both conditions hold: the Guardar toolbar item is hidden and the record is
    ''' not new. Tab 1 focuses and selects the document box, tab 2 focuses the header, and tab 3
    ''' only selects the tab.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        If Not GetToolbar().Items("Guardar").Visible And Not Nuevo Then Exit Sub

        ObtenerFichas().BotonSeleccionado(False, False) = IndiceContenido
        Select Case IndiceContenido
            Case 1 : AppGlobals.Functions.DarFoco(GetDocumentTextBox(), False) : GetDocumentTextBox().SelectAll()
            Case 2 : AppGlobals.Functions.DarFoco(GetPanelHeader(), False)
            Case 3
        End Select
        Me.MostrarGuardar(True)
    End Sub
    ''' <summary>
    ''' Reloads tab 1 only when it was flagged as modified, first marking it as not loaded before
    ''' calling LoadDocument(1); the save button is hidden in both cases.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then 'Hay cambios en el registro?
            ObtenerFichas().BotonCargado(1) = False
            Me.LoadDocument(1)
        End If
        Me.MostrarGuardar(False)
    End Sub

    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean)
        MyBase.GeneralHabilitado(Valor)
    End Sub

    Private Sub MarkModified(ByVal sender As Object, ByVal e As System.EventArgs)
        ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' The base handler always runs; the header update is skipped while the form is not loaded, not
    ''' activated or still loading, so text filled during a load does not reach the panel.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        Dim txt As TextBox = sender
        Call CambiarTitulo(txt)
    End Sub
    ''' <summary>
    ''' The modified flag is set first; for one control name it is then overwritten with Modificado,
    ''' which can clear it again.
    ''' </summary>
    Private Sub SetControlModified(ByVal sender As Object, ByVal Modificado As Boolean)
        ObtenerFichas().BotonModificando(1) = True

        Select Case CType(sender, Control).Name
            Case "txtRazonSocial"
                ' On a client name change, the client is reloaded into _customer, the header
                ' client panel is refilled and the save state is refreshed.
                If ShowClientData() Then
                    Call AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), _customer)
                    Call UpdateSaveState()
                    SendKeys.Send(StringTable.GetString(-943681823))
                Else
                    GetClientCodeControl().IndiceCliente = 0
                End If
            Case StringTable.GetString(-943654902)
                Call UpdateSaveState()
            Case StringTable.GetString(-943511601)
                ObtenerFichas().BotonModificando(1) = Modificado
            Case Else
                SendKeys.Send(StringTable.GetString(-943681823))
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same loaded/activated/not-loading guard as Texto_TextChanged, and flags the record
    ''' only while the save button is visible.
    ''' </summary>
    Private Sub ShowSaveButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.Cargado Or Not Me.Activado Or Me.Cargando Then Exit Sub
        If Me.GuardarVisible Then ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Loads the current client of the company into _customer, then refreshes the window title; it
    ''' returns True in every case.
    ''' </summary>
    Private Function ShowClientData() As Boolean
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _customer, _
                               GetClientCodeControl().IndiceCliente, True, Me.Empresa, 0)
        Call Me.TituloVentana()
        Return True
    End Function
    ''' <summary>
    ''' For a sales quote, keeps the text up to the first space and appends series-folio and client
    ''' name, e.g. "Presupuesto X" becomes "Presupuesto A12 - name". The text must contain a space:
    ''' InStr would return 0 and Substring would get length -1 and throw. Other object types fall to
    ''' the base title, and any remaining type leaves the title unchanged.
    ''' </summary>
    Protected Overrides Sub TituloVentana()
        Select Case Me._objectType
            Case dcTipoObjeto.VentasPresupuesto
                Me.Text = Me.Text.Substring(0, InStr(Me.Text, " ") - 1) & " " & _
                          GetDocumentFolioControl().SerieFolio & " - " & _customer.RazonSocial
            Case dcTipoObjeto.OtraCategoriaObjeto : MyBase.TituloVentana()
        End Select
    End Sub
    Protected Overrides Sub BorrarPrincipal()
        ' Disposes and removes the last item on each pass, using Count as its index, until the
        ' collection is empty; only then does the base clear run.
        While _taxes.Count > 0
            CType(_taxes.Item(_taxes.Count), celImpuesto).Dispose() : _taxes.Remove(_taxes.Count)
        End While
        _taxes.Clear()
        MyBase.BorrarPrincipal()
    End Sub
    ''' <summary>
    ''' Every accumulator is reset, then each history button's product-line control, found by
    ''' ItemName, adds its subtotal, margin and sale price. Lines flagged EsNoInteres also add their
    ''' price and per-tax shares to TotalFinanciado. For example, a 100 line with a 16% tax numbered
    ''' 1 adds 16 to _taxAmounts(0), and TotalConImpuestos becomes 116.
    ''' </summary>
    Private Sub RecalculateTotals()
        SubTotal = 0 : Margen = 0 : PrecioVenta = 0 : TotalConImpuestos = 0 : TotalFinanciado = 0 : Intereses = 0 : TotalFormaPago = 0
        ' ReDim gives two zeroed slots, 0 and 1, and tax Numero n goes to slot n-1, so only taxes
        ' 1 and 2 have a slot.
        ReDim _taxAmounts(1)
        For Each cic As ButtonListPanel.ListButton In GetHistoryInfo()._buttons
            Dim ctl As ProductLinesControl = GetPanelActions().Controls(cic.ItemName)
            SubTotal += ctl.ValorSubTotal : Margen += ctl.ValorMargen : PrecioVenta += ctl.ValorPrecioVenta
            If ctl.EsNoInteres Then TotalFinanciado += ctl.ValorPrecioVenta
            For Each imp As celImpuesto In _taxes
                ' Each line's tax share is rounded to 6 decimals before it is summed.
                _taxAmounts(imp.Numero - 1) += Decimal.Round(ctl.ValorPrecioVenta * (imp.Porcentaje / 100), 6)
                If ctl.EsNoInteres Then TotalFinanciado += Decimal.Round(ctl.ValorPrecioVenta * (imp.Porcentaje / 100), 6)
            Next
            ctl = Nothing
        Next
        TotalConImpuestos = PrecioVenta
        For Each imp As celImpuesto In _taxes 'TotalDocumento = PrecioVenta + Impuestos
            TotalConImpuestos += _taxAmounts(imp.Numero - 1)
        Next
        ' Payment-plan totals are computed only with a payment method set and outside edit mode;
        ' otherwise TotalFormaPago and Intereses stay 0.
        If GetClientTypeControl().IndiceFormaPago > 0 And Not GuardarVisible Then
            TotalFormaPago = GetClientTypeControl().ValorAnticipo(TotalConImpuestos) + _
            GetClientTypeControl().ValorFinanciadoConIntereses(TotalConImpuestos, TotalFinanciado)
            Intereses = TotalFormaPago - TotalConImpuestos
        End If
        Call ShowTotals()
    End Sub
    Private Sub ShowTotals()
        ' The format is "C" plus the company's sale decimals, e.g. 2 gives "C2", which is currency
        ' with two decimals in the current culture.
        AppGlobals.SetFieldText(GetPanelSeries(), "ValorSubTotal", Format(SubTotal, "C" & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(GetPanelSeries(), "ValorMargen", Format(Margen, "C" & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(GetPanelSeries(), "ValorPrecioVenta", Format(PrecioVenta, "C" & _datosEmpresa.DecimalImportesVenta))
        AppGlobals.SetFieldText(GetPanelSeries(), "ValorTotal", Format(TotalConImpuestos, "C" & _datosEmpresa.DecimalImportesVenta))
        ' Under the same condition as in RecalculateTotals; otherwise these two fields keep
        ' whatever text they had.
        If GetClientTypeControl().IndiceFormaPago > 0 And Not GuardarVisible Then
            AppGlobals.SetFieldText(GetPanelSeries(), "ValorTotalSinInt", Format(Intereses, "C" & _datosEmpresa.DecimalImportesVenta))
            AppGlobals.SetFieldText(GetPanelSeries(), "ValorTotalConInt", Format(TotalFormaPago, "C" & _datosEmpresa.DecimalImportesVenta))
        End If
        For Each imp As celImpuesto In _taxes
            ' The field name is built from the tax number, e.g. tax 1 writes "ValorImpuesto01".
            AppGlobals.SetFieldText(GetPanelSeries(), "ValorImpuesto0" & imp.Numero, Format(_taxAmounts(imp.Numero - 1), "C" & _datosEmpresa.DecimalImportesVenta))
        Next
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frmPresupuesto"
        End Get
    End Property
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case mControl.Name
            ' Return and F3 run the action for the box and consume the key. Tab does so only for
            ' txtNumeroOS when the active control's Tag is 0. Back clears Tag and text, flags the
            ' record and falls through to the checks below.
            Case "txtNumeroOS", "txtDescripcion", "txtComentarios"
                Select Case keydata
                    Case Keys.Return : Call HandleAction(mControl.Name) : Return True
                    Case Keys.Tab
                        If mControl.Name = "txtNumeroOS" Then
                            If CLng(Me.ActiveControl.Tag) = 0 Then
                                Call HandleAction(mControl.Name) : Return True
                            End If
                        End If
                    Case Keys.F3 : Call HandleAction(mControl.Name) : Return True
                    Case Keys.Back : mControl.Tag = 0 : mControl.Text = String.Empty : ObtenerFichas().BotonModificando(1) = True
                End Select
        End Select
        ' The selected tab value is compared as a string; Ctrl+Tab and Ctrl+Shift+Tab move through
        ' the history buttons and are consumed only when the selection actually moved.
        Select Case CStr(ObtenerFichas().BotonSeleccionado(False, False))
            Case "grdProducto"
                Select Case keydata
                    Case Keys.Control Or Keys.Tab : If GetHistoryInfo().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Tab Or Keys.Shift : If GetHistoryInfo().SelectPrevious(True) Then Return True
                End Select
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    ''' <summary>
    ''' Dispatches on the box name that Texto_GotFocus stored in accBoton.Tag.
    ''' </summary>
    Private Sub OnAccionBotonClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles accBoton.Click
        Select Case CStr(accBoton.Tag)
            Case "txtNumeroOS", "txtDescripcion", "txtComentarios", "txtDatosCliente"
                Call HandleAction(accBoton.Tag)
        End Select
    End Sub
    ''' <summary>
    ''' Does nothing once the form is disposed. The base BotonClick runs after every case, including
    ''' "Cliente", which opens the client form and closes this one before the base call.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case "Cliente" : Call AppGlobals.OpenFormInstance(GetClientCodeControl().IndiceCliente, "frmClCliente", Me.Empresa, 0, dcTipoObjeto.Presupuesto, Me.IndiceDocumentoModelo, 0, 0, Me.TipoObjetoPropietario, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0) : Me.Close()
            Case "ClienteUbicacion" : Call OpenReport()
            Case "Contacto" : Call CancelDocument()
            Case "Nota"
                ' A sales quote passes its workflow line with zero object and index; the other
                ' category passes no line but its type, Indice and a text built from the type name
                ' and the document box.
                If _objectType = dcTipoObjeto.VentasPresupuesto Then
                    NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Nota, 0, 0, String.Empty)
                ElseIf _objectType = dcTipoObjeto.OtraCategoriaObjeto Then
                    NotaMensajeActividad(Nothing, acTipoActividad.Nota, _objectType, Indice, _
                                         AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringTable.GetString(-943718069) & GetDocumentTextBox().Text)
                End If
            Case "Actividad"
                If _objectType = dcTipoObjeto.VentasPresupuesto Then
                    NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Actividad, 0, 0, String.Empty)
                ElseIf _objectType = dcTipoObjeto.OtraCategoriaObjeto Then
                    NotaMensajeActividad(Nothing, acTipoActividad.Actividad, _objectType, Indice, _
                                         AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringTable.GetString(-943718069) & GetDocumentTextBox().Text)
                End If
            Case "FlujoTrabajo" : AbrirFlujoTrabajo(LineaFlujoTrabajo)
            Case "ProductoAgregado" : ShowNotification(True)
            Case "ProductoEliminado" : ShowNotification(False)
            Case StringTable.GetString(-943512487) : OpenInventorySelection()
            Case "Documentacion"
                If _objectType = dcTipoObjeto.VentasPresupuesto Then
                    AbrirDocumentacion(LineaFlujoTrabajo, _objectType, dcTipoObjeto.ImagenVentasPresupuesto)
                ElseIf _objectType = dcTipoObjeto.OtraCategoriaObjeto Then
                    AbrirDocumentacion(Nothing, _objectType, dcTipoObjeto.OtraCategoriaObjetoImagen)
                End If
            Case "ActividadGeneral" : AbrirActividadGeneral(_objectType, Indice, 0)
        End Select

        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Runs only when the workflow line has a process. One server time is read and used both to
    ''' save the step and to advance the process. The two GuardarPaso calls differ only in the tenth
    ''' argument, which is False for counter sales. The folio is series plus number, e.g. "A" &amp;
    ''' "12" gives "A12". The step is saved, a command built from the line and model indices is
    ''' executed, the process is advanced, and then the folio control shows the new state.
    ''' </summary>
    Private Sub SaveWorkflowStep()
        If Not LineaFlujoTrabajo.SinProceso Then
            Dim Fecha As Date = AppGlobals.Connection.HoraServidor
            LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
            LineaFlujoTrabajo.IndiceCliente = GetClientCodeControl().IndiceCliente
            LineaFlujoTrabajo.IndiceDocumentoModelo = IndiceDocumentoModelo
            If LineaFlujoTrabajo.FlujoTrabajo <> flFlujoTrabajo.VentaMostrador Then
                LineaFlujoTrabajo.GuardarPaso(IndiceDocumentoModelo, Fecha, LicenseManager.CurrentUser.ID, flEstadoPaso.Completado, 1, _
                                              GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, True, False, 0, True, False, True)
            Else
                LineaFlujoTrabajo.GuardarPaso(IndiceDocumentoModelo, Fecha, LicenseManager.CurrentUser.ID, flEstadoPaso.Completado, 1, _
                                              GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, True, False, 0, False, False, True)
            End If
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943676477) & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                                           StringTable.GetString(-943703865) & IndiceDocumentoModelo & _
                                           StringTable.GetString(-943703518), False)
            LineaFlujoTrabajo.AvanzarProceso(True, Fecha, False, 0, False, False)
            GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)
        End If
    End Sub

    Private Sub OpenReport()
        ' With no client selected (index 0), nothing is opened.
        If GetClientCodeControl().IndiceCliente = 0 Then Exit Sub
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Me.Empresa, GetClientCodeControl().IndiceCliente, 2, 0, 0, 0, 0, _
                                       Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Protected Sub CambiarTitulo(ByVal Texto As TextBox)
        Dim Campo As String = String.Empty
        Dim Valor As String = String.Empty

        ' Only two box names map to a header field; any other name leaves Campo empty, so nothing
        ' is written. For the two mapped boxes, empty text is still written.
        Select Case Texto.Name
            Case StringTable.GetString(-943665597)
                Campo = StringTable.GetString(-943628425)
                Valor = Texto.Text
            Case StringTable.GetString(-943669537)
                Campo = StringTable.GetString(-943628414)
                Valor = Texto.Text
        End Select
        If Campo.Length > 0 Then
            Call AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), Campo, Valor, 0)
        End If
    End Sub

    ''' <summary>
    ''' The base handler runs first. accBoton is then parented to the focused box's container,
    ''' placed 6 pixels to its right at the same top (Left 100, Width 200 gives X 306) and shown
    ''' only while saving is possible. For the first group, OcultarBoton hides it instead, and any
    ''' other box hides it.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        Dim txt As TextBox = CType(sender, TextBox)
        Select Case txt.Name
            Case StringTable.GetString(-943657172), StringTable.GetString(-943648721), "txtDatosCliente"
                If OcultarBoton Then
                    accBoton.Hide()
                    Exit Sub
                End If
                With txt
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Point(.Left + .Width + 6, .Top)
                End With
            Case "txtNumeroOS", "txtDescripcion", "txtComentarios"
                With txt
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Point(.Left + .Width + 6, .Top)
                End With
            Case Else
                accBoton.Hide()
        End Select
    End Sub

End Class
