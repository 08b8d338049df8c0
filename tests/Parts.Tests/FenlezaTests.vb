Imports Xunit

Public Class FenlezaTests

    ' The launcher table (AppGlobals.OpenFormInstance / CreateOrShowForm) picks the window class for
    ' a name; the form is only created, not loaded, so no database is needed.
    <Fact>
    Public Sub LauncherTablePicksTheFormClassForAName()
        Using plantilla = Fenleza.AppGlobals.NewFormForName("frmCrPlantillaCorreo")
            Assert.IsType(Of Fenleza.frm_crPlantillaCorreo)(plantilla)
        End Using
        Using historial = Fenleza.AppGlobals.NewFormForName("frmClSeguimientoHistorial")
            Assert.IsType(Of Fenleza.frm_clSeguimientoHistorial)(historial)
        End Using
    End Sub

    ' The licence record's owner is stored XORed with the seeded stream; the reversed form reads it back.
    <Fact>
    Public Sub LicenseXorRoundTrip()
        Dim original = System.Text.Encoding.UTF8.GetBytes("Empresa de prueba, S.A.")
        Dim cifrado = Fenleza.LicenseManager.XorWithSeededStream(CType(original.Clone(), Byte()), 4711)
        Assert.NotEqual(original, cifrado)
        Assert.Equal(original, Fenleza.LicenseManager.XorWithSeededStreamReversed(cifrado, 4711))
    End Sub

    ' A printed document takes its date, rate, amounts in its own currency (rounded to the company's
    ' decimals) and complements from its row, as DocumentEntryForm reads them.
    <Fact>
    Public Sub PrintValuesComeFromTheDocumentRow()
        Dim nombre = Function(id As Integer) Fenleza.StringDecoder.GetString(id)
        Dim tipos As New DrataLor.Estructuras.clsTipoComplemento
        tipos.Agregar(DrataLor.Estructuras.dcTipoComplemento.RetencionesIVA6)
        tipos(DrataLor.Estructuras.dcTipoComplemento.RetencionesIVA6) = DrataLor.Estructuras.clsComplementoRetencionIVA6.ObtenerCadena(New DrataLor.Estructuras.clsComplementoRetencionIVA6)
        Using tabla As New System.Data.DataTable
            For Each id In {-943717819, -943717442, -943714825, -943716328, -943715327, -943714727, -943714704}
                tabla.Columns.Add(nombre(id), GetType(Object))
            Next
            Dim fila = tabla.Rows.Add(#3/15/2024#, 20D, 1000D, 50D, 1333.3D, DrataLor.Estructuras.clsComplementoFiscal.ObtenerCadena(New DrataLor.Estructuras.clsComplementoFiscal With {.CFDIRelacionado = "UUID-1"}), DrataLor.Estructuras.clsTipoComplemento.ObtenerCadena(tipos))
            Dim fecha As Date, tipoCambio As Decimal, subtotal As String = "", descuento As String = "", total As String = ""
            Dim complemento As New DrataLor.Estructuras.clsComplementoFiscal
            Dim retencion As DrataLor.Estructuras.clsComplementoRetencionIVA6 = Nothing
            Dim locales As DrataLor.Estructuras.clsComplementoImpLocal = Nothing
            Fenleza.InvoiceRenderer.ReadDocumentValues(fila, 2, fecha, tipoCambio, subtotal, descuento, total, complemento, retencion, locales)
            Assert.Equal(#3/15/2024#, fecha)
            Assert.Equal(20D, tipoCambio)
            Assert.Equal(CStr(50D), subtotal)
            Assert.Equal(CStr(2.5D), descuento)
            Assert.Equal(CStr(66.67D), total)
            Assert.Equal("UUID-1", complemento.CFDIRelacionado)
            Assert.NotNull(retencion)
            Assert.Null(locales)
        End Using
    End Sub

    ' The follow-up window's menu (FollowUpForm.MostrarMenuBotonFicha, built on its first tab click)
    ' offers the client actions only with the permission for its line's workflow type; the workflow
    ' button always.
    <Fact>
    Public Sub FollowUpMenuOffersTheClientActionsOnlyWithTheWorkflowPermission()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim llave = Fenleza.StringDecoder.GetString(-943627833) & "0" & Fenleza.StringDecoder.GetString(-943716936) & "0"
        Dim permisos = Fenleza.LicenseManager.Permissions
        For Each permitido In {False, True}
            Fenleza.LicenseManager.Permissions = New Collection
            Fenleza.LicenseManager.Permissions.Add(New DrataLor.Estructuras.celPermiso With {.Llave = llave, .Permiso = permitido}, llave)
            Using ventana As New Fenleza.FollowUpForm, barra As New System.Windows.Forms.ToolStrip
                FormTimers.StopTimers(ventana)
                GetType(Fenleza.frmDatos).GetField("BarraPrincipal", miembros).SetValue(ventana, barra)
                ventana.LineaFlujoTrabajo = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(DrataLor.clsLineaFlujoTrabajo)), DrataLor.clsLineaFlujoTrabajo)
                GetType(Fenleza.FollowUpForm).GetMethod("MostrarMenuBotonFicha", miembros).Invoke(ventana, {1L})
                Assert.True(barra.Items.ContainsKey("FlujoTrabajo"))
                Assert.Equal(permitido, barra.Items.ContainsKey("Reasignar"))
            End Using
        Next
        Fenleza.LicenseManager.Permissions = permisos
    End Sub

    ' Applying a document line's serial/lot grid (DocumentEntryForm.ApplyEdit, option 2) while one
    ' of its rows fails validation keeps the grid open and stores none of its rows on the line.
    <Fact>
    Public Sub SerialLotGridWithAnIncompleteRowIsNotApplied()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using documento As New Fenleza.DocumentEntryForm
            FormTimers.StopTimers(documento)
            GetType(Fenleza.frmDatos).GetField("GuardarVisible", miembros).SetValue(documento, True)
            Dim partida As New DrataLor.Estructuras.celPartida
            Dim serie = Fenleza.StringDecoder.GetString(-943692287)
            Dim lineas = documento.GetCapturaControl(), series = documento.GetSecondCapturaControl()
            For Each rejilla In {lineas, series}
                rejilla.AgregarColumna(serie, "Serie", 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Editable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.No)
            Next
            lineas.AgregarLinea(1, True, partida)
            series.AgregarLinea(7)
            GetType(Fenleza.DocumentEntryForm).GetMethod("ApplyEdit", miembros).Invoke(documento, {2})
            Assert.Equal(0, partida.ColeccionSerieLotePedimento.Count)
        End Using
    End Sub

    ' A mail send whose worker failed (SendDocument threw) still releases its job's workflow line
    ' when the worker completes, instead of throwing again from the completion handler.
    <Fact>
    Public Sub FailedMailSendStillReleasesItsWorkflowLine()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim envio As New Fenleza.DocumentSender
        Dim linea = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(DrataLor.clsLineaFlujoTrabajo)), DrataLor.clsLineaFlujoTrabajo)
        GetType(Fenleza.DocumentSender).GetField("clsLineaFT", miembros).SetValue(envio, linea)
        Dim tipoTrabajo = GetType(Fenleza.DocumentSender).GetNestedType("SendJob", miembros)
        Dim trabajo = Runtime.Serialization.FormatterServices.GetUninitializedObject(tipoTrabajo)
        tipoTrabajo.GetField("bLiberado", miembros).SetValue(trabajo, True)
        GetType(Fenleza.DocumentSender).GetField("objTrabajo", miembros).SetValue(envio, trabajo)
        Dim fin As New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, New InvalidOperationException(), False)
        GetType(Fenleza.DocumentSender).GetMethod("bgwEnvio_RunWorkerCompleted", miembros).Invoke(envio, {Nothing, fin})
        Assert.True(CBool(GetType(DrataLor.clsLineaFlujoTrabajo).GetField("_isDisposed", miembros).GetValue(linea)))
    End Sub

    ' A downloaded message whose header block is a single line without the size line is still
    ' parsed (MailParser.ParseMessage, which MailSyncSession calls for each new message): its
    ' header is read, not cut short by looking past the last header line.
    <Fact>
    Public Sub MessageWithOneHeaderLineIsParsed()
        Dim texto = Function(id As Integer) Fenleza.StringDecoder.GetString(id)
        Dim correo = Fenleza.MailParser.ParseMessage(texto(-943502788) & texto(-943684236) & "Hola" & texto(-943712826) & "Cuerpo")
        Assert.NotNull(correo)
        Assert.EndsWith("Hola", correo._Subject)
    End Sub

    ' The location page hands back "lat/long" with a dot as decimal separator
    ' (frmUbicacionDireccion.ObtenerUbicacion); a Spanish regional setting must not read the dot as
    ' a group separator.
    <Fact>
    Public Sub LocationFromThePageKeepsItsDecimalsUnderASpanishSetting()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
            Using ventana As New Fenleza.frmUbicacionDireccion
                ventana.ObtenerUbicacion("19.4326/-99.1332")
                Assert.Equal(19.4326, ventana._latitude)
                Assert.Equal(-99.1332, ventana._longitude)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' Checking the ID of a non-tool line in the product follow-up (frm_acSeguimientoProducto's
    ' EliminarPartidas) clears the IDs of the tool lines, while the trailing blank line, which has
    ' no object yet, is passed over.
    <Fact>
    Public Sub CheckingALineIdPassesOverTheBlankLine()
        Using ventana As New Fenleza.frm_acSeguimientoProducto
            Dim partidas = ventana.fraPartidas
            partidas.AgregarColumna("ID", String.Empty, 0, objCaptura.Captura.celTipoCampo.Identificador, objCaptura.Captura.celEditable.BloqueadoPorLinea, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Total, 0)
            Dim producto = partidas.AgregarLinea(5, False, New DrataLor.Estructuras.celPartida With {.TipoProducto = DrataLor.Estructuras.dcTipoObjeto.Producto}, False, 0)
            Dim herramienta = partidas.AgregarLinea(6, False, New DrataLor.Estructuras.celPartida With {.TipoProducto = DrataLor.Estructuras.dcTipoObjeto.Heramienta}, False, 0)
            partidas.AgregarLinea(0, True, Nothing, False, 0)
            producto.Valor("ID") = 1
            herramienta.Valor("ID") = 1
            GetType(Fenleza.frm_acSeguimientoProducto).GetMethod("EliminarPartidas", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {producto.Index})
            Assert.Equal(0, CInt(herramienta.Valor("ID")))
        End Using
    End Sub

    ' A negative amount typed on a purchase-type payment with a customer set
    ' (frm_dcPagoPagar.UpdateAmount) is taken as zero, not kept negative for the payment and its
    ' taxes.
    <Fact>
    Public Sub NegativePaymentAmountWithACustomerIsTakenAsZero()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using pago As New Fenleza.frm_dcPagoPagar
            FormTimers.StopTimers(pago)
            Dim tipo = GetType(Fenleza.frm_dcPagoPagar)
            tipo.GetField("_objectType", miembros).SetValue(pago, DrataLor.Estructuras.dcTipoObjeto.CompraMateriaPrimaGeneral)
            tipo.GetField("CustomerIndex", miembros).SetValue(pago, 7L)
            tipo.GetField("BalanceDue", miembros).SetValue(pago, 100D)
            pago.GetAmountTextBox().Text = "-5"
            tipo.GetMethod("UpdateAmount", miembros).Invoke(pago, {True})
            Assert.Equal(0D, CDec(tipo.GetField("AmountToPay", miembros).GetValue(pago)))
        End Using
    End Sub

    ' The line times of a work order (frm_rOrdenesTrabajo's OrderLineTimes.RecordTimeSpan, fed by
    ' LoadWorkOrders) keep the earliest start and the latest end of the spans recorded for one
    ' index: 08:00-10:00 then 09:00-09:30 stay 08:00-10:00.
    <Fact>
    Public Sub LineTimesKeepTheEarliestStartOfTheSpansOfOneIndex()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim tipoTiempos = GetType(Fenleza.frm_rOrdenesTrabajo).GetNestedType("OrderLineTimes", miembros Or Reflection.BindingFlags.Static)
        Dim tiempos = Activator.CreateInstance(tipoTiempos, True)
        Dim registrar = tipoTiempos.GetMethod("RecordTimeSpan", miembros)
        registrar.Invoke(tiempos, {7L, #3/15/2024 8:00:00 AM#, #3/15/2024 10:00:00 AM#, False})
        registrar.Invoke(tiempos, {7L, #3/15/2024 9:00:00 AM#, #3/15/2024 9:30:00 AM#, False})
        Dim entradas = CType(tipoTiempos.GetField("_entries", miembros).GetValue(tiempos), Collection)
        Dim entrada = entradas("7")
        Assert.Equal(#3/15/2024 8:00:00 AM#, CDate(entrada.GetType().GetField("StartTime", miembros).GetValue(entrada)))
        Assert.Equal(#3/15/2024 10:00:00 AM#, CDate(entrada.GetType().GetField("EndTime", miembros).GetValue(entrada)))
    End Sub

    ' Ticking the colour of the row already selected in a category (frm_alCategoriaModelo's
    ' ListChecks.ItemCheck, with no selection change before it) while editing marks tab 1 modified,
    ' so the save writes the new colour list instead of skipping the tab.
    <Fact>
    Public Sub TickingTheSelectedColourMarksTheCategoryModified()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using categoria As New Fenleza.frm_alCategoriaModelo
            FormTimers.StopTimers(categoria)
            Dim fichas = categoria.ObtenerFichas()
            fichas.Cargado = True
            fichas.Botones = New Collection
            fichas.AgregarBoton("General", "General", "", 1)
            GetType(Fenleza.frmDatos).GetField("GuardarVisible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(categoria, True)
            categoria.ListChecks.Items.Add(New DrataLor.Estructuras.celValores(4, "Rojo", "Rojo", "0"))
            categoria.ListChecks.SetItemChecked(0, True)
            Assert.True(fichas.BotonModificando(1))
        End Using
    End Sub

    ' A number above 255 typed into the tools window's interval box (frm_clHerramientas, checked
    ' when the box is left) is brought down to the top of its range instead of overflowing.
    <Fact>
    Public Sub IntervalAboveAByteIsClampedWhenTheBoxIsLeft()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using ventana As New Fenleza.frm_clHerramientas
            FormTimers.StopTimers(ventana)
            ventana.GetInputTextBox().Text = "300"
            GetType(Fenleza.frm_clHerramientas).GetMethod("NormalizeTextInput", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {Nothing, EventArgs.Empty})
            Assert.Equal(Fenleza.StringTable.GetString(-943617484), ventana.GetInputTextBox().Text)
        End Using
    End Sub

    ' A click on a column header of the tools window's field grid (frm_clHerramientas'
    ' HandleCellClick, row index -1) while the import grid is shown with a column chosen does
    ' nothing.
    <Fact>
    Public Sub HeaderClickInTheFieldGridDoesNothing()
        Using host As New Form, ventana As New Fenleza.frm_clHerramientas
            FormTimers.StopTimers(ventana)
            Dim datos = ventana.GetPrimaryGrid(), campos = ventana.GetGroupContentGrid()
            For Each nombre In {"A", "B"}
                datos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = nombre, .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            datos.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
            datos.Rows.Add("1", "2")
            datos.Parent = host
            host.Show()
            datos.Columns(0).Selected = True
            GetType(Fenleza.frm_clHerramientas).GetMethod("HandleCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {campos, New DataGridViewCellEventArgs(0, -1)})
            Assert.Equal(1, datos.SelectedColumns.Count)
        End Using
    End Sub

    ' A sales detail tab for an option-level-1 user without the special series
    ' (frm_rDetalleVentas.CreateTotalFilter) is built with its level-1 columns hidden, instead of
    ' failing on the product code column that only the special series adds.
    <Fact>
    Public Sub OptionLevelOneSalesTabIsBuiltWithoutTheSpecialSeries()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        Dim miembros = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim conexion = Fenleza.AppGlobals.Connection
        Fenleza.AppGlobals.Connection = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(DrataLor.clsConexion)), DrataLor.clsConexion)
        Try
            Using ventana As New Fenleza.frm_rDetalleVentas, lista As New DrataLor.ocxListaComando
                FormTimers.StopTimers(ventana)
                Dim tipo = GetType(Fenleza.frm_rDetalleVentas)
                tipo.GetField("NivelOpcion", miembros).SetValue(ventana, CByte(1))
                tipo.GetField("_objectType", miembros).SetValue(ventana, DrataLor.Estructuras.dcTipoObjeto.Cliente)
                tipo.GetField("_taxes", miembros).SetValue(ventana, New Collection)
                tipo.GetField("FilterTotals", miembros).SetValue(ventana, New Collection)
                tipo.GetField("_closeCommandList", miembros).SetValue(ventana, lista)
                ventana.GetGridVentas().Columns.Add(DrataLor.ResourceStringDecoder.GetString(1884950278), String.Empty)
                Dim total = CType(tipo.GetMethod("CreateTotalFilter", miembros).Invoke(ventana, {"Ventas", "Ventas"}), DrataLor.Estructuras.celTotalFiltro)
                Assert.False(total.Filtro.Columns(Fenleza.clsVentas.Nombres.FolioOriginal).Visible)
            End Using
        Finally
            Fenleza.AppGlobals.Connection = conexion
        End Try
    End Sub

    ' Sending a notification (frm_flEnvioNotificacion.ValidarCaptura) to a checked e-mail user
    ' passes validation although the list also holds an SMS user, whose row starts unchecked.
    <Fact>
    Public Sub NotificationToAnEmailUserPassesBesideAnUncheckedSmsUser()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim nombre = Function(id As Integer) Fenleza.StringDecoder.GetString(id)
        Using ventana As New Fenleza.frm_flEnvioNotificacion
            ventana.txtMensaje.Text = "Aviso"
            With ventana.dgvListado
                .Columns.Add(nombre(-943580093), String.Empty)
                .Columns.Add(nombre(-943580079), String.Empty)
                For Each tipo In {DrataLor.Estructuras.grTipoNotificacion.nNotificacionViaSMS, DrataLor.Estructuras.grTipoNotificacion.nNotificacionEmail}
                    Dim fila = .Rows(.Rows.Add())
                    fila.Cells(nombre(-943580079)).Tag = tipo
                    fila.Cells(nombre(-943580093)).Value = If(tipo = DrataLor.Estructuras.grTipoNotificacion.nNotificacionEmail, 1, 0)
                Next
            End With
            Dim valida = GetType(Fenleza.frm_flEnvioNotificacion).GetMethod("ValidarCaptura", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {False})
            Assert.True(CBool(valida))
        End Using
    End Sub

    ' A duration typed in months sets the contract's end date, and leaving the box again after the
    ' window has rewritten it as a day count keeps that date (frm_srContrato.Texto_LostFocus).
    <Fact>
    Public Sub ContractDurationRewrittenInDaysKeepsTheEndDate()
        If Fenleza.AppGlobals.Languages Is Nothing Then Fenleza.AppGlobals.Languages = New DrataLor.clsIdiomas()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Dim salir = GetType(Fenleza.frm_srContrato).GetMethod("Texto_LostFocus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using ventana As New Fenleza.frm_srContrato
            FormTimers.StopTimers(ventana)
            ventana.btnVigencia.Tag = #1/10/2025#
            ventana.btnVencimiento.Tag = #1/10/2025#
            ventana.txtDuracion.Text = "3"
            ventana.txtDuracion.Modified = True
            salir.Invoke(ventana, {ventana.txtDuracion, EventArgs.Empty})
            Assert.Equal(#4/9/2025#, CDate(ventana.btnVencimiento.Tag))
            salir.Invoke(ventana, {ventana.txtDuracion, EventArgs.Empty})
            Assert.Equal(#4/9/2025#, CDate(ventana.btnVencimiento.Tag))
        End Using
    End Sub

    ' The complement window whose list of types is empty (the profile may add none of them) opens
    ' without throwing on its first activation (frm_vnComplemento_Activated).
    <Fact>
    Public Sub ComplementWindowWithNoTypesActivates()
        If Fenleza.AppGlobals.Functions Is Nothing Then Fenleza.AppGlobals.Functions = New DrataLor.clsFunciones()
        Using ventana As New Fenleza.frm_vnComplemento
            GetType(Fenleza.frm_vnComplemento).GetMethod("frm_vnComplemento_Activated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {ventana, EventArgs.Empty})
            Assert.Equal(-1, ventana.ComplementTypes.SelectedIndex)
        End Using
    End Sub

    ' Activity follow-up asked for an object with no workflow line (frmDatos.SeguimientoActividad)
    ' shows the notice that a process is needed instead of reading the missing line. It runs on a
    ' thread of its own, so the notice's message loop fires no timer left by another test.
    <Fact>
    Public Sub ActivityFollowUpWithoutALineShowsTheNotice()
        Dim avisos = 0
        Dim fallo As Exception = Nothing
        Dim hilo As New Threading.Thread(
            Sub()
                Try
                    Using ventana As New Fenleza.FollowUpForm, reloj As New Timer With {.Interval = 200}
                        FormTimers.StopTimers(ventana)
                        AddHandler reloj.Tick, Sub()
                                                   For Each abierta In Application.OpenForms.Cast(Of Form)().ToList()
                                                       If abierta IsNot ventana Then
                                                           avisos += 1
                                                           abierta.Close()
                                                       End If
                                                   Next
                                               End Sub
                        reloj.Start()
                        GetType(Fenleza.frmDatos).GetMethod("SeguimientoActividad", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ventana, {Nothing, DrataLor.Estructuras.dcTipoObjeto.Cliente, 5L})
                        reloj.Stop()
                    End Using
                Catch ex As Exception
                    fallo = ex
                End Try
            End Sub)
        hilo.SetApartmentState(Threading.ApartmentState.STA)
        hilo.Start()
        Assert.True(hilo.Join(60000))
        Assert.Null(fallo)
        Assert.Equal(1, avisos)
    End Sub

End Class
