''' <summary>
''' A list control that shows a company's records in the grid tabMain, fetching the detail columns
''' lazily for only the rows on screen. ShowForCompany stores the company and object types, builds
''' the toolbar, grid columns and chained quick-filter commands once, then calls Cargar_Lista.
''' Cargar_Lista, FilterRows and IncorporarBusquedaInteligente query only record IDs and park each
''' one in its row's Cells(0).Tag; Timer_Scroll then runs T_Buscar_Procesar, which fills the visible
''' rows and moves the ID into the row Tag, leaving zero behind. TipoFiltroPago and tabMain.Tag hold
''' the current and last non-text filter mode between calls. The ocxC_ command fields exist only
''' after ShowForCompany, so the filter methods and Release depend on it having run first.
''' </summary>
Public NotInheritable Class ObjectListControl3

    ''' <summary>
    ''' Object type passed to ShowForCompany; it picks which toolbar branch PonerListaHerramientas
    ''' builds and which filter mode the first load uses.
    ''' </summary>
    Private _TipoObjeto As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Set by the first ShowForCompany so later calls only reload the list; Release clears it, and
    ''' Release does nothing while it is False.
    ''' </summary>
    Private Cargado_Referencias As Boolean = False

    ''' <summary>
    ''' Company context: a positive value gives flat company queries, zero makes each row supply its
    ''' company from the ID_Empresa column, and a negative value hides the command bar; zero and
    ''' negatives both take the grouped search path in Cargar_Lista.
    ''' </summary>
    Private IDEmpresa As Long
    Private Referencia_EmpresaActual As DrataLor.Estructuras.celEmpresa
    ''' <summary>
    ''' Documento or Acreedor here picks the object-type text embedded in the queries, the
    ''' permissions checked for toolbar buttons and the source command that is created.
    ''' </summary>
    Private Referencia_Generadora As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Source-company command; it is assigned only when Referencia_Generadora is Documento or
    ''' Acreedor.
    ''' </summary>
    Private ocxC_EmpresaOrigen As DrataLor.ocxListaComando
    ''' <summary>
    ''' Top of a three-level chain of commands: each lower level is loaded from the filter selected
    ''' in the level above it.
    ''' </summary>
    Private ocxC_SeleccionarTodo As DrataLor.ocxListaComando
    Private ocxC_SeleccionarElementos As DrataLor.ocxListaComando
    Private ocxC_SeleccionarFracciones As DrataLor.ocxListaComando
    ''' <summary>
    ''' Tools window kept so a second request re-shows it while it is not disposed; Release disposes
    ''' it.
    ''' </summary>
    Private ventanaHerramientas As Fenleza.frm_clHerramientas
    ''' <summary>
    ''' Current list filter mode; Cargar_Lista replaces it only when passed a value greater than
    ''' zero, so other calls rerun the mode already stored here.
    ''' </summary>
    Dim TipoFiltroPago As DrataLor.Estructuras.grTipoFiltro

    Public WorkflowLine As DrataLor.clsLineaFlujoTrabajo

    Public Delegate Sub SelectionChangedHandler()

    ''' <summary>
    ''' Raised only by the "Cancelado" toolbar button, straight after the selected item's form is
    ''' requested, not after it is saved.
    ''' </summary>
    Public Event SelectionChanged As SelectionChangedHandler

#Region "Constructor"

    ''' <summary>
    ''' Double buffering with all painting done in WM_PAINT cuts flicker while the grid repaints;
    ''' UpdateStyles applies the styles before the designer controls are created.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' The first call builds the toolbar, columns and command bar; later calls keep what was built
    ''' for the first object type and only reload the list in the stored filter mode.
    ''' </summary>
    Public Sub ShowForCompany(ByVal IDEmpresa As Long, ByVal Generadora As DrataLor.Estructuras.dcTipoObjeto, ByVal TipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        Referencia_Generadora = Generadora
        _TipoObjeto = TipoObjeto
        Me.IDEmpresa = IDEmpresa

        ' Language texts, toolbar and commands are loaded once per control lifetime, or again
        ' after Release.
        If Not Cargado_Referencias Then
            'Cargamos idiomas
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)

            'Mostramos herramientas
            PonerListaHerramientas()
            ' The flag is set before the first load so Release can later unhook the command
            ' handlers added by PonerListaHerramientas.
            Cargado_Referencias = True

            'Cargamos datos
            If _TipoObjeto = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Datos_Movimiento_Folio)
            ElseIf _TipoObjeto = DrataLor.Estructuras.dcTipoObjeto.Movimiento_Inventario Then
                ' With the search box empty, Texto_Buscar finds tabMain.Tag still Nothing, because
                ' the tag is not written in text mode, so the list starts empty until the user
                ' searches.
                Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Texto_Buscar)
            Else
                Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Datos_Elementos)
            End If
            ' Registers this control with the application's tracker under a fixed key.
            AppGlobals.RegisterControlTracker(Me, "Frame677.frm_cadProvTran")

        Else
            ' Repeat visit: reload only, reusing TipoFiltroPago.
            Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Ninguno)
        End If
    End Sub

