' These members of the purchase form keep commission and interest charge lines in the capture
' grid, show helper dialogs, and advance the document's workflow. The grid tells the two kinds of
' charge line apart by the TipoComisionInteres value (1 or 2) on the celPartida attached to each
' line. The find methods scan for that value, and the add methods create a line priced from the
' payment method control and lock its key cells. Dialogs are shown non-modally and polled with
' DoEvents, while GeneralHabilitado(False) keeps this form disabled until they close.
' AdvanceWorkflow records a finished step, clears pending advance rows and sets _closeAfterSave
' from the advance result.
Partial Public Class frm_cmCompra
    Inherits frmDatos

#Region "Declaraciones"


#End Region

#Region "Subs y Funciones"

    ''' <summary>
    ''' Returns the first line whose item has TipoComisionInteres 1. Lines with no attached object
    ''' are skipped, and Nothing means no commission line exists.
    ''' </summary>
    Private Function FindCommissionLine() As objCaptura.Captura.capLinea
        For Each cl As objCaptura.Captura.capLinea In GetCaptureControl().Lineas
            If cl.Objeto IsNot Nothing Then
                If DirectCast(cl.Objeto, DrataLor.Estructuras.celPartida).TipoComisionInteres = 1 Then Return cl
            End If
        Next cl
        Return Nothing
    End Function
    ''' <summary>
    ''' Same scan as FindCommissionLine, but it matches value 2, which marks the interest line.
    ''' </summary>
    Private Function FindInterestLine() As objCaptura.Captura.capLinea
        For Each cl As objCaptura.Captura.capLinea In GetCaptureControl().Lineas
            If cl.Objeto IsNot Nothing Then
                If DirectCast(cl.Objeto, DrataLor.Estructuras.celPartida).TipoComisionInteres = 2 Then Return cl
            End If
        Next cl
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True without adding anything when the commission percentage is zero, so callers
    ''' treat no commission as success. It returns False only after telling the user that the
    ''' commission product code was not found.
    ''' </summary>
    Private Function AddCommissionLine(importe As Decimal, serie As String) As Boolean

        If GetPaymentMethodControl().PorcentajeComision = 0 Then Return True

        ' A zero index is how the lookup reports that no product matches the code.
        Dim IndiceProducto As Long = AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoComision)
        If IndiceProducto = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 11, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
            Return False
        End If

        ' The line must exist before AgregarPartida, which attaches the celPartida that the cast
        ' below reads.
        Dim cl As objCaptura.Captura.capLinea = GetCaptureControl().AgregarLinea(0, True, Nothing, False, 0)
        AgregarPartida(IndiceProducto, 0, 1, cl, False)
        Dim cp As DrataLor.Estructuras.celPartida = DirectCast(cl.Objeto, DrataLor.Estructuras.celPartida)
        ' The payment method's commission for importe goes through ComputeNetAmount with the
        ' form's _taxes. That result becomes both the item price and cell C6 before CalcularLinea
        ' recomputes the line.
        Dim c As Decimal = GetPaymentMethodControl().ValorComision(importe)
        cp.Precio = DocumentOperations.ComputeNetAmount(c, _taxes)
        ' FindCommissionLine depends on this value to locate the line later.
        cp.TipoComisionInteres = 1
        cl.Valor("C6") = cp.Precio
        CalcularLinea(cl.Index)

        'Poner columnas no editables
        cl.CeldaEditable("C8") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        cl.CeldaEditable("CPUBLICACIONCONTENIDO") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        cl.CeldaEditable("CREFERENCIA") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        ' Locking C6 stops the user from overriding the computed charge.
        cl.CeldaEditable("C6") = objCaptura.Captura.celEditable.celSiempreDeshabilitada

        cl.ColorFondoCelda("Cantidad") = AppGlobals.ColorPalette.ColorComision

        ' An empty serie leaves whatever serie AgregarPartida assigned.
        If serie.Length > 0 Then cp.Serie = serie

        Return True

    End Function
    ''' <summary>
    ''' Unlike AddCommissionLine, there is no zero-percentage shortcut, so a line is added whenever
    ''' the interest product code resolves. The amount comes from ValorIntereses(importe, 0).
    ''' </summary>
    Private Function AddInterestLine(importe As Decimal, serie As String) As Boolean

        Dim IndiceProducto As Long = AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetPaymentMethodControl().CodigoInteres)
        If IndiceProducto = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 26, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
            Return False
        End If

        Dim cl As objCaptura.Captura.capLinea = GetCaptureControl().AgregarLinea(0, True, Nothing, False, 0)
        AgregarPartida(IndiceProducto, 0, 1, cl, False)
        Dim cp As DrataLor.Estructuras.celPartida = DirectCast(cl.Objeto, DrataLor.Estructuras.celPartida)
        Dim c As Decimal = GetPaymentMethodControl().ValorIntereses(importe, 0)
        cp.Precio = DocumentOperations.ComputeNetAmount(c, _taxes)
        ' FindInterestLine depends on this value.
        cp.TipoComisionInteres = 2
        cl.Valor("C6") = cp.Precio
        CalcularLinea(cl.Index)

        'Poner columnas no editables
        cl.CeldaEditable("C8") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        cl.CeldaEditable("CPUBLICACIONCONTENIDO") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        cl.CeldaEditable("CREFERENCIA") = objCaptura.Captura.celEditable.celSiempreDeshabilitada
        cl.CeldaEditable("C6") = objCaptura.Captura.celEditable.celSiempreDeshabilitada

        cl.ColorFondoCelda("Cantidad") = AppGlobals.ColorPalette.ColorComision

        If serie.Length > 0 Then cp.Serie = serie

        Return True

    End Function
    ''' <summary>
    ''' Nothing is ignored. When the item has an origin movement index, the matching
    ''' tbDocumentoInfonavit rows with workflow index 0 are deleted before the grid line is removed.
    ''' </summary>
    Private Sub DeleteLine(linea As objCaptura.Captura.capLinea)

        If linea Is Nothing Then Exit Sub

        If DirectCast(linea.Objeto, DrataLor.Estructuras.celPartida).IndiceMovimientoOrigen > 0 Then AppGlobals.Connection.Ejecutar("DELETE FROM tbDocumentoInfonavit WHERE IndiceLineaInfonavit = " & DirectCast(linea.Objeto, DrataLor.Estructuras.celPartida).IndiceMovimientoOrigen & " AND INDICEFLUJOTRABAJO = 0", False)
        GetCaptureControl().EliminarLinea(linea.Index, True)

    End Sub

    ''' <summary>
    ''' Opens the message form for the current customer. When adjuntar is True, it attaches this
    ''' document by index, object type and serie-folio.
    ''' </summary>
    Private Sub OpenMessageForm(adjuntar As Boolean)

        Dim fm As frm_crMensaje = DirectCast(AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringTable.GetString(-943717132), Empresa, 0, -2, GetCustomerCodeControl().IndiceCliente, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente, LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
        If adjuntar Then fm.AdjuntarDocumento(Indice, _objectType, GetDocumentFolioControl().SerieFolio, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente)

    End Sub

    Private Sub OnDateButtonClick(sender As System.Object, e As System.EventArgs)
        If Not GuardarVisible Then Exit Sub
        ' The clicked control's name selects the date range in ShowDateSelector.
        ShowDateSelector(DirectCast(sender, System.Windows.Forms.Control).Name)
    End Sub

    ''' <summary>
    ''' Returns False when saving is hidden or the user cancels. IdentificarQR limits the choice to
    ''' _documentDate through today in mode 4. RestarQR allows today onward in mode 5. Any other
    ''' name skips Cargar. The start date is converted from the refresh button's Tag.
    ''' </summary>
    Private Function ShowDateSelector(nombreControl As String) As Boolean

        If Not GuardarVisible Then Return False

        Using fm As New DrataLor.frmSeleccionarFechaHora

            AddHandler fm.Seleccionados, AddressOf OnDateSelected
            fm.Fecha = CDate(GetRefreshButton().Tag)
            If nombreControl = "IdentificarQR" Then
                fm.Cargar(_documentDate, Now.Date, True, 4, False)
            ElseIf nombreControl = "RestarQR" Then
                fm.Cargar(Now.Date, Date.MaxValue, True, 5, False)
            End If
            AppGlobals.Functions.CentrarForma(Me, fm)
            fm.ShowInTaskbar = False
            fm.Show(Me)
            GeneralHabilitado(False)
            ' The dialog is non-modal, so this loop keeps messages flowing until it closes. The
            ' handler is removed before the Using block disposes the dialog.
            Do While fm.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop
            GeneralHabilitado(True)

            RemoveHandler fm.Seleccionados, AddressOf OnDateSelected

            If fm.Cancelado Then Return False

        End Using
        Return True

    End Function

    ''' <summary>
    ''' Runs only for a saved document (Indice not zero) when _discountLevel is not 1. Afterwards,
    ''' tab 1 is marked unloaded and reloaded so applied payments appear, and the save button is
    ''' hidden.
    ''' </summary>
    Private Sub OpenPaymentApplication(tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        If Indice = 0 Then Exit Sub
        If _discountLevel = 1 Then Exit Sub
        Using fm As New frm_dcPagoAplicar
            fm.Cargar(0, Empresa, tipoObjeto, Indice, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente, LineaFlujoTrabajo)
            AppGlobals.Functions.CentrarForma(Me, fm)
            fm.ShowInTaskbar = False
            fm.Show(Me)
            GeneralHabilitado(False)
            Do While fm.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop
            GeneralHabilitado(True)
        End Using
        ObtenerFichas().BotonCargado(1) = False
        LoadDocument(1)
        MostrarGuardar(False)
    End Sub

    Private Sub SyncClientIndex(ByVal origen As Object)
        ' Only txtCliente copies the customer index into the payment method control. Other senders
        ' do nothing, and a sender that is not a Control makes the cast fail.
        Select Case DirectCast(origen, System.Windows.Forms.Control).Name
            Case "txtCliente"
                GetPaymentMethodControl().IndiceCliente = GetCustomerCodeControl().IndiceCliente
        End Select
    End Sub

    Private Sub LoadObservations(ByVal indiceDocumento As Long)

        GetObservationsTextBox().Text = AppGlobals.Connection.LeerObservaciones(DrataLor.Estructuras.dcTipoObjeto.Compra, indiceDocumento)
        ' The status panel is shown only when the document has observation text.
        GetStatusPanel().Visible = GetObservationsTextBox().Text.Length > 0

    End Sub

    Public Sub MostrarObservacionesCompra()
        GetStatusPanel().Show()
    End Sub

    Private Sub RecalculateDocument()

        ' The form stays disabled while the fiscal vouchers are shown.
        GeneralHabilitado(False)
        DocumentOperations.ShowFiscalVouchers(Me, Empresa, Indice)
        GeneralHabilitado(True)

    End Sub
    Private Sub AdvanceWorkflow(ByVal desactivarAnteriores As Boolean)

        ' Documents whose workflow line has no process are not advanced.
        If LineaFlujoTrabajo.SinProceso Then Exit Sub

        ' One server timestamp is shared by GuardarPaso and AvanzarProceso, so the step and the
        ' advance carry the same time.
        Dim p As Date = AppGlobals.Connection.HoraServidor()
        If desactivarAnteriores Then
            ' Earlier processes must be deactivated here, because the start-process index they
            ' depend on is cleared below.
            Dim lp As New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
            lp.DesactivarProcesosAnteriores(DrataLor.Estructuras.flEstadoPaso.Desconocido)
            lp.Dispose()
        End If

        LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        LineaFlujoTrabajo.IndiceCliente = GetCustomerCodeControl().IndiceCliente
        LineaFlujoTrabajo.IndiceDocumentoModelo = Indice

        ' The two branches differ only in the tenth GuardarPaso argument, which is True for
        ' CompraRapida.
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.CompraRapida
                LineaFlujoTrabajo.GuardarPaso(Indice, p, LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Realizado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, False, 0, True, False, True)
            Case Else
                LineaFlujoTrabajo.GuardarPaso(Indice, p, LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Realizado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, False, 0, False, False, True)
        End Select

        ' Removes pending advance rows that originate from this document and workflow line before
        ' the process advances.
        AppGlobals.Connection.Ejecutar("DELETE FROM FLAVANCE WHERE TIPOOBJETOORIGEN = " & CInt(DrataLor.Estructuras.dcTipoObjeto.Documento) & " AND CATALOGOORIGEN = " & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & " AND INDICEORIGEN = " & Indice & " AND INDICEFLUJOTRABAJO = 0", False)

        LineaFlujoTrabajo.CrearTareaImpresion()
        ' SubeElNivel and SigueMostrando request closing only for automatic processes; any other
        ' result always requests closing. Otherwise _closeAfterSave keeps its prior value.
        Select Case LineaFlujoTrabajo.AvanzarProceso(True, p, False, 0, False, False)
            Case DrataLor.Estructuras.flAvance.SubeElNivel, DrataLor.Estructuras.flAvance.SigueMostrando
                If LineaFlujoTrabajo.ProcesoAutomatico Then _closeAfterSave = 1
            Case Else
                _closeAfterSave = 1
        End Select

        GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)

    End Sub
    ''' <summary>
    ''' Numbers the lines of grid from 1 to TotalLineas. It then writes that count into CREFERENCIA
    ''' of the main capture control's selected line; for example, three lines give 1, 2, 3 and a
    ''' reference of 3.
    ''' </summary>
    Private Sub NumberLines(grid As objCaptura.Captura, indice As Integer)

        For cont As Integer = 1 To grid.TotalLineas
            grid.Valor(StringTable.GetString(-943654005), cont) = cont
        Next cont
        GetCaptureControl().Valor("CREFERENCIA", GetCaptureControl().LineaSeleccionada) = grid.TotalLineas

    End Sub

#End Region

End Class
