' Lists records in a grid and fills their detail columns lazily. A filter query first loads only
' record IDs, keeping each one in the Tag of the row's first cell, and a timer then fetches the
' other columns for the rows on screen. Iniciar must run first: its first call builds the columns,
' toolbar and command bar through ConfigurarColumnas, then calls CambiarTipoFiltro, which builds
' the query from the filter type, the checked radio option, the date range and the search text.
' Double-click, Enter, toolbar buttons and the editor's previous/next callback all lead through
' ModuloFichas, ModuloEditor or IrAUsuariosAsociados, which open editor forms.
Imports DrataLor

Public NotInheritable Class RecordBrowserControl

#Region "Constructores"

    ''' <summary>
    ''' Double buffering and user painting are switched on before the child controls are created,
    ''' and UpdateStyles applies these flags at once instead of waiting for the next handle
    ''' creation.
    ''' </summary>
    Public Sub New()
        ' Inicializar el control e insertarlo en el formulario.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()


        InitializeComponent()

    End Sub

#End Region


#Region "Declaraciones"

    ''' <summary>
    ''' Detail type from the fifth argument of Iniciar; it picks which base query CambiarTipoFiltro
    ''' uses, the first filter chosen on load, and which columns and toolbar items are hidden.
    ''' </summary>
    Dim tzTipoDetalle As Estructuras.dcTipoObjeto

    ''' <summary>
    ''' Set only after the first setup in Iniciar finishes, so radio-button changes made during
    ''' setup do not fire queries; Reiniciar clears it so the next Iniciar repeats the setup path.
    ''' </summary>
    Dim blnCargado As Boolean = False

    ''' <summary>
    ''' Schema ID used in the column query, permission checks, the schema-based list query and every
    ''' form this control opens.
    ''' </summary>
    Dim lngIdEsquema As Long

    Dim celEmpresaActual As Estructuras.celEmpresa

    ''' <summary>
    ''' Company ID sent to the opened forms and used by the point-of-sale and machine list queries.
    ''' </summary>
    Dim lngEmpresa As Long

    ''' <summary>
    ''' Used only by the ticket-attention detail type: it filters that query and is passed to
    ''' AgregarSerie on the opened form.
    ''' </summary>
    Dim lngIDElemento As Long
    ''' <summary>
    ''' Holds the fourth argument of Iniciar (tzTipoElemento); it drives column visibility, the
    ''' search filter, the system filter flag and how CargarDetallesVisibles fills each row.
    ''' </summary>
    Dim tzTipoObjetoDetalle As Estructuras.dcTipoObjeto

    ''' <summary>
    ''' Zero means no workflow line has been set; AplicarIndiceProcesoLineaFlujoTrabajo sets it, and
    ''' it is read when opening a new editor and when building the machine query.
    ''' </summary>
    Dim lngIDModuloLineaFlujoTrabajo As Long = 0

    ''' <summary>
    ''' Current filter type. CambiarTipoFiltro(0) keeps this value, so a refresh reruns the last
    ''' filter.
    ''' </summary>
    Dim tfFiltro As Estructuras.grTipoFiltro

    ''' <summary>
    ''' Turned on in ConfigurarColumnas for the Usuarioad and Rol types; while it is on, the Tag of
    ''' the checked radio option adds an extra segment clause to the list query.
    ''' </summary>
    Dim blnFiltroSistema As Boolean = False

#End Region

