Public NotInheritable Class RecordGridControl

    ''' <summary>
    ''' True once Inicializar has built the columns and toolbar, and false again after ResetGrid, so
    ''' the next LoadForParent builds them again.
    ''' </summary>
    Private aux_AccesoDeDatos As Boolean = False
    ''' <summary>
    ''' Account id set by LoadForParent. It goes into the list query and is passed to every sheet
    ''' opened from here.
    ''' </summary>
    Private aux_IDCtaCte As Long

    ' Esto hay que hacerlo para poder hacer ondoble buffer del Datagrid
    ' Sin un agotador flickering
#Region "Doble-buffer para el datagrid + mejoras"
    Public Sub New()

        ' These styles must be set before InitializeComponent. UpdateStyles applies them to the
        ' control.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.DoubleBuffer, _
                    True)

        Me.UpdateStyles()

        InitializeComponent()

    End Sub
#End Region


#Region "Métodos públicos"

    ''' <summary>
    ''' Columns and toolbar are built only on the first call (or the first after ResetGrid). Every
    ''' call reloads the list.
    ''' </summary>
    Public Sub LoadForParent(ByVal vID_AccesoDeDatos As Long)

        ' The id is stored before the reload so the query uses the new account.
        Me.aux_IDCtaCte = vID_AccesoDeDatos

        ' Inicializar el control
        If Me.aux_AccesoDeDatos = False Then
            Call Me.Inicializar()
            Me.aux_AccesoDeDatos = True

            'Seteo información para ayuda
            Call AppGlobals.RegisterControlTracker(Me, Me.Nombre)
        End If

        Call Me.ActualizarSegunNovedadesSinFiltro()

    End Sub


    ''' <summary>
    ''' Callers in this class treat 0 as "no row selected".
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(Me.Grilla)
        End Get
    End Property
#End Region


