Imports DrataLor.Estructuras

Partial Public Class frm_clCliente
    Inherits frmDatos

    Private Sub UpdateSearchIndicators(sender As Object, e As EventArgs)

        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        If Not GuardarVisible Then Exit Sub

        Dim mensaje = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ValidarCliente", 10, String.Empty)
        Dim mensajeAntes = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ValidarCliente", 9, String.Empty)

        GetRefreshTimer39().Stop()

        Dim existe(2) As Boolean
        If TabFlags(0) Then
            existe(0) = ClientExists(AppGlobals.Functions.CadenaBuscarCliente(GetNameTextBox().Text.Trim, True, False, False, StringDecoder.GetString(-943625007)))
        End If
        If TabFlags(1) Then
            existe(1) = ClientExists(AppGlobals.Functions.CadenaBuscarCliente(GetSurnameTextBox().Text.Trim, True, False, False, StringDecoder.GetString(-943625007)))
        End If
        If TabFlags(2) Then
            If GetNifTextBox().Text.Trim.ToUpper.Replace("ES", String.Empty) <> "99999999R" And GetNifTextBox().Text.Trim.ToUpper.Replace("ES", String.Empty) <> "CF--" Then
                existe(2) = ClientExists(AppGlobals.Functions.CadenaBuscarCliente(GetNifTextBox().Text.Trim, False, False, True, StringDecoder.GetString(-943625007)))
            End If
        End If


        For i = 0 To 2
            If TabFlags(i) Then
                Dim pbx = Me.Controls.Find("pbxValidarCliente" & i, True)(0)
                Dim Imag As Image
                Dim txtToolTip As String
                If existe(i) Then
                    Imag = AppGlobals.Functions.IconosGeneral.Images("ValidarArticulo")
                    txtToolTip = mensajeAntes
                    pbx.Tag = 1
                Else
                    Imag = AppGlobals.Functions.IconosGeneral.Images("NoEncontradoArticulo")
                    txtToolTip = mensaje
                    pbx.Tag = 0
                End If
                GetToolTipProvider().SetToolTip(pbx, txtToolTip)
                CType(pbx, PictureBox).Image = Imag

            End If
        Next


    End Sub
    Private Function ClientExists(ByVal texto As String) As Boolean
        Dim txtCampo As String = String.Empty
        Select Case _objectType
            Case dcTipoObjeto.dcCliente
                txtCampo = "IdCliente"
            Case dcTipoObjeto.dcProveedor
                txtCampo = "IdProveedor"
        End Select
        If texto.Length = 0 Then Return False
        Using tbl = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943624401) & Empresa & StringDecoder.GetString(-943624331) & texto & StringDecoder.GetString(-943624320) & txtCampo & StringDecoder.GetString(-943624289) & Indice & StringDecoder.GetString(-943624286), True)
            If CLng(tbl.Rows(0)("Encontrado")) > 0 Then Return True
        End Using

        If Val(GetTaxTextBox().Text) > 6 Then
            GetTaxTextBox().Text = "6"
        End If
        If Val(GetEmailTextBox().Text) > 6 Then
            GetEmailTextBox().Text = "6"
        End If
        If Val(GetTaxTextBox().Text) < 0 Then
            GetTaxTextBox().Text = "Error"
        End If
        If Val(GetEmailTextBox().Text) < 0 Then
            GetEmailTextBox().Text = "Error"
        End If
        Return False
    End Function

    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean

        Valor = MyBase.MostrarGuardar(Valor)

        GetNameCheckIcon().Visible = Valor
        GetPhoto37().Visible = Valor
        GetPhoto36().Visible = Valor

        GetInfoPanel().Visible = (LicenseManager.HasPermission(StringDecoder.GetString(-943623590), Empresa) Or _objectType = dcTipoObjeto.dcProveedor) And Valor
        GetGridPanel().Visible = (LicenseManager.HasPermission(StringDecoder.GetString(-943623185), Empresa) Or _objectType = dcTipoObjeto.dcProveedor) And Valor

        Return Valor


    End Function
    Private Sub OpenComparison(sender As Object, e As EventArgs)
        Dim frmGrid As New frm_clComparar
        Try
            Dim Texto As String = String.Empty
            Select Case CType(sender, Control).Name
                Case "pbxComparacionNif"
                    Texto = GetNameTextBox().Text.Trim
                    If CLng(GetNameCheckIcon().Tag) = 0 Then
                        Exit Sub
                    End If
                Case "pbxComparacionNombre"
                    Texto = GetSurnameTextBox().Text.Trim
                    If CLng(GetPhoto37().Tag) = 0 Then
                        Exit Sub
                    End If
                Case "pbxComparacionRazonSocial"
                    Texto = GetNifTextBox().Text.Trim
                    If CLng(GetPhoto36().Tag) = 0 Then
                        Exit Sub
                    End If
            End Select


            With frmGrid
                .Cargar(Empresa, _objectType, Texto, Indice, Me)
                AppGlobals.Functions.CentrarForma(Me, frmGrid)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
                If Not .Cancelado Then Me.Close()
            End With
        Finally
            frmGrid.Dispose()
        End Try

    End Sub

    Private Sub SelectGeneral(ByVal Nombre As String)

        If Not GuardarVisible Then Exit Sub
        Dim ElementosEliminados As New Collection
        Dim IndicesSaltar() As Long = {}
        Select Case Nombre
            Case "grdTelefonos"
                AppGlobals.Functions.ProcesarIndiceSaltar(IndicesSaltar, GetClientList())
                Select Case _objectType
                    Case dcTipoObjeto.dcCliente
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.NumeroTelefono, Empresa, 0, 0, AddressOf HandleSelectionResult, False, 7, StringDecoder.GetString(-943624223), Nothing, 0, False, String.Empty, String.Empty, Me, IndicesSaltar, False)
                    Case dcTipoObjeto.dcProveedor
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.NumeroTelefono, Empresa, 0, 0, AddressOf HandleSelectionResult, False, 7, StringDecoder.GetString(-943655258), Nothing, 0, False, String.Empty, String.Empty, Me, IndicesSaltar, False)
                End Select


        End Select
        Do While ElementosEliminados.Count > 0
            CType(ElementosEliminados(ElementosEliminados.Count), celValores).Dispose()
            ElementosEliminados.Remove(ElementosEliminados.Count)
        Loop

    End Sub
    Private Sub OnSelectionClick(sender As Object, e As EventArgs)
        SelectGeneral(CType(sender, Control).Name)
    End Sub

    Private Sub HandleRemoval(ByVal Nombre As String)
        Select Case Nombre
            Case "grdTelefonos"
                AppGlobals.Functions.QuitarElemento(GetClientList(), String.Empty)
        End Select
        ObtenerFichas().BotonModificando(1) = True
    End Sub
    Private Sub OnRemoveClick(sender As Object, e As EventArgs)
        HandleRemoval(CType(sender, Control).Name)
    End Sub

    Private Sub NotifyFirstPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetAddressEditor().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub
    Private Sub NotifySecondPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetContactEditor().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub
    Private Sub NotifyThirdPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetNavigator().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub
    Private Sub NotifyFourthPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetCaptureSource2().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub
    Private Sub NotifyFifthPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetMobileEditor().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub
    Private Sub NotifySixthPanel(ByVal Mensaje As String, ByVal Valor As Integer)
        GetSource().AddButtonFromMessage(Me.Nombre, Mensaje, Valor)
    End Sub

    Private Sub InitializeFichas()
        If Not ObtenerFichas().Botones.Contains(StringDecoder.GetString(-943626767)) Then
            Dim fichaActual As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, fichaActual, StringDecoder.GetString(-943626767), 4, StringDecoder.GetString(-943674868), String.Empty, 4, Nothing, 1, 1)
            EstablecerFichas(fichaActual)
            ObtenerFichas().Dibujar = True
            PrepararBoton(4)
            ObtenerFichas().BotonModificando(4) = True
            ObtenerFichas().BotonCargado(4) = True
        End If
        GetRecordNavigator().AgregarVisible = False
        ObtenerFichas().BotonSeleccionado(False, False) = StringDecoder.GetString(-943626767)
        Dim boton As ActionButton = Me.AddFieldPanel(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943625122), 2, String.Empty), 0, 0)
        SelectRowByTag(boton.Indice)
        boton.Seleccionar()
    End Sub

    Private Sub ApplyFilterState(Ficha As ActionButton, TextoAnterior As String)
        Select Case TextoAnterior
            Case StringDecoder.GetString(-943708468)
                GetNifTextBox().Enabled = True
            Case Else
                GetNifTextBox().Text = StringDecoder.GetString(-943624205)
                GetNifTextBox().Enabled = False
        End Select
        ObtenerFichas().BotonModificando(1) = True
    End Sub
    Private Sub ResetEditButton(ByVal Ficha As ActionButton, TextoAnterior As String)
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub ShowView(ByVal Ficha As String, ByVal Codigo As Long,
            ByVal TipoObjeto As Long)
        Dim cnt As Control = Nothing
        Select Case Ficha
            Case StringDecoder.GetString(-943621642)
                If Not GetSearchPanel2().Controls.ContainsKey(Ficha) Then
                    GetSearchPanel2().SuspendLayout()
                    cnt = New ContentHost
                    Dim ec As Control = cnt
                    ec.Name = Ficha
                    ec.Dock = DockStyle.Fill
                    ec = Nothing
                    GetSearchPanel2().Controls.Add(cnt)
                    GetSearchPanel2().ResumeLayout()
                Else
                    cnt = GetSearchPanel2().Controls(Ficha)
                End If
                Select Case _objectType
                    Case dcTipoObjeto.dcCliente
                        CType(cnt, ContentHost).Cargar(Empresa, Indice, _objectType, _datosEmpresa.DecimalImportesVenta, _objectType, True, 0)
                    Case dcTipoObjeto.dcProveedor
                        CType(cnt, ContentHost).Cargar(Empresa, Indice, _objectType, _datosEmpresa.DecimalImportesCompra, _objectType, True, 0)
                End Select
                GetSearchPanel2().Show()
                GetFooterPanel2().Hide()
                GetConditionsPanel().Hide()
                GetPhonesPanel().Hide()
                GetFilterPanel().Hide()
                GetCapturePanel().Hide()
                CType(cnt, ContentHost).ColorearFichas()
            Case StringDecoder.GetString(-943622117)
                cnt = GetOrAddSectionPanel(GetFooterPanel2(), Ficha)
                Select Case _objectType
                    Case dcTipoObjeto.dcCliente
                        CType(cnt, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.dcContactoCliente, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.dcNinguno)
                    Case dcTipoObjeto.dcProveedor
                        CType(cnt, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.dcContactoProveedor, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.dcNinguno)
                End Select
                GetSearchPanel2().Hide()
                GetFooterPanel2().Show()
                GetConditionsPanel().Hide()
                GetPhonesPanel().Hide()
                GetFilterPanel().Hide()
                GetCapturePanel().Hide()
                CType(cnt, ColumnSetupControl).FocusGrid()
            Case StringDecoder.GetString(-943620745)
                If _objectType = dcTipoObjeto.dcCliente Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943620805), Empresa) Then
                        GetPriceEditor().Bloqueado(True) = Not GuardarVisible
                        GetDiscountEditor().Bloqueado(True) = Not GuardarVisible
                    Else
                        GetPriceEditor().Bloqueado(True) = True
                        GetDiscountEditor().Bloqueado(True) = True
                    End If
                ElseIf LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) Then
                    GetPriceEditor().Bloqueado(True) = Not GuardarVisible
                    GetDiscountEditor().Bloqueado(True) = Not GuardarVisible
                Else
                    GetPriceEditor().Bloqueado(True) = True
                    GetDiscountEditor().Bloqueado(True) = True
                End If
                GetSearchPanel2().Hide()
                GetFooterPanel2().Hide()
                GetConditionsPanel().Show()
                GetPhonesPanel().Hide()
                GetFilterPanel().Hide()
                GetCapturePanel().Hide()
                AppGlobals.Functions.DarFoco(GetSection08(), False)
            Case StringDecoder.GetString(-943715930)
                GetSearchPanel2().Hide()
                GetFooterPanel2().Hide()
                GetConditionsPanel().Hide()
                GetPhonesPanel().Show()
                GetFilterPanel().Hide()
                GetCapturePanel().Hide()
                AppGlobals.Functions.DarFoco(GetClientList(), False)
            Case StringDecoder.GetString(-943621686)
                If Not GetFilterPanel().Controls.ContainsKey(Ficha) Then
                    GetFilterPanel().SuspendLayout()
                    cnt = New MonthlySummaryControl
                    CType(cnt, MonthlySummaryControl).AddReportHandler(AddressOf ShowFilteredClients)
                    Dim ec As Control = cnt
                    ec.Name = Ficha
                    ec.Dock = DockStyle.Fill
                    ec = Nothing
                    GetFilterPanel().Controls.Add(cnt)
                    GetFilterPanel().ResumeLayout()
                Else
                    cnt = GetFilterPanel().Controls(Ficha)
                End If
                Select Case _objectType
                    Case dcTipoObjeto.dcCliente
                        CType(cnt, MonthlySummaryControl).LoadData(Empresa, Indice, _objectType)
                    Case dcTipoObjeto.dcProveedor
                        CType(cnt, MonthlySummaryControl).LoadData(Empresa, Indice, _objectType)
                End Select
                GetSearchPanel2().Hide()
                GetFooterPanel2().Hide()
                GetConditionsPanel().Hide()
                GetPhonesPanel().Hide()
                GetFilterPanel().Show()
                GetCapturePanel().Hide()
                CType(cnt, MonthlySummaryControl).RefreshDisplay()
            Case StringDecoder.GetString(-943658899)
                GetSearchPanel2().Hide()
                GetFooterPanel2().Hide()
                GetConditionsPanel().Hide()
                GetPhonesPanel().Hide()
                GetFilterPanel().Hide()
                GetCapturePanel().Show()
                If _objectType = dcTipoObjeto.dcCliente Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623646), Empresa) Then
                        GetSecondaryCapture().Bloqueado = Not GuardarVisible
                    Else
                        GetSecondaryCapture().Bloqueado = True
                    End If
                End If
                AppGlobals.Functions.DarFoco(GetSecondaryCapture(), False)
        End Select
        cnt = Nothing
    End Sub

    Private Sub ShowOnlyChild(ByVal Contenedor As Control, ByVal NombreControl As String)
        For Each ctl As Control In Contenedor.Controls
            If ctl.Name = NombreControl Then
                ctl.Show()
            Else
                ctl.Hide()
            End If
        Next
    End Sub

    Private Sub ShowPanel(ByVal Ficha As String, ByVal Flujo As Long,
            ByVal TipoObjeto As Long)
        Dim cnt As Control = GetOrAddTotalsPanel(GetDetailPanel(), Ficha)
        CType(cnt, RecordListControl).Open(Empresa, Indice, CType(Flujo, flFlujoTrabajo), _objectType)
        CType(cnt, RecordListControl).FocusGrid()
        ShowOnlyChild(GetDetailPanel(), Ficha)
    End Sub
End Class
