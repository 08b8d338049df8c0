' Builds and fills the tabs of a service serial-number form. PrepareButton(0) does the form-wide
' setup: it creates the tab buttons, initialises the customer, schedule and staff lookups, wires
' their events and appends toolbar buttons according to the connection's special-series flag and
' license permissions. PrepareButton with any other index lays out the grid and capture columns
' for tabs 1 and 7, once per tab. LoadButton then fills a tab from the database, also once per
' tab. It writes values under the same capture column keys that PrepareButton case 1 creates, so a
' tab must be prepared before it is loaded.
Imports DrataLor.Estructuras

Partial Public Class frm_srServicioNumeroSerie
    Inherits frmDatos
#Region " Grupos de Control "
#Region " Construir "
    ''' <summary>
    ''' Index 0 has no prepared flag of its own, so each call adds the event handlers and toolbar
    ''' buttons again; only the tab buttons are protected by the TotalBotones check.
    ''' </summary>
    Private Sub PrepareButton(ByVal indiceBoton As Long)
        Dim fichasActuales As objFichas.Fichas
        Dim barra As ToolStrip
        Dim grilla As DataGridView
        Select Case indiceBoton
            Case 0
                BotonGeneral()
                ' Tab buttons are created only while the tab strip is empty. A new record gets
                ' just tab 1, and an existing record gets tabs 1 through 8.
                If ObtenerFichas().TotalBotones = 0 Then
                    ' Each addition fetches the tab strip, passes it to AddToolStripButtonFor and
                    ' stores it back with EstablecerFichas; the same round trip is repeated for
                    ' every button.
                    fichasActuales = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                    EstablecerFichas(fichasActuales)
                    If Not Nuevo Then
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943615105), 2, StringDecoder.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943519872), 3, StringDecoder.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943622010), 4, StringDecoder.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                        fichasActuales = ObtenerFichas()
                        ' The index argument is what identifies the tab, not the call order: index
                        ' 6 is added here before index 5.
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943524864), 6, StringDecoder.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)

                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943519855), 5, StringDecoder.GetString(-943674868), String.Empty, 5, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943643306), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                        fichasActuales = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, fichasActuales, StringDecoder.GetString(-943667795), 8, StringDecoder.GetString(-943674868), String.Empty, 8, Nothing, Nothing, 1)
                        EstablecerFichas(fichasActuales)
                    End If
                End If

                ' The header panel gets a fixed height of 65 pixels.
                ObtenerPanelCabecera().Height = 65

                accBoton.Tag = String.Empty
                ' In WinForms, z-order decides the order in which docked controls claim space.
                ' These BringToFront calls and the later SendToBack of the header set that order,
                ' so changing their sequence changes the layout.
                ObtenerFichas().BringToFront()
                ObtenerPanelPrincipal().Controls(StringDecoder.GetString(-943684137)).BringToFront()

                ' The last argument comes from a license permission check for this company, so the
                ' customer lookup's extra behaviour follows the user's rights.
                GetCustomerCodeControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Cliente, True, LicenseManager.HasPermission(StringDecoder.GetString(-943642999), Empresa))
                GetAvailableScheduleControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Servicio)
                ' The personal and supervisor lookups share a Modificado handler, and all three
                ' lookups share the Enter handler; the customer lookup has its own Modificado
                ' handler.
                AddHandler GetCustomerCodeControl().Modificado, AddressOf ConfirmAndSendKey
                AddHandler GetPersonalControl().Modificado, AddressOf HandleKeyDown
                AddHandler GetSupervisorControl().Modificado, AddressOf HandleKeyDown
                AddHandler GetCustomerCodeControl().Enter, AddressOf HideAccessButton
                AddHandler GetPersonalControl().Enter, AddressOf HideAccessButton
                AddHandler GetSupervisorControl().Enter, AddressOf HideAccessButton
                AddHandler GetEnableCheckBox().CheckedChanged, AddressOf MarkModified
                AddHandler GetItemsGrid().CellClick, AddressOf ToggleGridCheckbox
                ' Four capture-control events are routed here: applied field, modified field,
                ' completed line and removed line. The modified-field event shares MarkModified
                ' with the enable checkbox.
                AddHandler GetCaptureControl().CampoAplicado, AddressOf FormatCapturaValue
                AddHandler GetCaptureControl().CampoModificado, AddressOf MarkModified
                AddHandler GetCaptureControl().LineaCompleta, AddressOf EnsureOneLine
                AddHandler GetCaptureControl().QuitarLinea, AddressOf FlagCaptureInvalid

                ObtenerPanelCabecera().SendToBack()

                '---- Barra de botones
                barra = GetActionToolStrip()
                ' Toolbar items are appended in the order of these calls, each through a fetch,
                ' modify and store-back of the action strip.
                AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943671815), String.Empty)
                SetActionToolStrip(barra)

                barra = GetActionToolStrip()
                ' This button passes an empty form name, where every later button passes Nombre.
                AppGlobals.AddToolStripButton(String.Empty, barra, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf Me.BarraBotonClick, String.Empty, 1)
                SetActionToolStrip(barra)

                barra = GetActionToolStrip()
                AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943639449), String.Empty)
                SetActionToolStrip(barra)

                barra = GetActionToolStrip()
                AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943572769), 1, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf Me.BarraBotonClick, String.Empty, 1)
                SetActionToolStrip(barra)

                ' This button exists only when the connection is in special-series mode; otherwise
                ' it is never added.
                If AppGlobals.Connection.SerieEspecial Then
                    barra = GetActionToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943519826), 3, StringDecoder.GetString(-943519823), String.Empty, 0, AddressOf Me.BarraBotonClick, String.Empty, 1)
                    SetActionToolStrip(barra)
                End If

                ' Both this block and the next test the same permission, so exactly one of them
                ' runs: without it a toolbar button is hidden by name, and with it a separator and
                ' an extra button are appended.
                If Not LicenseManager.HasPermission(StringDecoder.GetString(-943519808), Empresa) Then
                    AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943684645), False, True)
                End If

                If LicenseManager.HasPermission(StringDecoder.GetString(-943519808), Empresa) Then

                    barra = GetActionToolStrip()
                    AppGlobals.AddToolStripSeparator(barra, StringDecoder.GetString(-943643082), String.Empty)
                    SetActionToolStrip(barra)

                    barra = GetActionToolStrip()
                    AppGlobals.AddToolStripButton(Nombre, barra, StringDecoder.GetString(-943519772), 2, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    SetActionToolStrip(barra)
                End If

                '---- Personal
                GetPersonalControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Empleados, True, True)
                GetSupervisorControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Empleados, True, True)

                '---- Servicio en Especial
                Me.GetNotesTextBox().Visible = AppGlobals.Connection.SerieEspecial
                Me.GetTotalLabel().Visible = AppGlobals.Connection.SerieEspecial
                If Not AppGlobals.Connection.SerieEspecial Then
                    GetCommandPanel().Top = 488
                End If

                ' Saving starts hidden. LoadButton shows it for a new record.
                Me.MostrarGuardar(False)
            Case Else
                ' This guard makes column building run once per tab. The flag is set before the
                ' work, so a tab whose building throws still counts as prepared.
                If ObtenerFichas().BotonPreparado(indiceBoton) Then Exit Sub
                ObtenerFichas().BotonPreparado(indiceBoton) = True
                Select Case indiceBoton
                    Case 1
                        With GetCaptureControl()
                            ' The capture control is started only if it is not already loaded. Its
                            ' last argument is 0 here and 26 for capPartidas in case 7.
                            If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                            ' Columns are added only when none exist. Dibujar is turned off during
                            ' the additions and back on afterwards. The first column is required
                            ' and the second is not.
                            If .TotalColumnas = 0 Then
                                .Dibujar = False
                                .AgregarColumna(StringDecoder.GetString(-943706398), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943520457), 1, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.AccionInmediata, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943520457), 2, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.AccionInmediata, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Ninguno, 0)
                                .Dibujar = True
                            End If
                        End With

                        With GetItemsGrid()
                            ' Grid columns are added only to an empty grid, each through the same
                            ' get, modify and set round trip, and the header height is then fixed
                            ' at 20.
                            If .ColumnCount = 0 Then
                                grilla = GetItemsGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943640565), 1, 180, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty)
                                SetItemsGrid(grilla)
                                grilla = GetItemsGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943520245), 2, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.LineaDelDatagrid, 0, String.Empty)
                                SetItemsGrid(grilla)
                                grilla = GetItemsGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943679553), 3, 160, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Decimal, 0, String.Empty)
                                SetItemsGrid(grilla)
                                .ColumnHeadersHeight = 20
                            End If
                        End With

                        ' The detail grid gets three text columns with no explicit alignment,
                        ' again only when it has none.
                        With GetDetailGrid()
                            If .ColumnCount = 0 Then
                                grilla = GetDetailGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943686942), 1, 250, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                                SetDetailGrid(grilla)
                                grilla = GetDetailGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943626767), 2, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                                SetDetailGrid(grilla)
                                grilla = GetDetailGrid()
                                AppGlobals.AddGridColumn(Nombre, grilla, StringDecoder.GetString(-943706139), 3, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                                SetDetailGrid(grilla)
                            End If
                        End With
                    ' Tab 7 uses the capPartidas field directly rather than a getter. Every column
                    ' is read-only, and the control is locked with Bloqueado after drawing is
                    ' switched back on.
                    Case 7
                        With capPartidas
                            If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                            If .TotalColumnas = 0 Then
                                .Dibujar = False
                                .AgregarColumna(StringDecoder.GetString(-943640565), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 10, String.Empty), 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 2, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943524481), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 11, String.Empty), 90, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943524758), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 13, String.Empty), 90, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943661138), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 3, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943669230), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 5, String.Empty), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.SoloLectura, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                                ' The quantity columns format with the company's
                                ' DecimalCantidades. This column is the only one marked optional.
                                .AgregarColumna(StringDecoder.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 4, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Opcional, 0)
                                .AgregarColumna(StringDecoder.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 6, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943520232), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 7, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0)
                                .AgregarColumna(StringDecoder.GetString(-943520216), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661261), 12, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.SoloLectura, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0)
                                .Dibujar = True
                                .Bloqueado = True
                            End If
                        End With

                End Select
        End Select
    End Sub