#Region "Métodos públicos"

    ''' <summary>
    ''' Stores all IDs and types on every call, then either does the full first-time setup or simply
    ''' reruns the current filter with the new values.
    ''' </summary>
    Public Sub Iniciar(ByVal lngIDEsquemaCliente As Long, ByVal lngEmp As Long, ByVal lngIDElt As Long, ByVal tzTipoElemento As Estructuras.dcTipoObjeto, ByVal tzTipoDetalles As Estructuras.dcTipoObjeto)

        tzTipoDetalle = tzTipoDetalles

        lngIDElemento = lngIDElt
        lngEmpresa = lngEmp
        tzTipoObjetoDetalle = tzTipoElemento

        lngIdEsquema = lngIDEsquemaCliente


        If Not blnCargado Then

            ' Language options are loaded before ConfigurarColumnas, which then adds columns and
            ' buttons under the same window name.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            ConfigurarColumnas()

            ' Set only after ConfigurarColumnas has checked its default radio button; that
            ' CheckedChanged event therefore returns early, and the single query runs just below.
            blnCargado = True

            ' A record with a detail type opens on the Segmentos filter, one without a detail type
            ' on PuntosVenta.
            If tzTipoDetalle <> Estructuras.dcTipoObjeto.Ninguno Then

                CambiarTipoFiltro(Estructuras.grTipoFiltro.Segmentos)
            Else
                CambiarTipoFiltro(Estructuras.grTipoFiltro.PuntosVenta)
            End If

            AppGlobals.RegisterControlTracker(Me, "Arranque")
        Else
            ' Passing 0 leaves tfFiltro unchanged, so the list is reloaded under the filter last
            ' in use with the IDs just stored.
            CambiarTipoFiltro(0)

        End If

    End Sub

    ''' <summary>
    ''' Builds the grid columns, toolbar, command bar, filter radios, date selector and search box.
    ''' The column and toolbar parts run only once, while visibility rules and control setup run on
    ''' every call.
    ''' </summary>
    Private Sub ConfigurarColumnas()

        ' Columns are rebuilt only while the grid has exactly one column, so later calls do not
        ' add them again.
        If dtgElementos.ColumnCount = 1 Then

            dtgElementos.Columns.Clear()
            dtgElementos.SuspendLayout()

            AppGlobals.AddGridColumn(Nombre, dtgElementos, "piiActivo", 1, 100, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, dtgElementos, "FolioElemento", 2, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, dtgElementos, "FechaCaptura", 5, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, dtgElementos, StringDecoder.GetString(-943686942), 3, 350, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dtgElementos, "Estatus", 6, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, dtgElementos, StringDecoder.GetString(-943692385), 9, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, dtgElementos, StringDecoder.GetString(-943692050), 7, 150, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dtgElementos, StringDecoder.GetString(-943642158), 4, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dtgElementos, StringDecoder.GetString(-943692043), 8, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)

            Dim drwDatoHistorico As DataRow

            ' One extra column is added for each row returned by this schema-scoped query.
            Using dtwDatosHistorico As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943472278) & CStr(lngIdEsquema) & StringDecoder.GetString(-943593049), True)

                For Each drwDatoHistorico In dtwDatosHistorico.Rows

                    ' Each column is named by a fixed prefix followed by the row's ID, uses
                    ' another field as header text, and is numeric and right-aligned. The same
                    ' prefix is used below to hide these columns and in CargarDetallesVisibles to
                    ' fill and reveal them.
                    AppGlobals.AddGridColumn(String.Empty, dtgElementos, StringDecoder.GetString(-943679553) & CStr(CLng(drwDatoHistorico.Item(StringDecoder.GetString(-943717056)))), 0, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 0, CStr(drwDatoHistorico(StringDecoder.GetString(-943717029))))
                Next

            End Using

            Select Case tzTipoObjetoDetalle
                Case Estructuras.dcTipoObjeto.Usuarioad
                    dtgElementos.Columns(StringDecoder.GetString(-943705462)).Visible = False
            End Select

            dtgElementos.ResumeLayout()
            dtgElementos.Refresh()

        End If

        ' These visibility rules run on every call because Iniciar may have changed the types
        ' since the columns were built.
        Select Case tzTipoDetalle
            Case Estructuras.dcTipoObjeto.PuntoVenta, Estructuras.dcTipoObjeto.GeneradoTicketAtencion, Estructuras.dcTipoObjeto.Maquinas

                dtgElementos.Columns(StringDecoder.GetString(-943673070)).Visible = False
        End Select

        Select Case tzTipoObjetoDetalle

            Case Estructuras.dcTipoObjeto.Usuarioad

                dtgElementos.Columns(StringDecoder.GetString(-943545550)).Visible = False
            Case Estructuras.dcTipoObjeto.Rol

                dtgElementos.Columns(StringDecoder.GetString(-943545565)).Visible = False
        End Select

        ' Every prefixed extra column starts hidden; CargarDetallesVisibles shows one only when a
        ' Rol record brings a value for it.
        For Each chrCol As DataGridViewColumn In dtgElementos.Columns
            If chrCol.Name.StartsWith(StringDecoder.GetString(-943679553)) Then chrCol.Visible = False
        Next

        ' The toolbar is filled only when empty, so repeat calls add no duplicate buttons; the
        ' permission checks are made once, with the schema current at that time.
        If tsComandos.Items.Count = 0 Then

            AppGlobals.AddToolStripSeparator(tsComandos, StringDecoder.GetString(-943682002), String.Empty)

            If LicenseManager.HasPermission(StringDecoder.GetString(-943472234), lngIdEsquema) Then
                ' Every button goes to BotonEvaluado, which dispatches on the item's Name, so the
                ' names given here must match its Case labels.
                AppGlobals.AddToolStripButton(Nombre, tsComandos, "cmdVerFlujo", 1, "cmdVerFlujo", String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)
            End If

            AppGlobals.AddToolStripButton(String.Empty, tsComandos, "ctpCopiarTodos", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)

            If tzTipoDetalle = Estructuras.dcTipoObjeto.Ninguno Then
                ' The recently-opened button is offered only when there is no detail type.
                AppGlobals.AddToolStripButton(String.Empty, tsComandos, "ctpMasRecientes", 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)
            End If

            AppGlobals.AddToolStripSeparator(tsComandos, StringDecoder.GetString(-943597625), String.Empty)

            AppGlobals.AddToolStripButton(String.Empty, tsComandos, "ctpCopiarElemento", 13, "ctpCopiarElemento", String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, tsComandos, "ctpGeneraExcel", 37, "ctpGeneraExcel", String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)

            AppGlobals.AddToolStripButton(String.Empty, tsComandos, "cpQRShowQR11", 15, "cpQRShowQR11", String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)

            If LicenseManager.HasPermission(StringDecoder.GetString(-943472198), lngIdEsquema) Then

                AppGlobals.AddToolStripSeparator(tsComandos, StringDecoder.GetString(-943671815), String.Empty)
                ' The report menu items also use BotonEvaluado as their click handler.
                AppGlobals.AddReportMenuItems(tsComandos, AddressOf BotonEvaluado, String.Empty)
                AppGlobals.AddToolStripButton(String.Empty, tsComandos, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf BotonEvaluado, String.Empty, 1)

            End If

        End If

        ' Construír el menú de comandos
        'IMPORTANTE: esta sección tiene que estar después de que el DataGridView esté construido
        'porque le pasa la referencia a éste a la barra de comandos

        With ctpComandos
            .Iniciar(My.Application.Info, lngIdEsquema, Nombre, Me, Nothing)

            ' The first command is always added; Usuarioad and Rol add a second one and turn on
            ' the system filter flag.
            .AgregarComando(StringDecoder.GetString(-943587173), 1, 100, String.Empty)

            Select Case tzTipoObjetoDetalle

                Case Estructuras.dcTipoObjeto.Usuarioad, Estructuras.dcTipoObjeto.Rol

                    .AgregarComando(StringDecoder.GetString(-943597642), 2, 120, String.Empty)

                    blnFiltroSistema = True
            End Select

        End With

        ' Which extra radio options appear depends on the element type; rdReal and rdResultados
        ' are shown for every type.
        Select Case tzTipoObjetoDetalle
            Case Estructuras.dcTipoObjeto.Usuarioad
                rdActivos.Show()
                rdPorSerie.Show()

            Case Estructuras.dcTipoObjeto.Rol
                rdPorSegmento.Show()
                rdPorSistema.Show()

        End Select

        rdReal.Show()
        rdResultados.Show()

        ' For machines, the command bar, search box and two toolbar items are hidden.
        Select Case tzTipoDetalle
            Case Estructuras.dcTipoObjeto.Maquinas
                ctpComandos.Hide()
                ocxBuscador.Hide()
                AppGlobals.Functions.BotonVisible(tsComandos, StringDecoder.GetString(-943597625), False, True)
                AppGlobals.Functions.BotonVisible(tsComandos, "ctpGeneraExcel", False, True)
        End Select

        ' Aplicar colores corporativos
        pnlFechas.BackColor = AppGlobals.ColorPalette.FondoMarco
        pnlNumElementosInf.BackColor = AppGlobals.ColorPalette.FondoMarco

        ' The identifier passed to the date selector joins Nombre with the element type number, so
        ' an element type of value 3 gives "MaestroDetalles3" and each type keeps its own date
        ' settings.
        ocxFecha.Iniciar(My.Application.Info, lngIdEsquema, Nothing, Nombre & CStr(CInt(tzTipoObjetoDetalle)), False)
        ocxFecha.Cargar(pnlFechas)

        ocxBuscador.Cargar(False)
        pnlNumElementos.BackColor = AppGlobals.ColorPalette.FondoEstado

        Select Case tzTipoObjetoDetalle
            Case Estructuras.dcTipoObjeto.Usuarioad, Estructuras.dcTipoObjeto.Rol

                Dim ctlIterador As Control

                For Each ctlIterador In pnlFiltros.Controls
                    ' Restores the radio option whose Tag equals the saved value under a key built
                    ' from a prefix, Nombre and the detail type number, defaulting to 1.
                    ' CambiarTipoFiltro writes this key only for the PuntoVenta and Segmentos
                    ' detail types.
                    If TypeOf (ctlIterador) Is RadioButton AndAlso CInt(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943587267) & Nombre & CStr(CInt(tzTipoDetalle)), 1)) = CInt(ctlIterador.Tag) Then
                        CType(ctlIterador, RadioButton).Checked = True
                    End If
                Next

            Case Else
                ' Other types always start on the point-of-sale option; on the first call
                ' blnCargado is still False here, so no query runs yet.
                rdPorPuntoVenta.Checked = True
        End Select

    End Sub

    Private Sub BotonEvaluado(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strNombreBoton As String

        ' The sender must be a ToolStripItem; its Name alone picks the action.
        strNombreBoton = CType(sender, ToolStripItem).Name

        Select Case strNombreBoton
            Case "cmdVerFlujo"
                ModuloEditor(True)
            Case "ctpCopiarTodos"
                ModuloFichas()
            Case "ctpCopiarElemento"
                ' If the point-of-sale option is not checked, checking it raises CheckedChanged,
                ' which reruns the current filter; if it is already checked, the Segmentos filter
                ' is applied directly.
                If Not rdPorPuntoVenta.Checked Then
                    rdPorPuntoVenta.Checked = True
                Else
                    CambiarTipoFiltro(Estructuras.grTipoFiltro.Segmentos)
                End If
            Case "ctpGeneraExcel"
                CambiarTipoFiltro(Estructuras.grTipoFiltro.Resultados)
            Case "cpQRShowQR11"
                Actualizar(True)
            Case "ctpMasRecientes"
                ConsultaAbiertosRecientemente()
            Case "ctpNumRegistros"
                ' Details are loaded for every row first, so the copy holds all rows and not only
                ' the ones on screen.
                CargarDetallesVisibles(True)
                AppGlobals.Functions.CopiarListado(dtgElementos, True, True)
            Case "cpNumRegistrosSD"
                AppGlobals.Functions.CopiarListado(dtgElementos, False, False)
            Case "CopiarListadoAlPortapapeles"
                AppGlobals.Functions.CopiarListado(dtgElementos, False, True)
            Case StringDecoder.GetString(-943657894)
                ' The printer gets a one-item array holding a single column name and an empty
                ' array; all rows are loaded first, and Using disposes the printer after printing
                ' or preview.
                Dim chrListadoAT(0) As String
                chrListadoAT(0) = StringDecoder.GetString(-943686942)

                Dim chrListadoVacio() As String = New String() {}

                CargarDetallesVisibles(True)

                Using objImpresion As New GridPrinter(dtgElementos, StringDecoder.GetString(-943487801), lngIdEsquema, True, chrListadoAT, chrListadoVacio, False)
                    objImpresion.PrintOrPreview(Nothing, Me.FindForm)
                End Using
        End Select

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgElementos.CellDoubleClick
        ' A header cell gives RowIndex -1, so only data rows open a record.
        If Not e.RowIndex >= 0 Then Exit Sub

        ModuloFichas()

    End Sub


#Region "Tecleado sobre todo el panel"

    Private Sub Grid_Navegacion(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtgElementos.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter
                ModuloFichas()

                ' Stops the grid from also moving to the next row, so the form opens for the row
                ' that was selected.
                e.SuppressKeyPress = True

        End Select

    End Sub

    Private Sub CapturadorBusqueda(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtgElementos.KeyPress

        Dim intLetra As Integer

        intLetra = Asc(e.KeyChar)

        ' Only ASCII letters and digits (65–90 A–Z, 48–57 0–9, 97–122 a–z) are forwarded: typing
        ' "k" (107) moves focus to the search box with "k" as its text, while space or punctuation
        ' stays with the grid.
        If (intLetra >= 65 AndAlso intLetra <= 90) OrElse (intLetra >= 48 AndAlso intLetra <= 57) OrElse (intLetra >= 97 AndAlso intLetra <= 122) Then
            ocxBuscador.DarFoco(CStr(e.KeyChar), False)
            e.Handled = True
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Usuarioad opens the editor for the selected row and Rol opens the associated-users form; any
    ''' other type does nothing.
    ''' </summary>
    Private Sub ModuloFichas()

        With Me
            Select Case .tzTipoObjetoDetalle

                Case Estructuras.dcTipoObjeto.Usuarioad

                    .ModuloEditor(False)

                Case Estructuras.dcTipoObjeto.Rol

                    .IrAUsuariosAsociados(False)

            End Select
        End With

    End Sub


    ''' <summary>
    ''' With blnNuevo False it edits the selected record and stops when ItemID gives 0; with True it
    ''' opens an empty record (ID 0) carrying the workflow line, if one is set. GuardadoElemento and
    ''' NavegarRegistro are handed over so the form can report saves and ask for the previous or
    ''' next row.
    ''' </summary>
    Public Sub ModuloEditor(ByVal blnNuevo As Boolean)
        Dim lngIDEditar As Long
        Dim objModuloLineaFlujoTrabajo As clsLineaFlujoTrabajo = Nothing

        If blnNuevo = False Then
            lngIDEditar = AppGlobals.Functions.ItemID(dtgElementos)
            If lngIDEditar = 0 Then Exit Sub
        Else

            If lngIDModuloLineaFlujoTrabajo > 0 Then
                objModuloLineaFlujoTrabajo = New clsLineaFlujoTrabajo(lngIDModuloLineaFlujoTrabajo, AppGlobals.Connection)
            End If

            lngIDEditar = 0

        End If

        ' For ticket attention, the returned form is cast so AgregarSerie can receive this
        ' control's element ID.
        If Not tzTipoDetalle = Estructuras.dcTipoObjeto.GeneradoTicketAtencion Then

            AppGlobals.OpenFormInstance(lngEmpresa, StringDecoder.GetString(-943717178), lngIdEsquema, lngIDEditar, lngEmpresa, 0, 0, 0, tzTipoDetalle, objModuloLineaFlujoTrabajo, Nothing, AddressOf GuardadoElemento, AddressOf NavegarRegistro, False, 0, 0, 0)
        Else
            Dim objSerie As Fenleza.frm_atTicketAtencion
            objSerie = CType(AppGlobals.OpenFormInstance(lngEmpresa, StringDecoder.GetString(-943717178), lngIdEsquema, lngIDEditar, lngEmpresa, 0, 0, 0, tzTipoDetalle, objModuloLineaFlujoTrabajo, Nothing, AddressOf GuardadoElemento, AddressOf NavegarRegistro, False, 0, 0, 0), Fenleza.frm_atTicketAtencion)
            objSerie.AgregarSerie(lngIDElemento, String.Empty, 0)
            objSerie = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same selection rule as ModuloEditor, but no save callback is given, so saves in this form
    ''' never add rows here.
    ''' </summary>
    Private Sub IrAUsuariosAsociados(ByVal blnNuevo As Boolean)

        Dim lngIDEditar As Long

        If blnNuevo = False Then
            lngIDEditar = AppGlobals.Functions.ItemID(dtgElementos)
            If lngIDEditar = 0 Then Exit Sub
        Else
            lngIDEditar = 0
        End If

        AppGlobals.OpenFormInstance(lngEmpresa, StringDecoder.GetString(-943663506), lngIdEsquema, lngIDEditar, lngEmpresa, 0, 0, 0, tzTipoDetalle, Nothing, Nothing, Nothing, AddressOf NavegarRegistro, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Direction 1 moves up and 2 moves down. blnCancelar stays True when no row is selected or the
    ''' move would leave the grid: with 10 rows, row 0 going up or row 9 going down (9+1 &gt; 9) is
    ''' cancelled. Any other value keeps the same row and reopens it.
    ''' </summary>
    Private Sub NavegarRegistro(ByVal bytDireccion As Byte, ByRef blnCancelar As Boolean)
        Dim intFila As Integer

        blnCancelar = True

        If dtgElementos.SelectedRows.Count = 0 Then Exit Sub

        intFila = dtgElementos.SelectedRows(0).Index

        Select Case bytDireccion
            Case 1
                If intFila - 1 < 0 Then Exit Sub
                intFila = intFila - 1
            Case 2
                If intFila + 1 > dtgElementos.RowCount - 1 Then Exit Sub
                intFila = intFila + 1
        End Select

        dtgElementos.SelectedRows(0).Selected = False
        dtgElementos.Rows(intFila).Selected = True

        ' FirstDisplayedCell accepts only a visible cell, so the first visible one is used to
        ' scroll the new row into view; a failure there is ignored and navigation still goes on.
        For Each celCelda As DataGridViewCell In dtgElementos.Rows(intFila).Cells
            If celCelda.Visible Then
                Try
                    dtgElementos.FirstDisplayedCell = dtgElementos.Rows(intFila).Cells(celCelda.ColumnIndex)
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        ' Reopens the matching form for the newly selected row before telling the caller the move
        ' succeeded.
        ModuloFichas()
        blnCancelar = False

    End Sub

    ''' <summary>
    ''' Only rows and the loaded flag are reset; columns and toolbar stay, and the next Iniciar
    ''' chooses the first filter again.
    ''' </summary>
    Public Sub Reiniciar()
        If Not blnCargado Then Exit Sub

        blnCargado = False
        dtgElementos.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Regresa de manera directa el ID del elemento seleccionado
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(dtgElementos)
        End Get
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            ' Window name used for language options, column registration, the date selector
            ' identifier and the saved radio key.
            Return "MaestroDetalles"
        End Get
    End Property

