' Shows reference records in one of two grids: dgTipoLista for the list view and dgTabla for the
' table view. The header panel's MODOLISTA or MODOFICHA button decides which grid is active.
' Loading happens in two phases: llamarRecuperacion creates one empty row per record ID and keeps
' the ID in the first cell's Tag. The ttpEspera timer, restarted on every scroll, then runs
' LlenarLista, which queries full data only for the rows on screen. Toolbar clicks, double-clicks
' and Enter either open the "frmDatos" form, handing it the GuardarFicha and NavegarFicha
' callbacks, or pass selected rows to the container through TratarReferenciasELDETOR. LoadView
' must run first, because the toolbar and columns are built only on its first call.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objContenidos

Partial Public NotInheritable Class ObjectBrowserControl2

    Inherits UserControl

    ''' <summary>
    ''' The paint style flags are set and UpdateStyles applies them before InitializeComponent adds
    ''' the child controls.
    ''' </summary>
    Public Sub New()

        'Para evitar que los componentes spliten al hacer un redimensionamiento
        Me.SetStyle(ControlStyles.DoubleBuffer Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

#Region "Variables"

    Private vga_MostrarFicha As Boolean 'Si no lo mostramos, esta ventana estará siempre en modo lista
    ''' <summary>
    ''' Together with vga_MostrarFicha, this picks the starting view in CargarInterfaz: MostrarFicha
    ''' False with MostrarTabla True starts in MODOFICHA, and any other combination starts in
    ''' MODOLISTA.
    ''' </summary>
    Private vga_MostrarTabla As Boolean
    Private vga_Inicializada As Boolean = False 'Para aplicar el tratamiento la primera vez
    ''' <summary>
    ''' The same help-message object is passed to CargarOpcionesVentana and to
    ''' pnlCabFichas.LoadGroup.
    ''' </summary>
    Private objMensajeAyuda As New clsMensajeAyuda
    ''' <summary>
    ''' Read at two points: once when the toolbar is built, to decide whether COLUMNAFILTRO exists,
    ''' and again on each double-click, to choose between returning the selection and opening the
    ''' form.
    ''' </summary>
    Private Tip_TipoObjeto As dcTipoObjeto

#End Region

#Region "Declaraciones"

    '----------------------------------------------------------------------------------------------
    '   Declaro un nuevo manejador de evento (un delegado)
    '----------------------------------------------------------------------------------------------
    Public Delegate Sub SelectionHandler(ByVal r_colSeleccion As Collection)

#End Region

#Region "Inicio"

    ''' <summary>
    ''' Raised only by llamarReferncia. It carries a Collection of celValores for the rows just
    ''' removed from the grid, and the collection is empty when no loaded, selected row was found.
    ''' </summary>
    Public Event TratarReferenciasELDETOR As SelectionHandler

    ''' <summary>
    ''' Used as the key for the language texts, toolbar buttons and grid columns of this control, so
    ''' changing it changes which texts are looked up.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "REFERENCIAS"
        End Get
    End Property

    '----------------------------------------------------------------------------------------------
    '   Calcula las columnas, coloca las etiquetas y carga los datos asociados a la parte 
    '   cliente, creada en tiempo de diseño, que reciban por parámetro.
    '----------------------------------------------------------------------------------------------
    Public Sub LoadView(ByVal f_MostrarFicha_Ref As Boolean, _
                        ByVal f_MostrarTabla_Ref As Boolean, _
                        ByVal r_dtoTipoObjeto As dcTipoObjeto)
        ' The flags and object type are overwritten on every call, but the interface below is
        ' built only once. Later calls therefore change only the state that handlers read
        ' afterwards, such as Tip_TipoObjeto on double-click. They do not change the toolbar that
        ' already exists.
        vga_MostrarFicha = f_MostrarFicha_Ref
        vga_MostrarTabla = f_MostrarTabla_Ref

        Tip_TipoObjeto = r_dtoTipoObjeto

        If Not (vga_Inicializada) Then

            ' The window options are loaded before CargarInterfaz builds the buttons and columns.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, objMensajeAyuda)
            Call CargarInterfaz()

            'Para no hacerlo mas
            vga_Inicializada = True

            ' Registration happens inside the first-time block, so this control is registered only
            ' once however often LoadView is called.
            AppGlobals.RegisterControlTracker(Me, "InicializarContenedor")

        End If

    End Sub

    Private Sub CargarInterfaz()
        ' The header group is loaded before its two buttons are added. Buttons 1 and 2 are the
        ' positions that SelectItem uses further down.
        pnlCabFichas.LoadGroup("MODOLISTA", 0, objMensajeAyuda)
        'BOTONES------------------------------------------------------------------------------------
        If vga_MostrarFicha And vga_MostrarTabla Then pnlFichas.Show()
        pnlCabFichas.AddButtonFromMessage(Nombre, "MODOLISTA", 1)
        pnlCabFichas.AddButtonFromMessage(Nombre, "MODOFICHA", 2)

        ' Guarded on an empty toolbar so repeated interface loads do not duplicate buttons.
        ' ManejadorBotonera dispatches on each item's Name, so the keys "NUEVO", "MODIFICAR",
        ' "ELIMINAR", "BUSCAR" and "COLUMNAFILTRO" must match its Case labels.
        If tlsButonera.Items.Count = 0 Then
            '-------------------------------------------------------------------------------------
            '   Si no está la columna filtro y es una búsqueda la creo
            '-------------------------------------------------------------------------------------
            If Tip_TipoObjeto = dcTipoObjeto.Busqueda Then
                AppGlobals.AddToolStripSeparator(tlsButonera, "SEPARADOR1", String.Empty)
                AppGlobals.AddToolStripButton(Nombre, _
                                tlsButonera, _
                                "COLUMNAFILTRO", _
                                1, _
                                "ACEPTAR", _
                                String.Empty, _
                                0, _
                                AddressOf ManejadorBotonera, _
                                String.Empty, _
                                1)
            End If

            AppGlobals.AddToolStripSeparator(tlsButonera, "SEPARADOR2", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, _
                            tlsButonera, _
                            "NUEVO", _
                            1, _
                            "NUEVO", _
                            String.Empty, _
                            0, _
                            AddressOf ManejadorBotonera, _
                            String.Empty, _
                            1)

            AppGlobals.AddToolStripButton(String.Empty, _
                            tlsButonera, _
                            "MODIFICAR", _
                            2, _
                            "ACEPTAR", _
                            String.Empty, _
                            0, _
                            AddressOf ManejadorBotonera, _
                            String.Empty, _
                            1)

            AppGlobals.AddToolStripButton(String.Empty, _
                            tlsButonera, _
                            "ELIMINAR", _
                            3, _
                            "ELIMINAR", _
                            String.Empty, _
                            0, _
                            AddressOf ManejadorBotonera, _
                            String.Empty, _
                            1)

            AppGlobals.AddToolStripSeparator(tlsButonera, "SEPARADOR3", String.Empty)

            AppGlobals.AddToolStripButton(String.Empty, _
                            tlsButonera, _
                            "BUSCAR", _
                            15, _
                            "BUSCAR", _
                            String.Empty, _
                            0, _
                            AddressOf ManejadorBotonera, _
                            String.Empty, _
                            1)

        End If

        '-------------------------------------------------------------------------------------------
        '   Crear cabeceras lista
        '-------------------------------------------------------------------------------------------
        If dgTipoLista.ColumnCount = 0 Then
            dgTipoLista.Columns.Clear()
            ' Layout is suspended while the columns are added and resumed afterwards, so the grid
            ' is not laid out after each single column.
            dgTipoLista.SuspendLayout()

            ' The list grid gets four columns and the table grid gets two. LlenarLista later
            ' writes into these columns through the R_ prefixed cell names.
            AppGlobals.AddGridColumn(Nombre, dgTipoLista, "NOMBRE", 1, 300, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty) 'Nombre 
            AppGlobals.AddGridColumn(Nombre, dgTipoLista, "REFERENCIA", 2, 200, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty) 'Referencia 
            AppGlobals.AddGridColumn(Nombre, dgTipoLista, "CLASIFICACION", 6, 200, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty) 'Clasificación 
            AppGlobals.AddGridColumn(Nombre, dgTipoLista, "IMAGEN", 3, 120, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty) 'Tiene imagen 

            dgTipoLista.ResumeLayout()
        End If

        '-------------------------------------------------------------------------------------------
        '   Crear cabeceras tabla
        '-------------------------------------------------------------------------------------------
        If dgTabla.ColumnCount = 0 Then
            dgTabla.Columns.Clear()
            dgTabla.SuspendLayout()

            AppGlobals.AddGridColumn(Nombre, dgTabla, "NOMBRE", 1, 300, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty) 'Nombre 
            AppGlobals.AddGridColumn(Nombre, dgTabla, "CLASIFICACION", 2, 200, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty) 'Clasificación 

            dgTabla.ResumeLayout()
        End If

        '-------------------------------------------------------------------------------------------
        '   Llama al modo lista
        '-------------------------------------------------------------------------------------------
        If Not (vga_MostrarFicha) And vga_MostrarTabla Then
            pnlCabFichas.SelectItem(2, False, False)
        Else
            pnlCabFichas.SelectItem(1, False, False)
        End If

        pnlBusqueda.Cargar(False)

    End Sub

#End Region

#Region "Manejadores de eventos"

    ''' <summary>
    ''' Any item whose Name matches none of the cases is ignored.
    ''' </summary>
    Private Sub ManejadorBotonera(ByVal sender As Object, ByVal e As EventArgs)
        Dim lc_nombreBoton As String
        ' DirectCast requires the sender to be a ToolStripItem; any other sender type throws here.
        lc_nombreBoton = DirectCast(sender, ToolStripItem).Name

        Select Case lc_nombreBoton
            Case "NUEVO"
                Call RealizarOperacion(True)
            Case "MODIFICAR"
                Call RealizarOperacion(False)
            Case "ELIMINAR"
                Call EliminarCursor()
            Case "BUSCAR"
                Call llamarRecuperacion()
            Case "COLUMNAFILTRO"
                Call llamarReferncia()
        End Select

    End Sub

    '------------------------------------------------------------------------------------------
    '   Esta llamada se encarga de abrir la ficha para crear o modificar el elemento
    Private Sub RealizarOperacion(ByVal f_bln_Nuevo As Boolean)
        ' An ID of 0 tells frmDatos to create a new record. A non-zero ID opens an existing one.
        Dim ln_IDObjeto As Long

        '---------------------------------------------------------------------------
        'Si no existe un elemento activo para ser modificado no llamamos a la ficha
        '---------------------------------------------------------------------------
        If Not (f_bln_Nuevo) Then
            ' For a modification, the ID comes from the active grid. A result of 0 means there is
            ' nothing to modify, so the form is not opened.
            ln_IDObjeto = AppGlobals.Functions.ItemID(Me.Grid_Activo)
            If ln_IDObjeto = 0 Then Exit Sub
        Else
            ' Creating is refused in the table view. This matches ModificarVista, which also
            ' disables NUEVO there.
            If Me.pnlCabFichas.BotonSeleccionado = "MODOFICHA" Then Exit Sub
            ln_IDObjeto = 0
        End If

        '-----------------------------------------------------------------------------------------
        Dim ln_tipo As Byte
        ln_tipo = 0
        ' ln_tipo tells the form which view it came from: 1 for the list and 2 for the table. It
        ' stays 0 when neither header button is selected.
        If Me.pnlCabFichas.BotonSeleccionado = "MODOLISTA" Then
            ln_tipo = 1
        ElseIf Me.pnlCabFichas.BotonSeleccionado = "MODOFICHA" Then
            ln_tipo = 2
            If Me.dgTabla.SelectedRows.Count = 0 Then Exit Sub
            ' In the table view, the ID is replaced by the ID_TABLAS_REFERENCIA that LlenarLista
            ' stored in the R_ID cell's Tag. A row not yet filled has no Tag, which CLng turns
            ' into 0.
            ln_IDObjeto = CLng(Me.dgTabla.SelectedRows(0).Cells("R_ID").Tag)
        End If

        ' GuardarFicha is passed as the save callback and NavegarFicha as the navigation callback.
        ' The form is owned by the form that contains this control.
        AppGlobals.OpenFormByName("frmDatos", _
                                  0, _
                                  ln_IDObjeto, _
                                  ln_tipo, _
                                  0, _
                                  0, _
                                  0, _
                                  dcTipoObjeto.Ninguno, _
                                  Nothing, _
                                  Me.FindForm, _
                                  AddressOf GuardarFicha, _
                                  AddressOf NavegarFicha, _
                                  False, _
                                  0, _
                                  0, _
                                  0)
    End Sub

    ''' <summary>
    ''' Every action on "the current grid" goes through this function, so the header panel's
    ''' selected button is the single source of truth for which grid is active. It returns Nothing
    ''' when no known button is selected.
    ''' </summary>
    Private Function Grid_Activo() As DataGridView
        Select Case pnlCabFichas.BotonSeleccionado
            Case "MODOLISTA" : Return dgTipoLista
            Case "MODOFICHA" : Return dgTabla
            Case Else : Return Nothing
        End Select
    End Function

#End Region

#Region "Lista"

    '----------------------------------------------------------------------------------------------
    '   Borramos el registro de la base de datos, siempre que pertenezca al usuario
    '----------------------------------------------------------------------------------------------
    Private Sub EliminarCursor()

        ' Deleting works only in the list view, only on a selected row, and only when the row's
        ' owner matches the current user.
        Dim lo_IdCursor As Long

        ' This check agrees with ModificarVista, which disables ELIMINAR in the table view.
        If Me.pnlCabFichas.BotonSeleccionado = "MODOFICHA" Then Exit Sub

        lo_IdCursor = AppGlobals.Functions.ItemID(Me.Grid_Activo)

        ' ItemID yields 0 when there is no usable item, and the method stops there.
        If lo_IdCursor = 0 Then Exit Sub
        If Me.Grid_Activo.SelectedRows.Count = 0 Then Exit Sub

        ' The owner's user ID is the Tag that LlenarLista puts on the R_IMAGEN cell. A row whose
        ' data has not been loaded yet has no Tag, which CLng turns into 0, so the delete is
        ' refused unless the user ID is also 0.
        If LicenseManager.CurrentUser.ID <> CLng(Me.Grid_Activo.SelectedRows(0).Cells("R_IMAGEN").Tag) Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MensajeEliminar", 2, String.Empty), _
                   MsgBoxStyle.Information, _
                   "Aviso")
            Exit Sub
        End If

        'Consulto al usuario si está seguro
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MensajeEliminar", 1, String.Empty), _
                                             MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, _
                                             "Aviso")

        'Si no se confirma la borrada, cancelamos los cambios
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' The database row is deleted first. The grid row is removed only after Ejecutar returns.
        AppGlobals.Connection.Ejecutar("DELETE FROM TABLAS_REFERENCIA WHERE ID_TABLAS_REFERENCIA = " & _
                                       CStr(lo_IdCursor) & ";", False)

        'Borro la fila del grid
        Me.Grid_Activo.Rows.Remove(Me.Grid_Activo.SelectedRows(0))
    End Sub

    '----------------------------------------------------------------------------------------------
    '   Carga los identificadores de los registros en el grid activo
    '----------------------------------------------------------------------------------------------
    Private Sub llamarRecuperacion()
        ' First loading phase: it creates one blank row per matching record ID and stores the ID
        ' in the row's first cell Tag. The cell text is filled later by LlenarLista, through
        ' ttpEspera_Tick. Both branches clear the grid and set the wait cursor the same way, then
        ' show the count.
        Select Case Me.pnlCabFichas.BotonSeleccionado
            Case "MODOLISTA"
                Me.dgTipoLista.SuspendLayout()
                Me.dgTipoLista.Rows.Clear()
                ' The list view shows only records whose ID_USUARIO is the current user, in NOMBRE
                ' order.
                Dim lc_sql As String = "SELECT ID FROM VW_TABLAS_REFERENCIA_GRANDE WHERE ID_USUARIO = " & _
                                       CStr(LicenseManager.CurrentUser.ID) & " ORDER BY NOMBRE"
                AppGlobals.SetFormCursor(Me.FindForm, True)
                Me.dgTipoLista.Rows.Clear()
                Using dt As DataTable = AppGlobals.Connection.Consultar(lc_sql, True)
                    ' The record count goes into lblNum for the list view and into
                    ' lblCampoNumeroPie for the table view.
                    Me.lblNum.Text = AppGlobals.Functions.Formato(dt.Rows.Count, tvTipoCampo.Numero, 0, True, False)
                    Dim ln_fila As Integer = 0
                    Me.dgTipoLista.RowCount = 0
                    For Each dr As DataRow In dt.Rows
                        ' Rows are added one at a time, so row n holds the n-th ID of the query.
                        ' Example: IDs 7, 3 and 9 give rows 0, 1 and 2 with first-cell Tags 7, 3
                        ' and 9.
                        Me.dgTipoLista.RowCount += 1
                        Me.dgTipoLista.Rows(ln_fila).Cells(0).Tag = CLng(dr("ID"))
                        ln_fila += 1
                    Next
                End Using
                AppGlobals.SetFormCursor(Me.FindForm, False)
                ' Starting the timer schedules LlenarLista, which fills whichever rows are on
                ' screen when the timer ticks.
                Me.ttpEspera.Start()
                Me.dgTipoLista.ResumeLayout()

            Case "MODOFICHA"
                Me.dgTabla.SuspendLayout()
                Me.dgTabla.Rows.Clear()
                ' The table view lists the view's rows with TIPO 12, in DENOMINACION order, for
                ' every user.
                Dim lc_sql As String = "SELECT ID FROM VW_TIPOS_REFERENCIA WHERE TIPO = " & _
                                       CStr(12) & " ORDER BY DENOMINACION"
                AppGlobals.SetFormCursor(Me.FindForm, True)
                Me.dgTabla.Rows.Clear()
                Using dt As DataTable = AppGlobals.Connection.Consultar(lc_sql, True)
                    Me.lblCampoNumeroPie.Text = AppGlobals.Functions.Formato(dt.Rows.Count, tvTipoCampo.Numero, 0, True, False)
                    Dim ln_fila As Integer = 0
                    Me.dgTabla.RowCount = 0
                    For Each dr As DataRow In dt.Rows
                        Me.dgTabla.RowCount += 1
                        Me.dgTabla.Rows(ln_fila).Cells(0).Tag = CLng(dr("ID"))
                        ln_fila += 1
                    Next
                End Using
                AppGlobals.SetFormCursor(Me.FindForm, False)
                Me.ttpEspera.Start()
                Me.dgTabla.ResumeLayout()
        End Select

        ' Runs after either branch. When no known view is selected, this is the only step that
        ' runs.
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

#End Region

#Region "Contenedora"

    ''' <summary>
    ''' Runs when a header button is selected. It swaps the visible panel, enables NUEVO and
    ''' ELIMINAR only in the list view, reloads the IDs of the new active grid and gives that grid
    ''' the focus.
    ''' </summary>
    Private Sub ModificarVista(ByVal f_cr_vista As String, ByVal f_lo_ID As Long, ByVal f_ln_CursorId As Long) Handles pnlCabFichas.ButtonSelected
        Select Case f_cr_vista
            Case "MODOLISTA"
                pnlTipoLista.Show()
                pnlTabla.Hide()
                '----------------------------------------------------------------------------------------------------------
                'Tenemos un botón que es común, el crear
                AppGlobals.Functions.BotonEnabled(tlsButonera, "NUEVO", True)
                '----------------------------------------------------------------------------------------------------------
                AppGlobals.Functions.BotonEnabled(tlsButonera, "ELIMINAR", True)

            Case "MODOFICHA"
                pnlTipoLista.Hide()
                pnlTabla.Show()
                '----------------------------------------------------------------------------------------------------------
                AppGlobals.Functions.BotonEnabled(tlsButonera, "NUEVO", False)
                '----------------------------------------------------------------------------------------------------------
                AppGlobals.Functions.BotonEnabled(tlsButonera, "ELIMINAR", False)
        End Select

        Call llamarRecuperacion()
        AppGlobals.Functions.DarFoco(Me.Grid_Activo, False)

    End Sub

    ''' <summary>
    ''' Called back by frmDatos after a save. Only a newly created record is added, as a new top row
    ''' in the list grid; an edited record is not refreshed here.
    ''' </summary>
    Private Sub GuardarFicha(ByVal f_lo_ID As Long, ByVal f_bln_Nuevo As Boolean)
        If f_bln_Nuevo Then
            Call Me.AddNewRowAndScroll(f_lo_ID)
        End If
    End Sub

    '------------------------------------------------------------------------------------------
    '   Navegación entre los registros desde la ficha: 1 anterior, 2 siguiente
    '------------------------------------------------------------------------------------------
    Private Sub NavegarFicha(ByVal f_ln_direccion As Byte, ByRef f_bln_cancelar As Boolean)
        ' Cancel is set first, so every early exit reports the navigation as cancelled to the
        ' form.
        f_bln_cancelar = True
        If Me.Grid_Activo.SelectedRows.Count = 0 Then Exit Sub

        ' Example: with 5 rows and row 0 selected, direction 1 stops at 0 - 1 < 0. With row 4
        ' selected, direction 2 stops at 4 + 1 > 4. Any direction other than 1 or 2 leaves ln_fila
        ' unchanged, so the same row is reopened.
        Dim ln_fila As Integer = Me.Grid_Activo.SelectedRows(0).Index
        ' The current row is deselected only after the bounds check, so at the first or last row
        ' the selection is kept.

        Select Case f_ln_direccion
            Case 1
                If ln_fila - 1 < 0 Then Exit Sub
                ln_fila = ln_fila - 1
            Case 2
                If ln_fila + 1 > Me.Grid_Activo.RowCount - 1 Then Exit Sub
                ln_fila = ln_fila + 1
        End Select

        Me.Grid_Activo.SelectedRows(0).Selected = False
        Me.Grid_Activo.Rows(ln_fila).Selected = True
        ' The grid is scrolled so the new row's first visible cell is the first cell displayed. A
        ' failure while scrolling only ends the search; navigation still continues.
        For Each dc As DataGridViewCell In Me.Grid_Activo.Rows(ln_fila).Cells
            If dc.Visible Then
                Try
                    Me.Grid_Activo.FirstDisplayedCell = Me.Grid_Activo.Rows(ln_fila).Cells(dc.ColumnIndex)
                    Exit For
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next

        ' The form is reopened on the newly selected row. Only then is the navigation reported as
        ' not cancelled.
        Call RealizarOperacion(False)
        f_bln_cancelar = False
    End Sub

#End Region

#Region "Control del grid"

    Private Sub dgGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTipoLista.CellDoubleClick, dgTabla.CellDoubleClick
        ' A negative row index means a header cell was clicked, and that is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' In a search, a double-click returns the selection to the container; otherwise it opens
        ' the record for editing.
        If Tip_TipoObjeto = dcTipoObjeto.Busqueda Then
            Call llamarReferncia()
        Else
            Call RealizarOperacion(False)
        End If
    End Sub
    ''' <summary>
    ''' Only the list grid handles Enter. SuppressKeyPress keeps the grid from also handling the key
    ''' and from raising KeyPress for it.
    ''' </summary>
    Private Sub dgTipoLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgTipoLista.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call RealizarOperacion(False)
                e.SuppressKeyPress = True
        End Select
    End Sub
    Private Sub dgTipoLista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgTipoLista.KeyPress
        '--------------------------------------------------------------------------------------------
        'Pasamos el caracter al campo de búsqueda
        'NOTA: No pasamos caracteres especiales
        '--------------------------------------------------------------------------------------------
        Dim ln_valorTeclado As Integer

        ' The three ranges accept only the ASCII codes for A to Z (65-90), 0 to 9 (48-57) and a to
        ' z (97-122). Accented letters, spaces and punctuation stay with the grid.
        ln_valorTeclado = Asc(e.KeyChar)

        If ln_valorTeclado >= 65 AndAlso ln_valorTeclado <= 90 OrElse _
           (ln_valorTeclado >= 48 AndAlso ln_valorTeclado <= 57 OrElse _
            ln_valorTeclado >= 97 AndAlso ln_valorTeclado <= 122) Then
            ' The typed character is sent to the search panel as its starting text. Marking the
            ' key handled stops the grid from acting on it.
            pnlBusqueda.DarFoco(CStr(e.KeyChar), False)
            e.Handled = True
        End If

    End Sub

    '----------------------------------------------------------------------------------------
    '   Al hacer uso de la barra de navegación provocamos que haya grandes desfases entre
    '   la información mostrada y la recuperada del cursor...
    Private Sub dgGrid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgTipoLista.Scroll, dgTabla.Scroll

        ' Stopping and starting again restarts the timer's full interval. LlenarLista therefore
        ' runs only after scrolling has paused for one interval, not on every scroll step.
        Me.ttpEspera.Stop()
        Me.ttpEspera.Start()

    End Sub

#End Region

#Region "Control de Referencia"

    ''' <summary>
    ''' Answers the search panel's Buscar event by returning, through the ByRef parameters, the
    ''' active grid and the toolbar it should work with.
    ''' </summary>
    Private Sub RetornaRef(ByRef f_objGrid As DataGridView, ByRef f_tlsGrid As ToolStrip) Handles pnlBusqueda.Buscar
        f_objGrid = Me.Grid_Activo
        f_tlsGrid = Me.tlsButonera
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   Recoge el elemento seleccionado, lo quita del grid y lo devuelve a quien nos contiene
    '-------------------------------------------------------------------------------------------------------
    Private Sub llamarReferncia()
        ' Takes the first selected, loaded row of the active grid, reads its full data, removes
        ' the row and sends the data to the container. Because of the Exit For, at most one row is
        ' handled per call.
        Dim colSeleccion As New Collection
        Dim lc_valor2 As String
        Dim lc_valor3 As String

        Select Case Me.pnlCabFichas.BotonSeleccionado
            Case "MODOLISTA"
                For i As Integer = 0 To Me.dgTipoLista.Rows.Count - 1
                    Dim dgr As DataGridViewRow = Me.dgTipoLista.Rows(i)
                    If dgr.Selected Then
                        ' The row's Tag is set by LlenarLista once the row has been requested. A
                        ' row never requested has no Tag, which CLng turns into 0, so it is
                        ' skipped.
                        If CLng(dgr.Tag) > 0 Then
                            Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VW_TABLAS_REFERENCIA WHERE ID = " & _
                                                                                   CStr(CLng(dgr.Tag)), True)
                                If dt.Rows.Count > 0 Then
                                    With dt.Rows(0)
                                        colSeleccion.Add(New celValores(CLng(.Item("ID")), _
                                                                        CStr(.Item("NOMBRE")), _
                                                                        CStr(.Item("CLASIFICACION")), _
                                                                        CStr(.Item("DESCRIPCION")), _
                                                                        CStr(.Item("OBSERVACIONES")), _
                                                                        String.Empty, _
                                                                        String.Empty, _
                                                                        String.Empty))
                                    End With
                                End If
                            End Using
                            ' The row is removed after its data is read, so the same reference
                            ' cannot be chosen twice from this grid.
                            Me.dgTipoLista.Rows.Remove(dgr)
                            i = -1
                            If i < 0 Then Exit For
                        End If
                    End If
                Next

            Case "MODOFICHA"
                For i As Integer = 0 To Me.dgTabla.Rows.Count - 1
                    Dim dgr As DataGridViewRow = Me.dgTabla.Rows(i)
                    ' In the table view, a row counts as loaded once LlenarLista has stored its
                    ' ID_TABLAS_REFERENCIA in the R_ID cell's Tag.
                    If dgr.Selected AndAlso CLng(dgr.Cells("R_ID").Tag) > 0 Then
                        Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VW_TIPOS_REFERENCIA WHERE TIPO = " & _
                                                                               CStr(12) & _
                                                                               " AND ID_TABLAS_REFERENCIA = " & _
                                                                               CStr(CLng(dgr.Cells("R_ID").Tag)) & _
                                                                               " ORDER BY ORDEN", True)
                            ' The query is ordered by ORDEN. Row 0 supplies the denomination, ID
                            ' and first name, and rows 1 and 2, when present, supply the second
                            ' and third names. Example: with a single row, both lc_valor2 and
                            ' lc_valor3 stay empty.
                            With dt.Rows(0)
                                ' DENOMINACION and every NOMBRE value are passed through
                                ' LicenseManager.DecodeCipherText before use, as LlenarLista does
                                ' for this view.
                                Dim lc_denominacion As String = LicenseManager.DecodeCipherText(CStr(.Item("DENOMINACION")))
                                Dim ln_id As Long = CLng(.Item("ID_TABLAS_REFERENCIA"))
                                Dim lc_nombre As String = LicenseManager.DecodeCipherText(CStr(.Item("NOMBRE")))
                                lc_valor2 = String.Empty
                                lc_valor3 = String.Empty
                                If dt.Rows.Count > 1 Then
                                    lc_valor2 = LicenseManager.DecodeCipherText(CStr(dt.Rows(1)("NOMBRE")))
                                End If
                                If dt.Rows.Count > 2 Then
                                    lc_valor3 = LicenseManager.DecodeCipherText(CStr(dt.Rows(2)("NOMBRE")))
                                End If
                                colSeleccion.Add(New celValores(ln_id, _
                                                                lc_denominacion, _
                                                                lc_nombre, _
                                                                lc_valor2, _
                                                                lc_valor3, _
                                                                String.Empty, _
                                                                String.Empty, _
                                                                String.Empty))
                            End With
                        End Using
                        Me.dgTabla.Rows.Remove(dgr)
                        i = -1
                        If i < 0 Then Exit For
                    End If
                Next
        End Select

        ' Raised in every case, including with an empty collection when no row qualified.
        RaiseEvent TratarReferenciasELDETOR(colSeleccion)

    End Sub

