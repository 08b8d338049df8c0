Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ItemEditorControl
    Inherits UserControl

#Region "Declaraciones"

#End Region

#Region "Cargar Historial de Actividades"

    Private Sub LoadItems()

        If ObjectId = 0 Then Exit Sub

        GetItemListView().SmallImageList = AppGlobals.Functions.IconosEstado

        Dim Filtro As String = StringDecoder.GetString(-943447515) & ObjectId & StringDecoder.GetString(-943709555) & CInt(_objectType)

        If _objectType = dcTipoObjeto.Referencia Then Filtro = StringDecoder.GetString(-943447498) & acTipoActividad.EnviarDemanda

        GetItemListView().Items.Clear()
        Dim Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943447459) & WorkflowId & StringDecoder.GetString(-943691163) & ProductId & _
                                                              StringDecoder.GetString(-943718069) & Filtro & StringDecoder.GetString(-943444582), True)
        Dim dr As DataRow

        Using Rs

            Dim Agrupador As String = String.Empty : Dim Sub_Item As ListViewItem : Dim Item As ListViewItem
            For Each dr In Rs.Rows

                If Agrupador <> CDate(dr(StringDecoder.GetString(-943714849))).Year & CDate(dr(StringDecoder.GetString(-943714849))).Month Then

                    'Agrupador mensual
                    Sub_Item = New ListViewItem
                    With Sub_Item
                        .Text = Format(CDate(dr(StringDecoder.GetString(-943714849))), StringDecoder.GetString(-943583559))
                        .Font = New Font(Sub_Item.Font, FontStyle.Bold)
                    End With
                    GetItemListView().Items.Add(Sub_Item)

                End If

                Item = New ListViewItem
                With Item

                    Select Case CType(dr(StringDecoder.GetString(-943700943)), acTipoActividad)
                        Case acTipoActividad.RevisarProceso
                            .Name = StringDecoder.GetString(-943687650) & (-CLng(dr(StringDecoder.GetString(-943700982))))
                            .Text = Format(CDate(dr(StringDecoder.GetString(-943714849))), StringDecoder.GetString(-943444560))
                            .SubItems(0).Tag = CLng(dr(StringDecoder.GetString(-943717056)))
                            .Tag = -CLng(dr(StringDecoder.GetString(-943700982)))
                        Case acTipoActividad.Bitácora
                            .Name = StringDecoder.GetString(-943687650) & CLng(dr(StringDecoder.GetString(-943699599)))
                            .Text = Format(CDate(dr(StringDecoder.GetString(-943714849))), StringDecoder.GetString(-943444560))
                            .SubItems(0).Tag = CLng(dr(StringDecoder.GetString(-943717056)))
                            .Tag = CLng(dr(StringDecoder.GetString(-943699599)))
                        Case Else

                            .Text = Format(CDate(dr(StringDecoder.GetString(-943714849))), StringDecoder.GetString(-943444560))
                            .SubItems(0).Tag = CLng(dr(StringDecoder.GetString(-943717056)))

                            .Tag = New ItemState
                            With CType(.Tag, ItemState)
                                .IsDenied = CByte(dr(StringDecoder.GetString(-943715301))) = 0
                                .LineId = CLng(dr(StringDecoder.GetString(-943714825)))
                                .ObjectId = CLng(dr(StringDecoder.GetString(-943700982)))
                                .ObjectKind = CType(dr(StringDecoder.GetString(-943717850)), dcTipoObjeto)
                                .RecordId = CLng(dr(StringDecoder.GetString(-943717056)))
                                .EndDate = CDate(dr(StringDecoder.GetString(-943718184)))
                                .StartDate = CDate(dr(StringDecoder.GetString(-943714845)))
                                .Notes = CStr(dr(StringDecoder.GetString(-943717840)))
                                If Not dr.IsNull(StringDecoder.GetString(-943444530)) Then .ReferenceText = LicenseManager.DecodeCipherText(CStr(dr(StringDecoder.GetString(-943444530))))
                                If Not dr.IsNull(StringDecoder.GetString(-943583604)) Then .ActivityLabel = CStr(dr(StringDecoder.GetString(-943583604)))
                                If CLng(dr(StringDecoder.GetString(-943615385))) > 0 Then
                                    .ButtonText = AppGlobals.Variables.MostrarPersonal(AppGlobals.Connection, CLng(dr(StringDecoder.GetString(-943615385))))
                                Else
                                    .ButtonText = String.Empty
                                End If
                                .Responsible = CStr(dr(StringDecoder.GetString(-943704649)))
                                .Deadline = CStr(dr(StringDecoder.GetString(-943703114)))
                                .Observations = CStr(dr(StringDecoder.GetString(-943612742)))
                                .Location = CStr(dr(StringDecoder.GetString(-943715989)))
                                .ElapsedTime = CLng(dr(StringDecoder.GetString(-943716328)))
                                .ActivityKind = CType(dr(StringDecoder.GetString(-943700943)), acTipoActividad)
                                .ReferenceId = CLng(dr(StringDecoder.GetString(-943715327)))
                                .ShowAttachments = CByte(dr(StringDecoder.GetString(-943700917))) = 1
                                .ItemCount = CInt(dr(StringDecoder.GetString(-943715876)))
                            End With

                    End Select

                    If CByte(dr(StringDecoder.GetString(-943715301))) = 0 Then
                        .BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                    Else
                        .BackColor = Color.White
                    End If

                    If CLng(dr(StringDecoder.GetString(-943715327))) = LicenseManager.CurrentUser.ID Or CLng(dr(StringDecoder.GetString(-943714825))) = LicenseManager.CurrentUser.ID Then .ForeColor = Color.Black Else .ForeColor = Color.DimGray

                    'icono
                    Select Case CByte(dr(StringDecoder.GetString(-943700943)))
                        Case acTipoActividad.ActualizarReferencia : .ImageKey = StringDecoder.GetString(-943682313)
                        Case acTipoActividad.AgendarReferencia, acTipoActividad.AgendarSeguimiento : .ImageKey = StringDecoder.GetString(-943710420)
                        Case acTipoActividad.CancelarFlujoTrabajo : .ImageKey = StringDecoder.GetString(-943663319)
                        Case acTipoActividad.DemandarAcusePendiente : .ImageKey = StringDecoder.GetString(-943441186)
                        Case acTipoActividad.EnviarDemanda : .ImageKey = StringDecoder.GetString(-943716791)
                        Case acTipoActividad.EnviarMail : .ImageKey = StringDecoder.GetString(-943444522)
                        Case acTipoActividad.RevisarProceso : .ImageKey = StringDecoder.GetString(-943620731)
                        Case acTipoActividad.Bitácora : .ImageKey = StringDecoder.GetString(-943620165)
                    End Select

                    GetItemListView().Items.Add(Item)

                End With

                'para terminar el grupo
                Agrupador = CDate(dr(StringDecoder.GetString(-943714849))).Year & CDate(dr(StringDecoder.GetString(-943714849))).Month

            Next
        End Using

        If GetItemListView().Items.Count > 0 Then
            Me.GetSearchPanel().Show() : Me.GetGridPanel().Hide()
            AppGlobals.Functions.SeleccionarUltimo(GetItemListView(), 1, False, False)
        Else
            Me.GetSearchPanel().Hide() : Me.GetGridPanel().Hide()
            GetItemListView().Items.Add(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, String.Empty))
        End If

    End Sub