#Region "Mostrar listado elementos"

    ''' <summary>
    ''' Builds the toolbar only while it has no items and replaces the grid columns only while
    ''' exactly one column exists, so both survive later calls; the command bar setup below runs on
    ''' every call.
    ''' </summary>
    Private Sub PonerListaHerramientas()

        If Me.tabMenu.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(tabMenu, StringDecoder.GetString(-943682002), String.Empty)

            Select Case _TipoObjeto

                Case DrataLor.Estructuras.dcTipoObjeto.Ninguno
                    If _TipoObjeto <> DrataLor.Estructuras.dcTipoObjeto.Documento Then
                        If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                            ' Each add and removal button is shown only with its permission for
                            ' this company, while Editar is added unconditionally; the removal
                            ' button's name is the same string L_EventoClicMenuCascada routes to
                            ' Cancelar_Elemento.
                            If LicenseManager.HasPermission("frm_clProvTran001", IDEmpresa) Then
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Agregar", 1, "Agregar", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Editar", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            If LicenseManager.HasPermission("frm_clProvTran002", IDEmpresa) Then
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                        End If
                        If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Acreedor Then
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943621002), IDEmpresa) Then
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Agregar", 1, "Agregar", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Editar", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943485254), IDEmpresa) Then
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                        End If
                        ' The filter, configuration and reload tools exist only for a positive
                        ' company ID.
                        If IDEmpresa > 0 Then
                            AppGlobals.AddToolStripSeparator(tabMenu, StringDecoder.GetString(-943597625), String.Empty)
                            If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Columnas", 39, "Columnas", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Filtro", 13, "Filtro", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Configuracion", 37, "Configuracion", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Cancelacion", 15, "Cancelacion", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                        End If

                        If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                            ' Dir returns an empty string when no archive .txt file matches, so
                            ' the status button appears only when reports are allowed and at least
                            ' one such file is waiting in the Estado_PorRemesas folder.
                            If LicenseManager.AllowReports AndAlso Dir(AppGlobals.UserMessageText & "\Estado_PorRemesas\*.txt", FileAttribute.Archive) <> String.Empty Then
                                AppGlobals.AddToolStripSeparator(tabMenu, "Estados:Recepcion", String.Empty)
                                AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Estados:Nuevo", 0, String.Empty, "Recuperar estados", 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                            End If
                        End If
                    Else
                        AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Editar", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                    End If
                    If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                        ' Either of the two permissions is enough to offer the document management
                        ' window.
                        If LicenseManager.HasPermission(StringDecoder.GetString(-943618395), IDEmpresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943618330), IDEmpresa) Then
                            AppGlobals.AddToolStripSeparator(tabMenu, StringDecoder.GetString(-943639449), String.Empty)
                            AppGlobals.AddToolStripButton(String.Empty, tabMenu, "GestionDocs", 23, "GestionDocs", String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                        End If
                    End If

                ' Document lists drop the command bar and search box; their "Cancelado" button
                ' reopens the selection and raises SelectionChanged.
                Case DrataLor.Estructuras.dcTipoObjeto.Documento
                    ocxComandos.Hide()
                    ocxBuscar.Hide()
                    AppGlobals.AddToolStripButton(Me.Nombre, tabMenu, "Cancelado", 1, String.Empty, String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Editar", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)

                ' Inventory movement lists keep only Editar and hide the command bar and footer.
                Case DrataLor.Estructuras.dcTipoObjeto.Movimiento_Inventario
                    AppGlobals.AddToolStripButton(String.Empty, tabMenu, "Editar", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf L_EventoClicMenuCascada, String.Empty, 1)
                    ocxComandos.Hide()
                    pnlPie.Hide()

            End Select
        End If

        If tabMain.ColumnCount = 1 Then
            tabMain.Columns.Clear()
            tabMain.SuspendLayout()

            ' Four fixed columns; the "ID_Empresa" column name is what ItemID looks up when
            ' IDEmpresa is zero.
            AppGlobals.AddGridColumn(Nombre, tabMain, StringDecoder.GetString(-943692747), 1, 100, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Caracteres, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, tabMain, StringDecoder.GetString(-943686942), 2, 350, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Caracteres, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, tabMain, StringDecoder.GetString(-943686924), 4, 300, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Caracteres, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, tabMain, "ID_Empresa", 3, 120, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Caracteres, 0, String.Empty)

            tabMain.ResumeLayout()
            tabMain.Refresh()
        End If

        'Cargamos lista de herramientas de acceso rapido
        With ocxComandos
            ' Iniciar must run before AgregarComando so the commands are attached to this window's
            ' name and company.
            .Iniciar(My.Application.Info, IDEmpresa, Nombre, Me, Nothing)

            ' The source command's selection type follows the generating object; for other values
            ' ocxC_EmpresaOrigen is left unset.
            Select Case Referencia_Generadora
                Case DrataLor.Estructuras.dcTipoObjeto.Documento
                    ocxC_EmpresaOrigen = .AgregarComando(AddressOf Cargar_ListaSecundaria1, "CG_RPCA_Documento", 1, DrataLor.Estructuras.tsgTipoSeleccion.Fuente_DocumentosRecibidos, String.Empty, False, Nothing, 100, "FuenteInformación", False)
                Case DrataLor.Estructuras.dcTipoObjeto.Acreedor
                    ocxC_EmpresaOrigen = .AgregarComando(AddressOf Cargar_ListaSecundaria1, "CG_RPCA_Documento", 1, DrataLor.Estructuras.tsgTipoSeleccion.Fuente_Entrada_Salidas, String.Empty, False, Nothing, 100, "FuenteInformación", False)
            End Select

            ' The order matters: each AgregarComando takes its initial filter from the previous
            ' command's FiltroSeleccionado.
            ocxC_SeleccionarTodo = .AgregarComando(AddressOf Cargar_ListaSecundaria1, "CG_Todo_la_Descripcion_de_los_Elementos_Seleccionados", 2, DrataLor.Estructuras.tsgTipoSeleccion.Valor_selecciona_Elemento, String.Empty, False, Nothing, 100, "FuenteInformación", False)
            ocxC_SeleccionarElementos = .AgregarComando(AddressOf Cargar_ListaSecundaria1, "CG_Todo_la_Descripcion_Seleccionada", 3, DrataLor.Estructuras.tsgTipoSeleccion.Valor_Selecciona_Fraccion, ocxC_SeleccionarTodo.FiltroSeleccionado(StringDecoder.GetString(-943700982)), False, Nothing, 100, "FuenteInformación", False)
            ocxC_SeleccionarFracciones = .AgregarComando(AddressOf Cargar_ListaSecundaria1, "CG_Todo_la_Partida_Seleccionado", 4, DrataLor.Estructuras.tsgTipoSeleccion.Valor_Selecciona_Partidas, ocxC_SeleccionarElementos.FiltroSeleccionado(StringDecoder.GetString(-943662848)), False, Nothing, 100, "FuenteInformación", False)

            AddHandler ocxC_SeleccionarTodo.TodoSeleccionado, AddressOf TodoSeleccionado_Referencias
            AddHandler ocxC_SeleccionarElementos.TodoSeleccionado, AddressOf TodoSeleccionado_Referencias

            ' A level is enabled only while no level above it is set to "all": with
            ' SeleccionarTodo selected both lower buttons are disabled, and with only
            ' SeleccionarElementos selected the description button stays on and the partida button
            ' goes off.
            ocxComandos.BotonHabilitado("CG_Todo_la_Descripcion_Seleccionada", Not ocxC_SeleccionarTodo.Seleccionado)
            ocxComandos.BotonHabilitado("CG_Todo_la_Partida_Seleccionado", Not ocxC_SeleccionarTodo.Seleccionado And Not ocxC_SeleccionarElementos.Seleccionado)
        End With

        'Cargar las lista de busqueda
        ocxBuscar.Cargar(False)

        ' A negative company ID hides the quick-command bar even after it has been filled.
        If IDEmpresa < 0 Then
            ocxComandos.Hide()
        End If

        pnlPie.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    ''' <summary>
    ''' Dispatches on the ToolStripItem's Name, which is the third argument given to
    ''' AddToolStripButton; "Filtro" reloads in folio mode, "Columnas" in element-data mode, and
    ''' "Cancelacion" reloads in the stored mode.
    ''' </summary>
    Private Sub L_EventoClicMenuCascada(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case CType(sender, ToolStripItem).Name

            Case "Agregar"
                Cargar_nuevo_Elemento(True)

            Case "Editar"
                Cargar_nuevo_Elemento(False)

            Case StringDecoder.GetString(-943684690)
                Cancelar_Elemento()

            Case "Filtro"
                Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Datos_Movimiento_Folio)

            Case "Configuracion"
                IncorporarBusquedaInteligente()

            Case "GestionDocs"
                AbrirVentanaHerramientas()

            Case "Cancelado"
                Cargar_nuevo_Elemento(False)
                RaiseEvent SelectionChanged()

            Case "Cancelacion"
                MarkPendingRows(True)

            Case "Columnas"
                Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Datos_Elementos)

            Case "Estados:Nuevo"
                Estados_BuscarProcesar()
        End Select
    End Sub
