' Lays out the toolbar, tab buttons, option controls and section contents of frm_clCliente. The
' layout varies with _objectType (Proveedor or Acreedor), with whether the record is Nuevo, and
' with LicenseManager permissions for Me.Empresa. PrepararBoton is the only entry point: a call
' with 0 does the form-wide setup and wires the event handlers, and a call with a section number
' builds just that section, once. Collections held elsewhere, such as the tab set, the toolbar and
' the grids, are changed in a read-modify-write cycle of getter, AppGlobals helper and setter. The
' panel and capture builders add items only to an empty control, and they turn Dibujar off while
' adding and back on afterwards.
Imports DrataLor.Estructuras
Imports objCaptura
Imports objCaptura.Captura

Partial Public Class frm_clCliente
    Inherits frmDatos

#Region " Procedimientos Propios del Formulario "

    ''' <summary>
    ''' dcBoton selects the work. A value of 0 runs the form-wide setup, and 1 to 9 each prepare one
    ''' section. Any other value still sets its BotonPreparado flag in the Else branch, but it
    ''' matches no Case, so nothing is built.
    ''' </summary>
    Private Sub PrepararBoton(ByVal dcBoton As Long)
        ' Form-wide setup. Nothing on this path is guarded by BotonPreparado, so the parts without
        ' their own emptiness check (icons, visibility, positions, colours and handler
        ' subscriptions) are applied again on every call with 0.
        If dcBoton = 0 Then
            ' Both button images are looked up by key in the shared IconosGeneral image list, so a
            ' key missing from that list fails here rather than leaving the button blank.
            GetCancelButton2().Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943684619))
            GetSaveButton().Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943620780))
            ShowFieldMessages()
            BotonGeneral()
            ' The tab set is built only while it has no buttons, which keeps repeated calls with 0
            ' from adding duplicate tabs. Each addition re-reads the set with ObtenerFichas,
            ' passes it to AddToolStripButtonFor and stores it back with EstablecerFichas, so
            ' every step starts from the latest stored state.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim fichasBotones As objFichas.Fichas
                fichasBotones = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), "", 1, Nothing, Nothing, 1)
                EstablecerFichas(fichasBotones)
                fichasBotones = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943692235), 9, StringTable.GetString(-943674868), "", 9, Nothing, Nothing, 1)
                EstablecerFichas(fichasBotones)
                fichasBotones = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943620765), 3, StringTable.GetString(-943620765), "", 3, Nothing, Nothing, 1)
                EstablecerFichas(fichasBotones)
                ' Proveedor gets this tab with 5 in both numeric arguments. Any other type passes
                ' 11 in the first numeric argument and keeps 5 in the second, so the tab is
                ' registered with a different first value but the same later one.
                If _objectType = dcTipoObjeto.Proveedor Then
                    fichasBotones = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943620745), 5, StringTable.GetString(-943674868), "", 5, Nothing, Nothing, 1)
                    EstablecerFichas(fichasBotones)
                Else
                    fichasBotones = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943620745), 11, StringTable.GetString(-943674868), "", 5, Nothing, Nothing, 1)
                    EstablecerFichas(fichasBotones)
                End If
                ' Tabs past this point appear only for a record that already exists (Nuevo =
                ' False). All of them except the first also require _objectType = Proveedor.
                If Nuevo = False Then
                    fichasBotones = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943647829), 2, StringTable.GetString(-943674868), "", 2, Nothing, Nothing, 1)
                    EstablecerFichas(fichasBotones)
                    If _objectType = dcTipoObjeto.Proveedor Then
                        fichasBotones = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943620731), 6, StringTable.GetString(-943674868), "", 6, Nothing, Nothing, 1)
                        EstablecerFichas(fichasBotones)
                        ' Tab gated by a single permission, checked against the current company in
                        ' Me.Empresa.
                        If LicenseManager.HasPermission(StringTable.GetString(-943620716), Me.Empresa) Then
                            fichasBotones = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943620688), 7, StringTable.GetString(-943674868), "", 7, Nothing, Nothing, 1)
                            EstablecerFichas(fichasBotones)
                        End If
                        ' Needs at least one of three permissions, and AllowExports as well. VB's
                        ' Or and And do not short-circuit, so all three HasPermission calls and
                        ' AllowExports are evaluated every time. Example: permissions false, true
                        ' and false with AllowExports True add the tab, while the same permissions
                        ' with AllowExports False do not.
                        If (LicenseManager.HasPermission(StringTable.GetString(-943620666), Me.Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943620610), Me.Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943621091), Me.Empresa)) And LicenseManager.AllowExports Then
                            fichasBotones = ObtenerFichas()
                            AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943716559), 8, StringTable.GetString(-943674868), "", 8, Nothing, Nothing, 1)
                            EstablecerFichas(fichasBotones)
                        End If
                        fichasBotones = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasBotones, StringTable.GetString(-943621083), 10, StringTable.GetString(-943674868), "", 10, Nothing, Nothing, 1)
                        EstablecerFichas(fichasBotones)
                    End If
                End If
            End If
            ' Hides the option controls that do not apply. Proveedor loses Option07 and the
            ' auto-reference option. Acreedor loses the entity option and Option05, and takes its
            ' reference caption from the language table. Any other type keeps all four controls
            ' visible and unchanged.
            Select Case _objectType
                Case dcTipoObjeto.Proveedor
                    GetOption07().Visible = False
                    GetAutoReferenceOption().Visible = False
                Case dcTipoObjeto.Acreedor
                    GetReferenceOption().Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943621066), 3, "")
                    GetEntityOption().Visible = False
                    GetOption05().Visible = False
            End Select
            MostrarGuardar(False)
            ' The window caption is the language text looked up with _objectType as its numeric
            ' argument, followed by a fixed suffix string.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), _objectType, "") & StringTable.GetString(-943711179)
            ' Each type hides one control of each pair, (Option07, entity option) and
            ' (auto-reference option, Option05). Moving the first of each pair onto the second's
            ' spot lets whichever is visible take the same place. An Acreedor form therefore shows
            ' Option07 where the entity option would be, and the auto-reference option where
            ' Option05 would be.
            GetOption07().Location = GetEntityOption().Location
            GetAutoReferenceOption().Location = GetOption05().Location
            ' CodigoEntidad is called only for the two known types, each time with its own type
            ' value and Me.Empresa. Any other type skips the call.
            Select Case _objectType
                Case dcTipoObjeto.Proveedor
                    AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.Proveedor, Me.Empresa, False, "", "", 0, Nothing, 0)
                Case dcTipoObjeto.Acreedor
                    AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.Acreedor, Me.Empresa, False, "", "", 0, Nothing, 0)
            End Select
            ' The next-code label is enabled only while its permission holds for Me.Empresa.
            GetNextCodeLabel().Enabled = LicenseManager.HasPermission(StringTable.GetString(-943621027), Me.Empresa)
            ' Each type tests its own permission before it hides the charges button. Types other
            ' than Proveedor and Acreedor never have the button hidden here.
            If _objectType = dcTipoObjeto.Proveedor AndAlso Not LicenseManager.HasPermission(StringTable.GetString(-943621002), Me.Empresa) Then
                GetChargesButton().Visible = False
            End If
            If _objectType = dcTipoObjeto.Acreedor AndAlso Not LicenseManager.HasPermission(StringTable.GetString(-943620962), Me.Empresa) Then
                GetChargesButton().Visible = False
            End If
            ' BuildToolbar prepares the toolbar and routes its clicks to BarraBotonClick. The two
            ' buttons that follow are appended with the same get, helper, set cycle used for the
            ' tabs, and the ToolStrip is written back with SetToolbar27 after each addition.
            AppGlobals.BuildToolbar(GetToolbar27(), False, False, False, False, True, False, False, False, New EventHandler(AddressOf BarraBotonClick), False, False)
            Dim barra As ToolStrip
            barra = GetToolbar27()
            AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943620955), 3, StringTable.GetString(-943620914), "", 0, New EventHandler(AddressOf BarraBotonClick), StringTable.GetString(-943681953), 3)
            SetToolbar27(barra)
            barra = GetToolbar27()
            AppGlobals.AddToolStripButton(Nombre, barra, StringTable.GetString(-943668181), 4, "", "", 0, New EventHandler(AddressOf BarraBotonClick), StringTable.GetString(-943681953), 3)
            SetToolbar27(barra)
            LogoTipoObjeto(_objectType, 2)
            ' Section31 is hidden for Proveedor and shown for every other type, so its visibility
            ' is reset on each call with 0.
            If _objectType = dcTipoObjeto.Proveedor Then
                GetSection31().Hide()
            Else
                GetSection31().Show()
            End If
            GetRecordNavigator().ConfigurarAyuda(tltAyuda, Me.Empresa)
            ' The two grids and four panels take their selection and background colours from the
            ' shared palette, so the form's highlight matches FondoMarco and TextoMarco.
            GetRecordsGrid().RowsDefaultCellStyle.SelectionBackColor = AppGlobals.ColorPalette.FondoMarco
            GetRecordsGrid().RowsDefaultCellStyle.SelectionForeColor = AppGlobals.ColorPalette.TextoMarco
            GetButtonPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
            GetSection04().BackColor = AppGlobals.ColorPalette.FondoMarco
            GetDetailGrid().RowsDefaultCellStyle.SelectionBackColor = AppGlobals.ColorPalette.FondoMarco
            GetDetailGrid().RowsDefaultCellStyle.SelectionForeColor = AppGlobals.ColorPalette.TextoMarco
            GetActionPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
            GetSection19().BackColor = AppGlobals.ColorPalette.FondoMarco
            ' The extra report button needs three conditions: AllowReports, a file found at
            ' UserMessageText plus a fixed name, and a Proveedor form. Dir returns an empty string
            ' when no file matches. AndAlso skips the Dir lookup when AllowReports is False, but
            ' the outer And still evaluates the type test either way.
            If (LicenseManager.AllowReports AndAlso Dir(AppGlobals.UserMessageText & StringTable.GetString(-943679424), FileAttribute.Archive) <> "") And _objectType = dcTipoObjeto.Proveedor Then
                barra = GetToolbar27()
                ' The separator is placed before the report button, so it sits apart from the two
                ' buttons added above.
                AppGlobals.AddToolStripSeparator(barra, StringTable.GetString(-943620906), "")
                SetToolbar27(barra)
                barra = GetToolbar27()
                AppGlobals.AddToolStripButton("", barra, StringTable.GetString(-943620892), 0, "", StringTable.GetString(-943620876), 0, New EventHandler(AddressOf BarraBotonClick), "", 1)
                SetToolbar27(barra)
            End If
            ' The seven capture controls share the same three handlers. Field changes go to
            ' MarkModifiedControl, errors go to ShowCaptureError and line removals go to
            ' MarkLineChanged. Unlike the tabs, these subscriptions have no emptiness check, so
            ' each call with 0 adds another subscription and the handler then runs once per
            ' subscription.
            AddHandler GetCaptureControl2().CampoModificado, AddressOf MarkModifiedControl
            AddHandler PrimaryCapture.CampoModificado, AddressOf MarkModifiedControl
            AddHandler GetCaptureSource().CampoModificado, AddressOf MarkModifiedControl
            AddHandler GetCaptureControl().CampoModificado, AddressOf MarkModifiedControl
            AddHandler FirstAddressCapture.CampoModificado, AddressOf MarkModifiedControl
            AddHandler SecondAddressCapture.CampoModificado, AddressOf MarkModifiedControl
            AddHandler GetSecondaryCapture().CampoModificado, AddressOf MarkModifiedControl
            AddHandler GetCaptureControl2().Errores, AddressOf ShowCaptureError
            AddHandler PrimaryCapture.Errores, AddressOf ShowCaptureError
            AddHandler GetCaptureSource().Errores, AddressOf ShowCaptureError
            AddHandler GetCaptureControl().Errores, AddressOf ShowCaptureError
            AddHandler FirstAddressCapture.Errores, AddressOf ShowCaptureError
            AddHandler SecondAddressCapture.Errores, AddressOf ShowCaptureError
            AddHandler GetSecondaryCapture().Errores, AddressOf ShowCaptureError
            AddHandler GetCaptureControl2().QuitarLinea, AddressOf MarkLineChanged
            AddHandler PrimaryCapture.QuitarLinea, AddressOf MarkLineChanged
            AddHandler GetCaptureSource().QuitarLinea, AddressOf MarkLineChanged
            AddHandler GetCaptureControl().QuitarLinea, AddressOf MarkLineChanged
            AddHandler FirstAddressCapture.QuitarLinea, AddressOf MarkLineChanged
            AddHandler SecondAddressCapture.QuitarLinea, AddressOf MarkLineChanged
            AddHandler GetSecondaryCapture().QuitarLinea, AddressOf MarkLineChanged
            ' Only GetCaptureControl2 and GetCaptureControl are subscribed to BotonAplicado and
            ' LineaCompleta. Account-number checking is tied to GetCaptureControl's
            ' CampoProcesando, and percentage limiting to GetSecondaryCapture's CampoAplicado.
            AddHandler GetCaptureControl2().BotonAplicado, AddressOf OpenSelection
            AddHandler GetCaptureControl().BotonAplicado, AddressOf OpenSelection
            AddHandler GetCaptureControl2().LineaCompleta, AddressOf ProcessLastLine
            AddHandler GetCaptureControl().LineaCompleta, AddressOf ProcessLastLine
            AddHandler GetCaptureControl().CampoProcesando, AddressOf ValidateAccountNumber
            AddHandler GetSecondaryCapture().CampoAplicado, AddressOf ClampPercentage
            ' Both option lists share OnItemCheck and both radio buttons share
            ' OnOptionCheckedChanged, so those handlers receive either control as sender.
            AddHandler FirstOptionList.ItemCheck, AddressOf OnItemCheck
            AddHandler SecondOptionList.ItemCheck, AddressOf OnItemCheck
            AddHandler GetRadioOptionOne().CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler GetRadioOptionTwo().CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler GetRefreshTimer39().Tick, AddressOf UpdateSearchIndicators
            ' All three photos open the same comparison on click.
            AddHandler Photo38.Click, AddressOf OpenComparison
            AddHandler GetPhoto37().Click, AddressOf OpenComparison
            AddHandler GetPhoto36().Click, AddressOf OpenComparison
            ' Despite the getter names, clicks on these two buttons go to OnSelectionClick and
            ' OnRemoveClick. The two buttons share MarkButtonOn and MarkButtonOff for hover
            ' feedback.
            AddHandler GetSaveButton().Click, AddressOf OnSelectionClick
            AddHandler GetCancelButton2().Click, AddressOf OnRemoveClick
            AddHandler GetSaveButton().MouseEnter, AddressOf MarkButtonOn
            AddHandler GetCancelButton2().MouseEnter, AddressOf MarkButtonOn
            AddHandler GetSaveButton().MouseLeave, AddressOf MarkButtonOff
            AddHandler GetCancelButton2().MouseLeave, AddressOf MarkButtonOff
            AddHandler SaveButton2.Click, AddressOf OnAddNewClick
            AddHandler CancelButton.Click, AddressOf OnEditClick
            AddHandler GetRecordsGrid().CellDoubleClick, AddressOf OnGridCellDoubleClick
            AddHandler GetDetailGrid().CellClick, AddressOf OnDetailGridCellClick
            AddHandler GetSectionSelector().ButtonSelected, AddressOf ShowView
        Else
            ' Section path. The flag is checked and then set before any building. A section is
            ' therefore prepared only once, a call that arrives while it is being built returns at
            ' once, and a section whose build throws is not tried again.
            If ObtenerFichas().BotonPreparado(dcBoton) = True Then Exit Sub
            ObtenerFichas().BotonPreparado(dcBoton) = True
            Select Case dcBoton
                Case 1
                    ' Section 1. The unnamed button group is loaded with Dibujar off, so the
                    ' buttons are drawn together at the end. Buttons 1 and 3 are always added, and
                    ' Proveedor also gets buttons 2 and 4 between them.
                    If GetSource().TotalBotones = 0 Then
                        GetSource().Dibujar = False
                        GetSource().LoadUnnamedGroup(Me.Empresa, Me.tltAyuda)
                        NotifySixthPanel(StringTable.GetString(-943674868), 1)
                        If _objectType = dcTipoObjeto.Proveedor Then
                            NotifySixthPanel(StringTable.GetString(-943620325), 2)
                            NotifySixthPanel(StringTable.GetString(-943620331), 4)
                        End If
                        NotifySixthPanel(StringTable.GetString(-943702805), 3)
                        GetSource().Dibujar = True
                        GetTopPanel().SendToBack()
                    End If
                    ' Runs on the first preparation of section 1, outside the emptiness checks.
                    ' Two fields take their length from the company's sales-amount decimals, so
                    ' they follow _datosEmpresa as it stood when the section was first opened.
                    CType(Campos(StringTable.GetString(-943622944)), celCampo).Mensaje.Longitud = _datosEmpresa.DecimalImportesVenta
                    CType(Campos(StringTable.GetString(-943622261)), celCampo).Mensaje.Longitud = _datosEmpresa.DecimalImportesVenta
                    With GetCaptureControl2()
                        ' Iniciar runs only for a control that is not yet loaded, and columns are
                        ' added only when it has none. Repeating either step therefore leaves the
                        ' control unchanged.
                        If .Cargado = False Then
                            .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                        End If
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 1, ""), 80, celTipoCampo.tcCodigo, celEditable.EditableSiempre, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                            .AgregarColumna(StringTable.GetString(-943706398), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 2, ""), 200, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                            ' The third column takes the width left over. For a control 600 wide
                            ' it gets 600 - 90 - 200 - 20 = 290.
                            .AgregarColumna(StringTable.GetString(-943655415), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 3, ""), .Width - 90 - 200 - 20, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                            .Dibujar = True
                        End If
                    End With

                    ' Only the payment-day list's count is tested, but both lists are filled in
                    ' the same loop, so the due-day list is filled exactly when the payment-day
                    ' list is.
                    With GetPaymentDaysList().Items
                        If .Count = 0 Then
                            ' Days 1 to 7 go in as display names, with the day number in Tag.
                            ' Items is zero-based, so day 1 lands at index 0 and day 7 at index 6.
                            For indice As Integer = 1 To 7
                                GetPaymentDaysList().Items.Add(AppGlobals.Variables.MostrarDia(indice))
                                GetPaymentDaysList().Items(indice - 1).Tag = indice
                                GetDueDaysList().Items.Add(AppGlobals.Variables.MostrarDia(indice))
                                GetDueDaysList().Items(indice - 1).Tag = indice
                            Next
                        End If
                    End With

                    ' Same load-once, columns-once pattern. The first column is Width - 130,
                    ' leaving room for the 100-wide amount column: a grid 500 wide gives 370 +
                    ' 100. Tax lines are loaded after both columns exist and before drawing
                    ' resumes.
                    Dim ipConfExpFech As Captura
                    ipConfExpFech = GetCaptureSource()
                    If ipConfExpFech.Cargado = False Then ipConfExpFech.Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                    If ipConfExpFech.TotalColumnas() = 0 Then
                        ipConfExpFech.Dibujar = False
                        ipConfExpFech.AgregarColumna(StringTable.GetString(-943706398), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943633036), 1, ""), ipConfExpFech.Width - 130, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        ipConfExpFech.AgregarColumna(StringTable.GetString(-943628487), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943633036), 2, ""), 100, celTipoCampo.tcDecimales2, celEditable.SinEditar, 4, HorizontalAlignment.Right, celOpcional.VisibleTotalizar, 0)
                        LoadTaxLines(GetCaptureSource(), imImpuestos.Ivas)
                        ipConfExpFech.Dibujar = True
                    End If

                    ' Mirrors the grid above with its own labels, and loads the Retencion tax
                    ' lines instead of Ivas.
                    Dim ipFacParametros As Captura
                    ipFacParametros = GetAdvanceCapture()
                    If ipFacParametros.Cargado = False Then ipFacParametros.Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                    If ipFacParametros.TotalColumnas() = 0 Then
                        ipFacParametros.Dibujar = False
                        ipFacParametros.AgregarColumna(StringTable.GetString(-943706398), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943658721), 1, ""), ipFacParametros.Width - 130, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        ipFacParametros.AgregarColumna(StringTable.GetString(-943628487), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943658721), 2, ""), 100, celTipoCampo.tcDecimales2, celEditable.SinEditar, 4, HorizontalAlignment.Right, celOpcional.VisibleTotalizar, 0)
                        LoadTaxLines(GetAdvanceCapture(), imImpuestos.Retencion)
                        ipFacParametros.Dibujar = True
                    End If

                    ' The rates grid gets four columns. The first, an integer column, and the
                    ' third are EditableDespuesClicRaton, the second is NoEditable and the fourth
                    ' is SinEditar.
                    Dim imTarifasProveedor As Captura
                    imTarifasProveedor = GetCaptureControl()
                    If Not imTarifasProveedor.Cargado Then imTarifasProveedor.Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                    If imTarifasProveedor.TotalColumnas() = 0 Then
                        imTarifasProveedor.Dibujar = False
                        imTarifasProveedor.AgregarColumna(StringTable.GetString(-943692518), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943635990), 5, ""), 120, celTipoCampo.tcEntero, celEditable.EditableDespuesClicRaton, 15, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        imTarifasProveedor.AgregarColumna(StringTable.GetString(-943620316), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943635990), 1, ""), 250, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        imTarifasProveedor.AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943635990), 2, ""), 80, celTipoCampo.tcCodigo, celEditable.EditableDespuesClicRaton, 60, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        imTarifasProveedor.AgregarColumna(StringTable.GetString(-943693776), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943635990), 3, ""), 200, celTipoCampo.tcCodigo, celEditable.SinEditar, 50, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                        imTarifasProveedor.Dibujar = True
                    End If
                Case 2
                    ' Section 2. Each button is added only when its own permission holds for
                    ' Me.Empresa. Proveedor can get up to eight buttons and Acreedor up to three,
                    ' and any other type gets none. Both types can add a button numbered 4, each
                    ' with a different caption key.
                    If GetAddressEditor().TotalBotones = 0 Then
                        GetAddressEditor().Dibujar = False
                        GetAddressEditor().LoadUnnamedGroup(Me.Empresa, Me.tltAyuda)
                        Select Case _objectType
                            Case dcTipoObjeto.Proveedor
                                If LicenseManager.HasPermission(StringTable.GetString(-943620304), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620269), 11)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620251), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943661133), 1)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620220), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620165), 12)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620150), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943711011), 2)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620138), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620107), 3)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620605), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620569), 8)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620533), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620522), 9)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620508), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620452), 4)
                                End If
                            Case dcTipoObjeto.Acreedor
                                If LicenseManager.HasPermission(StringTable.GetString(-943620444), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620410), 5)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620376), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943620364), 6)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943621885), Me.Empresa) Then
                                    NotifyFirstPanel(StringTable.GetString(-943621827), 4)
                                End If
                        End Select
                        GetAddressEditor().Dibujar = True
                        GetSummaryPanel().SendToBack()
                    End If
                Case 3
                    ' Section 3. Button 1 is always added. An existing Proveedor also gets buttons
                    ' 2 and 3, an existing Acreedor gets button 2 with its caption replaced, and a
                    ' new record gets only button 1.
                    If GetCaptureSource2().TotalBotones = 0 Then
                        GetCaptureSource2().Dibujar = False
                        GetCaptureSource2().LoadUnnamedGroup(Me.Empresa, Me.tltAyuda)
                        NotifyFourthPanel(StringTable.GetString(-943674868), 1)
                        If Nuevo = False And _objectType = dcTipoObjeto.Proveedor Then
                            NotifyFourthPanel(StringTable.GetString(-943621817), 2)
                            NotifyFourthPanel(StringTable.GetString(-943621777), 3)
                        ElseIf Nuevo = False And _objectType = dcTipoObjeto.Acreedor Then
                            NotifyFourthPanel(StringTable.GetString(-943621817), 2)
                            ' Fetches from _buttons, by the same key, the button just added by
                            ' NotifyFourthPanel and casts it to ListButton. The caption change
                            ' therefore depends on that call having run first.
                            CType(GetCaptureSource2()._buttons(StringTable.GetString(-943621817)), ButtonListPanel.ListButton).Caption.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943621751), 4, "")
                        End If
                        GetCaptureSource2().Dibujar = True
                        GetListsPanel().SendToBack()
                    End If
                Case 4
                    ' Sections 4 and 9 share this grid setup. One text column starts at the grid
                    ' width minus 30 and is then switched to Fill, so it follows later resizes. It
                    ' uses the menu font, and the grid's Tag is set to 1.
                    If GetRecordsGrid().ColumnCount = 0 Then
                        Dim rejilla As DataGridView
                        rejilla = GetRecordsGrid()
                        AppGlobals.AddGridColumn(Me.Nombre, rejilla, StringTable.GetString(-943692643), 0, GetRecordsGrid().Width - 30, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")
                        SetRecordsGrid(rejilla)
                        GetRecordsGrid().Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        GetRecordsGrid().Columns(0).CellTemplate.Style.Font = AppGlobals.Variables.FuenteSistemaMenuNormal
                        GetRecordsGrid().Tag = 1
                    End If
                Case 5
                    ' Section 5. For Proveedor, buttons 5, 1 and 2 need an existing record and
                    ' their own permissions, while button 3 is added even for a new record. Other
                    ' types add 5 and 1 for an existing record without a permission test, and gate
                    ' only button 2. Button 4 is added for every type, and button 6 only for
                    ' Proveedor.
                    If GetTasksPanel().TotalBotones = 0 Then
                        GetTasksPanel().Dibujar = False
                        GetTasksPanel().LoadUnnamedGroup(Me.Empresa, Me.tltAyuda)
                        If _objectType = dcTipoObjeto.Proveedor Then
                            If Nuevo = False Then
                                If LicenseManager.HasPermission(StringTable.GetString(-943621741), Me.Empresa) Then
                                    NotifySecondPanel(StringTable.GetString(-943621686), 5)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943621679), Me.Empresa) Then
                                    NotifySecondPanel(StringTable.GetString(-943621642), 1)
                                End If
                                If LicenseManager.HasPermission(StringTable.GetString(-943620138), Me.Empresa) Then
                                    NotifySecondPanel(StringTable.GetString(-943622117), 2)
                                End If
                            End If
                            NotifySecondPanel(StringTable.GetString(-943620745), 3)
                        ElseIf Nuevo = False Then
                            NotifySecondPanel(StringTable.GetString(-943621686), 5)
                            NotifySecondPanel(StringTable.GetString(-943621642), 1)
                            If LicenseManager.HasPermission(StringTable.GetString(-943620376), Me.Empresa) Then
                                NotifySecondPanel(StringTable.GetString(-943622117), 2)
                            End If
                        End If
                        NotifySecondPanel(StringTable.GetString(-943715930), 4)
                        If _objectType = dcTipoObjeto.Proveedor Then
                            NotifySecondPanel(StringTable.GetString(-943658899), 6)
                        End If
                        GetTasksPanel().Dibujar = True
                        GetEmptyPanel().SendToBack()
                    End If
                    ' Both task grids have a 65-wide check column and an amount column of Width -
                    ' 75 that uses the company's sales decimals. For a grid 400 wide, the amount
                    ' column is 325.
                    With GetTaskCapture1()
                        If .Cargado = False Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943622109), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943633979), 1, ""), 65, celTipoCampo.tcVerdadero, celEditable.SinEditar, 0, HorizontalAlignment.Center, celOpcional.SiempreVisible, 0)
                            .AgregarColumna(StringTable.GetString(-943628487), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943633979), 2, ""), .Width - 75, celTipoCampo.tcDecimales2, celEditable.SinEditar, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Center, celOpcional.SiempreVisible, 0)
                            .Dibujar = True
                        End If
                    End With
                    With GetTaskCapture2()
                        If .Cargado = False Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943622109), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943634388), 1, ""), 65, celTipoCampo.tcVerdadero, celEditable.SinEditar, 0, HorizontalAlignment.Center, celOpcional.SiempreVisible, 0)
                            .AgregarColumna(StringTable.GetString(-943628487), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943634388), 2, ""), .Width - 75, celTipoCampo.tcDecimales2, celEditable.SinEditar, _datosEmpresa.DecimalImportesVenta, HorizontalAlignment.Center, celOpcional.SiempreVisible, 0)
                            .Dibujar = True
                        End If
                    End With
                    ' The amount column here totals, and the argument that carries the sales
                    ' decimals in the task grids is fixed at 6. Its CampoAplicado event is already
                    ' wired to ClampPercentage on the 0 path.
                    With GetSecondaryCapture()
                        If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                        If .TotalColumnas() = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943622084), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943624037), 1, ""), 150, celTipoCampo.tcCodigo, celEditable.NoEditable, 0, HorizontalAlignment.Left, celOpcional.NoVisibleExportar, 0)
                            .AgregarColumna(StringTable.GetString(-943706536), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943624037), 2, ""), 150, celTipoCampo.tcDecimales2, celEditable.SinEditar, 6, HorizontalAlignment.Right, celOpcional.VisibleTotalizar, 0)
                            .Dibujar = True
                        End If
                    End With
                Case 6
                    ' Section 6 adds workflow buttons whose captions come from
                    ' MostrarNombreFlujoTrabajo for each workflow number, and whose key text
                    ' repeats that number. Numbers 3, 4, 12 and 13 appear only with AllowExports,
                    ' and the rest are always added. Buttons are added in the sequence written,
                    ' which is not numeric: 6 comes before 5 and 15 before 14.
                    If GetFaxEditor().TotalBotones = 0 Then
                        With GetFaxEditor()
                            .Dibujar = False
                            ' This group and section 8's are loaded with Nothing where the other
                            ' sections pass tltAyuda.
                            .LoadUnnamedGroup(Me.Empresa, Nothing)

                            .AddButton(2, "2", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 2), 0, "")
                            .AddButton(8, "8", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 8), 0, "")

                            If LicenseManager.AllowExports Then .AddButton(3, "3", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 3), 0, "")
                            If LicenseManager.AllowExports Then .AddButton(4, "4", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 4), 0, "")

                            .AddButton(6, "6", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 6), 0, "")

                            .AddButton(5, "5", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 5), 0, "")

                            .AddButton(10, "10", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 10), 0, "")

                            .AddButton(11, "11", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 11), 0, "")
                            If LicenseManager.AllowExports Then .AddButton(12, "12", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 12), 0, "")
                            If LicenseManager.AllowExports Then .AddButton(13, "13", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 13), 0, "")

                            .AddButton(15, "15", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 15), 0, "")

                            .AddButton(14, "14", AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, 14), 0, "")

                            .Dibujar = True
                        End With
                        GetPreviewPanel().SendToBack()
                    End If
                Case 7
                    ' Section 7. Button 1 is always added, and button 2 only when AllowExports is
                    ' set.
                    If GetNavigator().TotalBotones = 0 Then
                        GetNavigator().Dibujar = False
                        GetNavigator().LoadUnnamedGroup(Me.Empresa, Me.tltAyuda)
                        NotifyThirdPanel(StringTable.GetString(-943622080), 1)
                        If LicenseManager.AllowExports Then NotifyThirdPanel(StringTable.GetString(-943622049), 2)
                        GetNavigator().Dibujar = True
                        GetToolbarPanel2().SendToBack()
                    End If
                Case 8
                    ' Section 8. Each of the four buttons has its own permission. Buttons 1 and 3
                    ' use two of the three permissions that can enable the export tab on the 0
                    ' path, so a user who sees either button also meets the permission half of
                    ' that tab's test.
                    If GetMobileEditor().TotalBotones = 0 Then
                        GetMobileEditor().Dibujar = False
                        GetMobileEditor().LoadUnnamedGroup(Me.Empresa, Nothing)
                        If LicenseManager.HasPermission(StringTable.GetString(-943620666), Me.Empresa) Then NotifyFifthPanel(StringTable.GetString(-943636345), 1)
                        If LicenseManager.HasPermission(StringTable.GetString(-943622048), Me.Empresa) Then NotifyFifthPanel(StringTable.GetString(-943622010), 2)
                        If LicenseManager.HasPermission(StringTable.GetString(-943620610), Me.Empresa) Then NotifyFifthPanel(StringTable.GetString(-943621975), 3)
                        If LicenseManager.HasPermission(StringTable.GetString(-943621959), Me.Empresa) Then NotifyFifthPanel(StringTable.GetString(-943621922), 4)
                        GetMobileEditor().Dibujar = True
                        GetBannerPanel().SendToBack()
                    End If
                Case 9
                    ' Section 9 repeats section 4's grid setup on the detail grid, with its own
                    ' column key.
                    If GetDetailGrid().ColumnCount = 0 Then
                        Dim rejilla As DataGridView
                        rejilla = GetDetailGrid()
                        AppGlobals.AddGridColumn(Me.Nombre, rejilla, StringTable.GetString(-943692235), 0, GetDetailGrid().Width - 30, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")
                        SetDetailGrid(rejilla)
                        GetDetailGrid().Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        GetDetailGrid().Columns(0).CellTemplate.Style.Font = AppGlobals.Variables.FuenteSistemaMenuNormal
                        GetDetailGrid().Tag = 1
                    End If
            End Select
        End If
    End Sub


#End Region

End Class
