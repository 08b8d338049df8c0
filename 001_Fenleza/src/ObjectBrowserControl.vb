' Lists records in a grid and fills in each row's details only when needed. LoadObjects stores the
' window, filter and object-type codes, builds the toolbar, columns and filter options on its
' first call, and then calls Mostrar_Datos. Mostrar_Datos sizes the grid to the query result and
' stores only each row's code in the first cell's Tag. After the timer fires,
' ActualizarListadoObjetos fetches the details for the visible rows, or for every row before a
' copy or print. A first-cell Tag of 0 marks a row as filled, while the row Tag keeps the code so
' SyncRowTags can queue it again.
#Region " Imports "

Imports DrataLor.Estructuras

#End Region ' Imports

Public NotInheritable Class ObjectBrowserControl


#Region " Constructor "

    ''' <summary>
    ''' Turns on user painting and double buffering before the designer components are created, and
    ''' UpdateStyles applies the styles.
    ''' </summary>
    Sub New()

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        MyBase.UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#End Region

#Region " Variables "

    ''' <summary>
    ''' Always returns 0, whatever row is selected in the grid.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Fixed key that is passed to CargarOpcionesVentana and to every AddGridColumn call, so the
    ''' window options and grid columns are looked up under this name.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "ListadoObjetos"
        End Get
    End Property

    ''' <summary>
    ''' Set by the first LoadObjects call and cleared by Unload, so tracker registration, window
    ''' options and Opciones_Toolbar run once per load cycle.
    ''' </summary>
    Private _Cargar_Ventana As Boolean = False
    Private _iCodigoVentana As Long
    Private _lCodigoFiltro As Long
    Private _lCodigoTipoObjeto As Long
    Private _iTipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' When 0, the filter query in Opciones_Toolbar keeps only filters whose CampoCentro is 0.
    ''' </summary>
    Private _bTipoListado As Byte = 0

#End Region ' Variables