#End Region

#Region "Implementacion de la seleccion del filtro"

    ''' <summary>
    ''' Rebuilds the list. It stores the filter, saves the checked radio option, builds one query
    ''' from fixed parts chosen by detail type and filter, and sizes the grid to the result with
    ''' only IDs stored. The timer fills in the details later.
    ''' </summary>
    Private Sub CambiarTipoFiltro(ByVal tzNuevoTipoFiltro As Estructuras.grTipoFiltro)
        Dim ctlIterador As Control
        Dim intOpcionPrefijada As Integer

        ' Aplicar configuración global
        If tzNuevoTipoFiltro > 0 Then tfFiltro = tzNuevoTipoFiltro
        ' The grid Tag keeps the last filter that was not a search, so clearing the search text
        ' can go back to it.
        If Not tfFiltro = Estructuras.grTipoFiltro.PorBotones Then dtgElementos.Tag = tfFiltro

        ' intOpcionPrefijada takes the Tag of the checked radio; if none is checked it stays 0 and
        ' no segment clause is added.
        For Each ctlIterador In pnlFiltros.Controls
            If TypeOf (ctlIterador) Is RadioButton Then
                If CType(ctlIterador, RadioButton).Checked Then
                    intOpcionPrefijada = CInt(ctlIterador.Tag)

                    Select Case tzTipoDetalle
                        Case Estructuras.dcTipoObjeto.PuntoVenta, Estructuras.dcTipoObjeto.Segmentos
                            AppGlobals.WriteKeyValue(StringDecoder.GetString(-943587267) & Nombre & CStr(CInt(tzTipoDetalle)), CInt(ctlIterador.Tag))
                    End Select
                End If
            End If
        Next

        ' The date part keeps this default unless the Resultados filter replaces it with the range
        ' from ocxFecha.
        Dim strFechasSeleccionadas As String = StringDecoder.GetString(-943718069)
        Dim strFiltroEventos As String
        Dim strConsulta As String
        Dim strTablasAdicionales As String
        Dim strLimite As String = String.Empty
        Dim strFiltroSegmentos As String
        Dim strOrden As String = StringDecoder.GetString(-943472910)

        Dim dtwDatos As DataTable
        Dim drwDatos As DataRow
        Dim intFila As Integer
        Dim bytOrden As Byte
        Dim objLineaFlujoTrabajo As clsLineaFlujoTrabajo

        strFiltroEventos = StringDecoder.GetString(-943718069)
        strConsulta = String.Empty
        strTablasAdicionales = String.Empty
        strFiltroSegmentos = StringDecoder.GetString(-943583864)

        ' Radio Tag to appended number: 2→2, 3→5, 4→2, 5→5, 6→7, 7→1; for example Tag 6 adds the
        ' fixed text followed by "7". Any other Tag adds nothing.
        If blnFiltroSistema Then

            Select Case intOpcionPrefijada

                Case 2

                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(2))

                Case 3

                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(5))

                Case 4
                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(2))

                Case 5
                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(5))

                Case 6
                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(7))

                Case 7
                    strFiltroSegmentos = strFiltroSegmentos & StringDecoder.GetString(-943472141) & CStr(CByte(1))

            End Select

        End If

        ' Every command panel is closed and the last-shown command is forgotten before the list
        ' changes.
        OcultarPaneles(True)

' Jump target used when an empty search falls back to the filter saved in the grid Tag.
LoopOriginal:

        Select Case tfFiltro

            Case Estructuras.grTipoFiltro.PuntosVenta

                strLimite = StringDecoder.GetString(-943475238)
                strOrden = StringDecoder.GetString(-943472640)

            Case Estructuras.grTipoFiltro.Segmentos

                ocxBuscador.Borrar(String.Empty)

            Case Estructuras.grTipoFiltro.Resultados

                ' Both ends of the range come from ocxFecha and are formatted by FechaMySQL.
                strFechasSeleccionadas = StringDecoder.GetString(-943475608) & AppGlobals.Functions.FechaMySQL(ocxFecha.FechaIni, True) & StringDecoder.GetString(-943475585) & AppGlobals.Functions.FechaMySQL(ocxFecha.FechaFin, True) & StringDecoder.GetString(-943718069)
                ocxBuscador.Borrar(String.Empty)

            Case Estructuras.grTipoFiltro.PorBotones

                ' With empty search text, the saved filter in the grid Tag replaces tfFiltro and
                ' the Select runs again; for example, clearing a search after Segmentos reloads
                ' Segmentos. With nothing saved, it returns without querying and the current rows
                ' stay.
                If ocxBuscador.CadenaOriginal.Length = 0 Then

                    If Not dtgElementos.Tag Is Nothing AndAlso Not CByte(dtgElementos.Tag) = Estructuras.grTipoFiltro.PorBotones Then
                        tfFiltro = CType(CByte(dtgElementos.Tag), Estructuras.grTipoFiltro)
                        GoTo LoopOriginal
                    End If

                    dtgElementos.ResumeLayout()

                    Exit Sub
                End If

                Dim strNumerosFacturasBuscadas As String = String.Empty
                Dim lngNumeroFacturaBuscado As Long = 0
                Dim strBuscaClienteTemp As String

                'Buscar las facturas que hay que mostrar
                AppGlobals.Functions.SerieFolio(ocxBuscador.CadenaOriginal.ToUpper, strNumerosFacturasBuscadas, lngNumeroFacturaBuscado)

                Select Case tzTipoObjetoDetalle
                    Case Estructuras.dcTipoObjeto.Usuarioad
                        strFiltroEventos = StringDecoder.GetString(-943475227) & CStr(lngNumeroFacturaBuscado) & StringDecoder.GetString(-943695351)
                    Case Estructuras.dcTipoObjeto.Rol
                        ' Rol also matches the typed text. Backslashes and single quotes are
                        ' doubled so the text stays inside its quoted literal, e.g. O'Neil becomes
                        ' O''Neil.
                        strFiltroEventos = StringDecoder.GetString(-943475227) & CStr(lngNumeroFacturaBuscado) & StringDecoder.GetString(-943472602) & ocxBuscador.CadenaOriginal.Replace("\", "\\").Replace("'", "''") & StringDecoder.GetString(-943590838)
                End Select

                strBuscaClienteTemp = AppGlobals.Functions.CadenaBuscarCliente(ocxBuscador.CadenaOriginal, True, False, False, StringDecoder.GetString(-943475222))
                ' The extra tables and client clause are added when there is no detail type or the
                ' text has more than 2 characters: "ab" with a detail type skips them, "abc"
                ' includes them.
                If tzTipoDetalle = Estructuras.dcTipoObjeto.Ninguno Or ocxBuscador.CadenaOriginal.Length > 2 Then

                    strTablasAdicionales = StringDecoder.GetString(-943473115)
                    If strBuscaClienteTemp.Length > 0 Then strFiltroEventos = strFiltroEventos & StringDecoder.GetString(-943573812) & strBuscaClienteTemp

                End If

                strFiltroEventos = StringDecoder.GetString(-943624331) & strFiltroEventos & StringDecoder.GetString(-943695351)

                strLimite = StringDecoder.GetString(-943477302)
                strOrden = StringDecoder.GetString(-943472640)

        End Select

        ' The base query depends on the detail type: value 0 filters by schema, PuntoVenta and
        ' Maquinas by company, and ticket attention by element ID. Any other detail type leaves
        ' strConsulta empty.
        Select Case tzTipoDetalle
            Case 0
                strConsulta = StringDecoder.GetString(-943472564) & strTablasAdicionales & StringDecoder.GetString(-943475459) & CStr(lngIdEsquema) & StringDecoder.GetString(-943709555) & CStr(CInt(tzTipoObjetoDetalle)) & strFechasSeleccionadas & strFiltroEventos

            Case Estructuras.dcTipoObjeto.PuntoVenta, Estructuras.dcTipoObjeto.Maquinas

                If tzTipoDetalle = Estructuras.dcTipoObjeto.Maquinas Then
                    ' For machines, a workflow line object is built from the stored ID to add its
                    ' index to the filter, then disposed.
                    objLineaFlujoTrabajo = New clsLineaFlujoTrabajo(lngIDModuloLineaFlujoTrabajo, AppGlobals.Connection)
                    strFiltroEventos = strFiltroEventos & StringDecoder.GetString(-943472452) & CStr(objLineaFlujoTrabajo.IndiceLineaFlujoTrabajo)
                    objLineaFlujoTrabajo.Dispose()
                    objLineaFlujoTrabajo = Nothing
                End If

                strConsulta = StringDecoder.GetString(-943472448) & strTablasAdicionales & StringDecoder.GetString(-943474295) & CStr(lngEmpresa) & StringDecoder.GetString(-943709555) & CStr(CInt(tzTipoObjetoDetalle)) & StringDecoder.GetString(-943474807) & CStr(2) & strFechasSeleccionadas & strFiltroEventos

            Case Estructuras.dcTipoObjeto.GeneradoTicketAtencion
                strConsulta = StringDecoder.GetString(-943471824) & strTablasAdicionales & StringDecoder.GetString(-943471712) & CStr(lngIDElemento) & StringDecoder.GetString(-943709555) & CStr(CInt(tzTipoObjetoDetalle)) & strFechasSeleccionadas & strFiltroEventos
        End Select

        strFiltroSegmentos = strFiltroSegmentos.Replace(StringDecoder.GetString(-943584167), StringDecoder.GetString(-943584149))
        ' If the segment filter is still only its starting text, it is dropped so no empty clause
        ' is added.
        If strFiltroSegmentos = StringDecoder.GetString(-943583864) Then strFiltroSegmentos = String.Empty

        strConsulta = strConsulta & strFiltroSegmentos & StringDecoder.GetString(-943718069) & strOrden & strLimite

        ' Order 2 fills the grid from the bottom up, reversing the query; PuntosVenta and search
        ' results keep query order. With results A, B, C, order 2 puts C, B, A in rows 0, 1, 2.
        bytOrden = 2

        Select Case tfFiltro
            Case Estructuras.grTipoFiltro.PuntosVenta, Estructuras.grTipoFiltro.PorBotones
                bytOrden = 1
        End Select

        AppGlobals.SetFormCursor(Me.FindForm, True)

        ' After Clear, RowCount creates blank rows; only cell 0's Tag gets the ID, which marks the
        ' row as waiting for details.
        dtgElementos.Rows.Clear()

        dtwDatos = AppGlobals.Connection.Consultar(strConsulta, True)

        Using dtwDatos

            lblNumEltos.Text = AppGlobals.Functions.Formato(dtwDatos.Rows.Count, Estructuras.tvTipoCampo.Numerico, 0, True, False)
            dtgElementos.RowCount = dtwDatos.Rows.Count

            If bytOrden = 2 Then
                intFila = dtwDatos.Rows.Count - 1

                For Each drwDatos In dtwDatos.Rows
                    dtgElementos.Rows(intFila).Cells(0).Tag = CLng(drwDatos(StringDecoder.GetString(-943717056)))
                    intFila = intFila - 1
                Next
            Else
                intFila = 0

                For Each drwDatos In dtwDatos.Rows
                    dtgElementos.Rows(intFila).Cells(0).Tag = CLng(drwDatos(StringDecoder.GetString(-943717056)))
                    intFila = intFila + 1
                Next
            End If

        End Using

        AppGlobals.SetFormCursor(Me.FindForm, False)

        ' The timer's tick loads details for the rows now on screen.
        tmrRecarga.Start()

        dtgElementos.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' While the application is stopped, the timer keeps running and the next tick tries again;
    ''' otherwise it stops after a single load.
    ''' </summary>
    Private Sub tmrRecarga_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRecarga.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        tmrRecarga.Stop()
        CargarDetallesVisibles(False)
    End Sub

    ''' <summary>
    ''' Each scroll restarts the timer, so details load only once scrolling pauses for one interval.
    ''' </summary>
    Private Sub dtgElementos_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dtgElementos.Scroll
        tmrRecarga.Stop()
        tmrRecarga.Start()
    End Sub

    ''' <summary>
    ''' Collects IDs still waiting in cell 0 Tags within the visible range, or all rows when
    ''' blnTodos is set, copies each to its row Tag, and runs one query for all of them. Result rows
    ''' are matched by row Tag and filled, and cell 0's Tag is set to 0 so later passes skip them.
    ''' </summary>
    Private Sub CargarDetallesVisibles(ByVal blnTodos As Boolean)
        Dim intPrimera As Integer
        Dim intUltima As Integer
        Dim intFila As Integer
        Dim intFilaDetalle As Integer
        Dim strIDs As String

        If dtgElementos.RowCount = 0 Then Exit Sub

        intPrimera = dtgElementos.FirstDisplayedScrollingRowIndex
        ' DisplayedRowCount(True) counts partly visible rows: first row 20 with 15 rows shown
        ' gives 20 to 34.
        intUltima = dtgElementos.FirstDisplayedScrollingRowIndex + dtgElementos.DisplayedRowCount(True) - 1

        If blnTodos Then
            intPrimera = 0
            intUltima = dtgElementos.RowCount - 1
        End If

        strIDs = StringDecoder.GetString(-943619432)

        For intFila = intPrimera To intUltima
            ' An empty Tag converts to 0 with CLng, so rows already filled or never tagged are
            ' skipped.
            If CLng(dtgElementos.Rows(intFila).Cells(0).Tag) > 0 Then
                strIDs = strIDs & StringDecoder.GetString(-943717017) & CStr(CLng(dtgElementos.Rows(intFila).Cells(0).Tag))
                dtgElementos.Rows(intFila).Tag = CLng(dtgElementos.Rows(intFila).Cells(0).Tag)
            End If
        Next

        strIDs = strIDs.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)

        ' When no ID was added, the list equals this fixed value and no query is run.
        If strIDs = StringDecoder.GetString(-943616768) Then Exit Sub

        Using dtwDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943471689) & strIDs, True)

            For Each drwDatos As DataRow In dtwDatos.Rows

                ' Each result row is compared with every row in the range, so the cost grows with
                ' both counts.
                For intFilaDetalle = intPrimera To intUltima

                    If CLng(dtgElementos.Rows(intFilaDetalle).Tag) = CLng(drwDatos(StringDecoder.GetString(-943717056))) Then

                        With dtgElementos.Rows(intFilaDetalle).Cells

                            Select Case tzTipoObjetoDetalle
                                Case Estructuras.dcTipoObjeto.Usuarioad
                                    .Item(StringDecoder.GetString(-943545565)).Value = drwDatos(StringDecoder.GetString(-943545565))

                                Case Estructuras.dcTipoObjeto.Rol
                                    .Item(StringDecoder.GetString(-943545550)).Value = drwDatos(StringDecoder.GetString(-943545550))

                                    ' For Rol, each record runs another query for its extra
                                    ' values; a value whose prefixed column exists fills it and
                                    ' makes the column visible, and values without a column are
                                    ' ignored.
                                    Using dtwCampos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943469301) & CStr(CLng(drwDatos(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943660867), True)
                                        For Each drwCampo As DataRow In dtwCampos.Rows
                                            If dtgElementos.Columns.Contains(StringDecoder.GetString(-943679553) & CStr(drwCampo(StringDecoder.GetString(-943662848)))) Then
                                                .Item(StringDecoder.GetString(-943679553) & CStr(drwCampo(StringDecoder.GetString(-943662848)))).Value = drwCampo(StringDecoder.GetString(-943714819))

                                                If Not dtgElementos.Columns(StringDecoder.GetString(-943679553) & CStr(drwCampo(StringDecoder.GetString(-943662848)))).Visible Then
                                                    dtgElementos.Columns(StringDecoder.GetString(-943679553) & CStr(drwCampo(StringDecoder.GetString(-943662848)))).Visible = True
                                                End If
                                            End If
                                        Next
                                    End Using
                            End Select

                            .Item(StringDecoder.GetString(-943705462)).Value = drwDatos(StringDecoder.GetString(-943694223))
                            ' Two fields are joined, plus a fixed suffix when the status field
                            ' equals 1.
                            .Item(StringDecoder.GetString(-943705958)).Value = CStr(drwDatos(StringDecoder.GetString(-943715989))) & CStr(drwDatos(StringDecoder.GetString(-943715995))) & CStr(IIf(CByte(drwDatos(StringDecoder.GetString(-943687729))) = 1, StringDecoder.GetString(-943577056), String.Empty))
                            ' The stored value goes through LicenseManager.DecodeCipherText before
                            ' it is shown.
                            .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(drwDatos(StringDecoder.GetString(-943673070))))

                            ' These two columns are filled only when the status field is not 1, so
                            ' for status 1 they stay blank.
                            If CByte(drwDatos(StringDecoder.GetString(-943687729))) <> 1 Then
                                .Item(StringDecoder.GetString(-943689418)).Value = drwDatos(StringDecoder.GetString(-943576582))
                                .Item(StringDecoder.GetString(-943631190)).Value = drwDatos(StringDecoder.GetString(-943714845))
                            End If

                            Select Case tzTipoObjetoDetalle
                                Case Estructuras.dcTipoObjeto.Usuarioad, Estructuras.dcTipoObjeto.Deposito, Estructuras.dcTipoObjeto.Parametro
                                    ' Usuarioad, Deposito and Parametro pass the status value as
                                    ' is; Rol adds 10, so status 2 is shown through entry 12.
                                    .Item(StringDecoder.GetString(-943705427)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943631156), CInt(drwDatos(StringDecoder.GetString(-943687729))))
                                Case Estructuras.dcTipoObjeto.Rol
                                    .Item(StringDecoder.GetString(-943705427)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943631156), CInt(drwDatos(StringDecoder.GetString(-943687729))) + 10)
                            End Select

                            If CByte(drwDatos(StringDecoder.GetString(-943687729))) = 7 Then
                                .Item(StringDecoder.GetString(-943631150)).Value = drwDatos(StringDecoder.GetString(-943704795))
                            End If

                        End With

                        ' Marks the row as filled; the row Tag still holds the ID, so Actualizar
                        ' can queue it again.
                        dtgElementos.Rows(intFilaDetalle).Cells(0).Tag = 0

                    End If

                Next

            Next

        End Using

    End Sub

    Private Sub GuardadoElemento(ByVal lngIDGuardado As Long, ByVal blnNuevo As Boolean)
        ' Only new records add a row; edits to existing rows are not reloaded here.
        If Not blnNuevo Then Exit Sub

        AgregarElemento(lngIDGuardado)
    End Sub

    Private Sub ctpComandos_BotonAplicado(ByVal strBoton As String) Handles ctpComandos.BotonAplicado
        ' The panel is found among the direct children by a fixed prefix joined with the button
        ' name, then placed where the command bar says for that width.
        Dim ctlPanel As Control = Me.Controls.Find(StringDecoder.GetString(-943599054) & strBoton, False)(0)

        ctlPanel.Select()

        Dim pntPosicion As Point = ctpComandos.Posicion(strBoton, ctlPanel.Width)

        If ctlPanel IsNot Nothing Then
            ctlPanel.Location = pntPosicion
            ctlPanel.Show()
            ctlPanel.BringToFront()
        End If
    End Sub

    Private Sub ctpComandos_OcultarTodo() Handles ctpComandos.OcultarTodo
        ' Hides the panels but keeps UltimoMostrado, unlike the full reset made before a query.
        OcultarPaneles(False)
    End Sub

    Private Sub OcultarPaneles(ByVal blnTodo As Boolean)

        Dim ctpControles As Control

        For Each ctpControles In Me.Controls

            ' Only direct child panels whose names contain the panel prefix are hidden.
            If TypeOf (ctpControles) Is Panel AndAlso ctpControles.Name.Contains(StringDecoder.GetString(-943599054)) Then ctpControles.Hide()

        Next

        If blnTodo Then ctpComandos.UltimoMostrado = String.Empty

    End Sub

    Private Sub ocxBuscador_Buscar(ByRef dtgLista As DataGridView, ByRef tsBarra As ToolStrip) Handles ocxBuscador.Buscar
        ' Searching always uses the PorBotones filter, which falls back to the saved filter when
        ' the text is empty.
        CambiarTipoFiltro(Estructuras.grTipoFiltro.PorBotones)
    End Sub

    Public Sub DarFocoBuscador()
        ocxBuscador.DarFoco(String.Empty, False)
    End Sub

    Private Sub ocxBuscador_QuitarFoco(ByVal blnValor As Boolean) Handles ocxBuscador.QuitarFoco
        dtgElementos.Select()
    End Sub

    ''' <summary>
    ''' Must be set before a new editor is opened or the machine query is built, since both read it.
    ''' </summary>
    Public WriteOnly Property AplicarIndiceProcesoLineaFlujoTrabajo() As Long
        Set(ByVal Value As Long)
            lngIDModuloLineaFlujoTrabajo = Value
        End Set
    End Property

    Public Sub DarFocoLista()
        AppGlobals.Functions.DarFoco(dtgElementos, False)
    End Sub

    ''' <summary>
    ''' A full update reruns the current filter. A partial one puts the row Tag back into cell 0 for
    ''' visible rows already filled, so CargarDetallesVisibles reloads them in place.
    ''' </summary>
    Public Sub Actualizar(ByVal blnCompleto As Boolean)

        If blnCompleto Then
            CambiarTipoFiltro(0)
        Else
            For Each dgrFila As DataGridViewRow In dtgElementos.Rows
                If CLng(dgrFila.Cells(0).Tag) = 0 And dgrFila.Visible Then
                    dgrFila.Cells(0).Tag = CLng(dgrFila.Tag)
                    dgrFila.Tag = 0
                End If
            Next

            CargarDetallesVisibles(False)
        End If

    End Sub

    ''' <summary>
    ''' Adds the saved record at the top as a waiting row, scrolls to it, and ignores any error. If
    ''' the lookup finds type 601, a Rol list gets each related type-602 record instead; otherwise
    ''' the given ID is inserted.
    ''' </summary>
    Public Sub AgregarElemento(ByVal lngID As Long)

        If lngID = 0 Then Exit Sub
        ' Skipped while the grid still has only its single starting column, i.e. before
        ' ConfigurarColumnas has built the columns.
        If dtgElementos.ColumnCount < 2 Then Exit Sub

        Try
            Using dtwDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943469236) & CStr(lngID), True)

                ' If the lookup returns no rows, Rows(0) throws and the Catch below ends the call
                ' with nothing inserted.
                If tzTipoObjetoDetalle = Estructuras.dcTipoObjeto.Usuarioad And CInt(dtwDatos.Rows(0)(StringDecoder.GetString(-943717850))) = 601 Then
                    dtgElementos.Rows.Insert(0, 1)
                    dtgElementos.Rows(0).Cells(0).Tag = lngID

                ElseIf tzTipoObjetoDetalle = Estructuras.dcTipoObjeto.Rol And CInt(dtwDatos.Rows(0)(StringDecoder.GetString(-943717850))) = 601 Then
                    Using dtwRelacionados As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943469211) & CStr(lngID) & StringDecoder.GetString(-943708889) & CStr(602), True)
                        For Each drwRelacionado As DataRow In dtwRelacionados.Rows
                            dtgElementos.Rows.Insert(0, 1)
                            dtgElementos.Rows(0).Cells(0).Tag = CLng(drwRelacionado(StringDecoder.GetString(-943717056)))
                        Next
                    End Using

                Else
                    dtgElementos.Rows.Insert(0, 1)
                    dtgElementos.Rows(0).Cells(0).Tag = lngID
                End If

            End Using

            For Each celCelda As DataGridViewCell In dtgElementos.Rows(0).Cells
                If celCelda.Visible Then
                    dtgElementos.FirstDisplayedCell = dtgElementos.Rows(0).Cells(celCelda.ColumnIndex)
                    Exit For
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the selected record and opens a form by name, passing two of the lookup's fields as
    ''' its ID and numeric argument.
    ''' </summary>
    Private Sub ConsultaAbiertosRecientemente()
        Dim lngID As Long

        lngID = AppGlobals.Functions.ItemID(dtgElementos)
        If lngID = 0 Then Exit Sub

        Using dtwDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943469152) & CStr(lngID), True)

            With dtwDatos.Rows(0)
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), lngIdEsquema, CLng(.Item(StringDecoder.GetString(-943716875))), CInt(.Item(StringDecoder.GetString(-943714849))), 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End With

        End Using

    End Sub

#End Region


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' &H100 and &H104 are the Windows key-down and system-key-down messages, so Escape is
        ' handled once per press.
        If msg.Msg = &H100 Or msg.Msg = &H104 Then

            Select Case keyData

                Case Keys.Escape

                    ' Escape closes every command panel and is marked handled so the parent form
                    ' does not also react to it.
                    OcultarPaneles(True)
                    Return True

            End Select

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Respuesta al cambio de selección en las opciones de filtro del panel
    ''' </summary>
    Private Sub cbOpcionesFiltro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdResultados.CheckedChanged, rdReal.CheckedChanged, rdPorSistema.CheckedChanged, rdPorSegmento.CheckedChanged, rdPorSerie.CheckedChanged, rdActivos.CheckedChanged, rdPorPuntoVenta.CheckedChanged

        ' Ignored during setup, before the first query has run.
        If Not blnCargado Then Exit Sub

        ' The event fires for the option being unchecked and for the one being checked; reacting
        ' only to the checked one gives one query per change.
        If CType(sender, RadioButton).Checked Then CambiarTipoFiltro(0)

    End Sub

End Class