#Region "Métodos privados"
    Private Sub Inicializar()

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento inicializa el control de grilla
        ' ****************************************************************************************


        ' ------------------------------------------------------------------------
        '  Columnas que va a tener la grilla para el grid de items seleccionados
        ' ------------------------------------------------------------------------
        Me.Grilla.Columns.Clear()


        ' Suspender graficar la grilla hasta que se terminen de editar las columnas
        Me.Grilla.SuspendLayout()


        AppGlobals.AddGridColumn(Me.Nombre, Me.Grilla, "Ficha", 1, 350, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)


        AppGlobals.AddGridColumn(Me.Nombre, Me.Grilla, "N° Ficha", 2, 150, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Id, 0, String.Empty)


        AppGlobals.AddGridColumn(Me.Nombre, Me.Grilla, "Sistema", 5, 100, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)


        ' Ahora puedo dibuajar la grilla !
        Me.Grilla.ResumeLayout()
        Me.Grilla.Refresh()


        '------------------------------------------------------------------------------------------------------------------------------------------'
        '.-Creación de Item útil.-'
        '--------------------------------------------------------------------------------------------------------------------------------------------
        Call Me.FuncionesVentana.Items.Clear()
        Call AppGlobals.AddToolStripSeparator(Me.FuncionesVentana, DrataLor.clsIdiomas.mmEliminar, String.Empty)

        '------------------------------------------------------------------------------------------------------------------------------------------'
        '.-Creación de Menu Principal.-'
        '--------------------------------------------------------------------------------------------------------------------------------------------
        Call AppGlobals.AddToolStripButton(String.Empty, Me.FuncionesVentana, DrataLor.clsIdiomas.mmModificar, 1, DrataLor.clsIdiomas.mmModificar, String.Empty, 0, AddressOf Toolbar_FuncionesVentana_ItemClick, String.Empty, 1)
        Call AppGlobals.AddToolStripButton(String.Empty, Me.FuncionesVentana, DrataLor.clsIdiomas.mmEliminar, 2, DrataLor.clsIdiomas.mmEliminar, String.Empty, 0, AddressOf Toolbar_FuncionesVentana_ItemClick, String.Empty, 1)

        '------------------------------------------------------------------------------------------------------------------------------------------'
        '.-Creación de Menu de Ayudas .-'
        '--------------------------------------------------------------------------------------------------------------------------------------------
        Call AppGlobals.AddToolStripSeparator(Me.FuncionesVentana, DrataLor.clsIdiomas.mmAyuda, String.Empty)

        Call AppGlobals.AddToolStripButton(String.Empty, Me.FuncionesVentana, DrataLor.clsIdiomas.mmContextualInfo, 3, DrataLor.clsIdiomas.mmContextualInfo, String.Empty, 0, AddressOf Toolbar_FuncionesVentana_ItemClick, String.Empty, 1)

        Me.panStatus.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    ''' <summary>
    ''' This fixed key names the column set, the screen messages and the opened form instance.
    ''' Changing it changes all of those lookups.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "BuscadorDatosMultiples"
        End Get
    End Property

    Private Sub Toolbar_FuncionesVentana_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case DrataLor.clsIdiomas.mmModificar
                Call AbrirFicha(False)

            Case DrataLor.clsIdiomas.mmEliminar
                Call EliminarRegistro()

        End Select
    End Sub

    Private Sub Grilla_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grilla.CellDoubleClick
        ' A negative row index means the header was double-clicked, which must not open a sheet.
        If e.RowIndex < 0 Then Exit Sub

        AbrirFicha(False)

    End Sub

    Private Sub Grilla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grilla.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                AbrirFicha(False)
                ' Suppressing the key stops the grid's own Enter handling from moving the
                ' selection to the next row.
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' ElementoNuevo True opens an empty sheet with id 0. Otherwise the selected row's id is used,
    ''' and nothing opens when that id is 0 (no row selected).
    ''' </summary>
    Private Sub AbrirFicha(ByVal ElementoNuevo As Boolean, Optional ByVal vTipoFicha As Byte = 0, Optional ByVal vID_Ficha As Long = 0)

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento abre una ficha para agregar o modificar
        ' ****************************************************************************************
        Dim mID As Long

        If ElementoNuevo = False Then
            ' Controlar que haya rows
            mID = AppGlobals.Functions.ItemID(Me.Grilla)
            If mID = 0 Then Exit Sub

        Else
            mID = 0
        End If

        ' The saved handler reloads the list and the navigation handler lets the open sheet step
        ' through the grid rows. The 4 here matches the 4 appended to the list query.
        Call AppGlobals.OpenFormInstance(vID_Ficha, Me.Nombre, Me.aux_IDCtaCte, mID, 4, 0, 0, 0, Nothing, Nothing, Nothing, New Fenleza.frmDatos.GuardadoHandler(AddressOf EventoCerrarFicha), New Fenleza.frmDatos.NavegacionHandler(AddressOf NavegarConTeclasFlecha), False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Key 2 moves down one row and key 1 moves up one. Any other value reopens the same row.
    ''' vCancelarEvento stays True on every early exit and becomes False only after the next row has
    ''' been opened.
    ''' </summary>
    Private Sub NavegarConTeclasFlecha(ByVal vTecla As Byte, ByRef vCancelarEvento As Boolean)

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento se ejecuta cuando se preciona una tecla flecha estando
        '                     algun ctrl enfocado
        ' Parámetros:         vTecla: Tecla flecha que se preciono
        '                     vCancelarEvento: Si es TRUE no enfoca ningún otro campo
        ' ****************************************************************************************
        Dim mIndexActual As Integer

        vCancelarEvento = True
        If Me.Grilla.SelectedRows.Count = 0 Then Exit Sub
        mIndexActual = Me.Grilla.SelectedRows(0).Index

        Select Case vTecla
            Case 2

                ' The last valid index is RowCount - 1. With 3 rows and index 2 selected, 3 > 2,
                ' so the sheet stays on the last row.
                If mIndexActual + 1 > Me.Grilla.RowCount - 1 Then
                    Exit Sub
                Else
                    mIndexActual = mIndexActual + 1
                End If

            Case 1

                If mIndexActual - 1 < 0 Then
                    Exit Sub
                Else
                    mIndexActual = mIndexActual - 1
                End If

        End Select

        Me.Grilla.SelectedRows(0).Selected = False
        Me.Grilla.Rows(mIndexActual).Selected = True
        Call AbrirFicha(False)

        vCancelarEvento = False

    End Sub


    ''' <summary>
    ''' Does nothing if the grid was never loaded.
    ''' </summary>
    Public Sub ResetGrid()

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento vacia el control de grilla
        ' ****************************************************************************************

        If Me.aux_AccesoDeDatos = False Then Exit Sub

        Me.aux_AccesoDeDatos = False

        ' Limpiar los datos
        Call Me.Grilla.Rows.Clear()

    End Sub

    ''' <summary>
    ''' vID is not used. Only the changed flag decides whether to reload.
    ''' </summary>
    Private Sub EventoCerrarFicha(ByVal vID As Long, ByVal vHayCambios As Boolean)

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento es el evento que se dispara cuando se cierra
        '                     una ficha
        ' Parámetros:         vID: Id del elemento que se está editando
        '                     vHayCambios: Si es true por el evento CerrarFicha se actualizó alguna
        '                                  info que esta en e buscador. Si es false no es necesario
        '                                  actualizar.
        ' ****************************************************************************************

        If vHayCambios = False Then Exit Sub

        Call Me.ActualizarSegunNovedadesSinFiltro()

    End Sub

    Private Sub ActualizarSegunNovedadesSinFiltro()

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento carga en la grilla los datos de la cuenta
        '                     corriente
        ' ****************************************************************************************

        Dim mFila As DataRow
        Dim mColumnas As DataGridViewCellCollection
        Dim mIndexFila As Integer

        ' Limpiar los datos
        Call Me.Grilla.Rows.Clear()

        Dim mFiltro As String = String.Empty

        ' Only rows tied to the current user's id are listed.
        mFiltro = "Tablaprincipal = " & CStr(LicenseManager.CurrentUser.ID)

        ' Traer los datos
        Call AppGlobals.SetFormCursor(Me.FindForm, True)
        Using mFuente As DataTable = AppGlobals.Connection.Consultar(mvSQL_AccesosDeDatosDeCtaCte & CStr(Me.aux_IDCtaCte) & mvSQL_AccesosDeDatosDeCtaCte2 & mFiltro & mvSQL_AccesosDeDatosDeCtaCte3 & CStr(CByte(4)), True)

            ' Setear la cantidad de items que se encontraron
            Me.Grilla.RowCount = mFuente.Rows.Count
            ' The label always shows the number of rows loaded, 0 when the query returns nothing.
            Me.lblItems.Text = AppGlobals.Functions.Formato(mFuente.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numero, 0, True, False)

            ' Agrego los datos a la grilla
            mIndexFila = 0
            For Each mFila In mFuente.Rows

                ' RowCount was set to the result count above, so row mFilaIndex always exists for
                ' each source row.
                mColumnas = Me.Grilla.Rows(mIndexFila).Cells

                mColumnas(mvFichaCtaCteCampos_Ficha).Value = mFila.Item(mvFichaCtaCteCampos_Ficha)
                mColumnas(mvFichaCtaCteCampos_NumFicha).Value = mFila.Item(mvFichaCtaCteCampos_NumFicha)
                ' The Sistema value must be a non-null number from 0 to 255, or CByte throws.
                mColumnas(mvFichaCtaCteCampos_Sistema).Value = AppGlobals.Variables.MostrarSistema(eClaveSistemas.CuentaCorriente, CByte(mFila.Item(mvFichaCtaCteCampos_Sistema)))

                mColumnas = Nothing

                ' Asigno el IDAccesoDatos
                Me.Grilla.Rows(mIndexFila).Tag = CLng(mFila.Item(mvFichaCtaCteCampos_ID))

                mIndexFila = mIndexFila + 1

            Next

        End Using

        Call AppGlobals.SetFormCursor(Me.FindForm, False)

        ' ------------------------------------------------------------
        '  Empezar a mostrar los errores que se encontraron
        ' ------------------------------------------------------------
        Call Me.Timer.Start()

        ' Habilita el formato a mostrar
        Me.Grilla.ResumeLayout()

        Call AppGlobals.Functions.LimpiarMemoria()
    End Sub


    Private Sub EliminarRegistro()
        ' ****************************************************************************************
        ' Descripción:        Este procedimiento consulta al usuario si desea eliminar el elemento de la base
        ' ****************************************************************************************
        Dim mID As Long
        Dim mRespuesta As String, vAuxiliar As String

        ' Controlara que haya rows
        mID = AppGlobals.Functions.ItemID(Me.Grilla)
        ' 0 means there is no row to delete, so the user is not asked.
        If mID = 0 Then Exit Sub

        mRespuesta = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, vAuxiliar, 1, String.Empty)

        ' Pongo la ventana en primer plano
        AppGlobals.LastMsgBoxResult = MsgBox(mRespuesta, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, DrataLor.clsIdiomas.mmLeyendoIC)

        ' The answer is kept in the shared LastMsgBoxResult. With Yes/No buttons, anything but No
        ' continues to the delete.
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' Eliminar el elemento
        AppGlobals.Connection.Ejecutar(mvSQL_AccesosDeDatosDeCtaCte_Eliminar & CStr(mID) & mvSQL_AccesosDeDatosDeCtaCte_Eliminar2, False)

        ' No tiene FICHAS SECUNDARIAS, no hay q centimetrear entonces !

        ' Lo saco de la lista del datagrid
        Me.Grilla.Rows.Remove(Me.Grilla.SelectedRows(0))

    End Sub


    Public Sub FocusGrid()

        ' ****************************************************************************************
        ' Descripción:        Este procedimiento pone el foco en el control de la grilla de los
        '                     caidos
        ' ****************************************************************************************

        Call AppGlobals.Functions.DarFoco(Me.Grilla, False)

    End Sub

    ''' <summary>
    ''' Expects LoadForParent to have run first, so the columns and account id are already set.
    ''' </summary>
    Public Sub Reload()
        ' ****************************************************************************************
        ' Descripción:        Este procedimiento refresca la grilla actualizando los instaladores
        '                     a indicar
        ' ****************************************************************************************
        Call ActualizarSegunNovedadesSinFiltro()
    End Sub
#End Region


End Class