#Region " Declaraciones públicas "

    ''' <summary>
    ''' Stores all arguments before the one-time setup, because Opciones_Toolbar reads _iTipoObjeto,
    ''' _iCodigoVentana and _bTipoListado to decide which columns and filters to build. Every later
    ''' call only stores the new values and reloads the rows through Mostrar_Datos.
    ''' </summary>
    Public Sub LoadObjects(ByVal iCodigoVentana As Long, ByVal lCodigoFiltro As Long, ByVal lCodigoTipoObjeto As Long, ByVal iTipoObjeto As dcTipoObjeto, ByVal bTipoListado As Byte)

        _bTipoListado = bTipoListado
        _iCodigoVentana = iCodigoVentana
        _lCodigoFiltro = lCodigoFiltro
        _lCodigoTipoObjeto = lCodigoTipoObjeto
        _iTipoObjeto = iTipoObjeto

        ' After Unload clears the flag, this block runs again. Opciones_Toolbar then skips its
        ' work because the toolbar already has items and the grid no longer has exactly one
        ' column.
        If _Cargar_Ventana = False Then
            AppGlobals.RegisterControlTracker(Me, "ObjectBrowserControl")
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            Opciones_Toolbar()
            _Cargar_Ventana = True
        End If

        ' Runs on every call, after setup, so the filter radio buttons already exist when
        ' Mostrar_Datos looks for the checked one.
        Mostrar_Datos()

    End Sub

#End Region ' Declaraciones públicas

#Region " Declaraciones privadas "

    ''' <summary>
    ''' Builds the toolbar only while it is empty. It rebuilds the grid only when the grid has
    ''' exactly one column. The panel reparenting, the ocxCMD setup and the filter radio buttons all
    ''' sit inside that column check, so they also run only once.
    ''' </summary>
    Private Sub Opciones_Toolbar()

        If Me.tbMenu.Items.Count = 0 Then

            Call AppGlobals.AddToolStripSeparator(Me.tbMenu, "tbSeparador1", String.Empty)

            ' Actualizar
            Call AppGlobals.AddToolStripButton(String.Empty, Me.tbMenu, "tbActualizar", 2, "IniciarVentanas05.5", String.Empty, 0, New System.EventHandler(AddressOf ToolBar_Click), String.Empty, 1)

            Call AppGlobals.AddToolStripSeparator(Me.tbMenu, "tbSeparador2", String.Empty)

            ' Busqueda
            Call AppGlobals.AddToolStripButton(String.Empty, Me.tbMenu, "tbAplicar", 15, "tbAplicar", String.Empty, 0, New System.EventHandler(AddressOf ToolBar_Click), String.Empty, 1)

            Call AppGlobals.AddToolStripSeparator(Me.tbMenu, "tbSeparador3", String.Empty)

            ' Opciones de copia del listado
            Call AppGlobals.AddReportMenuItems(Me.tbMenu, New System.EventHandler(AddressOf ToolBar_Click), String.Empty)

            ' Imprimir listado
            Call AppGlobals.AddToolStripButton(String.Empty, Me.tbMenu, "tbEnviarCorreo", 31, "tbEnviarCorreo", String.Empty, 0, New System.EventHandler(AddressOf ToolBar_Click), String.Empty, 1)

        End If

        ' Exactly one existing column triggers the rebuild, and any other count skips the whole
        ' block. The column set depends on _iTipoObjeto at the time of the first load.
        If Me.dtgListado.ColumnCount = 1 Then

            Me.dtgListado.Columns.Clear()
            Me.dtgListado.SuspendLayout()

            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas17.7", 7, 150, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.tvCadena, 0, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas21.2", 2, 80, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.tvCadena, 0, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, gVariables.CampoUnidades, 8, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.tvCadena, 0, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, gVariables.CampoFecha, 3, 150, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.tvCadena, 0, String.Empty)

            ' Directory, category and project listings get one extra text column here and one
            ' extra amount column below, placed in fixed positions among the shared columns.
            Select Case _iTipoObjeto
                Case dcTipoObjeto.tDirectorio, dcTipoObjeto.tCategorias, dcTipoObjeto.tProyectos
                    Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas42.5", 13, 70, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.tvCadena, 0, String.Empty)
            End Select

            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas21.1", 10, 60, DataGridViewContentAlignment.BottomRight, tvTipoCampo.tvImporte, 2, String.Empty)

            Select Case _iTipoObjeto
                Case dcTipoObjeto.tDirectorio, dcTipoObjeto.tCategorias, dcTipoObjeto.tProyectos
                    Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas44.2", 14, 60, DataGridViewContentAlignment.BottomRight, tvTipoCampo.tvImporte, 2, String.Empty)
            End Select

            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "FichaControl15", 11, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.tvImporte, 2, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, Me.dtgListado, "IniciarVentanas21.3", 12, 150, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.tvContabilidad, 0, String.Empty)

            ' Looks up the column by the CampoCodigo_Fichero name. Category listings hide it,
            ' although ActualizarListadoObjetos still writes a value into it.
            If _iTipoObjeto = dcTipoObjeto.tCategorias Then

                Me.dtgListado.Columns.Item(gVariables.CampoCodigo_Fichero).Visible = False

            End If

            Me.dtgListado.ResumeLayout()
            Me.dtgListado.Refresh()

            ' Buscar paneles que no son para desplegables
            Dim x As Integer = 0
            Dim ctrlPanel As Control
            ' Setting Parent to Me removes the panel from pnlOcultable.Controls, so the next
            ' control moves into index x. Decrementing x before the shared increment keeps x on
            ' the same index. For example, with controls [A, P, B], moving P at index 1 leaves [A,
            ' B], and x stays 1 so B is checked next.
            Do While x <= Me.pnlOcultable.Controls.Count - 1

                ctrlPanel = Me.pnlOcultable.Controls.Item(x)

                If TypeOf ctrlPanel Is Panel AndAlso ctrlPanel.Name.Contains(gVarGlobales.PREFIJO_CONTENEDOR_OPCIONESGRID) Then

                    ctrlPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
                    ' These panels become direct children of the control, which is where
                    ' MostrarOpcion and OcultarOpciones look for them.
                    ctrlPanel.Parent = Me
                    ctrlPanel.Hide()
                    ctrlPanel.BringToFront()
                    x -= 1

                End If

                x += 1
            Loop

            ' Selección de columnas
            With Me.ocxCMD
                .Iniciar(My.Application.Info, _iCodigoVentana, Me.Nombre, Me, Nothing)
                .AgregarComando("IniciarVentanas34.1", 3, 100, String.Empty)
            End With

            ' Obtener listado de filtros
            Dim sFiltrosSistema As String = String.Empty
            ' Appends an extra condition to the filter query, so this must begin with " and ".
            If _bTipoListado = 0 Then
                sFiltrosSistema = " and " & gVariables.CampoCentro & "=0 "
            End If

            ' Loads the visible filters for this window, ordered by title, and turns each one into
            ' a radio button. The filter code is kept in Tag, where Mostrar_Datos reads it.
            Using dtFiltros As DataTable = AppGlobals.Connection.Consultar("Select " & gVariables.CampoTitulo & ", " & gVariables.CampoCodigo & ", " & gVariables.CampoReferencia & "  from " & gVariables.TablaFiltros & " where " & gVariables.CampoCodigoVentana & " = " & _iCodigoVentana & " and " & gVariables.CampoVisible & "=1" & sFiltrosSistema & " order by " & gVariables.CampoTitulo, True)
                For Each reg As DataRow In dtFiltros.Rows

                    ' Crear rb
                    Dim rbNuevo As RadioButton = New RadioButton
                    ' Every button docks to the top, and the BringToFront call after Add sets its
                    ' place in the docking stack.
                    rbNuevo.Dock = DockStyle.Top
                    rbNuevo.Height = 21
                    rbNuevo.BackColor = Color.White
                    rbNuevo.TextAlign = ContentAlignment.BottomLeft
                    rbNuevo.Name = gVarGlobales.PREFIJO_OPCION_DESPLEGABLE & CStr(reg.Item(gVariables.CampoCodigo))
                    rbNuevo.Text = CStr(reg.Item(gVariables.CampoTitulo)) & " " & CStr(reg.Item(gVariables.CampoReferencia))
                    rbNuevo.Tag = CLng(reg.Item(gVariables.CampoCodigo))
                    Me.pnlContOpciones.Controls.Add(rbNuevo)
                    rbNuevo.BringToFront()

                    AddHandler rbNuevo.CheckedChanged, AddressOf rbNuevo_CheckedChanged

                Next
                ' The extra option has Tag -1. Because Mostrar_Datos only filters when the code is
                ' greater than 0, choosing this option lists rows without any filter condition.
                Dim rbSistema As New RadioButton
                rbSistema.Dock = DockStyle.Top
                rbSistema.Height = 21
                rbSistema.BackColor = Color.White
                rbSistema.TextAlign = ContentAlignment.BottomLeft
                rbSistema.Name = gVarGlobales.PREFIJO_OPCION_DESPLEGABLE & "Sys"
                rbSistema.Text = AppGlobals.Variables.MostrarSistema("IniciarVentanas06.7", 36)
                rbSistema.Tag = -1
                Me.pnlContOpciones.Controls.Add(rbSistema)
                rbSistema.BringToFront()
                ' Checked is set before the handler is attached, so this default selection does
                ' not trigger a reload. The other buttons start unchecked, so none of their
                ' handlers fire either.
                rbSistema.Checked = True
                AddHandler rbSistema.CheckedChanged, AddressOf rbNuevo_CheckedChanged
            End Using

            ' Logical-file listings hide the column-selection command control.
            If _iTipoObjeto = dcTipoObjeto.tFicheroLogico Then
                Me.ocxCMD.Hide()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the Name of the clicked item. The copy cases match items added by
    ''' AddReportMenuItems, which was given this same handler.
    ''' </summary>
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim sNameButton As String = CType(sender, ToolStripItem).Name

        Select Case sNameButton
            Case "tbActualizar"
                ActualizarItem()
            Case "tbAplicar"
                Mostrar_Datos()
            ' Rows are filled lazily, so off-screen rows may still be empty. Passing True to
            ' ActualizarListadoObjetos fills every row before the cells are copied.
            Case "tbCopiarCeldas"
                ActualizarListadoObjetos(True)
                Call ActivarVControles(True)
                AppGlobals.Functions.CopiarListado(Me.dtgListado, True, True)
                Call ActivarVControles(False)
            Case "tbCopiarConfiguracion"
                Call AppGlobals.Functions.CopiarListado(Me.dtgListado, False, False)
            Case "tbCopiarListado"
                Call AppGlobals.Functions.CopiarListado(Me.dtgListado, False, True)
            ' Like the cell copy, this first fills every row and then passes the grid to
            ' GridPrinter for printing or preview, with CampoFecha as the key column.
            Case "tbEnviarCorreo"

                Dim sColumnasClave() As String = {gVariables.CampoFecha}
                Dim sColumnasExtra() As String = {}

                ActualizarListadoObjetos(True)
                Call ActivarVControles(True)

                Using oImpresion As New GridPrinter(Me.dtgListado, "Listado de objetos", _iCodigoVentana, True, sColumnasClave, sColumnasExtra, False)
                    oImpresion.PrintOrPreview(Nothing, Me.FindForm)
                End Using

                Call ActivarVControles(False)

        End Select

    End Sub

    ''' <summary>
    ''' Opens the editor form that matches the selected row's object type. The row's code comes from
    ''' the CampoContable cell Tag, which only ActualizarListadoObjetos sets, so a row that has not
    ''' been filled yet gives 0 and the method returns.
    ''' </summary>
    Private Sub ActualizarItem()

        Dim iTipoObjeto As dcTipoObjeto
        Dim lCodigoObjeto As Long
        Dim rsAcceso As DataRow

        If Me.dtgListado.SelectedRows.Count = 0 Then Exit Sub

        Dim lCodigo As Long = CLng(Me.dtgListado.SelectedRows(0).Cells(gVariables.CampoContable).Tag)

        If lCodigo = 0 Then Exit Sub

        ' Expects the code to match a row in TablaListados, because Rows(0) is read without a
        ' count check.
        Using dtAcceso As DataTable = AppGlobals.Connection.Consultar("Select " & gVariables.CampoTipoObjeto & "," & gVariables.CampoCodigoObjeto & "," & gVariables.CampoCodigoFichero & " from " & gVariables.TablaListados & " where " & gVariables.CampoCodigo & "=" & lCodigo, True)
            rsAcceso = dtAcceso.Rows(0)
            iTipoObjeto = CType(rsAcceso.Item(gVariables.CampoTipoObjeto), dcTipoObjeto)
            lCodigoObjeto = CLng(rsAcceso.Item(gVariables.CampoCodigoObjeto))
            rsAcceso = Nothing
        End Using

        ' Each form gets the listing code, the object type, the object code and this control's
        ' navigation callback. The Iva210 form gets 0 instead of the object code. Types that are
        ' not listed here open nothing.
        Select Case iTipoObjeto
            Case dcTipoObjeto.tAsientosPreMov
                AppGlobals.OpenFormByName("frmAsientosPreMov", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tAsientosPreProv
                AppGlobals.OpenFormByName("frmAsientosPreProv", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tAsientosPreN37, dcTipoObjeto.tAsientosPreN37Bis
                AppGlobals.OpenFormByName("frmAsientosPreN37", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tAsientosPreIva210
                AppGlobals.OpenFormByName("frmAsientosPreIva210", _iCodigoVentana, lCodigo, iTipoObjeto, 0, 0, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tFacturasCli
                AppGlobals.OpenFormByName("frmFacturasCli", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tFacturasProv
                AppGlobals.OpenFormByName("frmFacturasProv", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tFacturasN65
                AppGlobals.OpenFormByName("frmFacturasN65", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tNotasCli
                AppGlobals.OpenFormByName("frmNotasCli", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)
            Case dcTipoObjeto.tNotasProv
                AppGlobals.OpenFormByName("frmNotasProv", _iCodigoVentana, lCodigo, iTipoObjeto, 0, lCodigoObjeto, 0, dcTipoObjeto.tDirectorio, Nothing, Nothing, Nothing, AddressOf frmDatos_Navegacion_ActualizarRegistro, False, 0, 0, 0)

        End Select

    End Sub

    ''' <summary>
    ''' Callback that lets an open editor step through the grid. Cancelar starts as True and becomes
    ''' False only after the selection has moved and ActualizarItem has run again. Direction 1 moves
    ''' up and 2 moves down, and any other value keeps the current row.
    ''' </summary>
    Private Sub frmDatos_Navegacion_ActualizarRegistro(ByVal direccion As Byte, ByRef Cancelar As Boolean)

        Cancelar = True

        With Me.dtgListado

            If .SelectedRows.Count = 0 Then Exit Sub

            Dim filanum As Integer = .SelectedRows(0).Index

            Select Case direccion
                Case 1 ' arriba
                    ' Stops at either end. For example, with 10 rows and row 9 selected, moving
                    ' down checks 10 > 9 and exits with Cancelar still True.
                    If filanum - 1 < 0 Then Exit Sub
                    filanum -= 1
                Case 2 ' abajo
                    If filanum + 1 > .RowCount - 1 Then Exit Sub
                    filanum += 1
            End Select

            ' Clears the old selection before selecting the new row, so SelectedRows(0) in
            ' ActualizarItem points to the new row.
            .SelectedRows(0).Selected = False
            .Rows.Item(filanum).Selected = True

            ' Actualizar
            ActualizarItem()
            Cancelar = False
        End With

    End Sub

    ''' <summary>
    ''' A negative RowIndex means the header was double-clicked, and that must not open a form.
    ''' </summary>
    Private Sub dtgListado_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgListado.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        ActualizarItem()

    End Sub

    Private Sub dtgListado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtgListado.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter

                ActualizarItem()
                ' Suppressing the key stops the grid's default Enter handling, which would move
                ' the selection down a row.
                e.SuppressKeyPress = True

        End Select

    End Sub

    Private Sub dtgListado_SelectionChanged()

    End Sub

    ''' <summary>
    ''' Does nothing if the control was never loaded. Otherwise it clears the rows and the load
    ''' flag, but keeps the toolbar, columns and filter buttons, so the next LoadObjects reuses
    ''' them.
    ''' </summary>
    Public Sub Unload()

        If _Cargar_Ventana = False Then Exit Sub
        _Cargar_Ventana = False

        ' Vaciar Lista
        dtgListado.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Resets the grid to one placeholder row per matching record, holding only the record code,
    ''' and then starts the timer that fills in the details later.
    ''' </summary>
    Private Sub Mostrar_Datos()

        ' Vaciar Lista
        dtgListado.Rows.Clear()

        Dim sFiltroSELECCION As String = String.Empty
        Dim lCodigoFiltro As Long = 0

        ' Averiguar que opción tiene seleccionada
        For Each Obj As RadioButton In Me.pnlContOpciones.Controls

            If Obj.Checked Then

                lCodigoFiltro = CLng(Obj.Tag)

            End If

        Next

        ' Only positive filter codes add a CampoAlias condition, so the system option (-1) and an
        ' unset value (0) list rows without a filter.
        If lCodigoFiltro > 0 Then
            sFiltroSELECCION = " and " & gVariables.CampoAlias & "=" & lCodigoFiltro & "  "
        End If

        Dim sSQL As String = String.Empty
        ' _lCodigoFiltro means something different for each type. It is matched against the parent
        ' code for directories, against the object code for categories, against the alias together
        ' with _lCodigoTipoObjeto for projects, and against the file code for logical files and
        ' profiles. The project query does not use the radio-button filter.
        Select Case _iTipoObjeto
            Case dcTipoObjeto.tDirectorio ' Directorio -
                sSQL = "select " & _
                             gVariables.CampoCodigo & "," & gVariables.CampoCodigoObjeto & "," & gVariables.CampoCodigoFichero & "," & gVariables.CampoCodigoPadre & "," & gVariables.CampoTipoCarpeta & "," & gVariables.Campo_Cantidad & "," & gVariables.Campo_Importe_Extra & "," & gVariables.CampoTitulo & "," & gVariables.CampoTipoObjeto & "," & gVariables.CampoGeneral & "," & gVariables.Campo_Operador & "," & gVariables.CampoFecha & "," & gVariables.CampoEjercicio &
                         " from " & gVariables.TablaListados & " where " & gVariables.CampoCodigoPadre & "=" & _lCodigoFiltro & sFiltroSELECCION & " order by " & gVariables.CampoTitulo

            Case dcTipoObjeto.tCategorias ' Categorias -
                sSQL = "select " & _
                             gVariables.CampoCodigo & "," & gVariables.CampoCodigoObjeto & "," & gVariables.CampoCodigoFichero & "," & gVariables.CampoCodigoPadre & "," & gVariables.CampoTipoCarpeta & "," & gVariables.Campo_Cantidad & "," & gVariables.Campo_Importe_Extra & "," & gVariables.CampoTitulo & "," & gVariables.CampoTipoObjeto & "," & gVariables.CampoGeneral & "," & gVariables.Campo_Operador & "," & gVariables.CampoFecha & "," & gVariables.CampoEjercicio &
                         " from " & gVariables.TablaListados & " where " & gVariables.CampoCodigoObjeto & "=" & _lCodigoFiltro & sFiltroSELECCION & " order by " & gVariables.CampoTitulo

            Case dcTipoObjeto.tProyectos ' Proyectos -
                sSQL = "select " & _
                             gVariables.CampoCodigo & "," & gVariables.CampoCodigoObjeto & "," & gVariables.CampoCodigoFichero & "," & gVariables.CampoCodigoPadre & "," & gVariables.CampoTipoCarpeta & "," & gVariables.Campo_Cantidad & "," & gVariables.Campo_Importe_Extra & "," & gVariables.CampoTitulo & "," & gVariables.CampoTipoObjeto & "," & gVariables.CampoGeneral & "," & gVariables.Campo_Operador & "," & gVariables.CampoFecha & "," & gVariables.CampoEjercicio &
                         " from " & gVariables.TablaListados & " where " & gVariables.CampoCodigoObjeto & "=" & _lCodigoTipoObjeto & " and " & gVariables.CampoAlias & "=" & _lCodigoFiltro & " order by " & gVariables.CampoTitulo

            ' Logical files and profiles list only rows with a non-empty CampoTipoCarpeta whose
            ' type is one of the two listed, ordered by date instead of by title.
            Case dcTipoObjeto.tFicheroLogico, dcTipoObjeto.tPerfiles 'Fichas
                sSQL = "select " & _
                             gVariables.CampoCodigo & "," & gVariables.CampoCodigoObjeto & "," & gVariables.CampoCodigoFichero & "," & gVariables.CampoCodigoPadre & "," & gVariables.CampoTipoCarpeta & "," & gVariables.Campo_Cantidad & "," & gVariables.Campo_Importe_Extra & "," & gVariables.CampoTitulo & "," & gVariables.CampoTipoObjeto & "," & gVariables.CampoGeneral & "," & gVariables.Campo_Operador & "," & gVariables.CampoFecha & "," & gVariables.CampoEjercicio &
                         " from " & gVariables.TablaListados & " where datalength(" & gVariables.CampoTipoCarpeta & ")>0 and " & gVariables.CampoTipoObjeto & " in (" & CStr(dcTipoObjeto.tAsientosPreProv) & "," & CStr(dcTipoObjeto.tFacturasCli) & ") and " & gVariables.CampoCodigoFichero & "=" & _lCodigoFiltro & " order by " & gVariables.CampoFecha
        End Select

        AppGlobals.SetFormCursor(Me.FindForm, True)

        Using dt As DataTable = AppGlobals.Connection.Consultar(sSQL, True)
            ' Setting RowCount creates empty rows in one step. The codes are then written from the
            ' last row upward, so the first result row ends up in the last grid row. For example,
            ' results with codes 7, 8, 9 fill grid rows 2, 1, 0.
            dtgListado.RowCount = dt.Rows.Count
            Dim Cont As Integer = dtgListado.RowCount - 1
            For Each rsDatos As DataRow In dt.Rows
                dtgListado.Rows(Cont).Cells(0).Tag = CLng(rsDatos.Item(gVariables.CampoCodigo))
                Cont -= 1
            Next
        End Using

        AppGlobals.SetFormCursor(Me.FindForm, False)

        ' Filling is left to the timer, so the grid appears at once and only the rows on screen
        ' are fetched later.
        tmrActualizador.Start()

    End Sub

    ''' <summary>
    ''' While the application reports it has stopped, the timer keeps running and the fill is
    ''' retried on the next tick. Otherwise the timer stops and the visible rows are filled once.
    ''' </summary>
    Private Sub tmrActualizador_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrActualizador.Tick

        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        tmrActualizador.Stop()

        ActualizarListadoObjetos(False)

    End Sub

    ''' <summary>
    ''' Restarting the timer on every scroll event delays the fill until scrolling pauses for one
    ''' interval, so the query runs once per pause rather than once per scroll step.
    ''' </summary>
    Private Sub Listado_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dtgListado.Scroll

        tmrActualizador.Stop()
        tmrActualizador.Start()

    End Sub

    ''' <summary>
    ''' Fetches the details for the rows in a range and writes them into the cells. The range is the
    ''' displayed rows, or every row when bMostrarColumnas is True. Rows whose first-cell Tag is 0
    ''' were already filled and are skipped.
    ''' </summary>
    Private Sub ActualizarListadoObjetos(ByVal bMostrarColumnas As Boolean)

        If dtgListado.RowCount = 0 Then Exit Sub

        Dim rsDatos As DataRow
        Dim lCelda As DataGridViewCellCollection
        Dim sWhereObjeto As String = ""
        Dim lfila As Integer
        Dim iTipoObjeto As dcTipoObjeto ' Tipo de objeto
        Dim dObjeto As dcTipoObjeto

        Dim FilaInicio As Integer = dtgListado.FirstDisplayedScrollingRowIndex
        ' The last displayed row is found by adding the count of displayed rows, including a
        ' partly visible one, to the first displayed index and subtracting 1.
        Dim FilaFin As Integer = dtgListado.FirstDisplayedScrollingRowIndex + dtgListado.DisplayedRowCount(True) - 1

        If bMostrarColumnas = True Then
            FilaInicio = 0
            FilaFin = dtgListado.RowCount - 1
        End If

        ' Builds an IN list with a leading comma and then removes that comma. For example, tags 5,
        ' 0 and 9 give "in (,5,9", which becomes "in (5,9)". If every tag is 0, the list is "in
        ' ()" and the method returns without querying.
        sWhereObjeto = gVariables.CampoCodigo & " in ("

        For iFila As Integer = FilaInicio To FilaFin
            If CLng(Me.dtgListado.Rows.Item(iFila).Cells(0).Tag) > 0 Then
                sWhereObjeto &= "," & CStr(CLng(Me.dtgListado.Rows.Item(iFila).Cells(0).Tag))
                ' Copies the code into the row Tag, because the first-cell Tag is set to 0 once
                ' the row is filled. The row Tag is then used to match the results and to requeue
                ' rows in SyncRowTags.
                Me.dtgListado.Rows.Item(iFila).Tag = CLng(Me.dtgListado.Rows.Item(iFila).Cells(0).Tag)
            End If
        Next
        sWhereObjeto = sWhereObjeto.Replace(gVariables.CampoCodigo & " in (,", gVariables.CampoCodigo & " in (")
        sWhereObjeto &= ")"

        If sWhereObjeto = gVariables.CampoCodigo & " in ()" Then Exit Sub

        If bMostrarColumnas = True Then Me.UseWaitCursor = True

        Dim sSQL As String = String.Empty

        ' Directory, category and project codes are looked up in TablaListados, and logical files
        ' and profiles in TablaFichas. Both queries select the same columns.
        Select Case _iTipoObjeto
            Case dcTipoObjeto.tDirectorio, dcTipoObjeto.tCategorias, dcTipoObjeto.tProyectos ' Directorio, Categorias, Proyectos
                sSQL = "Select " & gVariables.CampoCodigo & "," & _
                                   gVariables.CampoCodigoObjeto & "," & _
                                   gVariables.CampoCodigoFichero & "," & _
                                   gVariables.CampoCantidad & "," & _
                                   gVariables.CampoImporteExtra & "," & _
                                   gVariables.CampoTitulo & "," & _
                                   gVariables.CampoTipoObjeto & "," & _
                                   gVariables.CampoGeneral & "," & _
                                   gVariables.CampoOperador & "," & _
                                   gVariables.CampoFecha & "," & _
                                   gVariables.CampoEjercicio & _
            " from " & gVariables.TablaListados & " where " & sWhereObjeto

            Case dcTipoObjeto.tFicheroLogico, dcTipoObjeto.tPerfiles 'Fichas
                sSQL = "Select " & gVariables.CampoCodigo & "," & _
                                   gVariables.CampoCodigoObjeto & "," & _
                                   gVariables.CampoCodigoFichero & "," & _
                                   gVariables.CampoCantidad & "," & _
                                   gVariables.CampoImporteExtra & "," & _
                                   gVariables.CampoTitulo & "," & _
                                   gVariables.CampoTipoObjeto & "," & _
                                   gVariables.CampoGeneral & "," & _
                                   gVariables.CampoOperador & "," & _
                                   gVariables.CampoFecha & "," & _
                                   gVariables.CampoEjercicio & _
            " from " & gVariables.TablaFichas & " where " & sWhereObjeto
        End Select

        Using dt As DataTable = AppGlobals.Connection.Consultar(sSQL, True)

            For Each rsDatos In dt.Rows

                ' For each result, scans the whole range for the row whose Tag holds the same
                ' code, so the work grows with the number of results times the number of rows in
                ' the range.
                For lfila = FilaInicio To FilaFin
                    If CLng(dtgListado.Rows.Item(lfila).Tag) = CLng(rsDatos.Item(gVariables.CampoCodigo)) Then

                        lCelda = dtgListado.Rows.Item(lfila).Cells

                        ' The quantity is copied only when CampoUnidades is not null.
                        If rsDatos.IsNull(gVariables.CampoUnidades) = False Then lCelda.Item(gVariables.Campo_Cantidad).Value = rsDatos.Item(gVariables.Campo_Cantidad)

                        If rsDatos.IsNull(gVariables.CampoFecha) = False Then
                            ' The stored date text is passed through
                            ' LicenseManager.DecodeCipherText before it is shown.
                            lCelda.Item(gVariables.Campo_Fecha).Value = LicenseManager.DecodeCipherText(CStr(rsDatos.Item(gVariables.Campo_Fecha)))
                        End If

                        dObjeto = CType(rsDatos.Item(gVariables.CampoTipo), dcTipoObjeto)

                        ' The reference is series followed by number, with LITERAL_GUION added
                        ' when CampoContador is 1. Client invoices and N37 entries skip the suffix
                        ' when CampoGeneral is 1, and Iva210 entries and supplier invoices skip it
                        ' when CampoGeneral is 2. For example, series "A", number 12, contador 1
                        ' and general 0 gives "A12" plus LITERAL_GUION.
                        If dObjeto = dcTipoObjeto.tFacturasCli Or dObjeto = dcTipoObjeto.tAsientosPreN37 Or dObjeto = dcTipoObjeto.tAsientosPreN37Bis Then
                            If CByte(rsDatos.Item(gVariables.CampoGeneral)) = 1 Then
                                lCelda.Item(gVariables.CampoContable).Value = CStr(rsDatos.Item(gVariables.CampoSerie)) & CStr(rsDatos.Item(gVariables.CampoNumero))
                            Else
                                lCelda.Item(gVariables.CampoContable).Value = CStr(rsDatos.Item(gVariables.CampoSerie)) & CStr(rsDatos.Item(gVariables.CampoNumero)) & CStr(IIf(CByte(rsDatos.Item(gVariables.CampoContador)) = 1, gVariables.LITERAL_GUION, String.Empty))
                            End If
                        ElseIf dObjeto = dcTipoObjeto.tAsientosPreIva210 Or dObjeto = dcTipoObjeto.tFacturasProv Then
                            If CByte(rsDatos.Item(gVariables.CampoGeneral)) = 2 Then
                                lCelda.Item(gVariables.CampoContable).Value = CStr(rsDatos.Item(gVariables.CampoSerie)) & CStr(rsDatos.Item(gVariables.CampoNumero))
                            Else
                                lCelda.Item(gVariables.CampoContable).Value = CStr(rsDatos.Item(gVariables.CampoSerie)) & CStr(rsDatos.Item(gVariables.CampoNumero)) & CStr(IIf(CByte(rsDatos.Item(gVariables.CampoContador)) = 1, gVariables.LITERAL_GUION, String.Empty))
                            End If
                        Else
                            lCelda.Item(gVariables.CampoContable).Value = CStr(rsDatos.Item(gVariables.CampoSerie)) & CStr(rsDatos.Item(gVariables.CampoNumero)) & CStr(IIf(CByte(rsDatos.Item(gVariables.CampoContador)) = 1, gVariables.LITERAL_GUION, String.Empty))
                        End If

                        ' This Tag holds the listing code that ActualizarItem reads to open the
                        ' editor form.
                        lCelda.Item(gVariables.CampoContable).Tag = CLng(rsDatos.Item(gVariables.CampoListado))
                        lCelda.Item(gVariables.CampoTipo).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(rsDatos.Item(gVariables.CampoTipo)))
                        lCelda.Item(gVariables.Campo_Titulo).Value = rsDatos.Item(gVariables.Campo_Titulo)

                        If CByte(rsDatos.Item(gVariables.CampoContador)) <> 1 Then
                            ' Marks the title cell with Tag 1 whenever the contador value is not
                            ' 1.
                            lCelda.Item(gVariables.Campo_Titulo).Tag = 1
                        End If

                        lCelda.Item(gVariables.CampoOperador).Value = rsDatos.Item(gVariables.CampoOperador)

                        iTipoObjeto = _iTipoObjeto
                        Select Case iTipoObjeto
                            Case dcTipoObjeto.tDirectorio, dcTipoObjeto.tCategorias, dcTipoObjeto.tProyectos

                                lCelda.Item(gVariables.CampoDescripcion).Value = rsDatos.Item(gVariables.CampoDescripcion)

                                lCelda.Item(gVariables.CampoCodigo_Fichero).Value = CDec(rsDatos.Item(gVariables.CampoCantidad))
                                ' The extra amount keeps its sign when CampoArriba is 1 and is
                                ' negated otherwise. For example, 50 is shown as -50.
                                If CByte(rsDatos.Item(gVariables.CampoArriba)) = 1 Then
                                    lCelda.Item(gVariables.CampoImporteExtra).Value = rsDatos.Item(gVariables.CampoImporteExtra)
                                Else
                                    lCelda.Item(gVariables.CampoImporteExtra).Value = -CDec(rsDatos.Item(gVariables.CampoImporteExtra))
                                End If

                            Case dcTipoObjeto.tFicheroLogico, dcTipoObjeto.tPerfiles
                                lCelda.Item(gVariables.CampoImporteExtra).Value = rsDatos.Item(gVariables.CampoImporteExtra)

                        End Select

                        lCelda = Nothing
                        ' Marcarlo como actualizado y buscado
                        dtgListado.Rows.Item(lfila).Cells(0).Tag = 0

                    End If
                Next

            Next

        End Using

        dtgListado.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()

        ' Turns off the wait cursor that was turned on above for a full fill.
        If bMostrarColumnas = True Then Me.UseWaitCursor = False

    End Sub

    Private Sub ActivarVControles(ByVal Activado As Boolean)

    End Sub

    ''' <summary>
    ''' Public entry point that gives the grid focus through DarFoco.
    ''' </summary>
    Public Sub FocusGrid()

        AppGlobals.Functions.DarFoco(Me.dtgListado, False)

    End Sub

    ''' <summary>
    ''' True reloads the whole list. False copies the row Tag back into the first cell of each
    ''' visible row that was already filled, clears the row Tag, and refills the displayed rows.
    ''' Rows not yet filled still have a non-zero first-cell Tag and are left alone.
    ''' </summary>
    Public Sub SyncRowTags(ByVal Activado As Boolean)

        If Activado Then
            Mostrar_Datos()
        Else

            For Each filaPos As DataGridViewRow In Me.dtgListado.Rows
                With filaPos
                    If CLng(.Cells(0).Tag) = 0 And .Visible Then
                        .Cells(0).Tag = CLng(.Tag)
                        .Tag = 0
                    End If
                End With
            Next

            ActualizarListadoObjetos(False)

        End If

    End Sub


    ''' <summary>
    ''' &amp;H100 and &amp;H104 are the Windows key-down and system-key-down messages. Escape hides
    ''' every option panel and resets the last one shown, and returning True consumes the key so the
    ''' parent form does not see it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If (msg.Msg = &H100) Or (msg.Msg = &H104) Then
            Select Case keyData
                Case Keys.Escape
                    OcultarOpciones(True)
                    Return True
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' Runs when ocxCMD raises BotonAplicado for a field. It looks for the panel named with the
    ''' prefix and the field only among direct children, where Opciones_Toolbar moved these panels.
    ''' The panel is placed at the point that ocxCMD.Posicion returns for the field and the panel
    ''' width.
    ''' </summary>
    Private Sub MostrarOpcion(ByVal sCampo As String) Handles ocxCMD.BotonAplicado

        Dim FieldObj As Control = Me.Controls.Find(gVarGlobales.PREFIJO_CONTENEDOR_OPCIONESGRID & sCampo, False)(0)
        FieldObj.Select()

        Dim pLocateFicha As Point = ocxCMD.Posicion(sCampo, FieldObj.Width)

        If Not FieldObj Is Nothing Then

            FieldObj.Location = pLocateFicha
            FieldObj.Show()
            FieldObj.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Hides the panels but keeps ocxCMD.UltimoMostrado, unlike the Escape path.
    ''' </summary>
    Private Sub ocxCMD_OcultarTodo() Handles ocxCMD.OcultarTodo

        Me.OcultarOpciones(False)

    End Sub

    ''' <summary>
    ''' Only panels whose names contain the options-grid prefix are hidden. Other child controls
    ''' stay visible.
    ''' </summary>
    Private Sub OcultarOpciones(Optional ByVal bResetUltimaSeleccionada As Boolean = True)

        For Each ctrl As Control In Me.Controls
            If Not TypeOf ctrl Is Panel Then
                Continue For
            End If
            If ctrl.Name.Contains(gVarGlobales.PREFIJO_CONTENEDOR_OPCIONESGRID) Then
                ctrl.Hide()
            End If
        Next

        If bResetUltimaSeleccionada Then

            ocxCMD.UltimoMostrado = String.Empty

        End If

    End Sub

    ''' <summary>
    ''' Shared by every filter radio button. Changing the selection raises this once for the button
    ''' being unchecked and once for the one being checked, and each call reloads the list.
    ''' </summary>
    Private Sub rbNuevo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Mostrar_Datos()
    End Sub


#End Region

End Class