#End Region

#Region "Eventos Tabla"
    ''' <summary>
    ''' Double clicks on the header row (index -1) are ignored.
    ''' </summary>
    Private Sub L_DobleClicCelda(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tabMain.CellDoubleClick
        If Not e.RowIndex < 0 Then
            Cargar_nuevo_Elemento(False)
        End If
    End Sub

    Private Sub tabMain_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tabMain.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                'Empezamos con la edición
                Cargar_nuevo_Elemento(False)
                ' Suppressing the key keeps the grid from moving the selection down a row on
                ' Enter, so the row just opened stays selected.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub tabMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tabMain.KeyPress
        ' ASCII letters (65–90, 97–122) and digits (48–57) typed in the grid are passed to the
        ' search box with the character, so typing starts a search; other keys keep normal grid
        ' handling.
        Select Case Asc(e.KeyChar)
            Case 65 To 90, 48 To 57, 97 To 122
                ocxBuscar.DarFoco(e.KeyChar, False)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' An ID of 0 asks the form for a new record; editing needs a selected row with a nonzero ID,
    ''' and when IDEmpresa is zero the row must also give a nonzero company from ID_Empresa,
    ''' otherwise nothing opens.
    ''' </summary>
    Private Sub Cargar_nuevo_Elemento(ByVal NuevoElemento As Boolean)
        Dim IDElemento As Long

        If NuevoElemento = False Then
            'Cargamos ficha selecccionada
            IDElemento = AppGlobals.Functions.ItemID(tabMain)
            If IDElemento = 0 Then
                Exit Sub
            End If
        Else
            IDElemento = 0
        End If

        'Cargamos el ID de referencia
        Dim IDReferencia As Long

        If IDEmpresa = 0 Then
            IDReferencia = AppGlobals.Functions.ItemID(tabMain, "ID_Empresa")
            If IDReferencia = 0 Then
                Exit Sub
            End If
        Else
            IDReferencia = IDEmpresa
        End If

        ' The form gets two callbacks: one reports saves so new records are inserted here, the
        ' other lets the form ask for the previous or next row.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), IDReferencia, IDElemento, Referencia_Generadora, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, AddressOf CallBack_ElementoGuardado, AddressOf CallBack_ModificarElemento_Solicitado, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Accion 1 moves to the previous row and 2 to the next; Cancelar stays True unless the move
    ''' succeeds. With five rows and row 4 selected, Accion 2 gives 4 + 1 &gt; 4, so row 4 is
    ''' reselected and the request is refused.
    ''' </summary>
    Private Sub CallBack_ModificarElemento_Solicitado(ByVal Accion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True

        If tabMain.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' The row is unselected first so that exactly one row is selected after the move.
        Dim intLinea As Integer = tabMain.SelectedRows(0).Index
        tabMain.SelectedRows(0).Selected = False

        'Analizamos el valor devuelto
        Select Case Accion
            Case 1
                'Index minimo
                If (intLinea - 1) < 0 Then
                    tabMain.Rows(intLinea).Selected = True
                    Exit Sub
                Else
                    intLinea -= 1
                End If
            Case 2
                'Index MAXimo del array
                If intLinea + 1 > (tabMain.RowCount - 1) Then
                    tabMain.Rows(intLinea).Selected = True
                    Exit Sub
                Else
                    intLinea += 1
                End If
        End Select

        tabMain.Rows(intLinea).Selected = True

        ' Scrolls the new row into view by making its first visible cell the first displayed cell;
        ' an exception just ends the loop without scrolling.
        For Each Celda As DataGridViewCell In tabMain.Rows(intLinea).Cells
            If Celda.Visible Then
                Try
                    tabMain.FirstDisplayedCell = tabMain.Rows(intLinea).Cells(Celda.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next

        ' Reopens the form on the newly selected row; only after that is the caller told the move
        ' succeeded.
        Cargar_nuevo_Elemento(False)
        Cancelar = False
    End Sub

    Private Sub CallBack_ElementoGuardado(ByVal IDElemento As Long, ByVal Nuevo As Boolean)
        ' Edits to existing records leave the grid untouched; only new IDs get a row.
        If Nuevo Then
            InsertNewRow(IDElemento)
        End If
    End Sub

    Private Sub L_ClicCabecera(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tabMain.ColumnHeaderMouseClick
        If e.ColumnIndex < 0 Then
            Exit Sub
        End If
    End Sub

#End Region

#Region "Propiedades Úticles públicas"
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            ' ID stored for the selected row, read through ItemID; zero is what
            ' Cargar_nuevo_Elemento and Cancelar_Elemento treat as no selection.
            Return AppGlobals.Functions.ItemID(tabMain)
        End Get
    End Property

    ''' <summary>
    ''' Same company rule as Cargar_nuevo_Elemento: a row's own company when IDEmpresa is zero,
    ''' otherwise the control's company.
    ''' </summary>
    Public ReadOnly Property EmpresaSeleccionado() As Long
        Get
            If IDEmpresa = 0 Then
                Return AppGlobals.Functions.ItemID(tabMain, "ID_Empresa")
            Else
                Return IDEmpresa
            End If
        End Get
    End Property

    ''' <summary>
    ''' Window key used for language texts, grid columns and command bar registration.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943486677)
        End Get
    End Property
#End Region

#Region "Buscar Elementos"

    ''' <summary>
    ''' Clears the grid, builds one SQL query for the current mode and fills rows with IDs only;
    ''' T_Buscar_Procesar fills the visible rows' cells once Timer_Scroll ticks.
    ''' </summary>
    Private Sub Cargar_Lista(ByVal TipoFiltro As DrataLor.Estructuras.grTipoFiltro)

        Dim ConsultaSQL As String = String.Empty

        Dim CampoTipoObjeto As String = String.Empty
        Dim PrevID As Long
        Dim Estilo As DataGridViewCellStyle
        Dim FilaActual As DataRow
        Dim Contador As Integer
        Dim FilasH As Integer

        ' Values not above zero keep the previous mode, which is how the reload calls rerun the
        ' last filter.
        If TipoFiltro > 0 Then
            TipoFiltroPago = TipoFiltro
        End If

        ' tabMain.Tag keeps the last non-text mode so an empty search can fall back to it.
        If TipoFiltroPago <> DrataLor.Estructuras.grTipoFiltro.Texto_Buscar Then
            tabMain.Tag = TipoFiltroPago
        End If

        Select Case Referencia_Generadora
            Case DrataLor.Estructuras.dcTipoObjeto.Documento
                CampoTipoObjeto = "Documento"
            Case DrataLor.Estructuras.dcTipoObjeto.Acreedor
                CampoTipoObjeto = "Acreedor"
        End Select

        ' Closes any open command list panels and clears the last shown command.
        OcultarElementos(True)

        tabMain.SuspendLayout()
        tabMain.Rows.Clear()

        ' The loop body normally runs once; Continue Do repeats it only after an empty text search
        ' has switched TipoFiltroPago back to the remembered mode.
        Do While True

            If IDEmpresa > 0 Then
                Select Case TipoFiltroPago
                    Case DrataLor.Estructuras.grTipoFiltro.Datos_Elementos
                        ' Element data is only defined for documents; for other sources the grid
                        ' is left empty.
                        If Referencia_Generadora = DrataLor.Estructuras.dcTipoObjeto.Documento Then
                            ConsultaSQL = StringDecoder.GetString(-943486657) & IDEmpresa & StringDecoder.GetString(-943657515) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943486483)
                        Else
                            tabMain.ResumeLayout()
                            Exit Sub
                        End If

                    ' The smart filter builds and fills its own result, so this method stops here.
                    Case DrataLor.Estructuras.grTipoFiltro.DatosDocumento_Filtrar
                        'Es para filtrarlos...
                        ocxBuscar.Borrar(String.Empty)
                        IncorporarBusquedaInteligente()
                        tabMain.ResumeLayout()
                        Exit Sub

                    Case DrataLor.Estructuras.grTipoFiltro.Datos_Movimiento_Folio
                        ocxBuscar.Borrar(String.Empty)

                        ConsultaSQL = StringDecoder.GetString(-943486932) & IDEmpresa & StringDecoder.GetString(-943619118) & CampoTipoObjeto & StringDecoder.GetString(-943486853)

                    Case DrataLor.Estructuras.grTipoFiltro.Texto_Buscar
                        ' CadenaBuscarCliente turns the typed text into the search condition; an
                        ' empty result is treated like an empty box.
                        Dim Cadena As String = AppGlobals.Functions.CadenaBuscarCliente(ocxBuscar.CadenaOriginal, True, True, True, StringDecoder.GetString(-943625007))

                        If ocxBuscar.CadenaOriginal.Length = 0 Or Cadena.Length = 0 Then
                            ' Example: after a folio load tabMain.Tag holds the folio mode;
                            ' clearing the search box switches TipoFiltroPago back to folio and
                            ' the loop builds the folio query instead.
                            If Not tabMain.Tag Is Nothing AndAlso CByte(tabMain.Tag) <> DrataLor.Estructuras.grTipoFiltro.Texto_Buscar Then
                                TipoFiltroPago = CType(CByte(tabMain.Tag), DrataLor.Estructuras.grTipoFiltro)
                                Continue Do
                            Else
                                tabMain.ResumeLayout()
                                Exit Sub
                            End If
                        Else
                            Dim Texto As String = String.Empty

                            ' Search text containing "(" is not embedded as a literal and "0" is
                            ' used instead; otherwise single quotes are doubled so the text stays
                            ' inside its SQL string.
                            If Not ocxBuscar.CadenaOriginal.Contains("(") Then
                                Texto = StringDecoder.GetString(-943486826) & ocxBuscar.CadenaOriginal.Replace("'", "''") & StringDecoder.GetString(-943486790)
                            Else
                                Texto = "0"
                            End If

                            ConsultaSQL = StringDecoder.GetString(-943486776) & Texto & StringDecoder.GetString(-943486763) & IDEmpresa & StringDecoder.GetString(-943624331) & Cadena & StringDecoder.GetString(-943624320) & CampoTipoObjeto & StringDecoder.GetString(-943486172)

                        End If
                    Case Else
                End Select
            Else
                ' Without a positive company only text search is possible, scoped by the main
                ' form's current path instead of a company ID.
                Dim CadenaBusq As String = AppGlobals.Functions.CadenaBuscarCliente(ocxBuscar.CadenaOriginal, True, True, True, StringDecoder.GetString(-943625007))

                ' Either way an empty search leaves the grid empty; with a remembered mode
                ' TipoFiltroPago is restored but no reload runs.
                If ocxBuscar.CadenaOriginal.Length = 0 Or CadenaBusq.Length = 0 Then
                    If Not tabMain.Tag Is Nothing AndAlso CByte(tabMain.Tag) <> DrataLor.Estructuras.grTipoFiltro.Texto_Buscar Then
                        TipoFiltroPago = CType(CByte(tabMain.Tag), DrataLor.Estructuras.grTipoFiltro)
                        tabMain.ResumeLayout()
                        Exit Sub
                    Else
                        tabMain.ResumeLayout()

                        Exit Sub
                    End If
                Else
                    ConsultaSQL = StringDecoder.GetString(-943486082) & AppGlobals.MainForm._currentPath & StringDecoder.GetString(-943486012) & CadenaBusq & StringDecoder.GetString(-943624320) & CampoTipoObjeto & StringDecoder.GetString(-943485998)

                End If
            End If
            Exit Do
        Loop

        AppGlobals.SetFormCursor(Me.FindForm(), True)

        ' Cleared again before filling.
        tabMain.Rows.Clear()

        If IDEmpresa > 0 Then

            ' Flat list: one grid row per record, with the record ID in Cells(0).Tag for the
            ' visible-row loader.
            Using Conjunto As DataTable = AppGlobals.Connection.Consultar(ConsultaSQL, True)
                lblTotalRegistros.Text = AppGlobals.Functions.Formato(Conjunto.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)
                tabMain.RowCount = Conjunto.Rows.Count

                Contador = 0
                For Each FilaActual In Conjunto.Rows

                    tabMain.Rows(Contador).Cells(0).Tag = CLng(FilaActual(StringDecoder.GetString(-943717056)))

                    Contador += 1
                Next
            End Using
        Else 'Si no de lo contrario...
            ' Grouped list: rows arrive ordered by company, and a bold header row with the
            ' company's display name opens each company group.
            PrevID = 0
            Estilo = New DataGridViewCellStyle
            With Estilo
                .Font = New Font(tabMain.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
                .BackColor = AppGlobals.ColorPalette.FondoPrincipal
                .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            End With

            Using Conjunto As DataTable = AppGlobals.Connection.Consultar(ConsultaSQL, True)

                lblTotalRegistros.Text = AppGlobals.Functions.Formato(Conjunto.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)
                tabMain.RowCount = Conjunto.Rows.Count

                Contador = 0
                For Each FilaActual In Conjunto.Rows

                    If PrevID <> CLng(FilaActual(StringDecoder.GetString(-943717296))) Then

                        ' The first group gets one header row and every later group two, a blank
                        ' spacer plus the header. For companies A, A, B the grid grows from 3 to 6
                        ' rows: header 0, A rows 1–2, spacer 3, header 4, B row 5.
                        If Contador = 0 Then
                            FilasH = 1
                        Else
                            FilasH = 2
                        End If
                        ' RowCount grows by the header rows, so Contador always points at the next
                        ' free data row.
                        tabMain.RowCount += FilasH

                        Contador += FilasH

                        With tabMain.Rows(Contador - 1)
                            .Cells(StringDecoder.GetString(-943673070)).Value = AppGlobals.Variables.MostrarNombreComercialEmpresa(AppGlobals.Connection, CLng(FilaActual(StringDecoder.GetString(-943717296))))
                            For Each campo As DataGridViewCell In .Cells
                                ' Header cells share one bold style object; their Cells(0).Tag is
                                ' never set, so CLng gives 0 and the detail loader skips them.
                                campo.Style = Estilo
                            Next
                        End With

                        PrevID = CLng(FilaActual(StringDecoder.GetString(-943717296)))
                    End If
                    ' Data rows get the record ID as pending work for T_Buscar_Procesar.
                    tabMain.Rows(Contador).Cells(0).Tag = CLng(FilaActual(StringDecoder.GetString(-943717056)))

                    Contador += 1

                Next

            End Using
        End If
        ' Detail filling waits for the first timer tick instead of running inside the load.
        AppGlobals.SetFormCursor(Me.FindForm(), False)
        Timer_Scroll.Start()
        tabMain.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Public text search limited by an element ID; it clears the grid first and leaves it empty
    ''' when the search text or its converted condition is empty, and it neither changes
    ''' TipoFiltroPago nor tabMain.Tag.
    ''' </summary>
    Public Sub FilterRows(ByVal CadenaBuscar As String, ByVal IDElemento As Long)

        Dim Consulta As String = String.Empty

        Dim CampoTipoObjeto As String = String.Empty
        Dim Contador As Integer

        Select Case Referencia_Generadora
            Case DrataLor.Estructuras.dcTipoObjeto.Documento
                CampoTipoObjeto = "Documento"
            Case DrataLor.Estructuras.dcTipoObjeto.Acreedor
                CampoTipoObjeto = "Acreedor"
        End Select

        'Si la búsqueda queda vacía se borra la lista actual
        tabMain.SuspendLayout()
        tabMain.Rows.Clear()

        ' Unlike the search box path, the condition here is built with the second and third flags
        ' set to False.
        Dim CadenaBusq As String = AppGlobals.Functions.CadenaBuscarCliente(CadenaBuscar, True, False, False, StringDecoder.GetString(-943625007))

        If CadenaBuscar.Length = 0 Or CadenaBusq.Length = 0 Then
            tabMain.ResumeLayout()
            Exit Sub
        Else
            Consulta = StringDecoder.GetString(-943486932) & IDEmpresa & StringDecoder.GetString(-943624331) & CadenaBusq & StringDecoder.GetString(-943624320) & CampoTipoObjeto & StringDecoder.GetString(-943486447) & IDElemento & StringDecoder.GetString(-943486427)
        End If

        tabMain.Rows.Clear()

        Using Conjunto As DataTable = AppGlobals.Connection.Consultar(Consulta, True)
            tabMain.RowCount = Conjunto.Rows.Count

            lblTotalRegistros.Text = AppGlobals.Functions.Formato(Conjunto.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)

            Contador = 0
            For Each FilaActual As DataRow In Conjunto.Rows
                ' Only IDs are stored; the visible-row loader fills the cells after the timer
                ' starts.
                tabMain.Rows(Contador).Cells(0).Tag = CLng(FilaActual(StringDecoder.GetString(-943717056)))
                Contador += 1
            Next
        End Using

        Timer_Scroll.Start()

        tabMain.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()
    End Sub