#End Region

#Region "Abrir / Archivos Originales"

    Private Sub OnItemSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _resultsList.SelectedIndexChanged
        If Me.GetItemListView().SelectedItems.Count = 0 Then Exit Sub
        If Me.GetItemListView().SelectedItems(0).Tag Is Nothing Then Exit Sub

        If TypeOf Me.GetItemListView().SelectedItems(0).Tag Is ItemState Then
            'Seguimiento de proceso
            CType(Me.GetItemListView().SelectedItems(0).Tag, ItemState).RefreshView(Me)
        Else
            'Bitácora de Actividad
            ShowDetails(CLng(Me.GetItemListView().SelectedItems(0).Tag))
        End If
    End Sub

#End Region

#Region "Seguimiento a Referencia"

    Private Sub OpenProductTracking(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _clearButton.Click
        If GetItemListView().SelectedItems.Count = 0 Then Exit Sub
        If GetItemListView().SelectedItems(0).Tag Is Nothing Then Exit Sub
        If Not TypeOf GetItemListView().SelectedItems(0).Tag Is ItemState Then Exit Sub

        Using f As New frm_acSeguimientoProducto
            With f
                .Cargar(WorkflowId, CType(Me.GetItemListView().SelectedItems(0).Tag, ItemState).RecordId)
                If CLng(GetClearButton().Tag) = LicenseManager.CurrentUser.ID Then .MostrarCotizar()
                AddHandler .CrearCotizacion, QuoteCreatedHandler
                AppGlobals.Functions.CentrarForma(FindForm, f)
                .Show(FindForm)
                RaiseEvent ItemChanged(False)
                'Ciclo que espera a que cierre el formulario alterno.
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                RaiseEvent ItemChanged(True)
                RemoveHandler .CrearCotizacion, QuoteCreatedHandler
            End With
        End Using
    End Sub

    Private Sub SetEnabledState(ByVal value As Boolean)
        Me.Enabled = value
    End Sub

    Public Sub SetQuoteCreatedHandler(ByVal handler As frm_acSeguimientoProducto.CrearCotizacionHandler)
        QuoteCreatedHandler = handler
    End Sub

#End Region

#Region "Seguimiento a Actividad"

    Private Sub OpenLinkedDocument(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If GetItemListView().SelectedItems.Count = 0 Then Exit Sub
        If GetItemListView().SelectedItems(0).Tag Is Nothing Then Exit Sub

        Dim LineaTiempo As ItemState = CType(GetItemListView().SelectedItems(0).Tag, ItemState)

        Using Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446022) & Format(LineaTiempo.LineId, StringDecoder.GetString(-943716692)) & StringDecoder.GetString(-943446497) & LineaTiempo.RecordId, True)

            If Rs.Rows.Count > 0 Then

                With Rs.Rows(0)

                    Dim frm As frm_crMensaje = CType(AppGlobals.OpenFormByName(StringDecoder.GetString(-943717132), WorkflowId, CLng(.Item(StringDecoder.GetString(-943717056))), CLng(.Item(StringDecoder.GetString(-943716875))), CLng(.Item(StringDecoder.GetString(-943665329))), 0, 0, dcTipoObjeto.Ninguno, Nothing, Me.FindForm(), Nothing, Nothing, True, LineaTiempo.LineId, 0, 0), frm_crMensaje)

                End With
            End If
        End Using
    End Sub

