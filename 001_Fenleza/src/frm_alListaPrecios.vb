''' <summary>
''' Builds price data from rows pasted into GridMain through the Pegar toolbar button. The user maps
''' GridMain columns onto the odd rows of a small detail grid, picks keys through selection dialogs,
''' and saves. The mode in tipoLista is set once in Cargar and decides which panel and detail grid
''' are shown, what is validated and which writer runs. Guardar checks the mapping and keys, asks
''' for confirmation, then does one of two things. In catalog mode it updates existing product price
''' fields row by row. In the other two modes it inserts or updates records with their general,
''' detail, default and list-price rows. Writes run in transactions committed in batches of about
''' 100 rows.
''' </summary>
Public Class frm_alListaPrecios
    Inherits frmDatos

    ''' <summary>
    ''' Set once in Cargar from the product-type argument and read by every Select Case in the form.
    ''' Only ListaPreciosCatalogo, ListaPreciosProductos and ListaPreciosTipoCambio are handled. Any
    ''' other value leaves the panels unarranged and the detail grids without rows, asks no save
    ''' question and starts no writer.
    ''' </summary>
    Private tipoLista As DrataLor.Estructuras.dcTipoObjeto

    ''' <summary>
    ''' The order matters. tipoLista must be set before PantallaListado, which fills the detail grid
    ''' for that mode, clears GridMain's columns and resets the key tags. PantallaDatos then moves
    ''' GridMain into the mode's panel. The caption is set last and passed through TituloVentana, so
    ''' whichever text is in place loses its hyphens.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                ByVal mEmpresa As Long, _
                                ByVal mTipoProducto As Long, _
                                ByVal Opcion2 As Long, _
                                ByVal Opcion3 As Long, _
                                ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Call MyBase.Cargar(mIndice, _
                           mEmpresa, _
                           mTipoProducto, _
                           Opcion2, _
                           Opcion3, _
                           Opcion4, _
                           mTipoObjetoPropietario, _
                           mLineaFlujoTrabajo)
        '
        tipoLista = CType(mTipoProducto, DrataLor.Estructuras.dcTipoObjeto)
        '
        Call PantallaListado(0)
        ' PantallaDatos also sets Cargando to False, which happens before TerminarCarga runs.
        Call PantallaDatos()
        '
        Call TerminarCarga(False)
        '
        If tipoLista <> DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo Then
            ' Only the two non-catalog modes take their caption from screen message "001" entry 1.
            ' The catalog mode keeps its existing caption.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                    "001", 1, String.Empty)
        End If
        '
        Call TituloVentana()
        '
        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)
        '
    End Sub

    ''' <summary>
    ''' Removes every hyphen but keeps the spaces around it, so a caption such as "Lista - Precios"
    ''' becomes "Lista  Precios" with two spaces.
    ''' </summary>
    Protected Overrides Sub TituloVentana()
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Me.Text = Me.Text.Replace("-", String.Empty)
    End Sub

    ''' <summary>
    ''' Moves GridMain and the header holder into the single layout panel that matches tipoLista,
    ''' docks that panel to fill and places it inside ctlDeControles. It then makes the five key
    ''' text boxes read-only.
    ''' </summary>
    Private Sub PantallaDatos()
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Control de Pantalla
        Dim ctlDeControles As Control
        '
        ' ---------------------------------------------------------------------------------
        ' Definiendo el Control Deslizable
        ctlDeControles = ObtenerPanelPrincipal().Controls(StringTable.GetString(-943684137))
        '
        ' ---------------------------------------------------------------------------------
        Select Case tipoLista
            ' Catalog mode has no header fields. GridMain sits alone in PanelSingleMode and
            ' PanelHeaderHolder stays hidden.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo
                PanelSingleMode.Dock = DockStyle.Fill
                '
                PanelHeaderHolder.Hide()
                '
                GridMain.Parent = PanelSingleMode
                ' The panel is hosted in the base form's content panel, which is looked up by
                ' the name frmDatos gives it.
                PanelSingleMode.Parent = ctlDeControles
                PanelSingleMode.Show()
            ' PanelHeaderHolder is shared with the ListaPreciosTipoCambio layout. A control has
            ' one parent, so it is moved here into PanelSecondMode together with GridMain, and
            ' both the right header and the filters are shown.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos
                PanelRightHeader.Show()
                PanelHeaderHolder.Show()
                PanelHeaderHolder.Parent = PanelSecondMode
                ' Keeps the holder at the back of its new parent's z-order; GridMain, reparented
                ' after it, lands in front.
                PanelHeaderHolder.SendToBack()
                PanelSecondMode.Dock = DockStyle.Fill
                PanelFilters.Show()
                GridMain.Parent = PanelSecondMode
                PanelSecondMode.Parent = ctlDeControles
                PanelSecondMode.Show()

            ' Reuses the same holder and GridMain, but hides PanelRightHeader and PanelFilters.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                PanelHeaderHolder.Show()
                PanelHeaderHolder.Parent = PanelThirdMode
                PanelHeaderHolder.SendToBack()
                PanelRightHeader.Hide()
                PanelThirdMode.Dock = DockStyle.Fill
                PanelFilters.Hide()
                GridMain.Parent = PanelThirdMode
                PanelThirdMode.Parent = ctlDeControles
                PanelThirdMode.Show()
        End Select
        '
        ObtenerPanelPrincipal().Show()
        ' Once the mode panel is in place, the toolbar is pushed back and GridMain brought forward
        ' among their siblings, so the grid is drawn over anything it overlaps.
        ToolBar.SendToBack()
        GridMain.BringToFront()
        '
        'Terminando la carga
        Cargando = False
        ' Drops only the local reference; the panel it points to stays in the form's control tree.
        ctlDeControles = Nothing
        '
        ' ---------------------------------------------------------------------------------
        ' Estableciendo los valores iniciales
        '
        TextBoxProductCode.ReadOnly = True
        ' Each box's Tag holds the key that the save checks read, and no code updates a Tag from
        ' typed text. Making the boxes read-only means values enter only through
        ' CD_ListaDePreciosSeleccionar, which sets Tag and Text together.
        TextBoxFirstRange.ReadOnly = True
        TextBoxSecondRange.ReadOnly = True
        TextBoxThirdRange.ReadOnly = True
        TextBoxFourthRange.ReadOnly = True
        '
    End Sub

    ''' <summary>
    ''' Adds the toolbar buttons and the three detail grids' columns only on first use. On every
    ''' call it resets the per-load state: key tags, GridMain columns, currency selector and
    ''' captions. It then fills the rows of the one detail grid that matches tipoLista. Even rows
    ''' become bold headings with a hidden button. Odd rows become empty mapping slots whose Tag
    ''' will later hold a GridMain column name.
    ''' </summary>
    Private Sub PantallaListado(ByVal accion As Long)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Variables de Trabajo
        Dim myStyle As DataGridViewCellStyle
        '
        ' ---------------------------------------------------------------------------------
        ' Quitando el ToolBar
        Call OcultarConfig()
        '
        If ToolBar.Items.Count = 0 Then
            ' Guarded by the item count, so a repeated call does not add a second set of buttons.
            ' "Pegar" is the name that BotonClick matches.
            Call AppGlobals.AddToolStripSeparator(ToolBar, StringTable.GetString(-943682002), String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringTable.GetString(-943681577), 6, StringTable.GetString(-943681577), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            Call AppGlobals.AddToolStripSeparator(ToolBar, StringTable.GetString(-943671815), String.Empty)
            Call AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "Pegar", 1, "Pegar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        End If
        '
        ' --------------------------------------------------------------------------------
        ' Las columnas del Grid
        If GridSingleDetail.ColumnCount = 0 Then
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridSingleDetail, "Concepto", 0, 200, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.campoNTexto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 1, String.Empty))
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridSingleDetail, "Delegado", 0, 80, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.campoBlanco, 0, String.Empty)
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridSecondDetail, "Concepto", 0, 200, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.campoNTexto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 1, String.Empty))
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridSecondDetail, "Delegado", 0, 80, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.campoBlanco, 0, String.Empty)
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridThirdDetail, "Concepto", 0, 200, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.campoNTexto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 1, String.Empty))
            '
            Call AppGlobals.AddGridColumn(Me.Nombre, GridThirdDetail, "Delegado", 0, 80, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.campoBlanco, 0, String.Empty)
            '
            Me.GridSingleDetail.ColumnHeadersHeight = 25
            ' Only GridSingleDetail's column count guards this block, so the other two grids get
            ' their columns and header heights only together with it.
            Me.GridSecondDetail.ColumnHeadersHeight = 25
            Me.GridThirdDetail.ColumnHeadersHeight = 25
        End If
        '
        ObtenerPanelCabecera().Height = 65
        ' The header height and the save button are set on every call, outside the first-use
        ' guards.
        MostrarGuardar(True)
        '
        accBoton.Tag = String.Empty
        '
        Call ObtenerFichas().BringToFront()
        ' The named content panel is brought forward after the base form's tabs, so it ends up in
        ' front of them.
        Call ObtenerPanelPrincipal().Controls(StringTable.GetString(-943684137)).BringToFront()
        '
        Call ObtenerPanelCabecera().SendToBack()
        '
        TextBoxProductCode.Tag = 0
        ' Zero in these Tags means nothing has been chosen. GuardarCatologoPrecios rejects a zero
        ' in the fourth-range and product-code boxes, and SeleccionarBoton hands the current Tag
        ' to each dialog. Only the Tags are reset here; the Text keeps whatever it showed before.
        TextBoxFirstRange.Tag = 0
        TextBoxSecondRange.Tag = 0
        TextBoxThirdRange.Tag = 0
        TextBoxFourthRange.Tag = 0
        '
        Me.CurrencyDisplay.Iniciar(AppGlobals.Connection, _
                                   My.Application.Info, _
                                   Empresa, _
                                   _datosEmpresa.DecimalTipoCambio, _
                                   False, True)
        ' The currency selector is started with _datosEmpresa.DecimalTipoCambio decimals and its
        ' index 0 is set to 0. Guardar_PrecioProducto later reads index 0 as the currency key
        ' written with each price.
        Me.CurrencyDisplay.IndiceMoneda(CDec(0)) = 0
        '
        Call Me.GridMain.Columns.Clear()
        '
        Me.LabelCaptionOne.Text = AppGlobals.Variables.MostrarSistema("30", 1)
        ' GridMain's columns were cleared just above, so earlier pasted data is gone and every
        ' mapping check fails until Pegar fills the grid again. The three captions come from
        ' system text group "30", entries 1 to 3.
        Me.LabelLowerCaption.Text = AppGlobals.Variables.MostrarSistema("30", 2)
        Me.LabelMiddleCaption.Text = AppGlobals.Variables.MostrarSistema("30", 3)
        '
        myStyle = New DataGridViewCellStyle
        ' A single bold style, derived from LabelPriceHeader's font, is shared by every heading
        ' cell of the grid filled below.
        myStyle.Font = New Font(LabelPriceHeader.Font, FontStyle.Bold)
        '
        Select Case tipoLista
            ' Catalog mode has ten rows, or five heading and slot pairs. Guardar_PrecioProducto
            ' reads slots 1, 3, 5, 7 and 9 as the key, units, base price, cost and price columns,
            ' in that order.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo
                With GridSingleDetail
                    .RowCount = 10
                    .Rows(0).Cells("Concepto").Value = "Precio Público"
                    .Rows(2).Cells("Concepto").Value = "Precio de Concesionarios"
                    .Rows(4).Cells("Concepto").Value = "Costo Estandar"
                    .Rows(6).Cells("Concepto").Value = "Precio Almacen"
                    .Rows(8).Cells("Concepto").Value = StringTable.GetString(-943655323)
                    ' Even rows are headings: they are bold and their button is hidden. Odd rows
                    ' are slots with a visible button and an empty Tag, which the save checks
                    ' treat as unmapped. With RowCount 10, the slots are rows 1, 3, 5, 7 and 9.
                    For Ctl As Integer = 0 To .RowCount - 1
                        If Ctl Mod 2 = 0 Then
                            .Rows(Ctl).Cells("Concepto").Style = myStyle
                            ' The cast assumes the Delegado column holds
                            ' DataGridViewDisableButtonCell cells. Mostrado is the flag that
                            ' Dgrids_Click tests before it maps a column.
                            CType(.Rows(Ctl).Cells("Delegado"), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                        Else
                            .Rows(Ctl).Cells("Delegado").Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 2, String.Empty)
                            .Rows(Ctl).Cells("Concepto").Value = String.Empty
                            ' Storing an empty string gives the slot a Tag whose length the save
                            ' checks read as 0, meaning unmapped.
                            .Rows(Ctl).Cells("Concepto").Tag = String.Empty
                        End If
                    Next
                End With
            ' Products mode has six rows. Guardar_Catalogo reads slot 1 as the key, slot 3 into
            ' mNombreAbreviado and slot 5 into mNombre.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos
                With Me.GridSecondDetail
                    .RowCount = 6
                    .Rows(0).Cells("Concepto").Value = "Precio Público"
                    .Rows(2).Cells("Concepto").Value = "Últimoa Venta"
                    .Rows(4).Cells("Concepto").Value = StringTable.GetString(-943655283)
                    ' The fixed bound 5 matches RowCount 6.
                    For Ctl As Integer = 0 To 5
                        If Ctl Mod 2 = 0 Then
                            .Rows(Ctl).Cells("Concepto").Style = myStyle
                            CType(.Rows(Ctl).Cells("Delegado"), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                        Else
                            .Rows(Ctl).Cells("Delegado").Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 2, String.Empty)
                            .Rows(Ctl).Cells("Concepto").Value = String.Empty
                            .Rows(Ctl).Cells("Concepto").Tag = String.Empty
                        End If
                    Next
                End With

            ' Same six-row layout as the products mode, on GridThirdDetail, and read by
            ' Guardar_Catalogo in the same way.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                With Me.GridThirdDetail
                    .RowCount = 6
                    .Rows(0).Cells("Concepto").Value = "Precio Público"
                    .Rows(2).Cells("Concepto").Value = "Últimoa Venta"
                    .Rows(4).Cells("Concepto").Value = StringTable.GetString(-943655283)
                    For Ctl As Integer = 0 To 5
                        If Ctl Mod 2 = 0 Then
                            .Rows(Ctl).Cells("Concepto").Style = myStyle
                            CType(.Rows(Ctl).Cells("Delegado"), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado = False
                        Else
                            .Rows(Ctl).Cells("Delegado").Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943654936), 2, String.Empty)
                            .Rows(Ctl).Cells("Concepto").Value = String.Empty
                            .Rows(Ctl).Cells("Concepto").Tag = String.Empty
                        End If
                    Next
                End With
        End Select
    End Sub

    ''' <summary>
    ''' The save steps run in a fixed order: mapping and key validation, then the confirmation and
    ''' write, then Guardado, then clearing the three BotonModificando flags, then the base Guardar.
    ''' The first failing step ends the function with its default False; otherwise the base result
    ''' is returned.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Guardar lo datos del catalogo
        If Not GuardarCatologoPrecios() Then Exit Function
        '
        ' ---------------------------------------------------------------------------------
        ' Guardar lo datos de los costos y precios
        If Not GuardarDatosPrecio() Then Exit Function
        '
        ' ---------------------------------------------------------------------------------
        ' Registrando Guardado
        Call Guardado(Indice, False)
        '
        ' ---------------------------------------------------------------------------------
        ' Desactivar el bloqueo de modificacion
        ObtenerFichas().BotonModificando(1) = False
        ' FormClosing clears the same three flags, so they end up off whether the form is saved or
        ' just closed.
        ObtenerFichas().BotonModificando(2) = False
        ObtenerFichas().BotonModificando(3) = False
        '
        ' ---------------------------------------------------------------------------------
        ' Llamando a la rutina original
        Return MyBase.Guardar()
        '
    End Function

    ''' <summary>
    ''' Validates only and writes nothing. It returns False, sometimes after a message, when the
    ''' mapping or required keys are missing. Each mapped slot is probed by reading GridMain row 0
    ''' through its Tag as a column name.
    ''' </summary>
    Private Function GuardarCatologoPrecios() As Boolean
        ' ############################################################################################
        '
        ' --------------------------------------------------------------------------------------------
        ' Si no esta configurada la tabla de conceptos del catalogo de precios
        If Not GridMain.Visible Then Return False
        ' These four checks return False without any message. The grid needs pasted rows, at least
        ' two columns and a selected column. Dgrids_Click applies the same four conditions before
        ' it maps anything.
        If GridMain.Rows.Count = 0 Then Return False
        If GridMain.Columns.Count < 2 Then Return False
        If GridMain.SelectedColumns.Count = 0 Then Return False
        '
        Dim mValor As String
        '
        Select Case tipoLista
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo
                ' Steps through slots 1, 3, 5, 7 and 9. The i < 2 test makes only slot 1
                ' mandatory; later slots may stay empty, and the probe below then skips them.
                For i As Integer = 1 To Me.GridSingleDetail.RowCount - 1 Step 2
                    '
                    If CStr(Me.GridSingleDetail.Rows(i).Cells("Concepto").Tag).Length = 0 And (i < 2) Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End If
                    Try
                        If CStr(Me.GridSingleDetail.Rows(i).Cells("Concepto").Tag).Length > 0 Then
                            '
                            mValor = CStr(Me.GridMain.Rows(0).Cells(CStr(Me.GridSingleDetail.Rows(i).Cells("Concepto").Tag)).Value)
                        End If
                    Catch Exc As Exception
                        ' Reached when a Tag names a column GridMain no longer has, for example
                        ' after a new paste with different columns. The user gets the same message
                        ' as for an empty mandatory slot.
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End Try
                Next
                '
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos
                ' Products mode needs a nonzero key in TextBoxFourthRange's Tag (message entry 1)
                ' and in TextBoxProductCode's Tag (entry 2). Both are set only by
                ' CD_ListaDePreciosSeleccionar and reset to 0 on load.
                If CLng(TextBoxFourthRange.Tag) = 0 Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                              "003", _
                                                                              1, _
                                                                              String.Empty), _
                                 MsgBoxStyle.Information, _
                                 "Guardar")
                    Return False
                End If
                '
                If CLng(TextBoxProductCode.Tag) = 0 Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                              "003", _
                                                                              2, _
                                                                              String.Empty), _
                                  MsgBoxStyle.Information, _
                                  "Guardar")
                    Return False
                End If


                ' Here i < 5 makes slots 1 and 3 mandatory and leaves slot 5 optional.
                For i As Integer = 1 To 5 Step 2
                    '
                    If CStr(Me.GridSecondDetail.Rows(i).Cells("Concepto").Tag).Length = 0 And _
                              (i < 5) Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End If
                    Try
                        If CStr(Me.GridSecondDetail.Rows(i).Cells("Concepto").Tag).Length > 0 Then
                            '
                            mValor = CStr(Me.GridMain.Rows(0).Cells(CStr(Me.GridSecondDetail.Rows(i).Cells("Concepto").Tag)).Value)
                        End If
                    Catch Exc As Exception
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End Try
                Next
                '
                Dim ckFlag As Byte = 0
                If Me.RadioMethodA.Checked Then ckFlag = 1
                If Me.RadioMethodB.Checked Then ckFlag = 1
                If Me.RadioMethodC.Checked Then ckFlag = 1
                If Me.RadioMethodD.Checked Then ckFlag = 1
                If Me.RadioMethodE.Checked Then ckFlag = 1

                If ckFlag = 0 Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                              "003", _
                                                                              5, _
                                                                              String.Empty), _
                                MsgBoxStyle.Information, _
                                "Guardar")
                    Return False
                End If
            ' The ListaPreciosTipoCambio mode needs only the TextBoxFourthRange key. It neither
            ' checks the product key nor asks for a costing method.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                If CLng(TextBoxFourthRange.Tag) = 0 Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                              "003", _
                                                                              1, _
                                                                              String.Empty), _
                                 MsgBoxStyle.Information, _
                                 "Guardar")
                    Return False
                End If
                '


                For i As Integer = 1 To 5 Step 2
                    '
                    If CStr(Me.GridThirdDetail.Rows(i).Cells("Concepto").Tag).Length = 0 And _
                              (i < 5) Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End If
                    Try
                        If CStr(Me.GridThirdDetail.Rows(i).Cells("Concepto").Tag).Length > 0 Then
                            '
                            mValor = CStr(Me.GridMain.Rows(0).Cells(CStr(Me.GridThirdDetail.Rows(i).Cells("Concepto").Tag)).Value)
                        End If
                    Catch Exc As Exception
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                  "003", _
                                                                                  3, _
                                                                                  String.Empty), _
                                    MsgBoxStyle.Information, _
                                    "Guardar")
                        Return False
                    End Try
                Next
        End Select


        ' Also reached for a tipoLista outside the three handled values, once the four GridMain
        ' checks pass.
        Return True
        '
    End Function

    ''' <summary>
    ''' Asks a Yes/No question and stores the answer in AppGlobals.LastMsgBoxResult. Catalog mode
    ''' uses message "003" entry 4, the other two modes entry 6. No returns False before anything is
    ''' written; Yes starts the mode's writer. For any other tipoLista no question is asked, and the
    ''' test reads whatever answer is already stored there.
    ''' </summary>
    Private Function GuardarDatosPrecio() As Boolean
        ' ####################################################################################################
        '
        ' ----------------------------------------------------------------------------------------------------
        Select Case tipoLista
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                                    "003", _
                                                                                                    4, _
                                                                                                    String.Empty), _
                                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                                     "Guardar")

            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos, _
                 DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, _
                                                                                                    "003", _
                                                                                                    6, _
                                                                                                    String.Empty), _
                                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                                     "Guardar")
        End Select
        '
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return False
        '
        Select Case tipoLista
            ' Only the catalog writer reports failure back. Guardar_Catalogo is a Sub, so the
            ' other two modes reach the final Return True after it.
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosCatalogo
                If Not Me.Guardar_PrecioProducto() Then Return False
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos
                ' Each of the other two modes passes its own detail grid and its own type. The
                ' grid's slot Tags name the GridMain columns to read, and the type is stored on
                ' the records written.
                Call Me.Guardar_Catalogo(Me.GridSecondDetail, DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos)
            Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                Call Me.Guardar_Catalogo(Me.GridThirdDetail, DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio)
        End Select
        ' True is returned once the write routine finishes. A catalog save that stops early
        ' returns False.
        Return True

    End Function

    Protected Overrides Sub BorrarPrincipal()
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Call MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Returns at once on a disposed form. Every button name, "Pegar" included, also reaches the
    ''' base BotonClick afterwards.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, _
                                       ByVal IndiceContenido As Long)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        If Me.IsDisposed Then Exit Sub
        '
        Select Case mNombre
            Case "Pegar"
                ' GridMain is shown after the paste because both the mapping clicks and the save
                ' validation require it to be visible.
                Call AppGlobals.Functions.PegarListado(GridMain)
                GridMain.Show()
        End Select
        '
        Call MyBase.BotonClick(mNombre, IndiceContenido)
        '
    End Sub
    '

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' This literal is passed as Me.Nombre to the language texts and to the grid column
            ' setup, so changing it changes which entries are looked up.
            Return "frm_alListaPrecios"
        End Get
    End Property

    ''' <summary>
    ''' After the base handling, moves the shared accBoton button beside a key field that gains
    ''' focus and records the field's name in the button's Tag. Focus on any other text box hides
    ''' the button. The CType assumes the sender is a TextBox.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' #################################################################################
        '
        ' -----------------------------------------------------------------------------------
        Call MyBase.Texto_GotFocus(sender, e)
        '
        Dim ctl As TextBox = CType(sender, TextBox)
        '
        ' -----------------------------------------------------------------------------------
        Select Case ctl.Name
            Case "txtClaveListaPrecio", _
                 "txtClaveListaAplica", _
                 "txtClaveCosto", _
                 "txtClaveMoneda", _
                 "txtClaveMonedaAplica"
                'Asigna valores del boton visualizar
                With accBoton
                    ' The button is moved into the field's container first, because Left and Top
                    ' are relative to the parent.
                    .Parent = ctl.Parent
                    ' The button is placed three pixels past the field's right edge: a field at
                    ' Left 120 with Width 80 puts it at Left 203, on the same Top.
                    .Left = ctl.Left + ctl.Width + 3
                    .Top = ctl.Top
                    ' TextoBoton_Click passes this name to SeleccionarBoton, so it must be one of
                    ' the names that method handles.
                    .Tag = ctl.Name
                    .Visible = True
                End With

            Case Else
                accBoton.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' Before any key field has had focus, the Tag is the empty string set in PantallaListado. That
    ''' matches no case in SeleccionarBoton, so the click does nothing.
    ''' </summary>
    Private Sub TextoBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Boton asignado al campo a buscar
        Call SeleccionarBoton(CStr(CType(sender, Button).Tag))
    End Sub

    ''' <summary>
    ''' Opens the selection dialog for the named key field. It passes the key held in the matching
    ''' text box's Tag and a selection code that CD_ListaDePreciosSeleccionar uses to route the
    ''' result: 1 for TextBoxProductCode, 4, 5 and 6 for the first, second and third range boxes,
    ''' and 3 for TextBoxFourthRange.
    ''' </summary>
    Private Sub SeleccionarBoton(ByVal mNombre As String)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Select Case mNombre
            Case "txtClaveListaPrecio"
                ' Only this dialog's final argument varies: it is True when
                ' _datosEmpresa.TecnicoAlmacen equals 1. The other dialogs always pass False.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                               DrataLor.Estructuras.tsgTipoSeleccion.ListaDePrecios, _
                                               Empresa, 0, CLng(TextBoxProductCode.Tag), _
                                               AddressOf CD_ListaDePreciosSeleccionar, _
                                               True, _
                                               1, _
                                               String.Empty, _
                                               Nothing, _
                                               0, False, String.Empty, String.Empty, _
                                               Me, _
                                               Nothing, _
                                               _datosEmpresa.TecnicoAlmacen = 1)
            Case "txtClaveCosto"
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                      DrataLor.Estructuras.tsgTipoSeleccion.Monedas, _
                                                      Empresa, 0, CLng(TextBoxFirstRange.Tag), _
                                                      AddressOf CD_ListaDePreciosSeleccionar, _
                                                      True, _
                                                      4, _
                                                      StringTable.GetString(-943655258), _
                                                      Nothing, _
                                                      0, False, String.Empty, String.Empty, _
                                                      Me, _
                                                      Nothing, _
                                                      False)

            Case "txtClaveMoneda"
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                     DrataLor.Estructuras.tsgTipoSeleccion.Monedas, _
                                                     Empresa, 0, CLng(TextBoxSecondRange.Tag), _
                                                     AddressOf CD_ListaDePreciosSeleccionar, _
                                                     True, _
                                                     5, _
                                                     StringTable.GetString(-943655224), _
                                                     Nothing, _
                                                     0, False, String.Empty, String.Empty, _
                                                     Me, _
                                                     Nothing, _
                                                     False)

            Case "txtClaveMonedaAplica"
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                           DrataLor.Estructuras.tsgTipoSeleccion.Monedas, _
                                           Empresa, 0, CLng(TextBoxThirdRange.Tag), _
                                           AddressOf CD_ListaDePreciosSeleccionar, _
                                           True, _
                                           6, _
                                           StringTable.GetString(-943655206), _
                                            Nothing, _
                                            0, False, String.Empty, String.Empty, _
                                            Me, _
                                            Nothing, _
                                            False)
            ' For this field a dialog opens only in the two non-catalog modes; in catalog mode
            ' nothing happens.
            Case "txtClaveListaAplica"

                Select Case tipoLista
                    Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos
                        ' The & operator turns the enum into its numeric text, so the string
                        ' passed to the dialog ends with the mode's number.
                        Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                                  DrataLor.Estructuras.tsgTipoSeleccion.Productos, _
                                                                  Empresa, 0, CLng(Me.TextBoxFourthRange.Tag), _
                                                                  AddressOf CD_ListaDePreciosSeleccionar, _
                                                                  True, _
                                                                  3, _
                                                                  StringTable.GetString(-943655188) & _
                                                                  DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos, _
                                                                  Nothing, _
                                                                  0, False, String.Empty, String.Empty, _
                                                                  Me, _
                                                                  Nothing, _
                                                                  False)

                    Case DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio
                        Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                                 DrataLor.Estructuras.tsgTipoSeleccion.Productos, _
                                                                 Empresa, 0, CLng(Me.TextBoxFourthRange.Tag), _
                                                                 AddressOf CD_ListaDePreciosSeleccionar, _
                                                                 True, _
                                                                 3, _
                                                                 StringTable.GetString(-943655188) & _
                                                                 DrataLor.Estructuras.dcTipoObjeto.ListaPreciosTipoCambio, _
                                                                 Nothing, _
                                                                 0, False, String.Empty, String.Empty, _
                                                                 Me, _
                                                                 Nothing, _
                                                                 False)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Callback from the selection dialogs. It takes the first item of mRef and writes its Indice
    ''' into the target box's Tag and one of its columns into the box's Text; the selection code
    ''' picks the target. An empty collection, code 2 or any unlisted code changes nothing, and
    ''' mVisible is left as received.
    ''' </summary>
    Private Sub CD_ListaDePreciosSeleccionar(ByVal mIndice As Long, _
                                              ByVal mTipoSeleccion As Integer, _
                                              ByVal mRef As Collection, _
                                              ByRef mVisible As Boolean)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        '
        If mRef.Count = 0 Then
            Exit Sub
        End If
        '
        Dim mCeldas As DrataLor.Estructuras.celValores
        ' Only the first item is used; any further items in mRef are ignored.
        mCeldas = CType(mRef.Item(1), DrataLor.Estructuras.celValores)
        '
        Select Case mTipoSeleccion
            Case 1
                Me.TextBoxProductCode.Tag = mCeldas.Indice
                Me.TextBoxProductCode.Text = mCeldas.ColN(2)
            Case 3
                ' Code 3 shows ColN(1), while codes 1, 4, 5 and 6 show ColN(2).
                Me.TextBoxFourthRange.Tag = mCeldas.Indice
                Me.TextBoxFourthRange.Text = mCeldas.ColN(1)
            Case 4
                Me.TextBoxFirstRange.Tag = mCeldas.Indice
                Me.TextBoxFirstRange.Text = mCeldas.ColN(2)
            Case 5
                Me.TextBoxSecondRange.Tag = mCeldas.Indice
                Me.TextBoxSecondRange.Text = mCeldas.ColN(2)
            Case 6
                Me.TextBoxThirdRange.Tag = mCeldas.Indice
                Me.TextBoxThirdRange.Text = mCeldas.ColN(2)
            Case 2
        End Select

    End Sub

    ''' <summary>
    ''' In one of the five key fields, Enter or F3 opens the same selection as the accBoton button.
    ''' It returns True, so the base handler never sees that key. Every other key, or any other
    ''' control, goes to the base AplicacionTecla.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, _
                                                 ByVal keydata As System.Windows.Forms.Keys) As Boolean
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        If ActiveControl IsNot Nothing Then
            Select Case ActiveControl.Name
                Case "txtClaveListaPrecio", _
                     "txtClaveListaAplica", _
                     "txtClaveCosto", _
                     "txtClaveMoneda", _
                     "txtClaveMonedaAplica"
                    '
                    Select Case keydata
                        Case Keys.Enter, Keys.F3
                            Call SeleccionarBoton(ActiveControl.Name)
                            Return True
                    End Select
            End Select
        End If
        Return MyBase.AplicacionTecla(mControl, keydata)
        '
    End Function

    ''' <summary>
    ''' Shared click handler for the three detail grids. It copies the column selected in GridMain
    ''' onto the clicked slot. The header text goes into the slot's Concepto Value for display, and
    ''' the column Name goes into its Tag, which is what the save code uses. For example, a selected
    ''' column named Col3 with the header Price shows "Price" and stores "Col3".
    ''' </summary>
    Private Sub Dgrids_Click(ByVal sender As System.Object, _
                             ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                             Handles GridSingleDetail.CellClick, _
                                     GridThirdDetail.CellClick, _
                                     GridSecondDetail.CellClick
        '
        ' -------------------------------------------------------------------------------
        ' No puedo editar las columnas
        If Not Me.GridMain.Visible() Then Exit Sub
        '
        If Me.GridMain.Rows.Count = 0 Then Exit Sub
        '
        If Me.GridMain.Columns.Count < 2 Then Exit Sub
        '
        If Me.GridMain.SelectedColumns.Count = 0 Then Exit Sub
        ' The checks above mirror the first four in GuardarCatologoPrecios, so a slot can be
        ' mapped only while GridMain holds pasted data with a selected column.
        Dim myGrid As DataGridView = CType(sender, DataGridView)

        ' ----------------------------------------------------------------------------------
        ' Solo puedo editar las cabeceras
        If e.RowIndex < 0 OrElse e.RowIndex Mod 2 = 0 Then Exit Sub

        ' -----------------------------------------------------------------------------------
        ' Punto dos, solo puedo editar las celdas DesactivarBotonCelda
        If Not TypeOf myGrid.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DrataLor.Estructuras.DataGridViewDisableButtonCell Then
            ' Even rows and the header row (index -1) are rejected just above. Here any cell that
            ' is not a disable-button cell, such as a Concepto cell, is rejected.
            Exit Sub
        End If
        ' -----------------------------------------------------------------------------------
        ' Punto tres, solo puedo editar las celdas visibles
        If Not CType(myGrid.Rows(e.RowIndex).Cells(e.ColumnIndex), _
                     DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado Then
            ' Heading rows get Mostrado = False in PantallaListado, so their hidden buttons cannot
            ' map a column.
            Exit Sub
        End If
        '
        Select Case myGrid.Columns(e.ColumnIndex).Name
            Case "Delegado"
                myGrid.Rows(e.RowIndex).Cells("Concepto").Value = Me.GridMain.SelectedColumns(0).HeaderText
                ' Mapping a slot again overwrites its earlier value. Only a reload clears slots,
                ' resetting every slot Tag to an empty string.
                myGrid.Rows(e.RowIndex).Cells("Concepto").Tag = Me.GridMain.SelectedColumns(0).Name

        End Select

    End Sub

    Private Sub frm_alListaPrecios_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonModificando(2) = False
        ObtenerFichas().BotonModificando(3) = False

    End Sub

    ''' <summary>
    ''' Writes one record per GridMain row in the two non-catalog modes, reading the key and both
    ''' names through dgGrid's slot Tags. An existing key is updated and logged as a modification. A
    ''' new key is inserted with its detail and default rows, plus a list-price row in products
    ''' mode, and logged as a creation. Rows with an empty key are skipped. At the end, each row
    ''' returned by a fixed query is passed to a fixed statement.
    ''' </summary>
    Private Sub Guardar_Catalogo(ByVal dgGrid As DataGridView, _
                                 ByVal tipoGuardar As DrataLor.Estructuras.dcTipoObjeto)
        '
        ' -----------------------------------------------------------------------------------
        Dim Fila As DataGridViewRow
        Dim myDataRow As DataRow
        Dim NuevaFila As DataRow
        Dim Bitacora As Long
        Dim mNuevoIndice As Long
        Dim aux As Long
        '
        Dim mClaveIndice As Long
        Dim mCve As String
        Dim mNombre As String
        Dim mNombreAbreviado As String
        '
        ' --------------------------------------------------------------------------------------------------
        ' Obteniendo un indice de bitacora 
        '
        Using Prc As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943655173) & CStr(Empresa) & _
                                                                 StringTable.GetString(-943668685), True)
            ' The query must return at least one row; Rows(0) throws otherwise, before any
            ' transaction is opened.
            Bitacora = CLng(Prc.Rows(0).Item(StringTable.GetString(-943717056)))
        End Using
        ' Derived from the TextBoxFourthRange key and shared by every record this call writes.
        ' NuevaBitacoraCatalogoPrecios gives 0 when its query finds no row.
        Dim NuevaBitacora As Long = NuevaBitacoraCatalogoPrecios()
        '
        Dim mBitacoraListaPrecio As Long = CLng(Me.TextBoxFourthRange.Tag)
        Dim mListaPrecio As Long = CLng(Me.TextBoxProductCode.Tag)
        '
        Dim mRenglonCosto As Long = CLng(Me.TextBoxFirstRange.Tag)
        Dim mRenglonMoneda As Long = CLng(Me.TextBoxSecondRange.Tag)
        Dim mRenglonMonedaAplica As Long = CLng(Me.TextBoxThirdRange.Tag)
        '
        Call AppGlobals.Functions.IniciarProgreso(1, True, GridMain.Rows.Count, Me)
        ' Server time is taken once, so every record inserted by this call carries the same
        ' timestamp.
        Dim FechaServidor As Date = AppGlobals.Connection.HoraServidor()
        Dim nReg As Integer = 0
        ' Opens the first batch. The transaction is committed and reopened every 100 rows, then
        ' committed once more after the loop.
        Call AppGlobals.Connection.Ejecutar("Begin Tran Guardar_Concepto", False)
        '
        For Each Fila In GridMain.Rows
            nReg = nReg + 1
            Call AppGlobals.Functions.Avanzar()
            ' nReg counts every row, skipped ones included, and is tested before the row is
            ' written. With 250 rows, the batches hold rows 1 to 99, 100 to 199 and 200 to 250.
            ' DoEvents lets the window repaint between batches.
            If (nReg Mod 100) = 0 Then
                Application.DoEvents()
                Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
                Call AppGlobals.Connection.Ejecutar("Begin Tran Guardar_Concepto", False)

            End If
            mCve = String.Empty
            mNombreAbreviado = String.Empty
            mNombre = String.Empty

            Try
                ' The slot Tag is used as a GridMain column name. The value is trimmed, the same
                ' set of substrings is removed and backslashes become forward slashes; only the
                ' key is upper-cased. Any exception, such as an unmapped optional slot whose empty
                ' Tag names no column, leaves the field empty.
                mCve = CStr(Fila.Cells(CStr(dgGrid.Rows(1).Cells("Concepto").Tag)).Value).Trim _
                        .Replace(StringTable.GetString(-943715399), String.Empty) _
                        .Replace(StringTable.GetString(-943716401), String.Empty) _
                        .Replace(StringTable.GetString(-943656666), String.Empty) _
                        .Replace(StringTable.GetString(-943712813), String.Empty) _
                        .Replace(StringTable.GetString(-943656642), String.Empty) _
                        .Replace("\"c, "/"c) _
                        .Replace(StringTable.GetString(-943656650), String.Empty) _
                        .Replace(StringTable.GetString(-943700697), String.Empty).ToUpper
            Catch
                mCve = String.Empty
            End Try

            Try
                ' Slot 5 feeds mNombre and slot 3 feeds mNombreAbreviado. Unlike the key, both
                ' keep their case.
                mNombre = CStr(Fila.Cells(CStr(dgGrid.Rows(5).Cells("Concepto").Tag)).Value).Trim _
                        .Replace(StringTable.GetString(-943715399), String.Empty) _
                        .Replace(StringTable.GetString(-943716401), String.Empty) _
                        .Replace(StringTable.GetString(-943656666), String.Empty) _
                        .Replace(StringTable.GetString(-943712813), String.Empty) _
                        .Replace(StringTable.GetString(-943656642), String.Empty) _
                        .Replace("\"c, "/"c) _
                        .Replace(StringTable.GetString(-943656650), String.Empty) _
                        .Replace(StringTable.GetString(-943700697), String.Empty)
            Catch
                mNombre = String.Empty
            End Try
            Try
                mNombreAbreviado = CStr(Fila.Cells(CStr(dgGrid.Rows(3).Cells("Concepto").Tag)).Value).Trim _
                        .Replace(StringTable.GetString(-943715399), String.Empty) _
                        .Replace(StringTable.GetString(-943716401), String.Empty) _
                        .Replace(StringTable.GetString(-943656666), String.Empty) _
                        .Replace(StringTable.GetString(-943712813), String.Empty) _
                        .Replace(StringTable.GetString(-943656642), String.Empty) _
                        .Replace("\"c, "/"c) _
                        .Replace(StringTable.GetString(-943656650), String.Empty) _
                        .Replace(StringTable.GetString(-943700697), String.Empty)
            Catch
                mNombreAbreviado = String.Empty
            End Try


            ' --------------------------------------------------------------------------------
            ' Buscando si no existe ya ese producto
            Do
                ' The lookup uses at most the first 50 characters, the same length stored on
                ' insert. Two keys that differ only after character 50 therefore resolve to the
                ' same record.
                mClaveIndice = ObtenerBitacoraConsecutivo(Mid(mCve, 1, 50))
                ' An empty key skips the whole grid row: Continue For leaves the Do loop and moves
                ' to the next row without writing or logging anything.
                If mCve.Length <= 0 Then
                    Continue For
                End If


                ' A result of 0 means no record holds this key yet, so a new one is inserted. Its
                ' text fields are cut to 255, 50 and 1000 characters.
                If mClaveIndice = 0 Then
                    Using Identidad As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656626), StringTable.GetString(-943681577), True, True)
                        NuevaFila = Identidad.NewRow()
                        Call Identidad.Rows.Add(NuevaFila)
                        ' Defaults are filled first so that the explicit assignments below
                        ' override them.
                        Call AppGlobals.Connection.ValoresPredeterminados(Identidad, NuevaFila)
                        NuevaFila.Item(StringTable.GetString(-943717296)) = Empresa
                        NuevaFila.Item(StringTable.GetString(-943717029)) = Mid(mNombreAbreviado.Trim, 1, 255)
                        NuevaFila.Item(StringTable.GetString(-943716409)) = Mid(mCve.Trim, 1, 50)
                        NuevaFila.Item(StringTable.GetString(-943717850)) = Mid(mNombre.Trim, 1, 1000)
                        NuevaFila.Item(StringTable.GetString(-943714839)) = 1
                        NuevaFila.Item(StringTable.GetString(-943714845)) = FechaServidor
                        NuevaFila.Item(StringTable.GetString(-943656604)) = mBitacoraListaPrecio
                        NuevaFila.Item(StringTable.GetString(-943656578)) = NuevaBitacora
                        ' Only products mode sets this extra link and the costing method. If more
                        ' than one radio button tested checked, the last one tested wins.
                        If tipoGuardar = DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos Then
                            NuevaFila.Item(StringTable.GetString(-943698694)) = NuevaBitacora
                            If RadioMethodA.Checked Then NuevaFila.Item(StringTable.GetString(-943715327)) = DrataLor.Estructuras.prMetodoCosteo.CostoEstandar
                            If RadioMethodB.Checked Then NuevaFila.Item(StringTable.GetString(-943715327)) = DrataLor.Estructuras.prMetodoCosteo.Proveedor
                            If RadioMethodC.Checked Then NuevaFila.Item(StringTable.GetString(-943715327)) = DrataLor.Estructuras.prMetodoCosteo.Almacen
                            If RadioMethodD.Checked Then NuevaFila.Item(StringTable.GetString(-943715327)) = DrataLor.Estructuras.prMetodoCosteo.Publico
                            If RadioMethodE.Checked Then NuevaFila.Item(StringTable.GetString(-943715327)) = DrataLor.Estructuras.prMetodoCosteo.Concesionario
                        End If
                        NuevaFila.Item(StringTable.GetString(-943717840)) = tipoGuardar
                        NuevaFila.Item(StringTable.GetString(-943693849)) = NuevaBitacora
                        NuevaFila.Item(StringTable.GetString(-943666773)) = Bitacora
                        NuevaFila.Item(StringTable.GetString(-943656568)) = mRenglonCosto
                        NuevaFila.Item(StringTable.GetString(-943656574)) = mRenglonMoneda
                        NuevaFila.Item(StringTable.GetString(-943656548)) = mRenglonMonedaAplica
                        NuevaFila.Item(StringTable.GetString(-943687729)) = 1
                        NuevaFila.Item(StringTable.GetString(-943696601)) = 1
                        Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                        ' The new record's key is read back from its row after Guardar. It is then
                        ' used for the general, detail, default and list-price rows written below.
                        mNuevoIndice = CLng(NuevaFila.Item(StringTable.GetString(-943717056)))
                    End Using

                    ' -------------------------------------------------------------------------
                    ' Guardando los costos y precios
                    ' 
                    Call InsertarProducto(mNuevoIndice, _
                                        NuevaBitacora, _
                                        NuevaBitacora, _
                                        NuevaBitacora, _
                                        mCve, _
                                        mNombreAbreviado, _
                                        mNombre, _
                                        tipoGuardar)
                    ' Runs after InsertarProducto has written the general and detail rows, and
                    ' makes sure the default row exists for this record and type.
                    Call MarcarDefault(mNuevoIndice, _
                                       tipoGuardar)

                    ' -------------------------------------------------------------------------
                    ' Creando la lista de precios
                    If tipoGuardar = DrataLor.Estructuras.dcTipoObjeto.ListaPreciosProductos Then
                        ' Only products mode creates a list-price row, linking the new record to
                        ' the list chosen through TextBoxProductCode.
                        Call CrearListadePrecios(mNuevoIndice, _
                                                 mListaPrecio)
                    End If
                    Call AppGlobals.Connection.GuardarBitacora(tipoGuardar, _
                                                               mNuevoIndice, _
                                                               0, _
                                                               String.Empty, _
                                                               Empresa, _
                                                               DrataLor.Estructuras.grTipoBitacora.Creacion)
                    ' A new record is logged as a creation and the row ends here. It therefore
                    ' skips the modification log and the second InsertarProducto below.
                    Continue For

                End If

                aux = 0
                ' The record found by key is reloaded by its index. If that returns nothing, a
                ' statement built from the key and company runs and the lookup repeats. The loop
                ' ends only through Continue For or Exit Do, so it depends on that statement
                ' changing what ObtenerBitacoraConsecutivo returns for this key.
                Using Producto As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656554) & CStr(mClaveIndice), StringTable.GetString(-943681577), True, True)
                    If Producto.Rows.Count = 0 Then
                        Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        ' Single quotes in the key are doubled, the usual escaping for a SQL
                        ' string literal, before it is joined into the statement.
                        Call AppGlobals.Connection.Ejecutar(StringTable.GetString(-943656489) & mCve.Replace("'", "''") & StringTable.GetString(-943656950) & CStr(Empresa), False)
                        Continue Do
                    End If
                    myDataRow = Producto.Rows(0)
                    myDataRow.Item(StringTable.GetString(-943717029)) = Mid(mNombreAbreviado.Trim, 1, 255)
                    ' On update the name is cut to 1000 characters, the same as on insert.
                    myDataRow.Item(StringTable.GetString(-943717850)) = Mid(mNombre.Trim, 1, 1000)
                    ' An update rewrites only the two names and the three selected keys. The key,
                    ' type and costing method stay as stored.
                    myDataRow.Item(StringTable.GetString(-943656568)) = mRenglonCosto
                    myDataRow.Item(StringTable.GetString(-943656574)) = mRenglonMoneda
                    myDataRow.Item(StringTable.GetString(-943656548)) = mRenglonMonedaAplica
                    ' aux keeps the updated record's own key for the InsertarProducto call after
                    ' the loop. The modification log uses mClaveIndice from the lookup instead.
                    aux = CLng(myDataRow.Item(StringTable.GetString(-943717056)))
                    myDataRow = Nothing
                    Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    Exit Do
                End Using
            Loop While True
            '
            ' ---------------------------------------------------------------------------------
            ' Creando la bitacora

            Call AppGlobals.Connection.GuardarBitacora(tipoGuardar, _
                                                       mClaveIndice, _
                                                       0, _
                                                       String.Empty, _
                                                       Empresa, _
                                                       DrataLor.Estructuras.grTipoBitacora.Modificacion)

            '
            Call InsertarProducto(aux, _
                                NuevaBitacora, _
                                NuevaBitacora, _
                                NuevaBitacora, _
                                mCve, _
                                mNombreAbreviado, _
                                mNombre, _
                                tipoGuardar)

        Next
        ' Commits the last batch; rows after the last multiple of 100 are saved only here.
        Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
        '

        Call AppGlobals.Functions.TerminarProgreso()
        '
        ' -----------------------------------------------------------------------------------
        ' desbloqueando registros
        Using myG As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656929), True)
            ' Runs after the final commit, outside any batch, once per row the query returns, with
            ' that row's key joined into the statement.
            For Each myGrw As DataRow In myG.Rows
                Call AppGlobals.Connection.Ejecutar(StringTable.GetString(-943656831) & CStr(CLng(myGrw.Item(StringTable.GetString(-943717056)))) & StringTable.GetString(-943703518), False)
            Next
        End Using

        '
    End Sub

    ''' <summary>
    ''' Makes sure a general row exists for mIndiceProducto, creating one with defaults if missing.
    ''' It then updates or adds the matching detail row through GuardarDetalle, passing the general
    ''' row's key. Both tables are saved before returning, the detail table last. Guardar_Catalogo
    ''' passes NuevaBitacora as mListaPrecio.
    ''' </summary>
    Private Sub InsertarProducto(ByVal mIndiceProducto As Long, _
                                 ByVal mListaPrecio As Long, _
                                 ByVal mListaPrecioIVA As Long, _
                                 ByVal mMoneda As Long, _
                                 ByVal mCve As String, _
                                 ByVal mNombreAbreviado As String, _
                                 ByVal mNombre As String, _
                                 ByVal tipoGuardar As DrataLor.Estructuras.dcTipoObjeto)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Variables de Trabajo
        Dim mProducto As DataRow
        Dim mGeneral As DataRow
        '
        Using mDetalle As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943667099) & CStr(mIndiceProducto) & StringTable.GetString(-943667039), StringTable.GetString(-943667022), False, True)
            Using mTabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943666983) & CStr(mIndiceProducto), StringTable.GetString(-943681577), True, True)
                ' With no general row yet, one is created and saved to obtain its key, which is
                ' then handed to GuardarDetalle.
                If mTabla.Rows.Count = 0 Then
                    Dim mIndiceNuevo As Long = 0
                    mProducto = mTabla.NewRow()
                    mTabla.Rows.Add(mProducto)
                    Call AppGlobals.Connection.ValoresPredeterminados(mTabla, mProducto)
                    mProducto.Item(StringTable.GetString(-943717296)) = mIndiceProducto
                    mProducto.Item(StringTable.GetString(-943716875)) = mListaPrecio
                    mProducto.Item(StringTable.GetString(-943716409)) = 1
                    mProducto.Item(StringTable.GetString(-943717850)) = 1
                    mProducto.Item(StringTable.GetString(-943715989)) = mCve
                    Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    mIndiceNuevo = CLng(mProducto.Item(StringTable.GetString(-943717056)))
                    Call GuardarDetalle(mDetalle, mIndiceProducto, mCve, mNombreAbreviado, mNombre, True, mListaPrecio, 1, mIndiceNuevo, tipoGuardar)
                Else
                    ' An existing general row is not modified. It is read only for its key and
                    ' saved as it is after GuardarDetalle.
                    mGeneral = mTabla.Rows(0)
                    Dim mIndiceGeneral As Long = CLng(mGeneral.Item(StringTable.GetString(-943717056)))
                    Call GuardarDetalle(mDetalle, mIndiceProducto, mCve, mNombreAbreviado, mNombre, True, mListaPrecio, 1, mIndiceGeneral, tipoGuardar)
                    Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End If
            End Using
            ' The detail table is saved again here, after GuardarDetalle's own save of it.
            Call AppGlobals.Connection.Guardar(StringTable.GetString(-943667022), True)
        End Using

    End Sub

    ''' <summary>
    ''' Looks for the detail row of this product and list in the already loaded mTabla, adding one
    ''' when none matches, then overwrites its text and flag fields. The key is upper-cased and cut
    ''' to 50 characters. Both names are lower-cased, stripped of accents by QuitarAcento and cut to
    ''' 255 and 1000 characters. Only the first match is updated.
    ''' </summary>
    Private Sub GuardarDetalle(ByVal mTabla As DataTable, _
                               ByVal mIndiceProducto As Long, _
                               ByVal mCve As String, _
                               ByVal mNombreAbreviado As String, _
                               ByVal mNombre As String, _
                               ByVal mActivo As Boolean, _
                               ByVal mListaPrecio As Long, _
                               ByVal mNivel As Byte, _
                               ByVal mIndiceGeneral As Long, _
                               ByVal tipoGuardar As DrataLor.Estructuras.dcTipoObjeto)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Dim mFila As DataRow
        ' A DataTable.Select expression filters the rows already in memory; no database query is
        ' made here.
        Dim mFilas() As DataRow = mTabla.Select(StringTable.GetString(-943656798) & CStr(mIndiceProducto) & StringTable.GetString(-943656783) & CStr(mListaPrecio))
        If mFilas.Length = 0 Then
            mFila = mTabla.NewRow()
            mTabla.Rows.Add(mFila)
            Call AppGlobals.Connection.ValoresPredeterminados(mTabla, mFila)
            mFila.Item(StringTable.GetString(-943717296)) = Empresa
            mFila.Item(StringTable.GetString(-943716875)) = mIndiceProducto
            mFila.Item(StringTable.GetString(-943703060)) = mListaPrecio
            mFila.Item(StringTable.GetString(-943714849)) = tipoGuardar
            ' The identifying fields, including the type and the general row's key, are set only
            ' on a new row; an existing row keeps its own.
            mFila.Item(StringTable.GetString(-943698694)) = mIndiceGeneral
        Else
            mFila = mFilas(0)
        End If
        mFila.Item(StringTable.GetString(-943716409)) = Mid(mCve.ToUpper, 1, 50)
        mFila.Item(StringTable.GetString(-943717850)) = Mid(AppGlobals.Functions.QuitarAcento(mNombreAbreviado.ToLower), 1, 255)
        mFila.Item(StringTable.GetString(-943715989)) = Mid(AppGlobals.Functions.QuitarAcento(mNombre.ToLower), 1, 1000)
        ' IIf returns an Object, hence the CByte: True stores 1 and False stores 0.
        mFila.Item(StringTable.GetString(-943718184)) = CByte(IIf(mActivo, 1, 0))
        mFila.Item(StringTable.GetString(-943717442)) = mNivel
        mFila.Item(StringTable.GetString(-943696601)) = 1
        Call AppGlobals.Connection.Guardar(StringTable.GetString(-943667022), False)
        mFila = Nothing
    End Sub

    ''' <summary>
    ''' Makes sure one row exists for the record, the save type and the value 1. A missing row is
    ''' created with imImpuestos.IVA; an existing row is saved unchanged.
    ''' </summary>
    Private Sub MarcarDefault(ByVal mIndiceProducto As Long, _
                              ByVal tipoGuardar As DrataLor.Estructuras.dcTipoObjeto)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Dim mF As DataRow
        ' CInt turns the type into its numeric value, which is joined into the query as text along
        ' with the constant 1.
        Using mG As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656737) & CStr(mIndiceProducto) & _
                                                                StringTable.GetString(-943669785) & CStr(CInt(tipoGuardar)) & _
                                                                StringTable.GetString(-943670263) & CStr(CByte(1)), _
                                                                StringTable.GetString(-943681577), True, True)
            If mG.Rows.Count = 0 Then
                mF = mG.NewRow()
                mG.Rows.Add(mF)
                Call AppGlobals.Connection.ValoresPredeterminados(mG, mF)
                mF.Item(StringTable.GetString(-943717296)) = mIndiceProducto
                mF.Item(StringTable.GetString(-943717029)) = tipoGuardar
                mF.Item(StringTable.GetString(-943716409)) = DrataLor.Estructuras.imImpuestos.IVA
            Else
                mF = mG.Rows(0)
            End If
            Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
            mF = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Makes sure a row linking the record to the chosen list exists, creating it if the query
    ''' finds none. In both cases one column is set to 1 before saving.
    ''' </summary>
    Private Sub CrearListadePrecios(ByVal mIndiceProducto As Long, _
                                    ByVal mListaPrecio As Long)
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        ' Creando el precio de publico
        Dim mRow As DataRow
        Using mTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656165) & CStr(mListaPrecio) & _
                                                                    StringTable.GetString(-943682064) & CStr(mIndiceProducto), _
                                                                    StringTable.GetString(-943681577), False, True)
            If mTable.Rows.Count = 0 Then
                mRow = mTable.NewRow()
                mTable.Rows.Add(mRow)
                Call AppGlobals.Connection.ValoresPredeterminados(mTable, mRow)
                mRow.Item(StringTable.GetString(-943717296)) = mIndiceProducto
                mRow.Item(StringTable.GetString(-943716875)) = mListaPrecio
            Else
                mRow = mTable.Rows(0)
            End If
            mRow.Item(StringTable.GetString(-943715327)) = 1
            Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
            mRow = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Returns a column of the first row matching the key and company, or 0 if none matches;
    ''' callers read 0 as not found. Quotes in the key are doubled before it is joined into the
    ''' query.
    ''' </summary>
    Private Function ObtenerBitacoraConsecutivo(ByVal mcve As String) As Long
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Using myData As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656121) & mcve.Replace("'", "''") & _
                                                                    StringTable.GetString(-943656950) & CStr(Empresa), True)
            If myData.Rows.Count > 0 Then
                Return CLng(myData.Rows(0).Item(StringTable.GetString(-943716875)))
            Else
                Return 0
            End If
        End Using

    End Function

    ''' <summary>
    ''' Returns the key of the first row of a query built from TextBoxFourthRange's Tag. With no
    ''' row, the function reaches End Function without a Return and so yields the Long default, 0.
    ''' </summary>
    Private Function NuevaBitacoraCatalogoPrecios() As Long
        ' #################################################################################
        '
        ' ---------------------------------------------------------------------------------
        Using mBitacora As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656060) & _
                                                                       CStr(Me.TextBoxFourthRange.Tag) & StringTable.GetString(-943655997), True)
            If mBitacora.Rows.Count > 0 Then
                Return CLng(mBitacora.Rows(0).Item(StringTable.GetString(-943717056)))
            End If
        End Using
    End Function

    ''' <summary>
    ''' Catalog-mode writer. For each GridMain row it reads the key, units, base price, cost and
    ''' price through GridSingleDetail slots 1, 3, 5, 7 and 9. It then finds the product by key and
    ''' company and updates its price fields. Rows with an empty key are skipped, and rows whose
    ''' product is not found are colored with ProcesoDenegado. It returns False at the first
    ''' negative price.
    ''' </summary>
    Private Function Guardar_PrecioProducto() As Boolean
        ' #########################################################################################
        '
        ' -----------------------------------------------------------------------------------------
        Dim mClave As String
        Dim mRow As DataGridViewRow
        Dim mFila As DataRow
        Dim mUnidades As Long
        Dim nReg As Integer
        Dim mCosto As Decimal
        Dim mIndiceProducto As Long
        Dim mIndiceGeneral As Long
        Dim mPrecio As Decimal
        Dim mPrecioBase As Decimal
        ' The currency key and the include-costs and include-taxes flags are read once before the
        ' loop and written to every updated product.
        Dim mMoneda As Long = CurrencyDisplay.IndiceMoneda(CDec(0))
        Dim mIncluyeCostos As Byte
        Dim mIncluyeImpuestos As Byte = CByte(IIf(CheckBoxIncludeTaxes.Checked, 1, 0))
        mIncluyeCostos = CByte(IIf(CheckBoxIncludeCosts.Checked, 1, 0))
        '
        Call AppGlobals.Functions.IniciarProgreso(10, True, GridMain.Rows.Count, Me)
        nReg = 0
        ' One transaction is open at a time. It is committed and reopened every 100 keyed rows,
        ' committed before an early return and committed after the loop.
        Call AppGlobals.Connection.Ejecutar("Begin Tran Guardar_Concepto", False)
        '
        For Each mRow In GridMain.Rows
            ' Every value is reset each row, so a failed read cannot carry over the previous row's
            ' number.
            Call AppGlobals.Functions.Avanzar()
            mClave = String.Empty
            mUnidades = 0
            mPrecioBase = 0
            mCosto = 0
            mPrecio = 0
            '
            Try
                ' Same cleanup as in Guardar_Catalogo: trim, removal of the same substrings,
                ' backslash to slash, then upper case.
                mClave = CStr(mRow.Cells(CStr(GridSingleDetail.Rows(1).Cells("Concepto").Tag)).Value).Trim _
                        .Replace(StringTable.GetString(-943715399), String.Empty) _
                        .Replace(StringTable.GetString(-943716401), String.Empty) _
                        .Replace(StringTable.GetString(-943656666), String.Empty) _
                        .Replace(StringTable.GetString(-943712813), String.Empty) _
                        .Replace(StringTable.GetString(-943656642), String.Empty) _
                        .Replace("\"c, "/"c) _
                        .Replace(StringTable.GetString(-943656650), String.Empty) _
                        .Replace(StringTable.GetString(-943700697), String.Empty).ToUpper
            Catch ex As Exception
                mClave = String.Empty
            End Try
            Try
                ' CLng rounds half to even, so "2.5" gives 2, and a negative count is raised to 0,
                ' so "-4" becomes 0. Unparsable text, a database null or an unmapped slot gives 0.
                mUnidades = CLng(mRow.Cells(CStr(GridSingleDetail.Rows(3).Cells("Concepto").Tag)).Value)
                If mUnidades < 0 Then mUnidades = 0
            Catch ex As Exception
                mUnidades = 0
            End Try
            Try
                ' The base price is not clamped, unlike the units and cost.
                mPrecioBase = CDec(mRow.Cells(CStr(GridSingleDetail.Rows(5).Cells("Concepto").Tag)).Value)
            Catch ex As Exception
                mPrecioBase = 0
            End Try
            Try
                ' A negative cost is set to 0, so "-3.5" is stored as 0.
                mCosto = CDec(mRow.Cells(CStr(GridSingleDetail.Rows(7).Cells("Concepto").Tag)).Value)
                If mCosto < 0 Then mCosto = 0
            Catch ex As Exception
                mCosto = 0
            End Try
            Try
                mPrecio = CDec(mRow.Cells(CStr(GridSingleDetail.Rows(9).Cells("Concepto").Tag)).Value)
            Catch ex As Exception
                mPrecio = 0
            End Try
            '
            If mCosto < 0 Then
                Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
                Call MsgBox(StringTable.GetString(-943655980) & mClave & StringTable.GetString(-943656418), MsgBoxStyle.Information, "Guardar")
                Return False
            End If
            ' A negative price stops the save. The open batch is committed first, so every row
            ' already written stays saved, and the message names the row's key.
            If mPrecio < 0 Then
                Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
                Call MsgBox(StringTable.GetString(-943656396) & mClave & StringTable.GetString(-943656418), MsgBoxStyle.Information, "Guardar")
                Return False
            End If
            '
            If mClave.Length > 0 Then
                ' Reset so that a key with no lookup match falls through to the coloring below
                ' instead of reusing the previous row's product.
                mIndiceProducto = 0
                Using mDatos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656335) & mClave.Replace("'", "''") & _
                                                                           StringTable.GetString(-943656950) & CStr(Empresa), True)
                    If mDatos.Rows.Count > 0 Then
                        With mDatos.Rows(0)
                            mIndiceProducto = CLng(.Item(StringTable.GetString(-943716875)))
                            mIndiceGeneral = CLng(.Item(StringTable.GetString(-943698694)))
                        End With
                    End If
                End Using
                '
                nReg = nReg + 1
                ' Here nReg counts only rows with a key and is reset at 100. The commit falls
                ' between the 100th keyed row's lookup and its update, so batches hold keyed rows
                ' 1 to 99, then 100 to 199, and so on.
                If nReg Mod 100 = 0 Then
                    nReg = 0
                    Application.DoEvents()
                    Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
                    Call AppGlobals.Connection.Ejecutar("Begin Tran Guardar_Concepto", False)
                End If
                '
                If mIndiceProducto > 0 Then
                    ' When the index found above no longer has a product row, the grid row is
                    ' colored as not found.
                    Using mProducto As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656267) & CStr(mIndiceProducto), StringTable.GetString(-943681577), True, True)
                        If mProducto.Rows.Count > 0 Then
                        mFila = mProducto.Rows(0)
                        ' Cost, price and base price are rounded to six decimals with
                        ' Decimal.Round's default half-to-even rule. So 12.34567850 becomes
                        ' 12.345678 and 12.3456789 becomes 12.345679.
                        mFila.Item(StringTable.GetString(-943715301)) = Decimal.Round(mCosto, 6)
                        mFila.Item(StringTable.GetString(-943704759)) = Decimal.Round(mPrecio, 6)
                        mFila.Item(StringTable.GetString(-943687729)) = mIncluyeCostos
                        mFila.Item(StringTable.GetString(-943666773)) = mMoneda
                        mFila.Item(StringTable.GetString(-943695329)) = mIncluyeImpuestos
                        mFila.Item(StringTable.GetString(-943700943)) = mUnidades
                        mFila.Item(StringTable.GetString(-943714582)) = Decimal.Round(mPrecioBase, 6)
                        Call AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        ' Continue For skips the coloring, which otherwise also marks keys that
                        ' had no lookup match at all.
                        Continue For
                        End If
                    End Using
                End If
                '
                mRow.DefaultCellStyle.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
            End If
        Next
        ' Commits the last partial batch. The function then returns True.
        Call AppGlobals.Connection.Ejecutar("Commit Tran", False)
        Call AppGlobals.Functions.TerminarProgreso()
        ' True is returned even when some rows were colored; those rows are left without an
        ' update.
        Return True
    End Function
End Class