#End Region
#Region " Cargar "
    ''' <summary>
    ''' Fills a tab once, guarded by BotonCargado. For a new record, any index marks tab 1 as
    ''' loaded, resets indices and exits. For example, a call with index 3 leaves tab 3 unmarked, so
    ''' the new-record block runs again on the next call with 3.
    ''' </summary>
    Private Sub LoadButton(ByVal indiceBoton As Long)
        Dim tabla As DataTable
        Dim fila As DataRow
        If ObtenerFichas().BotonCargado(indiceBoton) Then Exit Sub
        If Nuevo Then
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonModificando(1) = False
            ' A Tag of 0 means no reference is selected. When loading an existing record, the Tag
            ' holds the reference index as a Long.
            Me.GetReferenceBox().Tag = 0
            GetPersonalControl().IndicePersonal = 0
            GetSupervisorControl().IndicePersonal = 0

            StaffIndex = 0

            ' New records hide this toolbar button, just as existing records do when no contract
            ' condition is in force.
            AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943572769), False, True)

            Me.LoadSerialRows()
            Me.GetButtonPanel().Hide()

            Me.MostrarGuardar(True)
            Exit Sub
        End If
        Select Case indiceBoton
            Case 1

                ' The record's Indice is appended to the query text. The result must have at least
                ' one row, because Rows(0) is read below; the Finally block still disposes the
                ' table if that read throws.
                tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636845) & Indice, True)
                Try
                    ' CargarCamposVentana fills the bound fields first. The controls that are not
                    ' bound are then set explicitly from the same row.
                    AppGlobals.Connection.CargarCamposVentana(Me, Campos, tabla, StringDecoder.GetString(-943520196), False)

                    With tabla.Rows(0)
                        ' Values move from Object columns through implicit conversion, so each of
                        ' these columns must hold a convertible, non-null value.
                        Me.GetSerialNumberTextBox().Text = .Item(StringDecoder.GetString(-943703114))
                        GetCustomerCodeControl().IndiceCliente = .Item(StringDecoder.GetString(-943716875))
                        GetCustomerCodeControl().IndiceDireccion = .Item(StringDecoder.GetString(-943717558))
                        GetPersonalControl().IndicePersonal = .Item(StringDecoder.GetString(-943703060))
                        GetSupervisorControl().IndicePersonal = .Item(StringDecoder.GetString(-943665061))
                        ' The reference index is stored as a Long in the Tag and then used to look
                        ' up the text shown in the box.
                        Me.GetReferenceBox().Tag = CLng(.Item(StringDecoder.GetString(-943662848)))
                        Me.GetReferenceBox().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, GetReferenceBox().Tag)
                        ' ClientIndex and AddressIndex cache the same columns given to the
                        ' customer lookup. StaffIndex reads a different column from the one used
                        ' for the personal lookup.
                        ClientIndex = .Item(StringDecoder.GetString(-943716875))
                        AddressIndex = .Item(StringDecoder.GetString(-943717558))
                        StaffIndex = .Item(StringDecoder.GetString(-943513859))
                        If AppGlobals.Connection.SerieEspecial Then
                            ' Notes are read only in special-series mode, the same mode in which
                            ' PrepareButton shows the notes box.
                            Me.GetNotesTextBox().Text = .Item(StringDecoder.GetString(-943612742))
                        End If
                    End With
                Finally
                    If Not tabla Is Nothing Then tabla.Dispose()
                End Try

                tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943520183) & Indice, True)
                Try
                    ' Drawing is suspended and existing lines are cleared, so a reload does not
                    ' duplicate lines.
                    With GetCaptureControl()
                        .Dibujar = False
                        .BorrarLineas(False)

                        For Each fila In tabla.Rows

                            .AgregarLinea(fila.Item(StringDecoder.GetString(-943717056)), False, Nothing, False, 0)
                            Dim linea As Integer = .TotalLineas
                            .Valor(StringDecoder.GetString(-943706398), linea) = CStr(fila.Item(StringDecoder.GetString(-943717029)))
                            .Valor(StringDecoder.GetString(-943692287), linea) = CStr(fila.Item(StringDecoder.GetString(-943716409)))
                        Next
                        .Dibujar = True
                    End With
                Finally
                    If Not tabla Is Nothing Then tabla.Dispose()
                End Try

                ' The contract condition in force is looked up for the record at the server's
                ' current time. A result of 0 is treated below as meaning no condition.
                ContractConditionIndex = AppGlobals.Connection.IndiceCondicionContratoVigente(Me.Indice, AppGlobals.Connection.HoraServidor, ContractConditionDate)

                RefreshStateView()

                If ContractConditionIndex = 0 Then
                    AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943572769), False, True)
                End If

                ' The flag is reset on every load so that a value from an earlier load does not
                ' carry over.
                HasLinkedDocuments = False
                ' Linked documents are counted only for a temporarily suspended record that has a
                ' condition. The query combines the condition index with the byte value 6, and any
                ' count above zero sets the flag.
                If DocumentStatus = dcEstadoDocumento.BajaTemporal And ContractConditionIndex > 0 Then
                    tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943520139) & ContractConditionIndex & StringDecoder.GetString(-943669785) & CByte(6) & StringDecoder.GetString(-943520064), True)
                    Try
                        If CLng(tabla.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then HasLinkedDocuments = True
                    Finally
                        If Not tabla Is Nothing Then tabla.Dispose()
                    End Try
                End If

                ' These two toolbar buttons are shown only when linked documents were found, and
                ' hidden otherwise.
                AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943519998), HasLinkedDocuments, True)
                AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943519934), HasLinkedDocuments, True)

                LoadSerialRows()

                ' Each load of tab 1 for an existing record writes a consultation entry to the log
                ' for this service and its customer.
                AppGlobals.Connection.GuardarBitacora(dcTipoObjeto.Servicio, Me.Indice, GetCustomerCodeControl().IndiceCliente, String.Empty, Empresa, grTipoBitacora.Consulta)

            ' Tab 2 only receives focus on its profile control; no data is queried.
            Case 2
                AppGlobals.Functions.DarFoco(GetProfile(), False)

        End Select

        ' Every index that reaches this point, including indices with no case of their own, is
        ' marked as loaded and not being modified, so later calls stop at the guard.
        ObtenerFichas().BotonModificando(indiceBoton) = False
        ObtenerFichas().BotonCargado(indiceBoton) = True
    End Sub
#End Region
#End Region
End Class