#End Region

#Region "Modificar documento"

    Private Sub ShowDetails(ByVal NombreTablaAsociada As Long)

        Dim Rs As DataRow

        'Posición del menú y control
        Me.GetSearchPanel().Hide() : Me.GetGridPanel().Show()

        If NombreTablaAsociada < 0 Then

            Me.GetActivityPanel().Show() : Me.GetInfoPanel().Hide()

            Using Rs_Actividad As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943444485) & (-NombreTablaAsociada), True)

                If Rs_Actividad.Rows.Count > 0 Then

                    Dim SalidaEstado As String = String.Empty
                    Rs = Rs_Actividad.Rows(0)

                    If Rs.IsNull(StringDecoder.GetString(-943578305)) Then

                        If CInt(Rs(StringDecoder.GetString(-943662848))) < 0 Then SalidaEstado = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943586444), StringDecoder.GetString(-943539944), -CInt(Rs(StringDecoder.GetString(-943662848))), String.Empty)

                    Else

                        SalidaEstado = CStr(Rs(StringDecoder.GetString(-943578305)))

                    End If

                    Me.GetLabelTitle().Text = LicenseManager.DecodeCipherText(CStr(Rs(StringDecoder.GetString(-943615849))))
                    Me.GetMessageLabel().Text = AppGlobals.Functions.Formato(Rs(StringDecoder.GetString(-943714839)), tvTipoCampo.FechaHora, 0, True, False)
                    Me.GetButtonSave().Text = SalidaEstado
                    Me.GetLabelWorkflow().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, WorkflowId, CType(CByte(Rs(StringDecoder.GetString(-943704649))), flFlujoTrabajo))
                    Me.GetButtonRefresh().Image = AppGlobals.Functions.ImagenTipoObjeto48(AppGlobals.Variables.FlujoTrabajo_TipoObjeto(CType(CByte(Rs(StringDecoder.GetString(-943704649))), flFlujoTrabajo)))

                End If
            End Using
        Else

            Me.GetActivityPanel().Hide() : Me.GetInfoPanel().Show()

            Using Rs_Documento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943444775) & NombreTablaAsociada, True)

                If Rs_Documento.Rows.Count > 0 Then

                    Dim SalidaEstado As String = String.Empty
                    With Rs_Documento.Rows(0)

                        If .IsNull(StringDecoder.GetString(-943620165)) Then

                            If CInt(.Item(StringDecoder.GetString(-943685348))) < 0 Then _
                            SalidaEstado = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943586444), StringDecoder.GetString(-943539944), -CInt(.Item(StringDecoder.GetString(-943685348))), String.Empty)

                        Else

                            SalidaEstado = CStr(.Item(StringDecoder.GetString(-943620165)))

                        End If

                        Me.GetLabelAmount().Text = LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943443999))))
                        Me.GetLabelOwner().Text = AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943714845)), tvTipoCampo.FechaHora, 0, True, False)
                        Me.GetButtonClose().Text = SalidaEstado
                        Me.GetLabelDocumentName().Text = CStr(.Item(StringDecoder.GetString(-943714839)))

                        If Not .IsNull(StringDecoder.GetString(-943689418)) AndAlso CByte(.Item(StringDecoder.GetString(-943689418))) = 1 Then
                            Me.GetPreviousDocumentPanel().Show()
                            Me.GetButtonFilterApply().Tag = CLng(.Item(StringDecoder.GetString(-943700953)))
                        Else
                            Me.GetPreviousDocumentPanel().Hide()
                            Me.GetButtonFilterApply().Tag = 0
                        End If

                        Me.GetButtonClose().Tag = NombreTablaAsociada

                        Dim LineaFiscal As New clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943700953))), NombreTablaAsociada, dcTipoObjeto.DocumentoControlado, AppGlobals.Connection)
                        If Not LineaFiscal.SinProceso Then GetLabelWorkflow().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, WorkflowId, LineaFiscal.FlujoTrabajo)
                        GetButtonHelp().Image = AppGlobals.Functions.ImagenTipoObjeto48(dcTipoObjeto.DocumentoControlado)
                        LineaFiscal.Dispose()

                    End With

                End If
            End Using

        End If

    End Sub

    Private Sub CancelPreviousDocument(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _buttonFilterApply.Click

        Dim IndiceLineaFlujoTrabajo As Long = CLng(GetButtonFilterApply().Tag)
        Dim IndiceDocumento As Long = CLng(GetButtonClose().Tag)

        If IndiceLineaFlujoTrabajo = 0 Then Exit Sub

        Dim LineaFlujoTrabajo As New clsLineaFlujoTrabajo(IndiceLineaFlujoTrabajo, IndiceDocumento, dcTipoObjeto.DocumentoControlado, AppGlobals.Connection)

        If Not LineaFlujoTrabajo.SinProceso Then
            If LineaFlujoTrabajo.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.DocumentoModelo, True) Then
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943674854), WorkflowId, LineaFlujoTrabajo.IndiceDocumentoModelo, dcTipoObjeto.DocumentoModelo, 0, 0, 0, dcTipoObjeto.Referencia, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End If
        End If

        LineaFlujoTrabajo.Dispose()

    End Sub

