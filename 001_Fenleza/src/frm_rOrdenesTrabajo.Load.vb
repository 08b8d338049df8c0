' Builds and drives a work-order report screen on top of frmDatos. Cargar stores the option code
' and runs BuildScreen(0). BuildScreen fills the toolbar, moves the tab panels, loads one value
' entry per sheet row from the database, and creates _reportProfile. It also sets up the two
' command bars of selection lists, the grid columns and the phase list. Only after that does
' Cargar finish the base load and fill the header panel. Cargar must run before RefreshLists or
' FichaClick, because the lists, the grid and _reportProfile only exist once BuildScreen has run.
Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

#Region "*** VARIABLES ***"

    Friend WithEvents chkGeneral As CheckBox
    Friend WithEvents RadioOption1 As RadioButton
    Friend WithEvents RadioOption2 As RadioButton
    Friend WithEvents RadioOption3 As RadioButton
    Friend WithEvents RadioOption4 As RadioButton

#End Region

#Region "*** PROPIEDADES ***"

#End Region

    ''' <summary>
    ''' Keeps a fixed order: base load, then option code, then screen build, then header. Later
    ''' steps read fields that earlier steps set.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        ' Runs first so the base form state is in place before BuildScreen reads Empresa and
        ' Indice.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Must be set before BuildScreen. That method passes _optionCode to _reportProfile.Cargar
        ' and checks it against 1 to limit the personnel list.
        _optionCode = Opcion4

        ' Creates _reportProfile, so it has to come before the header line below, which reads
        ' _reportProfile.NombreReporte.
        BuildScreen(0)


        Me.TerminarCarga(False)


        ' The header height is fixed before BuildSidebarPanel lays out its contents inside it.
        ObtenerPanelCabecera().Height = 65

        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)

        ' Writes the report profile's name into a header control that is looked up by a key from
        ' StringTable.
        Call AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)

        Call OcultarConfig()

    End Sub

    ''' <summary>
    ''' This fixed key names the screen to the toolbar, grid-column and language helpers, so
    ''' changing it changes every lookup made with Nombre.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Fenleza.frm_rOrdenesTrabajo"
        End Get
    End Property

    ''' <summary>
    ''' Handles a tab click. It puts focus on the grid for content 1, makes sure the save button is
    ''' shown, then hands off to the base handler.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Only content index 1 gets extra handling. Any other index just falls through to the save
        ' check.
        Select Case IndiceContenido
            Case 1
                Call AppGlobals.Functions.DarFoco(GetGrid(), False)

        End Select

        ' The save button is shown again on every tab click, whichever tab was chosen.
        If Not Me.GuardarVisible Then

            Call MostrarGuardar(True)

        End If

        ' Cancelar is passed by reference, so any value the base handler sets reaches the caller.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub


#Region "*** CARGA ***"
    ''' <summary>
    ''' Only stage 0 is handled. Any other etapa value leaves the screen untouched.
    ''' </summary>
    Private Sub BuildScreen(ByVal etapa As Long)

        Select Case etapa

            Case 0

                Dim mFicha As objFichas.Fichas
                mFicha = ObtenerFichas()

                ' Adds the general tab button for this screen before the tabs are registered with
                ' EstablecerFichas.
                Call AppGlobals.AddToolStripButtonFor(Nombre, mFicha, c_CamGeneral, 1, c_CamGeneral, "", 1, Nothing, Nothing, 1)
                Call EstablecerFichas(mFicha)

                Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)


                ' The guard keeps the buttons from being added a second time when the toolstrip
                ' already has items.
                If GetToolStrip().Items.Count = 0 Then

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Guardar", "")

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), cns_OtAprobada, 33, cns_OtAprobada, "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), "Siguiente", 14, "bluebutton_enpreview", "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Eliminar", "")

                    Call AppGlobals.AddToolStripButton(Me.Nombre, GetToolStrip(), cns_rptPerfilNuevo, 1, "both", "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripButton(Me.Nombre, GetToolStrip(), cns_rptPerfilModificar, 2, "both", "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripButton(Me.Nombre, GetToolStrip(), cns_rptPerfilAplicar, 3, "both", "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Actualizar", "")

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), "", 15, "", "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Seguimiento", "")

                    Call AppGlobals.AddReportMenuItems(GetToolStrip(), AddressOf BarraBotonClick, "")
                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), cns_rptVistaNuevo, 31, cns_rptVistaNuevo, "", 0, AddressOf BarraBotonClick, "", 1)

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Imprimir", "")

                    ' The "Consulta" button has no handler. The Excel, mail and history buttons
                    ' below name "Consulta" as their parent and use level 3 instead of 2, so they
                    ' hang under it as a drop-down.
                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), "Consulta", 51, "", "", 0, Nothing, "", 2)

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), cns_rptImprimirExcel, 34, "Excel", "", 0, AddressOf BarraBotonClick, "Consulta", 3)

                    Call AppGlobals.AddToolStripSeparator(GetToolStrip(), "Configuración de excel", "Consulta")

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), cns_rptMail, 6, "Correo electrónico", "", 0, AddressOf BarraBotonClick, "Consulta", 3)

                    Call AppGlobals.AddToolStripButton("", GetToolStrip(), "Histórico", 35, "", "", 0, AddressOf BarraBotonClick, "Consulta", 3)

                End If


                Dim indiceControl As Integer = 0

                ' Moving a panel to Panel02 removes it from Me.Controls and shifts the later
                ' controls down one index. Stepping indiceControl back keeps the next control from being
                ' skipped. A While loop is used because it reads Controls.Count again on every
                ' pass, and a For bound would not.
                While indiceControl <= Me.Controls.Count - 1

                    Dim objObjeto As Control = Me.Controls(indiceControl)

                    ' Only panels whose name contains cns_ficha are moved. They start hidden and
                    ' are placed on top inside Panel02.
                    If (TypeOf objObjeto Is Panel AndAlso objObjeto.Name.Contains(cns_ficha)) Then

                        objObjeto.BackColor = AppGlobals.ColorPalette.FondoMarco
                        objObjeto.Parent = GetPanel02()
                        objObjeto.Hide()
                        objObjeto.BringToFront()
                        ' Example: panels sit at indexes 3 and 4. Moving index 3 makes the old
                        ' index 4 become 3. The counter drops to 2 and then rises to 3, so that
                        ' panel is still checked.
                        indiceControl -= 1
                    End If

                    indiceControl += 1
                End While

                ' Rebuilt on each stage-0 run with one entry per sheet row. The entry keeps the
                ' sheet ID and name and leaves the other text fields empty.
                _cellValues = New Collection()

                ' The query text is the fixed SQL with Empresa appended. Using disposes the
                ' DataTable once the rows are copied.
                Using datosHojas As DataTable = AppGlobals.Connection.Consultar(cns_sqlHojas & Empresa & " ", True)

                    For Each rowHoja As DataRow In datosHojas.Rows

                        ' CLng and CStr throw if either column is DBNull, which aborts the whole
                        ' screen build.
                        _cellValues.Add(New DrataLor.Estructuras.celValores(CLng(rowHoja(cns_columFIH_ESH_ID)), CStr(rowHoja(cns_columFIH_ESH_NOM_ID)), "", "", "", "", "", ""))

                    Next

                End Using


                ' Handlers are attached before Cargar and CargarReporte, so events the profile
                ' raises while loading already reach this form.
                _reportProfile = New DrataLor.frmPerfilreporte()

                AddHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
                AddHandler _reportProfile.CambiarReporte, AddressOf ProcessReportRequest
                AddHandler _reportProfile.Modificado, AddressOf SetButtonsEnabled

                Call _reportProfile.Cargar(_reportName, Empresa, _optionCode)
                Call _reportProfile.CargarReporte(-Indice)

                Call GetSearchBox().Cargar(True)

                ' Each AgagregarComando call that returns a list is kept in a field. RefreshLists
                ' reloads those fields later, so a list added here without a field is not
                ' refreshed.
                With GetCommandBar01()
                    Call .Iniciar(My.Application.Info, Empresa, Nombre, GetPanel02(), tltAyuda)

                    Call .AgregarComando("Grupo", 7, 100, "")

                    'personal
                    ListaPersonal = .AgregarComando(AddressOf GeneralHabilitado, cns_Personal, 1, CType(27, DrataLor.Estructuras.tsgTipoSeleccion), "Personal", True, _reportProfile, 150, "", False)

                    ListaSecundaria = .AgregarComando(AddressOf GeneralHabilitado, "Autoria", 2, CType(25, DrataLor.Estructuras.tsgTipoSeleccion), "", True, _reportProfile, 100, "", False)

                    ListaTerciaria = .AgregarComando(AddressOf GeneralHabilitado, "Supervisión", 3, CType(53, DrataLor.Estructuras.tsgTipoSeleccion), "", True, _reportProfile, 120, "", False)

                    ListaFases = .AgregarComando(AddressOf GeneralHabilitado, "Planificación", 11, CType(0, DrataLor.Estructuras.tsgTipoSeleccion), "", False, _reportProfile, 100, "", False)

                    Call .AgregarComando(cns_rgrGrupo2, 8, 120, "")

                    ' Unselecting a phase in ListaFases calls SetColumnVisibility, which ties that
                    ' list to the grid columns.
                    AddHandler ListaFases.UnSeleccionado, AddressOf SetColumnVisibility
                End With

                With GetCommandBar02()


                    ' This bar starts with Me.Name while command bar 01 uses Nombre, so the two
                    ' bars are registered under different keys.
                    Call .Iniciar(My.Application.Info, Empresa, Me.Name, GetPanel02(), tltAyuda)
                    ListaAcciones = .AgregarComando(AddressOf GeneralHabilitado, "Fecha", 5, CType(55, DrataLor.Estructuras.tsgTipoSeleccion), "", True, _reportProfile, 100, "", False)
                    ListaNotas = .AgregarComando(AddressOf GeneralHabilitado, cns_OtImportanciaTitulo, 9, CType(56, DrataLor.Estructuras.tsgTipoSeleccion), "", True, _reportProfile, 100, "", False)

                    ListaDocumentos = .AgregarComando(AddressOf GeneralHabilitado, cns_egtNombre, 4, CType(68, DrataLor.Estructuras.tsgTipoSeleccion), "", False, _reportProfile, 150, "", False)
                    ListaHistorial = .AgregarComando(AddressOf GeneralHabilitado, "Horas Realizadas", 10, CType(57, DrataLor.Estructuras.tsgTipoSeleccion), "", True, _reportProfile, 150, "", False)
                    Call .AgregarComando("Vigencia", 12, 120, "")
                    ListaEstados = .AgregarComando(AddressOf GeneralHabilitado, cns_gActivo, 13, CType(15, DrataLor.Estructuras.tsgTipoSeleccion), "", False, _reportProfile, 100, "", False)
                End With

                ' The date selector shares _reportProfile with the lists, then loads itself into
                ' Panel1.
                Call GetDateSelector().Iniciar(My.Application.Info, Empresa, _reportProfile, "", False)
                Call GetDateSelector().Cargar(Panel1)


                GetTabHost().TabPages(cns_dgwCriterio).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Criterio", 1, "")

                ' The fixed columns are added in this order, so their indexes follow it. The sheet
                ' columns added in the loop below always come after them.
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), "0", 0, 200, DataGridViewContentAlignment.MiddleRight, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), "19", 25, 60, DataGridViewContentAlignment.MiddleRight, CType(6, DrataLor.Estructuras.tvTipoCampo), 0, "")



                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N01_PERSONAL, 15, 70, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N36_PERSONAL_AUTORIA, 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N03_PERSONAL_SUPERVISION, 45, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N02_PERSONAL_PROPONE, 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")

                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N11_GRUPO_REALIZADA_POR, 46, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N05_FECHA, 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N14_ESTADO, 20, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N08_OT_APROBADA, 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N09_IMPORTANCIA, 21, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")

                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), "Columna12", 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")

                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N56_OT_TOTAL_HORAS_REALIZADAS, 22, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")

                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_actVigencia, 23, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")

                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_rPerfiles, 41, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_N58_DESCRIPCION, 42, 100, DataGridViewContentAlignment.MiddleCenter, CType(2, DrataLor.Estructuras.tvTipoCampo), 0, "")


                ' Adds one right-aligned column per sheet. Example: a sheet with Indice 7 and name
                ' "Alfa" gives the column cns_colValores & "7", whose header is the translated
                ' text plus ":Alfa".
                For Each currH As DrataLor.Estructuras.celValores In _cellValues


                    Call AppGlobals.AddGridColumn(Me.Nombre, GetGrid(), cns_colValores & CStr(currH.Indice), 0, 100, DataGridViewContentAlignment.MiddleRight, CType(6, DrataLor.Estructuras.tvTipoCampo), 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "255", 24, "") + ":" + currH.ColN(1))

                    ' ColumnCount - 1 is the column just added. Its Tag keeps the sheet ID so the
                    ' column can be matched back to its sheet.
                    GetGrid().Columns(GetGrid().ColumnCount - 1).Tag = currH.Indice

                Next

                GetGrid().ColumnHeadersHeight = 45


                GetClientCodeEditor().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Cliente, False, False)
                GetClientCodeEditor().MostrarRazonSocial = True

                LoadRadioButtonStates()

                ' Must be a new collection before GetOrCreateFilter runs below, which creates or
                ' reuses a filter entry inside it.
                _filterTotals = New Collection

                ' Fills the phase list by hand from the header texts of the filter grid columns.
                ' Each item's key is the column index, so a choice maps straight to a column.
                ' Columns with an empty header are skipped.
                With ListaFases

                    .IniciarCargaManual()
                    Dim datosC As DrataLor.Estructuras.celTotalFiltro = GetOrCreateFilter(cns_OtAprobada, "", 2, False)

                    For Each currC As DataGridViewColumn In datosC.Filtro.Columns

                        Dim currNombre As String = currC.HeaderText

                        If currNombre.Length > 0 Then
                            Call .AgregarElementoManual(currC.Index, currNombre, 0)
                        End If

                    Next

                    ' Runs once the headers have been read, still inside the manual load, before
                    ' TerminarCargaManual closes it.
                    Call ClearFilterTotals(True)

                    .TerminarCargaManual()

                End With

                ' With option code 1, the personnel button is hidden and the list holds only the
                ' current user. The user's personnel index for this Empresa is the key.
                If _optionCode = 1 Then
                    GetCommandBar01().BotonMostrado(cns_Personal, False)

                    ListaPersonal.IniciarCargaManual()
                    ListaPersonal.AgregarElementoManual(LicenseManager.CurrentUser.IndicePersonal(Empresa), LicenseManager.CurrentUser.Nombre, 0)
                    ListaPersonal.TerminarCargaManual()
                End If

                ' Hooks the profile's change events onto these four panels. EstadoGuardar(False)
                ' then clears the saved-state flag that the setup above may have raised.
                _reportProfile.AgregarEventos(GetPanel06())
                _reportProfile.AgregarEventos(GetPanel05())
                _reportProfile.AgregarEventos(GetPanel09())
                _reportProfile.AgregarEventos(GetPanel10())
                _reportProfile.EstadoGuardar(False)


        End Select

    End Sub

    ''' <summary>
    ''' Reloads every stored list from both command bars, then the date selector, then the
    ''' radio-button state. It must only run after BuildScreen(0), since the list fields are empty
    ''' before then.
    ''' </summary>
    Private Sub RefreshLists()

        ListaPersonal.Recargar()
        ListaSecundaria.Recargar()
        ListaTerciaria.Recargar()
        ListaFases.Recargar()

        ListaAcciones.Recargar()
        ListaNotas.Recargar()
        ListaDocumentos.Recargar()
        ListaHistorial.Recargar()


        ListaEstados.Recargar()

        GetDateSelector().Recargar()

        LoadRadioButtonStates()

    End Sub

#End Region

End Class