#Region "Timer para cargar listas precisas"

    ''' <summary>
    ''' While the application is halted the timer is left running, so the load retries on the next
    ''' tick.
    ''' </summary>
    Private Sub L_ProcesarListaPreciso_LIBRE(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Scroll.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then
            Exit Sub
        End If

        ' Stopped before loading so each scroll pause triggers a single detail fetch.
        Timer_Scroll.Stop()

        T_Buscar_Procesar()

    End Sub

    'Se lanza a cada cambio de scrollbar y espera a que no haya movimiento
    Private Sub L_ScrollTabs(sender As Object, e As ScrollEventArgs) Handles tabMain.Scroll
        ' Restarting on every scroll event debounces loading until the scrollbar has been still
        ' for one timer interval.
        Timer_Scroll.Stop()
        Timer_Scroll.Start()
    End Sub

    ''' <summary>
    ''' Collects the IDs still pending in the displayed rows, fetches them in one query, writes the
    ''' cells and marks each row done by zeroing Cells(0).Tag while its ID stays in the row Tag.
    ''' </summary>
    Private Sub T_Buscar_Procesar()
        If tabMain.RowCount = 0 Then
            Exit Sub
        End If

        Dim CadenaBusqueda As String = StringDecoder.GetString(-943619432)
        Dim FilaActual As DataRow

        Dim limiteFor1 As Integer = tabMain.FirstDisplayedScrollingRowIndex

        ' DisplayedRowCount(True) counts partly visible rows too, so the last half-shown row is
        ' loaded as well.
        Dim limiteFor2 As Integer = tabMain.FirstDisplayedScrollingRowIndex + tabMain.DisplayedRowCount(True) - 1

        For A As Integer = limiteFor1 To limiteFor2

            ' Only rows whose Cells(0).Tag is still above zero are pending; for visible tags 12, 0
            ' and 15 the string gains ",12,15" and the loaded row is skipped.
            If CLng(tabMain.Rows(A).Cells(0).Tag) > 0 Then
                CadenaBusqueda &= "," & CLng(tabMain.Rows(A).Cells(0).Tag)
                'Guardamos el buscado en el TAG PARA LUEGO VER SI HA CAMBIADO
                tabMain.Rows(A).Tag = CLng(tabMain.Rows(A).Cells(0).Tag)
            End If
        Next

        ' Removes the comma before the first ID and closes the list.
        CadenaBusqueda = CadenaBusqueda.Replace("IN (,", "IN (") & ")"

        'Si no hemos añadio ningun campo al where..para que?
        If CadenaBusqueda = StringDecoder.GetString(-943616768) Then
            Exit Sub
        End If

        Using Conjunto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943486357) & CadenaBusqueda, True)
            For Each FilaActual In Conjunto.Rows
                ' Each returned record is matched against the visible rows by the ID saved in the
                ' row Tag.
                For A As Integer = tabMain.FirstDisplayedScrollingRowIndex To tabMain.FirstDisplayedScrollingRowIndex + tabMain.DisplayedRowCount(True) - 1
                    If CLng(tabMain.Rows(A).Tag) = CLng(FilaActual(StringDecoder.GetString(-943717056))) Then
                        'Le ponemos los datos de la ficha
                        With tabMain.Rows(A).Cells
                            .Item(StringDecoder.GetString(-943697091)).Value = CStr(FilaActual(StringDecoder.GetString(-943717850)))
                            ' The three text fields are run through
                            ' LicenseManager.DecodeCipherText before display; the last cell's Tag
                            ' also receives a second ID from the same record.
                            .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(FilaActual(StringDecoder.GetString(-943717029))))
                            .Item(StringDecoder.GetString(-943571272)).Value = LicenseManager.DecodeCipherText(CStr(FilaActual(StringDecoder.GetString(-943716409))))
                            .Item(StringDecoder.GetString(-943705597)).Value = LicenseManager.DecodeCipherText(CStr(FilaActual(StringDecoder.GetString(-943714849))))
                            .Item(StringDecoder.GetString(-943705597)).Tag = CLng(FilaActual(StringDecoder.GetString(-943717558)))
                        End With
                        ' Zero marks the row as loaded so later scrolls skip it; MarkPendingRows
                        ' can restore the ID from the row Tag.
                        tabMain.Rows(A).Cells(0).Tag = 0
                    End If
                Next
            Next
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' True reloads the whole list in the stored mode; False marks loaded rows as pending again and
    ''' refreshes only the ones currently displayed, the rest reloading as they are scrolled into
    ''' view.
    ''' </summary>
    Public Sub MarkPendingRows(ByVal Recargar As Boolean)
        If Recargar Then
            Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Ninguno)
        Else
            Dim Fila As DataGridViewRow
            For Each Fila In tabMain.Rows
                ' Visible is the row's own property, not on-screen position; header rows have both
                ' tags empty, so they stay at 0 and are skipped.
                If CLng(Fila.Cells(0).Tag) = 0 And Fila.Visible Then
                    Fila.Cells(0).Tag = CLng(Fila.Tag)
                    Fila.Tag = 0
                End If
            Next
            T_Buscar_Procesar()
        End If
    End Sub

#End Region

#Region "Eliminar Elementos"

    ''' <summary>
    ''' The selected row is removed from the grid only when ConfirmObjectRemoval returns 2; any
    ''' other result leaves the list unchanged.
    ''' </summary>
    Private Sub Cancelar_Elemento()
        Dim Elemento As Long = AppGlobals.Functions.ItemID(tabMain)

        If Elemento = 0 Then Exit Sub

        ' The message index is Referencia_Generadora - 1, so the text follows the generating
        ' object type.
        If AppGlobals.ConfirmObjectRemoval(IDEmpresa, Elemento, Referencia_Generadora, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), Referencia_Generadora - 1, String.Empty), Referencia_Generadora) = 2 Then
            If tabMain.SelectedRows.Count > 0 Then
                tabMain.Rows.Remove(tabMain.SelectedRows(0))
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' 256 and 260 are the Windows WM_KEYDOWN and WM_SYSKEYDOWN messages, so only key presses are
    ''' handled here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Escape
                    OcultarElementos(True)
                    ' Escape closes the command panels and is consumed when a company is set; with
                    ' IDEmpresa zero it is also passed to the base handling.
                    Return IDEmpresa <> 0 OrElse MyBase.ProcessCmdKey(msg, keyData)
                Case Keys.Control Or Keys.E
                    ' Ctrl+E selects every row and is consumed.
                    tabMain.SelectAll()
                    Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#Region "Escribe en Barra Busqueda desde el formulario"
    Public Sub FocusSearchBox()
        ocxBuscar.DarFoco(String.Empty, False)
    End Sub

    ''' <summary>
    ''' When the search box gives up focus the grid takes it back.
    ''' </summary>
    Private Sub QuitarFOCO_ocxBuscar_Elemento(ByVal Foco As Boolean) Handles ocxBuscar.QuitarFoco
        tabMain.Select()
    End Sub

    ''' <summary>
    ''' Each search request from the box reloads in text mode, which remembers nothing in
    ''' tabMain.Tag.
    ''' </summary>
    Private Sub Buscar(ByRef Tabla As DataGridView, ByRef barra As ToolStrip) Handles ocxBuscar.Buscar
        Cargar_Lista(DrataLor.Estructuras.grTipoFiltro.Texto_Buscar)
    End Sub

#End Region

#Region "OcxComandos"

    ''' <summary>
    ''' Keeps the lower levels' buttons disabled while any level above them is set to "all".
    ''' </summary>
    Private Sub TodoSeleccionado_Referencias(ByVal ocxLista As DrataLor.ocxListaComando, ByVal Estado As Boolean)
        Select Case ocxLista.Nombre
            Case "CG_Todo_la_Descripcion_de_los_Elementos_Seleccionados"
                ocxComandos.BotonHabilitado("CG_Todo_la_Descripcion_Seleccionada", Not Estado)
                ocxComandos.BotonHabilitado("CG_Todo_la_Partida_Seleccionado", Not Estado And Not ocxC_SeleccionarTodo.Seleccionado)

            Case "CG_Todo_la_Descripcion_Seleccionada"
                ' The partida level needs both upper levels not set to "all".
                ocxComandos.BotonHabilitado("CG_Todo_la_Partida_Seleccionado", Not Estado And Not ocxC_SeleccionarTodo.Seleccionado)

        End Select
    End Sub

