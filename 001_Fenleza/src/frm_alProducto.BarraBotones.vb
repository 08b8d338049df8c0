' Builds the product form's tab buttons, action toolbar and event wiring, and prepares the
' controls behind each tab the first time that tab is requested. A call with 0 does the form-level
' setup. It creates the tab buttons on the Fichas object, fills captions through the language
' helper using TipoProducto, builds both toolbars and attaches the capture, button and check-box
' handlers. A call with any other number prepares only the controls for that tab number. A
' per-number flag kept in the Fichas object guards this, so repeated calls for the same number do
' nothing.
Imports DrataLor.Estructuras
Imports objFichas

Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Boton selects the work. 0 runs the form setup, and any other value is treated as a tab
    ''' number whose controls are prepared on demand.
    ''' </summary>
    Private Sub SetupToolbar(ByVal Boton As Long)
        '============================================================================
        'Vigencia        : 1.0.22.13
        'Fecha           : 29/AGO/2006
        'Descripcion     : Prepara el proceso
        '============================================================================
        Dim Ficha As Fichas
        Dim Texto1, Texto2 As String
        Dim Barra As ToolStrip
        Dim Manejador As EventHandler
        If Boton = 0 Then
            ' The accept and cancel buttons get their images here, while their Click handlers are
            ' attached further down to MoveLineDown and MoveLineUp.
            GetAcceptButton().Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943647888))
            GetCancelButton().Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943647860))
            BotonGeneral()
            ' Tab buttons are created only while the Fichas object reports none, so a second call
            ' with 0 does not add them twice; the rest of this branch has no such guard.
            If ObtenerFichas().TotalBotones = 0 Then

                ' Each tab button follows the same cycle. ObtenerFichas returns the current
                ' object, AddToolStripButtonFor adds one button to it, and EstablecerFichas stores
                ' it before the next read, so each addition starts from the previous result. The
                ' numbers used, 1 to 5, 7, 6 and 9, are the ones the Select Case in the Else
                ' branch handles.
                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943658239), 2, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943681066), 3, StringTable.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943702805), 4, StringTable.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943647848), 5, StringTable.GetString(-943674868), String.Empty, 5, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

                ' Tabs 7 and 6 are added only when Nuevo is False, with 7 added before 6. With
                ' Nuevo True the form gets tabs 1 to 5 and 9 only, so cases 6 and 7 below have no
                ' button to come from.
                If Nuevo = False Then
                    Ficha = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943658789), 7, StringTable.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                    EstablecerFichas(Ficha)

                    Ficha = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943647829), 6, StringTable.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                    EstablecerFichas(Ficha)
                End If

                ' Tab 9 has no Case in the Else branch, so requesting it only sets its prepared
                ' flag.
                Ficha = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, Ficha, StringTable.GetString(-943658771), 9, StringTable.GetString(-943674868), String.Empty, 9, Nothing, Nothing, 1)
                EstablecerFichas(Ficha)

            End If

            ' Texto1 and Texto2 swap roles between the three captions. The one holding the
            ' looked-up key is passed second, and the other, reset to empty, is passed fourth.
            ' TipoProducto is passed as an Integer each time, so the wording follows the product
            ' type.
            Texto1 = StringTable.GetString(-943666836)
            Texto2 = String.Empty
            GetReferenceCheckBox().Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, Texto1, CInt(TipoProducto), Texto2)
            Texto2 = StringTable.GetString(-943692747)
            Texto1 = String.Empty
            GetLabel08().Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, Texto2, CInt(TipoProducto), Texto1)
            Texto2 = StringTable.GetString(-943672299)
            Texto1 = String.Empty
            ' The window title passes the same key as both the first and second argument and then
            ' appends a further fixed string.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), Texto2, CInt(TipoProducto), Texto1) & StringTable.GetString(-943711179)
            MostrarGuardar(False)
            ' The money display reads _datosEmpresa.DecimalTipoCambio, so _datosEmpresa must
            ' already be loaded when this branch runs or this line throws.
            GetMoneyDisplay().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            accBoton.Tag = String.Empty

            ' One button on ToolStrip01 is shown or hidden according to the license permission
            ' checked for the current Empresa.
            AppGlobals.Functions.BotonVisible(GetToolStrip01(), StringTable.GetString(-943684645), LicenseManager.HasPermission(StringTable.GetString(-943647814), Empresa), True)

            ' The three labels read entries 1, 2 and 3 of the same system setting key.
            GetLabel03().Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 1)
            GetLabel11().Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 2)
            GetLabel10().Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 3)

            ' The CType to celCampo throws if the Campos entry under this key is missing or is not
            ' a celCampo.
            CType(Campos.Item(StringTable.GetString(-943658767)), celCampo).Mensaje.Longitud = 6

            ' The action strip gets two separator-and-button pairs, each step using the same get,
            ' add, set cycle as the tab buttons. Both buttons send their clicks to
            ' BarraBotonClick.
            Barra = GetActionToolStrip()
            AppGlobals.AddToolStripSeparator(Barra, StringTable.GetString(-943682002), String.Empty)
            SetActionToolStrip(Barra)
            Barra = GetActionToolStrip()
            AppGlobals.AddToolStripButton(String.Empty, Barra, StringTable.GetString(-943647777), 2, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetActionToolStrip(Barra)

            Barra = GetActionToolStrip()
            AppGlobals.AddToolStripSeparator(Barra, StringTable.GetString(-943663200), String.Empty)
            SetActionToolStrip(Barra)
            Barra = GetActionToolStrip()
            AppGlobals.AddToolStripButton(String.Empty, Barra, StringTable.GetString(-943647747), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetActionToolStrip(Barra)

            Manejador = AddressOf BarraBotonClick
            ' The main toolbar is built with the same BarraBotonClick handler, so clicks from both
            ' strips arrive at one method.
            AppGlobals.BuildToolbar(GetToolStrip01(), True, False, False, False, True, False, False, True, Manejador, False, False)

            ' AddHandler runs each time this branch runs, so a repeated call with 0 would make
            ' every event below reach its handler twice. Not every capture control gets every
            ' event. CampoProcesando comes from three controls, BotonAplicado and LineaCompleta
            ' only from GetCaptura and the secondary control, and CampoAplicado, LineaClick and
            ' LineaDobleClick only from GetCaptureControl.
            AddHandler GetCaptura().CampoProcesando, AddressOf ValidateLineEntries
            AddHandler GetSecondaryCaptureControl().CampoProcesando, AddressOf ValidateLineEntries
            AddHandler GetCaptureControl().CampoProcesando, AddressOf ValidateLineEntries
            AddHandler GetCaptura().BotonAplicado, AddressOf ApplySelection
            AddHandler GetSecondaryCaptureControl().BotonAplicado, AddressOf ApplySelection
            AddHandler GetCaptura().LineaCompleta, AddressOf ValidateCurrentLine
            AddHandler GetSecondaryCaptureControl().LineaCompleta, AddressOf ValidateCurrentLine
            AddHandler GetCaptura().CampoModificado, AddressOf UpdateModifyingButtonState
            AddHandler GetSecondaryCaptureControl().CampoModificado, AddressOf UpdateModifyingButtonState
            AddHandler GetThirdCaptureControl().CampoModificado, AddressOf UpdateModifyingButtonState
            AddHandler GetProductCaptureControl().CampoModificado, AddressOf UpdateModifyingButtonState
            AddHandler GetCaptureControl().CampoModificado, AddressOf UpdateModifyingButtonState
            AddHandler GetCaptura().Errores, AddressOf ShowErrorMessage
            AddHandler GetSecondaryCaptureControl().Errores, AddressOf ShowErrorMessage
            AddHandler GetThirdCaptureControl().Errores, AddressOf ShowErrorMessage
            AddHandler GetProductCaptureControl().Errores, AddressOf ShowErrorMessage
            AddHandler GetCaptureControl().Errores, AddressOf ShowErrorMessage
            AddHandler GetCaptura().QuitarLinea, AddressOf HandleFieldChanged
            AddHandler GetSecondaryCaptureControl().QuitarLinea, AddressOf HandleFieldChanged
            AddHandler GetThirdCaptureControl().QuitarLinea, AddressOf HandleFieldChanged
            AddHandler GetProductCaptureControl().QuitarLinea, AddressOf HandleFieldChanged
            AddHandler GetCaptureControl().QuitarLinea, AddressOf HandleFieldChanged
            AddHandler GetCaptureControl().CampoAplicado, AddressOf ResetLines
            AddHandler GetCaptureControl().LineaClick, AddressOf LoadRowsFromCapture
            AddHandler GetCaptureControl().LineaDobleClick, AddressOf OpenDetalleFromCapture
            AddHandler GetMoneyDisplay().Modificado, AddressOf FocusEditControl
            AddHandler GetCancelButton().Click, AddressOf MoveLineUp
            AddHandler GetAcceptButton().Click, AddressOf MoveLineDown
            AddHandler GetButton01().Click, AddressOf OpenPrimarySelection
            ' All twelve check boxes and six option buttons share OnControlChanged, so that one
            ' handler receives every checked-state change from them.
            AddHandler GetCheckBox01().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetCheckBox02().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetCheckBox03().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetCheckBox04().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetCheckBox05().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetCheckBox06().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetStockCheckBox().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetActiveCheckBox().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetActiveCheckBox2().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetServiceCheckBox().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetDefaultCheckBox().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetPrimaryCheckBox().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetRadioButton01().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetFirstOptionRadio().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetSecondOptionRadio().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetThirdOptionRadio().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetFourthOptionRadio().CheckedChanged, AddressOf OnControlChanged
            AddHandler GetFifthOptionRadio().CheckedChanged, AddressOf OnControlChanged

        Else
            ' A tab number is prepared at most once, because BotonPreparado holds one flag per
            ' number inside the Fichas object.
            If ObtenerFichas().BotonPreparado(Boton) Then Exit Sub

            ' The flag is set before the preparation runs, so a nested call for the same number
            ' during preparation returns at once instead of repeating it.
            ObtenerFichas().BotonPreparado(Boton) = True
            Select Case Boton
                ' Tabs 1 and 2 share one preparation: a field's length is set from
                ' _datosEmpresa.DecimalImportesVenta and both GetCaptura and the secondary control
                ' are prepared. Because the flag is per number, opening the other of the two later
                ' runs this case a second time.
                Case 1, 2
                    CType(Campos.Item(StringTable.GetString(-943647600)), celCampo).Mensaje.Longitud = _datosEmpresa.DecimalImportesVenta
                    PrepararCaptura(GetCaptura())
                    PrepararCaptura(GetSecondaryCaptureControl())
                Case 3
                    PrepararCaptura(GetThirdCaptureControl())
                Case 4
                    PrepararCaptura(GetProductCaptureControl())
                Case 5
                    ' Tab 5 also appends the lines grid columns, and the prepared flag keeps them
                    ' from being appended again on a later call.
                    PrepararCaptura(GetCaptureControl())
                    ' Columns are added in display order. The numeric columns take quantity or
                    ' purchase-cost decimals from _datosEmpresa.
                    Dim Rejilla As DataGridView = GetLinesView()
                    ' Text columns pass 0 for the decimal count; only the three numeric columns
                    ' take a decimal setting from _datosEmpresa.
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943707689), 7, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tvTexto, 0, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943669230), 10, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tvTexto, 0, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943692287), 11, 100, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tvTexto, 0, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943654059), 9, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tvTexto, 0, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943678879), 3, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvNumerico, _datosEmpresa.DecimalCantidades, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943681066), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvNumerico, _datosEmpresa.DecimalCostosCompra, String.Empty)
                    SetLinesView(Rejilla)
                    Rejilla = GetLinesView()
                    AppGlobals.AddGridColumn(Nombre, Rejilla, StringTable.GetString(-943648223), 4, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvNumerico, _datosEmpresa.DecimalCantidades, String.Empty)
                    SetLinesView(Rejilla)
                Case 6
                    GetDocumentation01().Iniciar(My.Application.Info, Empresa, dcTipoObjeto.gObjetoFichas)
                Case 7
                    ' The line grid is filled only while it reports no buttons, so a grid that is
                    ' already populated is left as it is.
                    If GetLineGrid().TotalBotones = 0 Then
                        GetLineGrid().LoadUnnamedGroup(Empresa, Nothing)
                        ' Dibujar is turned off for the two ShowReferenceMessage calls and turned
                        ' back on after them.
                        GetLineGrid().Dibujar = False

                        ShowReferenceMessage(StringTable.GetString(-943658789), 1)
                        ShowReferenceMessage(StringTable.GetString(-943648223), 2)

                        GetLineGrid().Dibujar = True
                        ' SendToBack moves the filter panel to the back of the z-order, so
                        ' controls overlapping it are drawn above it.
                        GetFilterPanel().SendToBack()
                    End If
            End Select
        End If
    End Sub

End Class