#End Region

#Region "Namespace del API"

    '------------------------------------------------------------------------------------------------
    '   Vuelve a marcar las filas visibles para recargarlas, o recarga la lista completa
    '------------------------------------------------------------------------------------------------
    Public Sub MarkRowTags(ByVal f_bln_recargar As Boolean)
        ' True reloads every ID from the database. False marks loaded list rows for a refresh of
        ' only their displayed data.
        If f_bln_recargar Then
            Call llamarRecuperacion()
        Else
            ' Only dgTipoLista rows are re-marked. LlenarLista then fills whichever grid is
            ' active.
            For Each dgr As DataGridViewRow In Me.dgTipoLista.Rows
                ' A first-cell Tag of 0 marks a row that LlenarLista has already filled. Example:
                ' first-cell Tag 0 and row Tag 57 become first-cell Tag 57 and row Tag 0, so row
                ' 57 is queried again when it is on screen.
                If CLng(dgr.Cells(0).Tag) = 0 And dgr.Visible Then
                    dgr.Cells(0).Tag = CLng(dgr.Tag)
                    dgr.Tag = 0
                End If
            Next
            Call LlenarLista()
        End If
    End Sub

    '------------------------------------------------------------------------------------------------
    '   Cargar la relación de elementos en la ventana.
    '   Sólo realizamos una llamada a los elementos que van a ser visibles en la pantalla
    '------------------------------------------------------------------------------------------------
    Private Sub LlenarLista()
        ' Second loading phase: it builds one IN list from the displayed rows that are still
        ' pending, queries those records, and writes their data into the matching rows. Each
        ' filled row's first-cell Tag is reset to 0 so that later ticks skip it.
        Select Case Me.pnlCabFichas.BotonSeleccionado
            Case "MODOLISTA"
                If Me.dgTipoLista.RowCount = 0 Then Exit Sub

                Dim lc_sql As String = "ID IN (0"

                Dim ln_PrimeraFilaVisible As Integer = Me.dgTipoLista.FirstDisplayedScrollingRowIndex
                ' DisplayedRowCount(True) also counts a partly visible last row, so that row is
                ' filled too.
                Dim ln_UltimaFilaVisible As Integer = Me.dgTipoLista.FirstDisplayedScrollingRowIndex + Me.dgTipoLista.DisplayedRowCount(True) - 1

                For i As Integer = ln_PrimeraFilaVisible To ln_UltimaFilaVisible
                    If CLng(Me.dgTipoLista.Rows(i).Cells(0).Tag) > 0 Then
                        lc_sql = lc_sql & ", " & CStr(CLng(Me.dgTipoLista.Rows(i).Cells(0).Tag))
                        ' The row Tag gets the same ID, because the result rows are matched
                        ' against the row Tag below, and llamarReferncia reads it later.
                        Me.dgTipoLista.Rows(i).Tag = CLng(Me.dgTipoLista.Rows(i).Cells(0).Tag)
                    End If
                Next

                ' The leading 0 only lets every ID be added with ", ". Example: "ID IN (0, 5, 9"
                ' becomes "ID IN (5, 9)".
                lc_sql = lc_sql.Replace("(0, ", "(") & ")"

                ' With no pending row on screen nothing is added, the string stays "ID IN (0)",
                ' and no query is run.
                If lc_sql = "ID IN (0)" Then Exit Sub

                Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VW_TABLAS_REFERENCIA_GRANDE WHERE " & lc_sql, True)
                    For Each dr As DataRow In dt.Rows
                        ' Each result row is compared with every displayed row by the row Tag,
                        ' because the query does not return rows in grid order.
                        For i As Integer = Me.dgTipoLista.FirstDisplayedScrollingRowIndex To Me.dgTipoLista.FirstDisplayedScrollingRowIndex + Me.dgTipoLista.DisplayedRowCount(True) - 1
                            If CLng(Me.dgTipoLista.Rows(i).Tag) = CLng(dr("ID")) Then
                                With Me.dgTipoLista.Rows(i).Cells
                                    .Item("R_NOMBRE").Value = CStr(dr("NOMBRE"))
                                    .Item("R_REFERENCIA").Value = CStr(dr("REFERENCIA"))
                                    ' The classification text is written into the R_ID cell of the
                                    ' list grid.
                                    .Item("R_ID").Value = CStr(dr("CLASIFICACION"))
                                    ' TIPO 1 shows language text 5 in the R_IMAGEN cell; any other
                                    ' TIPO shows text 4.
                                    If CByte(dr("TIPO")) = 1 Then
                                        .Item("R_IMAGEN").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgTipoLista", 5, String.Empty)
                                    Else
                                        .Item("R_IMAGEN").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgTipoLista", 4, String.Empty)
                                    End If
                                    ' The owner's user ID is kept on the cell, and EliminarCursor
                                    ' compares it with the current user before deleting.
                                    .Item("R_IMAGEN").Tag = CLng(dr("ID_USUARIO"))
                                End With
                                ' Resetting the first-cell Tag marks the row as loaded, so
                                ' MarkRowTags(False) must move the ID back before the row can be
                                ' queried again.
                                Me.dgTipoLista.Rows(i).Cells(0).Tag = 0
                            End If
                        Next
                    Next
                End Using

            Case "MODOFICHA"
                If Me.dgTabla.RowCount = 0 Then Exit Sub

                Dim lc_sql As String = "ID IN (0"

                Dim ln_PrimeraFilaVisible As Integer = Me.dgTabla.FirstDisplayedScrollingRowIndex
                Dim ln_UltimaFilaVisible As Integer = Me.dgTabla.FirstDisplayedScrollingRowIndex + Me.dgTabla.DisplayedRowCount(True) - 1

                For i As Integer = ln_PrimeraFilaVisible To ln_UltimaFilaVisible
                    If CLng(Me.dgTabla.Rows(i).Cells(0).Tag) > 0 Then
                        lc_sql = lc_sql & ", " & CStr(CLng(Me.dgTabla.Rows(i).Cells(0).Tag))
                        Me.dgTabla.Rows(i).Tag = CLng(Me.dgTabla.Rows(i).Cells(0).Tag)
                    End If
                Next

                lc_sql = lc_sql.Replace("(0, ", "(") & ")"

                If lc_sql = "ID IN (0)" Then Exit Sub

                ' In the table view, rows are matched by the view's ID, while the
                ' ID_TABLAS_REFERENCIA stored below is the one RealizarOperacion and
                ' llamarReferncia use.
                Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VW_TIPOS_REFERENCIA WHERE " & lc_sql, True)
                    For Each dr As DataRow In dt.Rows
                        For i As Integer = Me.dgTabla.FirstDisplayedScrollingRowIndex To Me.dgTabla.FirstDisplayedScrollingRowIndex + Me.dgTabla.DisplayedRowCount(True) - 1
                            If CLng(Me.dgTabla.Rows(i).Tag) = CLng(dr("ID")) Then
                                With Me.dgTabla.Rows(i).Cells
                                    .Item("R_NOMBRE").Value = LicenseManager.DecodeCipherText(CStr(dr("DENOMINACION")))
                                    .Item("R_ID").Value = LicenseManager.DecodeCipherText(CStr(dr("NOMBRE")))
                                    ' This Tag is what RealizarOperacion opens and what
                                    ' llamarReferncia checks to treat a table row as loaded.
                                    .Item("R_ID").Tag = CLng(dr("ID_TABLAS_REFERENCIA"))
                                End With
                                Me.dgTabla.Rows(i).Cells(0).Tag = 0
                            End If
                        Next
                    Next
                End Using
        End Select

    End Sub

    '------------------------------------------------------------------------------
    '   Inserta una fila nueva al principio del grid y la muestra.
    '------------------------------------------------------------------------------
    Public Sub AddNewRowAndScroll(ByVal f_lo_IDObjeto As Long)
        ' An ID of 0 is ignored, and so is a list grid with fewer than two columns, which is the
        ' case before CargarInterfaz has added its columns.
        If f_lo_IDObjeto = 0 Then Exit Sub
        If Me.dgTipoLista.ColumnCount < 2 Then Exit Sub

        ' The new row gets only its ID in the first-cell Tag, so the next LlenarLista fills it
        ' like any other pending row. It always goes into the list grid, whichever view is active.
        Me.dgTipoLista.Rows.Insert(0, 1)
        Me.dgTipoLista.Rows(0).Cells(0).Tag = f_lo_IDObjeto
        For Each dc As DataGridViewCell In Me.dgTipoLista.Rows(0).Cells
            If dc.Visible Then
                '----------------------------------------------------------------------------------------
                'Ponemos el foco en la primera casilla visible
                '----------------------------------------------------------------------------------------
                Try
                    ' Scrolling to the first visible cell brings the new top row into view.
                    ' Whether it succeeds or throws, the method ends after the first visible cell.
                    Me.dgTipoLista.FirstDisplayedCell = Me.dgTipoLista.Rows(0).Cells(dc.ColumnIndex)
                    Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Public entry point for the container to put the focus back on whichever grid is active.
    ''' </summary>
    Public Sub FocusActiveGrid()
        AppGlobals.Functions.DarFoco(Me.Grid_Activo, False)
    End Sub

#End Region

    '----------------------------------------------------------------------------------------
    '   Controla el apartado de refresco de datos en pantalla después de un tiempo de espera.
    '----------------------------------------------------------------------------------------
    Private Sub ttpEspera_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttpEspera.Tick
        ' While the application is stopped, the tick returns without stopping the timer, so the
        ' fill is tried again on every interval until the application resumes.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        ' The timer stops before the fill, so each restart by a scroll or a reload leads to a
        ' single LlenarLista call.
        Me.ttpEspera.Stop()

        Call LlenarLista()

    End Sub

End Class