#End Region

#Region "Quitar Foco desde Panel"

    ''' <summary>
    ''' Undoes ShowForCompany's handler hookup, disposes the tools window and empties the grid; the
    ''' toolbar keeps its items, so a later ShowForCompany rebuilds only the command bar.
    ''' </summary>
    Public Sub Release()
        If Not Cargado_Referencias Then
            Exit Sub
        End If

        RemoveHandler ocxC_SeleccionarTodo.TodoSeleccionado, AddressOf TodoSeleccionado_Referencias
        RemoveHandler ocxC_SeleccionarElementos.TodoSeleccionado, AddressOf TodoSeleccionado_Referencias

        If Not ventanaHerramientas Is Nothing Then
            ventanaHerramientas.Dispose()
        End If

        Cargado_Referencias = False
        tabMain.Rows.Clear()
    End Sub

#End Region

#Region "Cargar Movimiento"

    ''' <summary>
    ''' Shows the list panel named "ListaComando_" plus the command name just under its button, then
    ''' refreshes that level's choices from the selection above it.
    ''' </summary>
    Private Sub OcxC_Comands_BotonAlternadoAplicado(ByVal Nombre As String) Handles ocxComandos.BotonAplicado
        'Obtenemos el control...
        Dim ControlActual As Control = Me.Controls.Find("ListaComando_" & Nombre, False)(0)

        ' Find returns matches only among direct children, and the first match is used.
        ControlActual.Select()

        'Situamos el control justo debajo del boton actual
        Dim NuevoPosicion As Point = ocxComandos.Posicion(Nombre, ControlActual.Width)

        If ControlActual IsNot Nothing Then
            ControlActual.Location = NuevoPosicion
            ControlActual.Show()
            ControlActual.BringToFront()
        End If

        Select Case Nombre
            Case "CG_Todo_la_Descripcion_Seleccionada"
                ' When the upper level is "all" there is nothing to narrow, so the list is not
                ' reloaded.
                If Not ocxC_SeleccionarTodo.Seleccionado Then
                    ocxC_SeleccionarElementos.Cargar(ocxC_SeleccionarTodo.FiltroSeleccionado(StringDecoder.GetString(-943700982)), False, False)
                End If

            Case "CG_Todo_la_Partida_Seleccionado"
                If Not ocxC_SeleccionarTodo.Seleccionado And Not ocxC_SeleccionarElementos.Seleccionado Then
                    ocxC_SeleccionarFracciones.Cargar(ocxC_SeleccionarElementos.FiltroSeleccionado(StringDecoder.GetString(-943662848)), False, False)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Hides the panels but keeps the last shown command, unlike the Escape and reload paths.
    ''' </summary>
    Private Sub L_OcultarTodo() Handles ocxComandos.OcultarTodo
        OcultarElementos(False)
    End Sub

    ''' <summary>
    ''' Hides only direct child Panels whose name contains "ListaComando_"; passing True also
    ''' forgets the last shown command.
    ''' </summary>
    Private Sub OcultarElementos(ByVal VerTodos As Boolean)
        Dim ControlPanel As Control

        For Each ControlPanel In Me.Controls
            If TypeOf ControlPanel Is Panel Then
                If ControlPanel.Name.Contains("ListaComando_") Then
                    ControlPanel.Hide()
                End If
            End If
        Next

        If VerTodos Then ocxComandos.UltimoMostrado = String.Empty
    End Sub

#End Region

    ''' <summary>
    ''' Sets the stored mode to DatosDocumento_Filtrar, so later reloads through Cargar_Lista come
    ''' back here, then fills the grid with IDs matching the quick-command selections.
    ''' </summary>
    Private Sub IncorporarBusquedaInteligente()
        TipoFiltroPago = DrataLor.Estructuras.grTipoFiltro.DatosDocumento_Filtrar
        OcultarElementos(True)

        Dim CampoTipoObjeto As String = String.Empty

        Select Case Referencia_Generadora
            Case DrataLor.Estructuras.dcTipoObjeto.Documento
                CampoTipoObjeto = "Documento"
            Case DrataLor.Estructuras.dcTipoObjeto.Acreedor
                CampoTipoObjeto = "Acreedor"
        End Select

        ocxBuscar.Borrar(String.Empty)
        tabMain.SuspendLayout()
        tabMain.Rows.Clear()
        ' The grid is cleared before new rows are counted in.
        tabMain.Rows.Clear()

        ' Elements are refreshed first because the fraction list is then loaded from the refreshed
        ' element selection.
        ocxC_SeleccionarElementos.Cargar(ocxC_SeleccionarTodo.FiltroSeleccionado(StringDecoder.GetString(-943700982)), False, False)
        ocxC_SeleccionarFracciones.Cargar(ocxC_SeleccionarElementos.FiltroSeleccionado(StringDecoder.GetString(-943662848)), False, False)

        Dim Contador As Integer
        Dim FiltroOrigen As String = StringDecoder.GetString(-943571706)
        Dim FiltroElementos As String = StringDecoder.GetString(-943571679)

        ' Default filters are used when a level is set to "all"; the source filter is built only
        ' for a specific source selection.
        If Not ocxC_EmpresaOrigen.Seleccionado Then
            FiltroOrigen = StringDecoder.GetString(-943583866) & Referencia_Generadora & StringDecoder.GetString(-943583751) & IDEmpresa & StringDecoder.GetString(-943584243) & ocxC_EmpresaOrigen.FiltroSeleccionado(StringDecoder.GetString(-943584252)) & StringDecoder.GetString(-943584240)
        End If

        If Not ocxC_SeleccionarTodo.Seleccionado Then
            ' The fraction part is added only when the element level is not "all", so a broader
            ' choice above drops the narrower one.
            FiltroElementos = StringDecoder.GetString(-943486270) & ocxC_SeleccionarTodo.FiltroSeleccionado(StringDecoder.GetString(-943475397)) & ocxC_SeleccionarElementos.FiltroSeleccionado(StringDecoder.GetString(-943475401)) & CStr(IIf(ocxC_SeleccionarElementos.Seleccionado, String.Empty, ocxC_SeleccionarFracciones.FiltroSeleccionado(StringDecoder.GetString(-943475389)))) & StringDecoder.GetString(-943571888)
        End If

        AppGlobals.SetFormCursor(Me.FindForm(), True)

        ' Only IDs are loaded here, like the other list loaders; the timer fills the visible
        ' details afterwards.
        Using Conjunto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943486776) & FiltroOrigen & FiltroElementos & StringDecoder.GetString(-943475361) & IDEmpresa & StringDecoder.GetString(-943619118) & CampoTipoObjeto & StringDecoder.GetString(-943570950), True)
            tabMain.RowCount = Conjunto.Rows.Count
            lblTotalRegistros.Text = AppGlobals.Functions.Formato(Conjunto.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)

            Contador = 0
            For Each FilaActual As DataRow In Conjunto.Rows
                tabMain.Rows(Contador).Cells(0).Tag = CLng(FilaActual(StringDecoder.GetString(-943717056)))
                Contador += 1
            Next
        End Using

        AppGlobals.SetFormCursor(Me.FindForm(), False)
        Timer_Scroll.Start()
        tabMain.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
        ' Focus goes back to the grid so the user can move through the results.
        AppGlobals.Functions.DarFoco(tabMain, False)
    End Sub

    ''' <summary>
    ''' The control is disabled while the external launcher runs and enabled again after
    ''' LaunchProgram returns; Using disposes the launcher at the end.
    ''' </summary>
    Private Sub Estados_BuscarProcesar()
        Using Lanzador As New ProgramLauncher
            Cargar_ListaSecundaria1(False)
            Lanzador.LaunchProgram(0, Me.FindForm(), 2)
            Cargar_ListaSecundaria1(True)
        End Using
    End Sub

#Region "Volver al filtro original"

    ''' <summary>
    ''' Also the callback for every quick command; it sets Enabled from the flag and does nothing
    ''' once the control is disposed.
    ''' </summary>
    Private Sub Cargar_ListaSecundaria1(ByVal Estado As Boolean)
        If Me.IsDisposed Then
            Exit Sub
        Else
            With Me
                .Enabled = Estado
            End With
        End If
    End Sub

#End Region

#Region "Añadir Elementos a los elementos antiguos"

    ''' <summary>
    ''' Adds a newly saved record at the top; zero IDs and grids without the real columns are
    ''' ignored.
    ''' </summary>
    Public Sub InsertNewRow(ByVal ID_Cliente As Long)
        If ID_Cliente = 0 Then Exit Sub
        If tabMain.ColumnCount < 2 Then
            Exit Sub
        End If

        ' Only the ID is stored, so the row's cells stay blank until T_Buscar_Procesar next runs
        ' after a scroll pause or reload.
        tabMain.Rows.Insert(0, 1)
        tabMain.Rows.Item(0).Cells(0).Tag = ID_Cliente

        ' Scrolls to the first visible cell of the new row and returns after the first attempt,
        ' whether or not it succeeds.
        For Each Celda As DataGridViewCell In tabMain.Rows(0).Cells
            If Celda.Visible Then
                Try
                    tabMain.FirstDisplayedCell = tabMain.Rows(0).Cells(Celda.ColumnIndex)
                    Exit Sub
                Catch
                    Exit Sub
                End Try
            End If
        Next

    End Sub

#End Region

    Public Sub FocusGridView()
        With AppGlobals.Functions
            ' Focus goes to the grid through the shared helper.
            .DarFoco(tabMain, False)
        End With
    End Sub

    Public Sub ResetSearchFocus()
        ' Clears the search text focus state by focusing the box with no initial character.
        ocxBuscar.DarFoco(String.Empty, False)
    End Sub

    ''' <summary>
    ''' Reuses the tools window if it is still open, restoring it from minimized; otherwise creates
    ''' one, loads it for this company and generating type, and gives it the grid through the form's
    ''' default property with the key lsttabMenuImpuestos before showing it.
    ''' </summary>
    Private Sub AbrirVentanaHerramientas()

        If Not ventanaHerramientas Is Nothing AndAlso Not ventanaHerramientas.IsDisposed Then

            ventanaHerramientas.WindowState = FormWindowState.Normal
            ventanaHerramientas.Activate()
            ventanaHerramientas.Show()

        Else
            ventanaHerramientas = New Fenleza.frm_clHerramientas

            'Preparamos el formulario
            With ventanaHerramientas

                .Cargar(0, Me.IDEmpresa, 0, 0, 0, 0, Referencia_Generadora, Nothing)

                !lsttabMenuImpuestos = Me.tabMain

                'Lanzamos el formulario
                .Show()

            End With
        End If
    End Sub
End Class
