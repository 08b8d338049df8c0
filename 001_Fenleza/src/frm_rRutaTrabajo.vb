' Groups time records by day for the report chosen in a list, draws them through a script page
' hosted in a WebBrowser, and lists each day in a summary grid and its entries in a detail grid.
' Cargar sets the type first, and CargarPrincipal then wires the toolbar, the profile form, the
' date selector, the report list, the grid columns and the colour palette. It loads the page only
' when the stored license state allows it. CalcularReporte rebuilds the shared Detalles dictionary
' and ListaDetalles list in one of two modes, chosen by a profile value. It sends each entry to
' the page and keeps the number the page returns. Selecting a summary row asks the page for a
' total and refills the detail grid, whose rows can be reordered and written to the database with
' Ejecutar.
Imports DrataLor
Imports objUbicacion

Public Class frm_rRutaTrabajo
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Type byte taken from Opcion4 in Cargar and handed to the profile form when CargarPrincipal
    ''' loads it. It stays 0 until Cargar runs.
    ''' </summary>
    Private miTipo As Byte = 0

    ''' <summary>
    ''' Profile path passed to FormularioPerfil.Cargar. It is fixed for the life of the form.
    ''' </summary>
    Private RutaPerfil As String = StringDecoder.GetString(-943522375)

    ''' <summary>
    ''' Profile form that holds the saved report settings. Its LeerValor decides which report mode
    ''' runs, which radio button is checked and how summary rows map to days, so it must exist
    ''' before any report is calculated or shown.
    ''' </summary>
    Private FormularioPerfil As frmPerfilreporte

    ''' <summary>
    ''' Palette used round-robin for the day rows and their chart series. CargarPrincipal fills it
    ''' once with seven colours, so the eighth day reuses the first colour.
    ''' </summary>
    Private Colores As New List(Of Drawing.Color)

    ''' <summary>
    ''' Browser that hosts the chart page. Only CargarMapa creates it, and CalcularReporte returns
    ''' at once while it is Nothing.
    ''' </summary>
    Private wbJava As WebBrowser
    ''' <summary>
    ''' Day groups keyed by the text of a date value, used to merge entries from several queries
    ''' into one RouteDay per key. It is replaced with a new instance on every calculation.
    ''' </summary>
    Private Detalles As Dictionary(Of String, RouteDay)
    ''' <summary>
    ''' Sorted copy of the Detalles values. Its index matches the summary grid row index in document
    ''' mode, and that index minus one in line mode, where row 0 is the all-days row.
    ''' </summary>
    Private ListaDetalles As List(Of RouteDay)

    ''' <summary>
    ''' Scripting object given to the page. Its events call AbrirOrden and SeleccionarLinea, and
    ''' BorrarPrincipal removes those handlers.
    ''' </summary>
    Private MapaJava As clsUbicacion.EventosJava

    ''' <summary>
    ''' One record shown in the chart and the detail grid. In document mode Quantity and Amount
    ''' decide whether the entry is charted. Result holds the number the page script returns for it.
    ''' RowId is only filled by the second document-mode query and becomes the detail row Tag that
    ''' the move and write-back buttons need.
    ''' </summary>
    Private NotInheritable Class RouteEntry
        Public Quantity As Double = 0.0
        Public Amount As Double = 0.0
        Public ObjectType As Long = 0
        Public ObjectId As Long = 0
        Public Description As String = String.Empty
        Public Timestamp As Date
        Public Duration As Long = 0
        Public [Date] As Date
        Public WorkflowLineId As Long = 0
        Public ReferenceText As String = String.Empty
        Public ReferenceCode As String = String.Empty
        Public LogType As Long = 0
        Public Result As Long = 0
        Public RowId As Long = 0
    End Class

    ''' <summary>
    ''' All entries that share one Detalles key. Day is set to the date value that created the key,
    ''' and the sort comparers order days by it.
    ''' </summary>
    Private NotInheritable Class RouteDay
        Public Entries As New List(Of RouteEntry)
        Public Day As Date
    End Class

    ''' <summary>
    ''' The base class loads first. miTipo is then set before CargarPrincipal, because the profile
    ''' form is loaded with it there. The header panel is resized and filled only after
    ''' TerminarCarga.
    ''' </summary>
    Public Overloads Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        miTipo = CByte(Opcion4)

        CargarPrincipal(0)

        TerminarCarga(False)

        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), String.Empty, 0)
        OcultarConfig()
    End Sub

    ''' <summary>
    ''' Form name used as the key when toolbar buttons, command-bar commands and grid columns are
    ''' registered.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943521962)
        End Get
    End Property

    ''' <summary>
    ''' The save buttons are made visible before the base class handles the tab click, so the base
    ''' handling sees them shown.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        'En caso de no estar habilitado el proceso mostrar los botones
        If Not GuardarVisible Then MostrarGuardar(True)

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub


    ''' <summary>
    ''' Builds the whole form once. It does nothing unless called with 0, which is the value Cargar
    ''' passes.
    ''' </summary>
    Private Sub CargarPrincipal(ByVal Nada As Long)
        If Nada = 0 Then
            Dim Fichas As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
            EstablecerFichas(Fichas)

            ' The separator and the calculate button are added only when the title strip is empty,
            ' so running this again does not duplicate them. BotonClick matches this button's name
            ' to start CalcularReporte.
            If TitleStrip.Items.Count = 0 Then
                AppGlobals.AddToolStripSeparator(TitleStrip, StringDecoder.GetString(-943663200), String.Empty)
                AppGlobals.AddToolStripButton(String.Empty, TitleStrip, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            End If

            'Mover los paneles flotantes al panel general
            Dim I As Integer = 0
            Do While I <= Me.Controls.Count - 1
                Dim MiControl As Control = Me.Controls(I)
                If TypeOf MiControl Is Panel Then
                    If MiControl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                        MiControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        MiControl.Parent = MainPanel
                        MiControl.Hide()
                        MiControl.BringToFront()
                        I -= 1
                    End If
                End If
                I += 1
            Loop

            ' The profile form is created and loaded before the command bar, the date selector and
            ' ActualizarTipos, because all three read from it. The GeneralHabilitado handler
            ' attached here is detached in BorrarPrincipal.
            FormularioPerfil = New frmPerfilreporte()
            AddHandler FormularioPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
            FormularioPerfil.Cargar(RutaPerfil, Empresa, miTipo)
            FormularioPerfil.CargarReporte(-Indice)

            'Instanciar las funciones
            With CommandBar
                ' Registers two commands. When one is applied, CommandBar raises BotonAplicado,
                ' and AgregarLinea shows the moved floating panel whose name ends with the command
                ' name.
                .Iniciar(My.Application.Info, Empresa, Me.Nombre, MainPanel, tltAyuda)
                .AgregarComando(StringDecoder.GetString(-943587173), 1, 100, String.Empty)
                .AgregarComando(StringDecoder.GetString(-943597642), 2, 120, String.Empty)
            End With

            DatePanel.BackColor = AppGlobals.ColorPalette.FondoMarco

            ' The date selector is bound to the profile form. Its FechaIni and FechaFin later
            ' bound every report query.
            Me.DateSelector.Iniciar(My.Application.Info, Me.Empresa, FormularioPerfil, String.Empty, False)
            Me.DateSelector.Cargar(DatePanel)
            Me.DateSelector.OcultarMasUnMes()

            ' Adds one list item per query row, with the numeric id kept as the item's index and a
            ' decoded name as its text. The list is sorted once it is filled, and the selected
            ' item's index becomes the filter for every report query.
            Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943521921) & 12 & StringDecoder.GetString(-943522193), True)
                ReportList.Items.Clear()
                For Each Ren As DataRow In Tabla.Rows
                    ReportList.Items.Add(New Estructuras.celValores(CLng(Ren(StringDecoder.GetString(-943717056))), LicenseManager.DecodeCipherText(CStr(Ren(StringDecoder.GetString(-943717850)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next
            End Using
            ReportList.Sorted = True
            ActualizarTipos()

            'Abrir formularios por perfil
            Me.FormularioPerfil.AgregarEventos(Me.RadioPanel)
            ' Connects the mode radio buttons to the profile form and starts with saving disabled.
            Me.FormularioPerfil.EstadoGuardar(False)

            ' The summary grid gets a colour swatch, the day and an entry count. The detail grid
            ' gets type, description, result and two time columns, and CalcularReporte shows only
            ' the time column of the current mode.
            Me.SummaryGrid.ColumnCount = 0
            AppGlobals.AddGridColumn(Nombre, Me.SummaryGrid, StringDecoder.GetString(-943522146), 1, 30, DataGridViewContentAlignment.NotSet, 2, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.SummaryGrid, StringDecoder.GetString(-943706139), 2, 80, DataGridViewContentAlignment.NotSet, 7, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.SummaryGrid, StringDecoder.GetString(-943522141), 3, 60, DataGridViewContentAlignment.MiddleCenter, 2, 0, String.Empty)
            Me.SummaryGrid.ColumnHeadersHeight = 24

            Me.DetailGrid.ColumnCount = 0
            AppGlobals.AddGridColumn(Nombre, Me.DetailGrid, StringDecoder.GetString(-943691963), 1, 100, DataGridViewContentAlignment.NotSet, 2, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.DetailGrid, StringDecoder.GetString(-943706135), 2, 80, DataGridViewContentAlignment.NotSet, 2, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.DetailGrid, StringDecoder.GetString(-943522127), 5, 80, DataGridViewContentAlignment.MiddleRight, 2, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.DetailGrid, StringDecoder.GetString(-943522111), 3, 80, DataGridViewContentAlignment.MiddleCenter, 12, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.DetailGrid, StringDecoder.GetString(-943522092), 4, 80, DataGridViewContentAlignment.MiddleCenter, 12, 0, String.Empty)
            Me.DetailGrid.Columns(StringDecoder.GetString(-943522111)).Visible = False
            Me.DetailGrid.Columns(StringDecoder.GetString(-943522092)).Visible = False

            Colores.Add(Drawing.Color.Red)
            Colores.Add(Drawing.Color.Green)
            Colores.Add(Drawing.Color.Blue)
            Colores.Add(Drawing.Color.Yellow)
            Colores.Add(Drawing.Color.Orange)
            Colores.Add(Drawing.Color.Purple)
            Colores.Add(Drawing.Color.Pink)

            ' The chart page is only built when the stored license state already equals Generales.
            ' Otherwise the user is asked whether to switch to it, and wbJava stays Nothing for
            ' this session, so every later calculation returns early.
            If StartupRegistry.ReadStoredState() <> StartupRegistry.LicenseLevel.Generales Then
                If MsgBox(StringDecoder.GetString(-943675092), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925)) = MsgBoxResult.Yes Then
                    ' If saving the new state succeeds, the user is told, a statement carrying the
                    ' current user's ID is executed and End stops the whole application, so
                    ' nothing after it runs. If saving fails, only a message is shown.
                    If StartupRegistry.SaveState(StartupRegistry.LicenseLevel.Generales) Then
                        MsgBox(StringDecoder.GetString(-943674925), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943675316) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943703518), False)

                        End
                    Else
                        MsgBox(StringDecoder.GetString(-943675295), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    End If
                End If
            Else
                CargarMapa()
            End If
            ' Button images come from the shared icon list. The reorder panel stays hidden until
            ' document mode shows it. DeleteButton stays disabled until a detail row is moved.
            Me.MoveUpButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943647860))
            Me.MoveDownButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943647888))
            Me.DeleteButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943681577))

            ButtonPanel.Visible = False
            Me.DeleteButton.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Reloads the date selector and then re-syncs the mode radio button with the profile value.
    ''' </summary>
    Private Sub ActualizarPerfil()
        With DateSelector
            .Recargar()
            ActualizarTipos()
        End With
    End Sub

    ''' <summary>
    ''' Checks each radio button in RadioPanel whose Tag equals the saved mode value, which is read
    ''' with a default of 1. If no Tag matches, no button is changed.
    ''' </summary>
    Private Sub ActualizarTipos()
        For Each MiControl As Control In RadioPanel.Controls
            If TypeOf MiControl Is RadioButton Then
                If CInt(FormularioPerfil.LeerValor(StringDecoder.GetString(-943585778), 1)) = CInt(MiControl.Tag) Then
                    DirectCast(MiControl, RadioButton).Checked = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A disposed form ignores clicks. The base class handles the click first, and only the
    ''' calculate button added in CargarPrincipal starts a new report.
    ''' </summary>
    Protected Overrides Sub BotonClick(mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                CalcularReporte()
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing if the form never finished loading. The map handlers are removed only when
    ''' CargarMapa created MapaJava. The profile form's events are detached before it is disposed,
    ''' and the base cleanup runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Cargado = False Then Exit Sub
        If Not MapaJava Is Nothing Then
            RemoveHandler MapaJava.eventoAbrirOrden, AddressOf AbrirOrden
            RemoveHandler MapaJava.eventoSeleccionarLinea, AddressOf SeleccionarLinea
        End If

        Me.FormularioPerfil.QuitarEventos(Me.RadioPanel)
        'Quitar evento para informar que se guardo el reporte
        RemoveHandler Me.FormularioPerfil.GeneralHabilitado, AddressOf GeneralHabilitado
        Me.FormularioPerfil.Dispose()

        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' If the profile report still has no name when the form closes, it is saved before the base
    ''' class handles closing.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Me.FormularioPerfil.NombreReporte.Length = 0 Then Me.FormularioPerfil.GuardarReporte()
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub


    ''' <summary>
    ''' Recomputes the whole report: it hides the floating panels, checks that the page and a report
    ''' are available, rebuilds the day groups in the mode read from the profile, and then refreshes
    ''' the selected chart section and detail grid.
    ''' </summary>
    Private Sub CalcularReporte()
        OcultarPaneles(True)
        'Si no se encuentra el navegador no se puede mostrar la gráfica
        If wbJava Is Nothing Then Exit Sub

        If Me.ReportList.SelectedIndex = -1 Then Exit Sub
        Dim MiOpcion As Integer = CInt(FormularioPerfil.LeerValor(StringDecoder.GetString(-943585778), 1))

        'Espera del proceso
        Espera_Cargar(True)

        'Preparar las listas
        If Not Detalles Is Nothing Then Detalles.Clear()
        ' Both containers are cleared and replaced with new instances, so each calculation starts
        ' empty and no entries from the previous selection remain.
        Detalles = New Dictionary(Of String, RouteDay)
        If Not ListaDetalles Is Nothing Then ListaDetalles.Clear()
        ListaDetalles = New List(Of RouteDay)

        ' Clears the page's chart before any new series is sent.
        LimpiarColumnas(StringDecoder.GetString(-943522055))

        Me.DetailGrid.Columns(StringDecoder.GetString(-943522111)).Visible = False
        Me.DetailGrid.Columns(StringDecoder.GetString(-943522092)).Visible = False
        Me.ButtonPanel.Visible = False
        ' Mode 1 runs the line report and mode 2 the document report, and each reveals its own
        ' time column. Only mode 2 shows the reorder panel. Any other value computes nothing and
        ' leaves both lists empty.
        Select Case MiOpcion
            Case 1
                CalcularReporteLinea()
                Me.DetailGrid.Columns(StringDecoder.GetString(-943522092)).Visible = True
            Case 2
                CalcularReporteDocumento()
                Me.DetailGrid.Columns(StringDecoder.GetString(-943522111)).Visible = True
                Me.ButtonPanel.Visible = True
        End Select

        Espera_Cargar(False)
        ' AccionCambiarTiempo selects the chart section for the summary row restored by
        ' SeleccionarUltimo and fills the detail grid.
        AccionCambiarTiempo()
    End Sub

    ''' <summary>
    ''' Document mode. It joins the rows of a type-1003 query with time rows whose id list contains
    ''' the selected report, keeps only those linked through a workflow line to a flagged model
    ''' document, groups everything by day and sends each valued entry to the page.
    ''' </summary>
    Private Sub CalcularReporteDocumento()
        'Cargar información de la base de datos
        Dim FechaIni As Date = Me.DateSelector.FechaIni
        Dim FechaFin As Date = Me.DateSelector.FechaFin

        'Variables
        Dim Indice As Integer = 0
        ' The selected report's index. It filters the queries and is the id that each time row's
        ' token list must contain.
        Dim Tiempo As Long = DirectCast(ReportList.SelectedItem, Estructuras.celValores).Indice

        ' Each row of the 1003 query becomes an entry grouped under the text of its full date-time
        ' value, not just the day. Two rows of one day with different times therefore form
        ' separate RouteDay groups. Date and Timestamp come from the same column.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943523572) & 1003 & StringDecoder.GetString(-943523380) & AppGlobals.Functions.FechaMySQL(FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaFin, True) & StringDecoder.GetString(-943523335) & DirectCast(ReportList.SelectedItem, Estructuras.celValores).Indice & StringDecoder.GetString(-943523828), True)
            For Each fila As DataRow In Tabla.Rows
                Dim Ingreso As Date = CDate(fila(StringDecoder.GetString(-943716409)))
                Dim Renglon As New RouteEntry With {
                    .[Date] = CDate(fila(StringDecoder.GetString(-943717029))),
                    .ObjectType = CLng(fila(StringDecoder.GetString(-943715989))),
                    .Quantity = CDbl(fila(StringDecoder.GetString(-943644025))),
                    .Amount = CDbl(fila(StringDecoder.GetString(-943644011))),
                    .Timestamp = CDate(fila(StringDecoder.GetString(-943717029))),
                    .LogType = CLng(fila(StringDecoder.GetString(-943717442)))
                }
                If Not Detalles.ContainsKey(Ingreso.ToString) Then
                    Detalles.Add(Ingreso.ToString, New RouteDay)
                    Detalles(Ingreso.ToString).Day = Ingreso
                End If
                Detalles(Ingreso.ToString).Entries.Add(Renglon)
            Next
        End Using

        ' Time rows within the date range. Each one is checked against the selected id before
        ' anything else is queried for it.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943523822) & AppGlobals.Functions.FechaMySQL(FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaFin, True) & StringDecoder.GetString(-943523626) & Tiempo & StringDecoder.GetString(-943523595), True)
            For Each fila As DataRow In Tabla.Rows
                Dim TiempoValido As Byte = 0
                Dim LineaDocumento As Long = 0

                'Horas efectivas
                If CStr(fila(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & Tiempo & StringDecoder.GetString(-943683999)) Then
                    Dim Tiempos = Split(CStr(fila(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                    If Tiempos.Length > 0 Then
                        For xy = 0 To Tiempos.Length - 1
                            If Tiempos(xy).Length > 0 Then
                                Dim TiempoIndice = ObtenerTiempoIndice(Tiempos(xy))
                                If TiempoIndice = Tiempo Then
                                    TiempoValido = 1
                                End If
                            End If
                        Next
                    End If
                End If

                ' Rows whose type column equals 2 are dropped even when the id matches. TieneM4
                ' can only be set by a workflow-line row whose activity type is 0 and whose model
                ' document is an associated log or an estimate. Every other row is skipped.
                If TiempoValido = 1 AndAlso CByte(fila(StringDecoder.GetString(-943717442))) <> 2 Then
                    Dim TieneM4 As Byte = 0
                    Select Case CType(fila(StringDecoder.GetString(-943717029)), Estructuras.dcTipoObjeto)
                        Case Estructuras.dcTipoObjeto.LineaFlujoTrabajo
                            Using LFT As New clsLineaFlujoTrabajo(CLng(fila(StringDecoder.GetString(-943717296))), AppGlobals.Connection)
                                If LFT.TipoActividad = 0 Then
                                    'Consultar el documento modelo
                                    Select Case LFT.TipoDocumentoModelo
                                        Case Estructuras.dcTipoObjeto.BitacoraAsociada
                                            ' The model document is looked up by its index. Only
                                            ' when its flag column is 1 is the row kept, and the
                                            ' document line id is taken from it. If the model
                                            ' document is not found, the row is skipped.
                                            Using Modelo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943523040) & LFT.IndiceDocumentoModelo, True)
                                                If Modelo.Rows.Count > 0 Then
                                                    Dim filaModelo As DataRow = Modelo.Rows(0)
                                                    If CByte(filaModelo(StringDecoder.GetString(-943704769))) = 1 Then
                                                        TieneM4 = 1
                                                        LineaDocumento = CLng(filaModelo(StringDecoder.GetString(-943700982)))
                                                    End If
                                                    filaModelo = Nothing
                                                End If
                                            End Using
                                        Case Estructuras.dcTipoObjeto.Estimacion
                                            Using Modelo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943522989) & LFT.IndiceDocumentoModelo, True)
                                                If Modelo.Rows.Count > 0 Then
                                                    Dim filaModelo As DataRow = Modelo.Rows(0)
                                                    If CByte(filaModelo(StringDecoder.GetString(-943561381))) = 1 Then
                                                        TieneM4 = 1
                                                        LineaDocumento = CLng(filaModelo(StringDecoder.GetString(-943700982)))
                                                    End If
                                                    filaModelo = Nothing
                                                End If
                                            End Using
                                    End Select
                                End If
                                ' The workflow line is kept in LineaFlujoTrabajo so that the entry
                                ' built below takes its model document index and type from it.
                                LineaFlujoTrabajo = LFT
                            End Using
                    End Select

                    If TieneM4 = 1 Then
                        Dim cantidad As Double = 0.0
                        Dim importe As Double = 0.0
                        'Tomar la información de la línea del documento
                        Using Linea As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943522929) & LineaDocumento & StringDecoder.GetString(-943669785) & Estructuras.dcTipoObjeto.LineaDocumento, True)
                            ' When the document line is not found, cantidad and importe stay 0.0. The entry
                            ' is then not charted and is greyed in the detail grid.
                            If Linea.Rows.Count > 0 Then
                                Dim filaLinea As DataRow = Linea.Rows(0)
                                cantidad = CDbl(filaLinea(StringDecoder.GetString(-943716409)))
                                importe = CDbl(filaLinea(StringDecoder.GetString(-943717850)))
                                filaLinea = Nothing
                            End If
                        End Using

                        ' Unlike the first query, this key uses only the calendar day, so every
                        ' kept row of one day shares one RouteDay.
                        Dim Fecha As Date = CDate(fila(StringDecoder.GetString(-943716409))).Date

                        Dim Renglon As New RouteEntry With {
                            .[Date] = CDate(fila(StringDecoder.GetString(-943716409))),
                            .ObjectId = LineaFlujoTrabajo.IndiceDocumentoModelo,
                            .ObjectType = LineaFlujoTrabajo.TipoDocumentoModelo,
                            .Quantity = cantidad,
                            .Amount = importe,
                            .Description = CStr(fila(StringDecoder.GetString(-943714839))),
                            .Timestamp = CDate(fila(StringDecoder.GetString(-943716409))),
                            .WorkflowLineId = CLng(fila(StringDecoder.GetString(-943703060))),
                            .ReferenceCode = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943522880)))),
                            .ReferenceText = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943522860)))),
                            .RowId = CLng(fila(StringDecoder.GetString(-943717056)))
                        }

                        If Not Detalles.ContainsKey(Fecha.ToString) Then
                            Detalles.Add(Fecha.ToString, New RouteDay)
                            Detalles(Fecha.ToString).Day = Fecha
                        End If
                        Detalles(Fecha.ToString).Entries.Add(Renglon)
                    End If

                End If
            Next
        End Using

        ' Days are ordered by Day. Entries inside a day keep their query order.
        ListaDetalles.AddRange(Detalles.Values)
        ListaDetalles.Sort(AddressOf OrdenarDetalles)

        ' The current summary selection is saved before the rows are cleared, and
        ' SeleccionarUltimo restores it after they are refilled.
        Dim Ultimo As Integer = 0
        AppGlobals.Functions.ObtenerUltimo(Me.SummaryGrid, Ultimo)
        Me.SummaryGrid.RowCount = 0
        Me.DetailGrid.RowCount = 0
        ' Each day gets a summary row with its colour, day and entry count. Its Tag is 1, so
        ' CargarResumen treats it as a single day.
        For Each R In ListaDetalles
            With Me.SummaryGrid
                .RowCount += 1
                With .Rows(.RowCount - 1)
                    .Cells(StringDecoder.GetString(-943522146)).Style.BackColor = Colores(Indice)
                    .Cells(StringDecoder.GetString(-943522146)).Style.SelectionBackColor = Colores(Indice)
                    .Cells(StringDecoder.GetString(-943705962)).Value = R.Day
                    .Cells(StringDecoder.GetString(-943522824)).Value = R.Entries.Count
                End With
                .Rows(.RowCount - 1).Tag = 1
            End With
            'Generar el id de grafica
            Dim MiGrafica = String.Format(StringDecoder.GetString(-943522826), Me.Colores(Indice).R, Me.Colores(Indice).G, Me.Colores(Indice).B)

            ' Opens a new series on the page for this day.
            LimpiarColumnas(StringDecoder.GetString(-943523312) & MiGrafica & StringDecoder.GetString(-943674404))
            Dim LineaConTiempoEfectivo As Boolean = False

            For Each L In R.Entries
                Dim TiempoEfectivo As Long = 0
                ' An entry is sent only when its quantity or its amount is nonzero. For example,
                ' Quantity 0 and Amount 15.5 is sent, while 0 and 0 is not and keeps Result 0. The
                ' text the page returns must convert with CLng.
                If L.Quantity <> 0.0 Or L.Amount <> 0.0 Then
                    Select Case CType(L.ObjectType, Estructuras.dcTipoObjeto)
                        Case Estructuras.dcTipoObjeto.BitacoraAsociada
                            TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                                StringDecoder.GetString(-943523256) & L.ReferenceCode & StringDecoder.GetString(-943523260) & L.ReferenceText &
                                StringDecoder.GetString(-943523242) & L.Description & StringDecoder.GetString(-943523191) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) &
                                StringDecoder.GetString(-943523179) & L.ObjectId & StringDecoder.GetString(-943717017) & L.ObjectType &
                                StringDecoder.GetString(-943717017) & L.WorkflowLineId & StringDecoder.GetString(-943523168)))
                        Case Estructuras.dcTipoObjeto.Estimacion
                            TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                                StringDecoder.GetString(-943523256) & L.ReferenceCode & StringDecoder.GetString(-943523260) & L.ReferenceText &
                                StringDecoder.GetString(-943523127) & L.Description & StringDecoder.GetString(-943523191) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) &
                                StringDecoder.GetString(-943523179) & L.ObjectId & StringDecoder.GetString(-943717017) & L.ObjectType &
                                StringDecoder.GetString(-943717017) & L.WorkflowLineId & StringDecoder.GetString(-943523168)))
                        Case 1003
                            TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                                StringDecoder.GetString(-943523256) & AppGlobals.Variables.MostrarTipoBitacora(CType(L.LogType, Estructuras.grTipoBitacora)) &
                                StringDecoder.GetString(-943523093) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) & StringDecoder.GetString(-943523074)))
                    End Select
                    ' The flag is set for every valued entry, even when its type matches none of
                    ' the three cases and nothing was sent. The closing command for the day is
                    ' only sent when the flag is set.
                    LineaConTiempoEfectivo = True
                End If
                L.Result = TiempoEfectivo
            Next
            If LineaConTiempoEfectivo Then
                LimpiarColumnas(StringDecoder.GetString(-943528697))
            End If


            ' Advances through the palette and wraps: after the seventh colour, at index 6, Indice
            ' goes back to 0.
            Indice += 1
            If Indice > Colores.Count - 1 Then
                Indice = 0
            End If
        Next
        AppGlobals.Functions.SeleccionarUltimo(Me.SummaryGrid, Ultimo)

        ' Fills the time labels and the detail grid for the restored selection.
        CargarResumen()
    End Sub

    ''' <summary>
    ''' Calcula el reporte de tiempos considerando las lineas de trabajo
    ''' </summary>
    Private Sub CalcularReporteLinea()
        'Cargar información de la base de datos
        Dim FechaIni As Date = Me.DateSelector.FechaIni
        Dim FechaFin As Date = Me.DateSelector.FechaFin
        'Variables
        Dim Indice As Integer = 0

        ' Line mode merges three queries into day groups: the 1003 query shared with document
        ' mode, a 603 query that is the only one to set Duration, and an associated-estimate query
        ' whose Duration stays 0. Each group key is the text of a date column as read, time
        ' included.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943523572) & 1003 & StringDecoder.GetString(-943523380) & AppGlobals.Functions.FechaMySQL(FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaFin, True) & StringDecoder.GetString(-943523335) & DirectCast(ReportList.SelectedItem, Estructuras.celValores).Indice & StringDecoder.GetString(-943523828), True)
            For Each fila As DataRow In Tabla.Rows
                Dim Fechaa As Date = CDate(fila(StringDecoder.GetString(-943716409)))
                Dim Renglon As New RouteEntry With {
                    .[Date] = CDate(fila(StringDecoder.GetString(-943717029))),
                    .ObjectType = CLng(fila(StringDecoder.GetString(-943715989))),
                    .Quantity = CDbl(fila(StringDecoder.GetString(-943644025))),
                    .Amount = CDbl(fila(StringDecoder.GetString(-943644011))),
                    .Timestamp = CDate(fila(StringDecoder.GetString(-943717029))),
                    .LogType = CLng(fila(StringDecoder.GetString(-943717442)))
                }
                If Not Detalles.ContainsKey(Fechaa.ToString) Then
                    Detalles.Add(Fechaa.ToString, New RouteDay)
                    Detalles(Fechaa.ToString).Day = Fechaa
                End If
                Detalles(Fechaa.ToString).Entries.Add(Renglon)
            Next
        End Using

        ' The Description of each entry joins two columns, and the time of day comes from a column
        ' other than the one used for Date. RowId is never set here, so line-mode detail rows get
        ' Tag 0.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943528662) & 603 & StringDecoder.GetString(-943528788) & AppGlobals.Functions.FechaMySQL(FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaFin, True) & StringDecoder.GetString(-943528778) & DirectCast(ReportList.SelectedItem, Estructuras.celValores).Indice & StringDecoder.GetString(-943528742), True)
            For Each fila As DataRow In Tabla.Rows
                Dim Fechaa As Date = CDate(fila(StringDecoder.GetString(-943693843)))

                Dim Renglon As New RouteEntry
                Renglon.[Date] = CDate(fila(StringDecoder.GetString(-943704795)))
                Renglon.ObjectId = CLng(fila(StringDecoder.GetString(-943717056)))
                Renglon.ObjectType = CLng(fila(StringDecoder.GetString(-943717850)))
                Renglon.Quantity = CDbl(fila(StringDecoder.GetString(-943644025)))
                Renglon.Amount = CDbl(fila(StringDecoder.GetString(-943644011)))
                Renglon.Description = CStr(fila(StringDecoder.GetString(-943715989))) & CStr(fila(StringDecoder.GetString(-943715995)))
                Renglon.Timestamp = CDate(fila(StringDecoder.GetString(-943715924)))
                Renglon.Duration = CLng(fila(StringDecoder.GetString(-943528736)))
                Renglon.WorkflowLineId = CLng(fila(StringDecoder.GetString(-943717296)))
                Renglon.ReferenceCode = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943571272))))
                Renglon.ReferenceText = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943522860))))
                If Not Detalles.ContainsKey(Fechaa.ToString) Then
                    Detalles.Add(Fechaa.ToString, New RouteDay)
                    Detalles(Fechaa.ToString).Day = Fechaa
                End If
                Detalles(Fechaa.ToString).Entries.Add(Renglon)
            Next
        End Using

        ' Associated estimates are grouped the same way. Here Date and Timestamp come from the
        ' same column.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943528718) & Estructuras.dcTipoObjeto.EstimacionAsociada & StringDecoder.GetString(-943583985) & AppGlobals.Functions.FechaMySQL(FechaIni, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaFin, True) & StringDecoder.GetString(-943528390) & DirectCast(ReportList.SelectedItem, Estructuras.celValores).Indice & StringDecoder.GetString(-943528370), True)
            For Each fila As DataRow In Tabla.Rows
                Dim Fechaa As Date = CDate(fila(StringDecoder.GetString(-943714849)))

                Dim Renglon As New RouteEntry
                Renglon.[Date] = CDate(fila(StringDecoder.GetString(-943706937)))
                Renglon.ObjectId = CLng(fila(StringDecoder.GetString(-943717056)))
                Renglon.ObjectType = CLng(fila(StringDecoder.GetString(-943717850)))
                Renglon.Quantity = CDbl(fila(StringDecoder.GetString(-943644025)))
                Renglon.Amount = CDbl(fila(StringDecoder.GetString(-943644011)))
                Renglon.Description = CStr(fila(StringDecoder.GetString(-943715989))) & CStr(fila(StringDecoder.GetString(-943715995)))
                Renglon.Timestamp = CDate(fila(StringDecoder.GetString(-943706937)))
                Renglon.WorkflowLineId = CLng(fila(StringDecoder.GetString(-943717296)))
                Renglon.ReferenceCode = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943571272))))
                Renglon.ReferenceText = LicenseManager.DecodeCipherText(CStr(fila(StringDecoder.GetString(-943522860))))
                If Not Detalles.ContainsKey(Fechaa.ToString) Then
                    Detalles.Add(Fechaa.ToString, New RouteDay)
                    Detalles(Fechaa.ToString).Day = Fechaa
                End If
                Detalles(Fechaa.ToString).Entries.Add(Renglon)
            Next
        End Using

        ' Days are sorted by Day. Unlike document mode, the entries inside each day are also
        ' sorted by Date.
        ListaDetalles.AddRange(Detalles.Values)
        ListaDetalles.Sort(AddressOf OrdenarDocumentos)
        For Each fla In ListaDetalles
            fla.Entries.Sort(AddressOf OrdenarLineas)
        Next
        Me.DetailGrid.RowCount = 0
        Me.SummaryGrid.RowCount = 0
        ' Row 0 is a fixed all-days row with Tag 0, and day rows start at index 1. That is why
        ' mode 1 subtracts 1 when it maps a summary row to ListaDetalles.
        Me.SummaryGrid.RowCount = 1
        Me.SummaryGrid.Rows(0).Cells(StringDecoder.GetString(-943705962)).Value = StringDecoder.GetString(-943528364)
        Me.SummaryGrid.Rows(0).Tag = 0

        Dim Ultimo As Integer = 0
        AppGlobals.Functions.ObtenerUltimo(Me.SummaryGrid, Ultimo)

        For Each R In ListaDetalles
            With Me.SummaryGrid
                .RowCount += 1
                With .Rows(.RowCount - 1)
                    .Cells(StringDecoder.GetString(-943522146)).Style.BackColor = Colores(Indice)
                    .Cells(StringDecoder.GetString(-943522146)).Style.SelectionBackColor = Colores(Indice)
                    .Cells(StringDecoder.GetString(-943705962)).Value = R.Day
                    .Cells(StringDecoder.GetString(-943522824)).Value = R.Entries.Count
                End With
                .Rows(.RowCount - 1).Tag = 1
            End With
            'Generar el id de grafica
            Dim MiGrafica = String.Format(StringDecoder.GetString(-943522826), Me.Colores(Indice).R, Me.Colores(Indice).G, Me.Colores(Indice).B)

            LimpiarColumnas(StringDecoder.GetString(-943523312) & MiGrafica & StringDecoder.GetString(-943674404))

            ' Every entry is sent, whatever its quantity and amount. Types outside the three cases
            ' keep Result 0, and only associated logs add the formatted Duration to the line.
            For Each L In R.Entries
                Dim TiempoEfectivo As Long = 0
                Select Case CType(L.ObjectType, Estructuras.dcTipoObjeto)
                    Case Estructuras.dcTipoObjeto.BitacoraAsociada
                        TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                            StringDecoder.GetString(-943523256) & L.ReferenceCode & StringDecoder.GetString(-943523260) & L.ReferenceText &
                            StringDecoder.GetString(-943523242) & L.Description & StringDecoder.GetString(-943528349) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) &
                            StringDecoder.GetString(-943528305) & AppGlobals.Functions.MostrarTiempo(L.Duration, 2) &
                            StringDecoder.GetString(-943523179) & L.ObjectId & StringDecoder.GetString(-943717017) & L.ObjectType &
                            StringDecoder.GetString(-943717017) & L.WorkflowLineId & StringDecoder.GetString(-943523168)))
                    Case 1003
                        TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                            StringDecoder.GetString(-943523256) & AppGlobals.Variables.MostrarTipoBitacora(CType(L.LogType, Estructuras.grTipoBitacora)) &
                            StringDecoder.GetString(-943523093) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) & StringDecoder.GetString(-943523074)))
                    Case Estructuras.dcTipoObjeto.EstimacionAsociada
                        TiempoEfectivo = CLng(LineaJava(StringDecoder.GetString(-943523292) & L.Quantity & StringDecoder.GetString(-943717017) & L.Amount &
                            StringDecoder.GetString(-943523256) & L.ReferenceCode & StringDecoder.GetString(-943523260) & L.ReferenceText &
                            StringDecoder.GetString(-943528277) & L.Description & StringDecoder.GetString(-943528269) & Format(L.Timestamp, StringDecoder.GetString(-943687704)) &
                            StringDecoder.GetString(-943523179) & L.ObjectId & StringDecoder.GetString(-943717017) & L.ObjectType &
                            StringDecoder.GetString(-943717017) & L.WorkflowLineId & StringDecoder.GetString(-943528254)))
                End Select
                L.Result = TiempoEfectivo
            Next
            ' Closes this day's series unconditionally.
            LimpiarColumnas(StringDecoder.GetString(-943528697))


            Indice += 1
            If Indice > Colores.Count - 1 Then
                Indice = 0
            End If
        Next


        AppGlobals.Functions.SeleccionarUltimo(Me.SummaryGrid, Ultimo)
        'Mostrar la información en el control Resumen
        CargarResumen()


    End Sub

    ''' <summary>
    ''' Divides the value by 1000 before formatting and adds a suffix. For example, 90000 becomes 90
    ''' before the format is applied.
    ''' </summary>
    Private Function MostrarMinutos(ByVal mTiempo As Long) As String
        Return Format(mTiempo / 1000, StringDecoder.GetString(-943528211)) & StringDecoder.GetString(-943528199)
    End Function

    ''' <summary>
    ''' Non-numeric text from the page shows a fixed message instead of a number. Numeric text is
    ''' rounded to a Long first, so 12.7 becomes 13.
    ''' </summary>
    Private Sub MostrarEficiencia(ByVal Eficiencia As String)
        If IsNumeric(Eficiencia) Then
            Me.TotalTimeLabel.Text = MostrarMinutos(CLng(Eficiencia))
        Else
            Me.TotalTimeLabel.Text = StringDecoder.GetString(-943528205)
        End If
    End Sub

    ''' <summary>
    ''' Sends one command string to the page's script function and ignores the result. LineaJava
    ''' calls the same function and returns its result as text.
    ''' </summary>
    Private Sub LimpiarColumnas(ByVal Cargar As String)
        wbJava.Document.InvokeScript(StringDecoder.GetString(-943674493), New Object() {Cargar})
    End Sub

    Private Function LineaJava(ByVal Instruccion As String) As String
        Return wbJava.Document.InvokeScript(StringDecoder.GetString(-943674493), New Object() {Instruccion}).ToString()
    End Function


    ''' <summary>
    ''' The timer acts as a delay: each list change restarts it, and the report is only computed
    ''' once the selection has stayed put until the tick. Stopping the timer first makes each tick
    ''' run only once.
    ''' </summary>
    Private Sub RefreshTimer_Tick(sender As Object, e As System.EventArgs) Handles RefreshTimer.Tick
        RefreshTimer.Stop()
        CalcularReporte()
    End Sub

    Private Sub ReportList_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ReportList.SelectedIndexChanged
        RefreshTimer.Stop()
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Creates the page host. MapaJava is set as ObjectForScripting so the page script can raise
    ''' AbrirOrden and SeleccionarLinea, and the browser fills the right panel.
    ''' </summary>
    Private Sub CargarMapa()
        'Inicializar el objeto de Eventos
        MapaJava = New clsUbicacion.EventosJava()
        AddHandler MapaJava.eventoAbrirOrden, AddressOf AbrirOrden
        AddHandler MapaJava.eventoSeleccionarLinea, AddressOf SeleccionarLinea
        wbJava = New WebBrowser
        wbJava.ObjectForScripting = MapaJava
        wbJava.AllowWebBrowserDrop = False
        wbJava.Dock = DockStyle.Fill
        wbJava.Location = New Point(0, 27)
        wbJava.MinimumSize = New Size(20, 20)
        wbJava.Name = StringDecoder.GetString(-943674135)
        wbJava.ScrollBarsEnabled = False
        wbJava.Size = New Size(248, 381)
        wbJava.TabIndex = 3
        ContentRightPanel.Controls.Add(wbJava)
        wbJava.BringToFront()

        ' Reads the whole embedded resource into a byte array of the stream's length and loads it
        ' as UTF-8 text, so the page comes from the assembly and not from a file.
        Using mStream As New IO.BinaryReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(StringDecoder.GetString(-943674526)), System.Text.Encoding.UTF8)
            Dim Longitud As Long = mStream.BaseStream.Length
            Dim bytes(CInt(Longitud) - 1) As Byte
            mStream.Read(bytes, 0, bytes.Length)
            wbJava.DocumentText = System.Text.Encoding.UTF8.GetString(bytes)

        End Using
    End Sub

    ''' <summary>
    ''' A click on a summary row refreshes the chart section and the detail grid.
    ''' </summary>
    Private Sub SummaryGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SummaryGrid.CellClick
        AccionCambiarTiempo()
    End Sub

    ''' <summary>
    ''' Tells the page which section to show. A Tag 0 row selects the all-days view, and any other
    ''' row selects its section index. For example, summary row 3 in mode 1 selects section 2, and
    ''' in mode 2 it selects section 3. CargarResumen runs even when nothing is selected and exits
    ''' by itself.
    ''' </summary>
    Private Sub AccionCambiarTiempo()
        If Me.SummaryGrid.SelectedRows.Count > 0 Then
            Dim Opcion As Integer = CInt(FormularioPerfil.LeerValor(StringDecoder.GetString(-943585778), 1))

            Dim mas As Integer = 0
            If Opcion = 1 Then mas = 1

            If CLng(Me.SummaryGrid.SelectedRows(0).Tag) = 0 Then
                LimpiarColumnas(StringDecoder.GetString(-943529721))
            Else
                LimpiarColumnas(StringDecoder.GetString(-943529684) & (Me.SummaryGrid.SelectedRows(0).Index - mas) & StringDecoder.GetString(-943674439))
            End If
        End If
        Me.CargarResumen()
    End Sub

    ''' <summary>
    ''' Fills the total from the page, the time label and the detail grid for the selected summary
    ''' row, using the same row-to-day offset as AccionCambiarTiempo.
    ''' </summary>
    Private Sub CargarResumen()
        'Cargar en el control la lista de documentos
        If Me.SummaryGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim Opcion As Integer = CInt(FormularioPerfil.LeerValor(StringDecoder.GetString(-943585778), 1))


        Dim mas As Integer = 0
        If Opcion = 1 Then mas = 1

        'Leer el valor de la sección seleccionada
        Try
            ' Any failure while asking the page for the total shows the fixed fallback text and
            ' does not stop the rest of the refresh.
            Dim ValorSeleccionado As String
            If CLng(Me.SummaryGrid.SelectedRows(0).Tag) = 0 Then
                ValorSeleccionado = LineaJava(StringDecoder.GetString(-943529679))
            Else
                ValorSeleccionado = LineaJava(StringDecoder.GetString(-943529639) & (Me.SummaryGrid.SelectedRows(0).Index - mas) & StringDecoder.GetString(-943674439))
            End If
            MostrarEficiencia(ValorSeleccionado)
        Catch ex As Exception
            Me.TotalTimeLabel.Text = StringDecoder.GetString(-943528205)
        End Try

        ' Adds up Duration over all days for the all-days row, or over the selected day only. In
        ' document mode no entry sets Duration, so this total is 0.
        If CLng(Me.SummaryGrid.SelectedRows(0).Tag) = 0 Then
            Dim TiempoTotal As Long = 0
            For Each fecha In ListaDetalles
                For Each detalle In fecha.Entries
                    TiempoTotal += detalle.Duration
                Next
            Next
            Me.TimeLabel.Text = AppGlobals.Functions.MostrarTiempo(TiempoTotal, 2)
        Else
            Dim TiempoTotal As Long = 0
            For Each detalle In ListaDetalles(Me.SummaryGrid.SelectedRows(0).Index - mas).Entries
                TiempoTotal += detalle.Duration
            Next
            Me.TimeLabel.Text = AppGlobals.Functions.MostrarTiempo(TiempoTotal, 2)
        End If

        ' The detail selection is saved and restored around the refill.
        Dim Ultimo As Integer = 0
        AppGlobals.Functions.ObtenerUltimo(Me.DetailGrid, Ultimo)
        Me.DetailGrid.RowCount = 0

        Dim Renglon As Integer = 0
        ' Only a day row fills the detail grid. The all-days row leaves it empty.
        If CLng(Me.SummaryGrid.SelectedRows(0).Tag) > 0 Then
            Dim Tipo As Byte = 0
            For Each detalle In ListaDetalles(Me.SummaryGrid.SelectedRows(0).Index - mas).Entries
                Me.DetailGrid.RowCount = Renglon + 1
                Dim Columnas = Me.DetailGrid.Rows(Renglon).Cells
                Select Case CType(detalle.ObjectType, Estructuras.dcTipoObjeto)
                    Case 1003
                        Columnas(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoBitacora(CType(detalle.LogType, Estructuras.grTipoBitacora))
                    Case Else
                        Columnas(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(detalle.ObjectType)
                End Select
                ' The object type goes into the Tag of the first cell and the object id into the
                ' Tag of the description cell. DetailGrid_CellDoubleClick and SeleccionarLinea
                ' match rows on these tags.
                Columnas(StringDecoder.GetString(-943626180)).Tag = detalle.ObjectType
                Columnas(StringDecoder.GetString(-943705958)).Value = detalle.Description
                Columnas(StringDecoder.GetString(-943705958)).Tag = detalle.ObjectId

                ' Mode 1 writes the time into one column and mode 2 into the other, which matches
                ' the column CalcularReporte made visible.
                Select Case Opcion
                    Case 1
                        Columnas(StringDecoder.GetString(-943529619)).Value = detalle.Timestamp
                    Case 2
                        Columnas(StringDecoder.GetString(-943529602)).Value = detalle.Timestamp

                        ' Rows with zero quantity and amount are greyed because they were not
                        ' charted. Tipo becomes 1 as soon as one charted row exists.
                        If detalle.Quantity = 0.0 And detalle.Amount = 0.0 Then
                            Me.DetailGrid.Rows(Renglon).DefaultCellStyle.BackColor = Color.Gainsboro
                            Me.DetailGrid.Rows(Renglon).DefaultCellStyle.SelectionBackColor = Color.Gainsboro
                        Else
                            Tipo = 1
                        End If
                End Select

                Columnas(StringDecoder.GetString(-943529595)).Value = MostrarMinutos(detalle.Result)
                Columnas = Nothing
                ' The row Tag carries RowId, which is 0 in line mode and for rows of the 1003
                ' query. MoveUpButton and MoveDownButton refuse such rows.
                Me.DetailGrid.Rows(Renglon).Tag = detalle.RowId

                Renglon += 1
            Next
            ' DetailGrid.Tag records whether the day has at least one charted entry, 1, or none,
            ' 0.
            Me.DetailGrid.Tag = Tipo
        End If
        AppGlobals.Functions.SeleccionarUltimo(Me.DetailGrid, Ultimo)
        ' DeleteButton is disabled after every refill, and only a row move enables it again.
        Me.DeleteButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Finds the floating panel named by the prefix plus the command name among the panels
    ''' CargarPrincipal moved into MainPanel. It places the panel where CommandBar.Posicion says and
    ''' shows it on top.
    ''' </summary>
    Private Sub AgregarLinea(ByVal mNombre As String) Handles CommandBar.BotonAplicado
        Dim MiControl = Me.MainPanel.Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        MiControl.Select()
        Dim Punto = CommandBar.Posicion(mNombre, MiControl.Width)
        If Not MiControl Is Nothing Then
            MiControl.Location = Punto
            MiControl.Show()
            MiControl.BringToFront()
        End If
    End Sub

    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo
        OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' Hides every floating panel in MainPanel. With mReiniciar set, as CalcularReporte does, it
    ''' also clears CommandBar.UltimoMostrado. CommandBar_OcultarTodo passes False and leaves it as
    ''' it is.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal mReiniciar As Boolean)
        For Each itm As Control In Me.MainPanel.Controls
            If TypeOf itm Is Panel Then
                If itm.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    itm.Hide()
                End If
            End If
        Next
        If mReiniciar Then
            CommandBar.UltimoMostrado = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Header clicks give negative indexes and are ignored. The type and id come from the cell tags
    ''' set in CargarResumen. The associated-log form receives 0 where the other forms receive the
    ''' type, and types without a case open nothing.
    ''' </summary>
    Private Sub DetailGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailGrid.CellDoubleClick
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        Dim Tipo As Estructuras.dcTipoObjeto = CType(Me.DetailGrid.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943626180)).Tag, Estructuras.dcTipoObjeto)
        Dim Indice As Long = CLng(Me.DetailGrid.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943705958)).Tag)
        Select Case Tipo
            Case Estructuras.dcTipoObjeto.BitacoraAsociada
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663506), Me.Empresa, Indice, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case Estructuras.dcTipoObjeto.EstimacionAsociada
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663479), Me.Empresa, Indice, Tipo, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case Estructuras.dcTipoObjeto.Estimacion
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663119), Me.Empresa, Indice, Tipo, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Drops the first character and parses the leading number with Val. For example, x12 gives 12,
    ''' x12b also gives 12, and text with no leading digits gives 0. Callers pass only non-empty
    ''' pieces, so Substring(1) always has a start.
    ''' </summary>
    Private Shared Function ObtenerTiempoIndice(ByVal mTexto As String) As Long
        Return CLng(Val(mTexto.Substring(1)))
    End Function


    ''' <summary>
    ''' Moves the selected row one place up by copying it into a new row above and removing the
    ''' original. For example, with row 3 selected, a row is inserted at 2, the original shifts to 4
    ''' and is removed, and the copy stays at 2. It does nothing on the first row or on rows whose
    ''' Tag is 0.
    ''' </summary>
    Private Sub MoveUpButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveUpButton.Click
        If Me.DetailGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim mRen As DataGridViewRow = Me.DetailGrid.SelectedRows(0)
        If mRen Is Nothing Then Exit Sub
        If CLng(mRen.Tag) = 0 Then Exit Sub
        Dim Indice As Integer = mRen.Index
        If Indice = 0 Then Exit Sub

        Me.DetailGrid.Rows.Insert(Indice - 1, 1)
        With Me.DetailGrid.Rows(Indice - 1).Cells
            .Item(StringDecoder.GetString(-943626180)).Value = mRen.Cells(StringDecoder.GetString(-943626180)).Value
            .Item(StringDecoder.GetString(-943626180)).Tag = mRen.Cells(StringDecoder.GetString(-943626180)).Tag
            .Item(StringDecoder.GetString(-943705958)).Value = mRen.Cells(StringDecoder.GetString(-943705958)).Value
            .Item(StringDecoder.GetString(-943705958)).Tag = mRen.Cells(StringDecoder.GetString(-943705958)).Tag
            .Item(StringDecoder.GetString(-943529619)).Value = mRen.Cells(StringDecoder.GetString(-943529619)).Value
            .Item(StringDecoder.GetString(-943529602)).Value = mRen.Cells(StringDecoder.GetString(-943529602)).Value

            Me.DetailGrid.Rows(Indice - 1).DefaultCellStyle.BackColor = mRen.DefaultCellStyle.BackColor
            Me.DetailGrid.Rows(Indice - 1).DefaultCellStyle.SelectionBackColor = mRen.DefaultCellStyle.SelectionBackColor

            .Item(StringDecoder.GetString(-943529595)).Value = mRen.Cells(StringDecoder.GetString(-943529595)).Value
        End With
        Me.DetailGrid.Rows(Indice - 1).Tag = mRen.Tag
        Me.DetailGrid.Rows.Remove(mRen)


        AppGlobals.Functions.SeleccionarUltimo(Me.DetailGrid, Indice - 1)
        AppGlobals.Functions.DarFoco(Me.DetailGrid, False)
        DeleteButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Inserts the copy after the next row and then removes the original. For example, with row 2
    ''' selected, the copy goes in at 4, and removing row 2 leaves it at 3, which is the row
    ''' selected afterwards. It does nothing on the last row or on rows whose Tag is 0.
    ''' </summary>
    Private Sub MoveDownButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveDownButton.Click
        If Me.DetailGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim mRen As DataGridViewRow = Me.DetailGrid.SelectedRows(0)
        If mRen Is Nothing Then Exit Sub
        If CLng(mRen.Tag) = 0 Then Exit Sub
        Dim Indice As Integer = mRen.Index
        If Indice = Me.DetailGrid.RowCount - 1 Then Exit Sub

        Me.DetailGrid.Rows.Insert(Indice + 2, 1)
        With Me.DetailGrid.Rows(Indice + 2).Cells
            .Item(StringDecoder.GetString(-943626180)).Value = mRen.Cells(StringDecoder.GetString(-943626180)).Value
            .Item(StringDecoder.GetString(-943626180)).Tag = mRen.Cells(StringDecoder.GetString(-943626180)).Tag
            .Item(StringDecoder.GetString(-943705958)).Value = mRen.Cells(StringDecoder.GetString(-943705958)).Value
            .Item(StringDecoder.GetString(-943705958)).Tag = mRen.Cells(StringDecoder.GetString(-943705958)).Tag
            .Item(StringDecoder.GetString(-943529619)).Value = mRen.Cells(StringDecoder.GetString(-943529619)).Value
            .Item(StringDecoder.GetString(-943529602)).Value = mRen.Cells(StringDecoder.GetString(-943529602)).Value

            Me.DetailGrid.Rows(Indice + 2).DefaultCellStyle.BackColor = mRen.DefaultCellStyle.BackColor
            Me.DetailGrid.Rows(Indice + 2).DefaultCellStyle.SelectionBackColor = mRen.DefaultCellStyle.SelectionBackColor

            .Item(StringDecoder.GetString(-943529595)).Value = mRen.Cells(StringDecoder.GetString(-943529595)).Value
        End With
        Me.DetailGrid.Rows(Indice + 2).Tag = mRen.Tag
        Me.DetailGrid.Rows.Remove(mRen)

        AppGlobals.Functions.SeleccionarUltimo(Me.DetailGrid, Indice + 1)
        AppGlobals.Functions.DarFoco(Me.DetailGrid, False)
        DeleteButton.Enabled = True
    End Sub

    Private Sub SummaryGrid_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SummaryGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' After confirmation, runs one statement for each row with a positive Tag, giving it the row's
    ''' position counted from the bottom. With four rows, index 0 gets 4 and index 3 gets 1. The
    ''' report is then recomputed from the database.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If Me.DetailGrid.SelectedRows.Count = 0 Then Exit Sub
        If MsgBox(StringDecoder.GetString(-943529579), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
            Exit Sub
        End If
        For Each R As DataGridViewRow In Me.DetailGrid.Rows
            If CLng(R.Tag) > 0 Then
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943529528) & (Me.DetailGrid.RowCount - R.Index) & StringDecoder.GetString(-943703865) & CLng(R.Tag), False)
            End If
        Next
        CalcularReporte()
    End Sub

    ''' <summary>
    ''' Called through MapaJava when the page asks to open a document. Only associated logs and
    ''' associated estimates open a form, and other types are ignored.
    ''' </summary>
    Public Sub AbrirOrden(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long, ByVal Empresa As Long)
        Select Case CType(TipoDocumento, Estructuras.dcTipoObjeto)
            Case Estructuras.dcTipoObjeto.BitacoraAsociada
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663506), Empresa, IndiceDocumento, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case Estructuras.dcTipoObjeto.EstimacionAsociada
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663479), Empresa, IndiceDocumento, TipoDocumento, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Called through MapaJava when the page picks an entry. It selects the first detail row whose
    ''' type and id tags both match and makes it current, so the grid scrolls to it. If no row
    ''' matches, the selection does not change.
    ''' </summary>
    Public Sub SeleccionarLinea(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long)
        For Each R As DataGridViewRow In Me.DetailGrid.Rows
            If CLng(R.Cells(StringDecoder.GetString(-943626180)).Tag) = TipoDocumento And CLng(R.Cells(StringDecoder.GetString(-943705958)).Tag) = IndiceDocumento Then
                R.Selected = True
                Me.DetailGrid.CurrentCell = R.Cells(0)
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Orders day groups by Day in ascending order. OrdenarDocumentos below compares the same way.
    ''' </summary>
    Private Shared Function OrdenarDetalles(ByVal x As RouteDay, ByVal y As RouteDay) As Integer
        Return x.Day.CompareTo(y.Day)
    End Function

    Private Shared Function OrdenarDocumentos(ByVal x As RouteDay, ByVal y As RouteDay) As Integer
        Return x.Day.CompareTo(y.Day)
    End Function

    ''' <summary>
    ''' Orders entries within a day by their Date field in ascending order. Only line mode uses it.
    ''' </summary>
    Private Shared Function OrdenarLineas(ByVal x As RouteEntry, ByVal y As RouteEntry) As Integer
        Return x.[Date].CompareTo(y.[Date])
    End Function
End Class