#End Region

#Region "Abrir referencia / producto"

    Public Sub ShowPanel()
        Me.GetPanelListHeader().Show()
    End Sub

    Private Sub OnActionRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ValueChanged()
    End Sub

#End Region

#Region "Abrir historial de trabajo / Archivos originales"

    Public Sub SelectItemById(ByVal IndiceDocumento As Long)

        If IndiceDocumento = 0 Then Exit Sub

        Dim Item As ListViewItem
        For Each Item In GetItemListView().Items

            If Item.Tag Is Nothing Then Continue For
            If CLng(Item.SubItems(0).Tag) = IndiceDocumento Then

                Me.GetItemListView().SelectedItems.Clear()
                Item.Selected = True
                Me.GetRefreshTimer().Interval = 250 : Me.GetRefreshTimer().Start()
                Exit For
            End If
        Next
    End Sub

    Private Sub OpenHistory(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If GetItemListView().SelectedItems.Count = 0 Then Exit Sub
        If GetItemListView().SelectedItems(0).Tag Is Nothing Then Exit Sub

        Using f As New frm_acSeguimientoHistorial
            With f
                .Cargar(WorkflowId, 0, CType(Me.GetItemListView().SelectedItems(0).Tag, ItemState).RecordId, dcTipoObjeto.Asunto)
                AppGlobals.Functions.CentrarForma(FindForm, f)
                .ShowInTaskbar = False : .Show(Me)
                RaiseEvent ItemChanged(False)
                'Ciclo que espera a que cierre el formulario alterno.
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                RaiseEvent ItemChanged(True)

            End With
        End Using
    End Sub

    Private Sub OnSelectionTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _refreshTimer.Tick

        Me.GetRefreshTimer().Stop()
        AppGlobals.Functions.DarFoco(Me.GetItemListView(), False)
        If GetItemListView().SelectedItems.Count > 0 Then GetItemListView().SelectedItems(0).EnsureVisible()

    End Sub

#End Region

End Class
