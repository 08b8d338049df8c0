' Builds the grid columns, the toolbar, the command bar and the filter radio buttons of a
' column-setup user control. What it shows depends on _objectType (the hosting context),
' _documentType (the kind of item listed) and _filterType. Grid columns are created only when the
' grid holds exactly one column, and toolbar content only when the toolbar is empty. The command
' bar, radio visibility, date selector and selected radio are reset on every call. Column
' visibility starts from a fixed default and is then overridden by successive Select Case blocks,
' so the last block that touches a column decides it. Format and report buttons depend on
' LicenseManager.HasPermission for the current _contextId.
Imports DrataLor

Partial Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reads _objectType, _documentType, _filterType, _contextId and Nombre, and may set _isDirty.
    ''' These fields should hold their final values before the call, because the once-only column
    ''' and toolbar setup is not redone on a later call. Every grid and toolbar change goes through
    ''' Get/Set accessor pairs, not fields.
    ''' </summary>
    Private Sub BuildColumnsAndToolbar()
        Dim grid As DataGridView
        Dim bar As ToolStrip

        ' Columns are built only when the grid has exactly one column. A grid with none, or with
        ' the full set from an earlier call, is left as it is, so repeated calls do not add
        ' duplicates. The single existing column is removed by Columns.Clear before the rebuild.
        If GetResultsGrid().ColumnCount = 1 Then

            GetResultsGrid().Columns.Clear()
            ' SuspendLayout here pairs with ResumeLayout and Refresh at the end of the block. They
            ' batch the layout work for the whole column set, so the pair must stay balanced if an
            ' early exit is ever added inside the block.
            GetResultsGrid().SuspendLayout()

            ' Every column uses the same sequence: fetch the grid into the local, pass it to
            ' AddGridColumn with a decoded key, two numbers, an alignment and a field type, then
            ' store the local back with SetResultsGrid. Later Columns(...) lookups pass the same
            ' encoded numbers, so a key changed here must also be changed everywhere it is looked
            ' up.
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943691963), 7, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943706135), 2, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943576980), 24, 110, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943692385), 19, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)

            ' Only the Macros document type changes this column's first numeric argument, to 25
            ' instead of 8. The key, width argument, alignment and position in the column order
            ' stay the same.
            If _documentType = Estructuras.dcTipoObjeto.Macros Then
                grid = GetResultsGrid()
                AddGridColumn(Nombre, grid, StringDecoder.GetString(-943702983), 25, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                SetResultsGrid(grid)
            Else
                grid = GetResultsGrid()
                AddGridColumn(Nombre, grid, StringDecoder.GetString(-943702983), 8, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                SetResultsGrid(grid)
            End If
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943692747), 18, 80, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943686942), 3, 250, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            ' The five Numerico columns pass 2 in the argument that follows the field type. Every
            ' Texto, Booleano and Entero column passes 0 there.
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943706520), 4, 90, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 2, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943537999), 16, 90, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 2, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943537971), 17, 90, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 2, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943702805), 15, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 2, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943710164), 9, 90, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.Numerico, 2, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943706139), 5, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Booleano, 0, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943597260), 20, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Booleano, 0, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            ' This Entero column's key is also in the hidden list below. It becomes visible again
            ' only in the CapturaSecciones or DatosFicha context for the Tablas, TablasDatos and
            ' SubContenidos document types.
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943480734), 27, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Entero, 0, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943597157), 21, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Booleano, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943480716), 22, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Booleano, 0, String.Empty)
            SetResultsGrid(grid)
            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943631156), 23, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Booleano, 0, String.Empty)
            SetResultsGrid(grid)

            grid = GetResultsGrid()
            AddGridColumn(Nombre, grid, StringDecoder.GetString(-943576976), 26, 100, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetResultsGrid(grid)

            ' Nine columns start hidden. Each has at least one later path that sets it visible
            ' again, for example the two keys shown for Consultas, FichasTecnicasDatos, Contenidos
            ' and ArchivoCarga documents. Those later overrides sit inside the empty-toolbar
            ' block, so they run only on the call that builds the toolbar.
            GetResultsGrid().Columns(StringDecoder.GetString(-943534615)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943534619)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943705462)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943596565)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943596994)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943480673)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943480666)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943577021)).Visible = False
            GetResultsGrid().Columns(StringDecoder.GetString(-943480734)).Visible = False

            GetResultsGrid().ResumeLayout()
            GetResultsGrid().Refresh()
        End If

        ' Everything in this block runs only while the toolbar has no items. That includes the
        ' column-visibility overrides, not only the buttons. On a later call with a populated
        ' toolbar, none of these visibility switches run again.
        If GetToolBar().Items.Count = 0 Then
            bar = GetToolBar()
            AddToolStripSeparator(bar, StringDecoder.GetString(-943682002), String.Empty)
            SetToolBar(bar)

            Dim mostrarcondiciones As Boolean
            Dim formatocampos As Boolean
            Dim cicloexterno As Boolean
            ' formatocampos starts True and is never raised from False. The type switches and the
            ' permission gate can only keep it or clear it, and its final value decides whether
            ' any format button is added.
            formatocampos = True
            ' Busquedas hides columns based on _documentType. CapturaSecciones and DatosFicha do
            ' the same and then always hide two more. Any other object type is matched again on
            ' _objectType itself.
            Select Case Me._objectType
                Case Estructuras.dcTipoObjeto.Busquedas

                    Select Case Me._documentType

                        ' Tree document types hide three columns but keep formatocampos True, so
                        ' the result still depends on their permission check below.
                        Case Estructuras.dcTipoObjeto.FiltrosArbol, Estructuras.dcTipoObjeto.ArbolInversionPresupuestoInversion, Estructuras.dcTipoObjeto.ArbolPresupuesto
                            GetResultsGrid().Columns(StringDecoder.GetString(-943697091)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943686942)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                        Case Estructuras.dcTipoObjeto.Vinculos, Estructuras.dcTipoObjeto.AccesosDirectos, Estructuras.dcTipoObjeto.MapasGoogle
                            formatocampos = False
                        Case Estructuras.dcTipoObjeto.Macros
                            formatocampos = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                        Case Estructuras.dcTipoObjeto.Resultados, Estructuras.dcTipoObjeto.ArchivoCarga
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                        Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.Objetivos, Estructuras.dcTipoObjeto.TablasDatos, Estructuras.dcTipoObjeto.MacroMetas
                            formatocampos = False
                        Case Estructuras.dcTipoObjeto.Documentos, Estructuras.dcTipoObjeto.Hipervinculos, Estructuras.dcTipoObjeto.Contenidos

                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                            formatocampos = False

                        ' Any Busquedas document type not named above hides the same two columns
                        ' as Documentos but leaves formatocampos True. That means it skips the
                        ' permission gate only if it is also absent from that gate's list.
                        Case Else
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                    End Select

                Case Estructuras.dcTipoObjeto.CapturaSecciones, Estructuras.dcTipoObjeto.DatosFicha

                    Select Case Me._documentType

                        Case Estructuras.dcTipoObjeto.Hipervinculos, Estructuras.dcTipoObjeto.Documentos
                            formatocampos = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                        Case Estructuras.dcTipoObjeto.FichasTecnicasDatos
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                        Case Estructuras.dcTipoObjeto.Catalogos
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False

                        Case Estructuras.dcTipoObjeto.Macros, Estructuras.dcTipoObjeto.Contenidos
                            GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False

                        ' For table-like documents in a capture context, one column is hidden and
                        ' five of the default-hidden columns are turned back on.
                        Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.TablasDatos, Estructuras.dcTipoObjeto.SubContenidos

                            GetResultsGrid().Columns(StringDecoder.GetString(-943711212)).Visible = False

                            GetResultsGrid().Columns(StringDecoder.GetString(-943534615)).Visible = True
                            GetResultsGrid().Columns(StringDecoder.GetString(-943534619)).Visible = True
                            GetResultsGrid().Columns(StringDecoder.GetString(-943705462)).Visible = True
                            GetResultsGrid().Columns(StringDecoder.GetString(-943596565)).Visible = True
                            GetResultsGrid().Columns(StringDecoder.GetString(-943480734)).Visible = True

                        Case Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.ArchivoCarga, Estructuras.dcTipoObjeto.Resultados
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False

                        Case Estructuras.dcTipoObjeto.Vinculos, Estructuras.dcTipoObjeto.AccesosDirectos, Estructuras.dcTipoObjeto.MapasGoogle

                    End Select

                    ' These two hides run for every document type under CapturaSecciones and
                    ' DatosFicha, after the inner switch has finished.
                    GetResultsGrid().Columns(StringDecoder.GetString(-943697091)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943686942)).Visible = False

                Case Else

                    ' _objectType is tested again because this branch handles every type other
                    ' than Busquedas, CapturaSecciones and DatosFicha. Types not named here change
                    ' no column and keep formatocampos True.
                    Select Case Me._objectType
                        Case Estructuras.dcTipoObjeto.FichasTecnicas, Estructuras.dcTipoObjeto.MacrosColaborativos, Estructuras.dcTipoObjeto.HTML5Dos
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943686942)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943697091)).Visible = False
                        Case Estructuras.dcTipoObjeto.PaginasHTML5
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943716088)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943686942)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943697091)).Visible = False
                            formatocampos = False
                        Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.SubContenidos
                            GetResultsGrid().Columns(StringDecoder.GetString(-943626180)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943686942)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943697091)).Visible = False
                            GetResultsGrid().Columns(StringDecoder.GetString(-943480673)).Visible = True
                            formatocampos = False
                    End Select
            End Select

            ' This document-type pass runs after the object-type pass for every context, so its
            ' Visible settings override earlier ones. For example, ArchivoCarga under Busquedas
            ' first hides the column keyed -943626180 and then, here, hides -943547180 and shows
            ' -943705462. Contenidos and Macros clear formatocampos here even if the first pass
            ' left it set. Tablas and TablasDatos also show the bottom panel.
            Select Case Me._documentType

                Case Estructuras.dcTipoObjeto.FichasTecnicasDatos
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False

                Case Estructuras.dcTipoObjeto.ArchivoCarga
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943705462)).Visible = True
                Case Estructuras.dcTipoObjeto.Documentos, Estructuras.dcTipoObjeto.Hipervinculos
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False

                    GetResultsGrid().Columns(StringDecoder.GetString(-943480630)).Visible = False

                Case Estructuras.dcTipoObjeto.Contenidos, Estructuras.dcTipoObjeto.Macros
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943711212)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943480630)).Visible = False
                    formatocampos = False
                Case Estructuras.dcTipoObjeto.FiltrosArbol, Estructuras.dcTipoObjeto.ArbolInversionPresupuestoInversion, Estructuras.dcTipoObjeto.ArbolPresupuesto
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943480630)).Visible = False
                    GetResultsGrid().Columns(StringDecoder.GetString(-943705462)).Visible = True
                Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.TablasDatos
                    GetResultsGrid().Columns(StringDecoder.GetString(-943480630)).Visible = False
                    GetBottomPanel().Show()
                Case Estructuras.dcTipoObjeto.Secciones, Estructuras.dcTipoObjeto.Subperfiles
                    GetResultsGrid().Columns(StringDecoder.GetString(-943547180)).Visible = False
                Case Estructuras.dcTipoObjeto.Resultados, Estructuras.dcTipoObjeto.MapasGoogle, Estructuras.dcTipoObjeto.AccesosDirectos
                    GetResultsGrid().Columns(StringDecoder.GetString(-943705462)).Visible = True
            End Select

            ' This switch and the next only ever set Visible = True. They restore default-hidden
            ' columns for the listed document types and never hide anything.
            Select Case Me._documentType
                Case Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.Objetivos, Estructuras.dcTipoObjeto.Resultados, Estructuras.dcTipoObjeto.MacroMetas, Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.TablasDatos
                    GetResultsGrid().Columns(StringDecoder.GetString(-943596994)).Visible = True
            End Select

            Select Case Me._documentType

                Case Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.FichasTecnicasDatos, Estructuras.dcTipoObjeto.Contenidos, Estructuras.dcTipoObjeto.ArchivoCarga
                    GetResultsGrid().Columns(StringDecoder.GetString(-943480666)).Visible = True
                    GetResultsGrid().Columns(StringDecoder.GetString(-943577021)).Visible = True
            End Select

            mostrarcondiciones = False
            ' Each listed document type replaces formatocampos with the result of its own
            ' HasPermission check against _contextId. Documentos and Hipervinculos also pass when
            ' the object type is FichasTecnicas or MacrosColaborativos, and FichasTecnicasDatos
            ' passes when it is MacrosColaborativos. Because VB's Or does not short-circuit,
            ' HasPermission is called even when an object-type comparison already decides the
            ' result. Tablas, TablasDatos and unlisted types stay True.
            If formatocampos Then

                Select Case Me._documentType
                    Case Estructuras.dcTipoObjeto.Documentos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943480614), Me._contextId)) Or (Me._objectType = Estructuras.dcTipoObjeto.FichasTecnicas) Or (Me._objectType = Estructuras.dcTipoObjeto.MacrosColaborativos)

                    Case Estructuras.dcTipoObjeto.Hipervinculos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943643334), Me._contextId)) Or (Me._objectType = Estructuras.dcTipoObjeto.FichasTecnicas) Or (Me._objectType = Estructuras.dcTipoObjeto.MacrosColaborativos)

                    Case Estructuras.dcTipoObjeto.FichasTecnicasDatos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943642361), Me._contextId)) Or (Me._objectType = Estructuras.dcTipoObjeto.MacrosColaborativos)

                    Case Estructuras.dcTipoObjeto.Catalogos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943480603), Me._contextId))

                    Case Estructuras.dcTipoObjeto.Consultas
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943513467), Me._contextId))

                    Case Estructuras.dcTipoObjeto.Contenidos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943513432), Me._contextId))
                    Case Estructuras.dcTipoObjeto.Macros
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943513378), Me._contextId))

                    Case Estructuras.dcTipoObjeto.Vinculos
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943480054), Me._contextId))

                    Case Estructuras.dcTipoObjeto.ArchivoCarga
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943480022), Me._contextId))

                    Case Estructuras.dcTipoObjeto.Resultados
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943604616), Me._contextId))

                    Case Estructuras.dcTipoObjeto.MapasGoogle
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943604484), Me._contextId))

                    Case Estructuras.dcTipoObjeto.FiltrosArbol
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943480012), Me._contextId))
                    Case Estructuras.dcTipoObjeto.ArbolInversionPresupuestoInversion
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943479957), Me._contextId))
                    Case Estructuras.dcTipoObjeto.ArbolPresupuesto
                        formatocampos = (LicenseManager.HasPermission(StringDecoder.GetString(-943595990), Me._contextId))
                    Case Estructuras.dcTipoObjeto.Tablas
                    Case Estructuras.dcTipoObjeto.TablasDatos
                End Select
            End If

            ' xb starts at 1 and chooses between the single generic format button and the
            ' table-specific buttons. Example: with CapturaSecciones and Tablas, formatocampos
            ' stays True, two permission checks may add up to two buttons, and xb drops to 0. If
            ' both checks fail, no format button is added at all. With Busquedas and Macros,
            ' formatocampos is cleared early, so neither path runs.
            If formatocampos Then
                Dim xb As Byte
                xb = 1

                If (Me._objectType = Estructuras.dcTipoObjeto.CapturaSecciones Or Me._objectType = Estructuras.dcTipoObjeto.DatosFicha) Then
                    Select Case Me._documentType
                        Case Estructuras.dcTipoObjeto.Tablas
                            If (LicenseManager.HasPermission(StringDecoder.GetString(-943479921), Me._contextId)) Then
                                bar = GetToolBar()
                                AddToolStripButton(Nombre, bar, StringDecoder.GetString(-943479903), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                                SetToolBar(bar)
                            End If
                            If (LicenseManager.HasPermission(StringDecoder.GetString(-943479861), Me._contextId)) Then
                                bar = GetToolBar()
                                AddToolStripButton(Nombre, bar, StringDecoder.GetString(-943479826), 6, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                                SetToolBar(bar)
                            End If
                            xb = 0
                        Case Estructuras.dcTipoObjeto.TablasDatos
                            If (LicenseManager.HasPermission(StringDecoder.GetString(-943479822), Me._contextId)) Then
                                bar = GetToolBar()
                                AddToolStripButton(Nombre, bar, StringDecoder.GetString(-943479903), 3, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                                SetToolBar(bar)
                            End If
                            xb = 0
                    End Select
                End If
                If xb = 1 Then
                    bar = GetToolBar()
                    AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                    SetToolBar(bar)
                End If
            End If

            ' This button, and the separator and three buttons further down, are added in every
            ' configuration, always in this order after any format button. Two of them are hidden
            ' again by key near the end for some object types.
            bar = GetToolBar()
            AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
            SetToolBar(bar)

            ' Only in a Busquedas context, _filterType adds one extra button. CapturaSecciones and
            ' DatosFicha share the key argument but pass different numbers and tooltip strings.
            ' Other filter types add nothing.
            If Me._objectType = Estructuras.dcTipoObjeto.Busquedas Then
                Select Case Me._filterType
                    Case Estructuras.dcTipoObjeto.CapturaSecciones
                        bar = GetToolBar()
                        AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                        SetToolBar(bar)
                    Case Estructuras.dcTipoObjeto.DatosFicha
                        bar = GetToolBar()
                        AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943663910), 42, StringDecoder.GetString(-943645498), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                        SetToolBar(bar)
                End Select
            End If

            bar = GetToolBar()
            AddToolStripSeparator(bar, StringDecoder.GetString(-943597625), String.Empty)
            SetToolBar(bar)
            bar = GetToolBar()
            AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943481311), 13, StringDecoder.GetString(-943481311), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
            SetToolBar(bar)
            bar = GetToolBar()
            AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943485207), 37, StringDecoder.GetString(-943485207), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
            SetToolBar(bar)
            bar = GetToolBar()
            AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
            SetToolBar(bar)

            ' cicloexterno decides whether the report separator, the report menu items and a final
            ' button are appended. Tree document types set it without any permission check. Other
            ' listed document types, and the CapturaSecciones and DatosFicha contexts, need one of
            ' two permissions. Each switch can only set it True. Example: Busquedas with
            ' FiltrosArbol always gets the report items. FichasTecnicas never does, because the
            ' final switch admits only Busquedas, CapturaSecciones and DatosFicha.
            cicloexterno = False
            Select Case Me._documentType
                Case Estructuras.dcTipoObjeto.Documentos, Estructuras.dcTipoObjeto.Hipervinculos, Estructuras.dcTipoObjeto.FichasTecnicasDatos, Estructuras.dcTipoObjeto.Catalogos, Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.Contenidos, Estructuras.dcTipoObjeto.Macros, Estructuras.dcTipoObjeto.Vinculos, Estructuras.dcTipoObjeto.AccesosDirectos

                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943480298), Me._contextId)) Then
                        cicloexterno = True
                    End If
                Case Estructuras.dcTipoObjeto.ArchivoCarga, Estructuras.dcTipoObjeto.Resultados, Estructuras.dcTipoObjeto.MapasGoogle
                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943480247), Me._contextId)) Then
                        cicloexterno = True
                    End If
                Case Estructuras.dcTipoObjeto.FiltrosArbol, Estructuras.dcTipoObjeto.ArbolInversionPresupuestoInversion, Estructuras.dcTipoObjeto.ArbolPresupuesto

                    cicloexterno = True
            End Select

            Select Case Me._objectType
                Case Estructuras.dcTipoObjeto.CapturaSecciones
                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943480298), Me._contextId)) Then
                        cicloexterno = True
                    End If
                Case Estructuras.dcTipoObjeto.DatosFicha
                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943480247), Me._contextId)) Then
                        cicloexterno = True
                    End If

            End Select

            Select Case Me._objectType
                Case Estructuras.dcTipoObjeto.Busquedas, Estructuras.dcTipoObjeto.CapturaSecciones, Estructuras.dcTipoObjeto.DatosFicha
                    If (cicloexterno) Then
                        bar = GetToolBar()
                        AddToolStripSeparator(bar, StringDecoder.GetString(-943671815), String.Empty)
                        SetToolBar(bar)
                        ' AddReportMenuItems receives the toolbar straight from GetToolBar, unlike
                        ' the other additions, which go through the local and SetToolBar.
                        AddReportMenuItems(GetToolBar(), AddressOf OnToolStripItemClick, String.Empty)
                        bar = GetToolBar()
                        AddToolStripButton(String.Empty, bar, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                        SetToolBar(bar)
                    End If
            End Select
        End If

        ' This block sits outside the empty-toolbar guard, so the button is appended on every call
        ' in the CapturaSecciones context with Consultas documents, provided the permission holds.
        ' It uses the same permission key as the Consultas format gate.
        Select Case Me._objectType
            Case Estructuras.dcTipoObjeto.CapturaSecciones
                If Me._documentType = Estructuras.dcTipoObjeto.Consultas Then
                    If (LicenseManager.HasPermission(StringDecoder.GetString(-943513467), Me._contextId)) Then
                        bar = GetToolBar()
                        AddToolStripButton(Nombre, bar, StringDecoder.GetString(-943675873), 5, StringDecoder.GetString(-943481339), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
                        SetToolBar(bar)
                    End If
                End If
        End Select

        ' BorrarTodo runs before Iniciar and AgregarComando, so commands from an earlier call do
        ' not remain. Command 1 is added for every type.
        With GetCommandBar()
            .BorrarTodo()
            .Iniciar(My.Application.Info, Me._contextId, Nombre, Me, Nothing)
            .AgregarComando(StringDecoder.GetString(-943587173), 1, 100, String.Empty)
        End With

        Select Case Me._documentType
            ' The listed document types get a second command and also set _isDirty to True. Other
            ' types leave _isDirty unchanged.
            Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.TablasDatos, Estructuras.dcTipoObjeto.Vinculos, Estructuras.dcTipoObjeto.MapasGoogle, Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.Resultados, Estructuras.dcTipoObjeto.Contenidos, Estructuras.dcTipoObjeto.FichasTecnicasDatos, Estructuras.dcTipoObjeto.ArchivoCarga
                GetCommandBar().AgregarComando(StringDecoder.GetString(-943597642), 2, 120, String.Empty)
                Me._isDirty = True
        End Select

        ' Radios are only ever shown here, never hidden, so a radio shown on an earlier call stays
        ' visible. The ninth radio is shown for every type.
        Select Case Me._documentType
            Case Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.TablasDatos, Estructuras.dcTipoObjeto.Vinculos, Estructuras.dcTipoObjeto.MapasGoogle
                GetSecondRadio().Show()
                GetFirstRadio().Show()
            Case Estructuras.dcTipoObjeto.Consultas, Estructuras.dcTipoObjeto.Resultados
                GetSecondRadio().Show()
                GetFirstRadio().Show()
                GetSeventhRadio().Show()
                GetSixthRadio().Show()
            Case Estructuras.dcTipoObjeto.Contenidos
                GetFifthRadio().Show()
                GetFourthRadio().Show()
                GetEighthRadio().Show()
            Case Estructuras.dcTipoObjeto.FichasTecnicasDatos, Estructuras.dcTipoObjeto.ArchivoCarga
                GetSeventhRadio().Show()
                GetSixthRadio().Show()
        End Select

        GetNinthRadio().Show()

        GetSearchPanel().BackColor = ColorPalette.FondoMarco
        GetFilterPanel().BackColor = ColorPalette.FondoMarco

        ' The date selector is initialised with a key made from Nombre and _documentType and is
        ' then loaded into the search panel. Cargar follows Iniciar, and the search box is loaded
        ' afterwards.
        GetDateSelector().Iniciar(My.Application.Info, Me._contextId, Nothing, Nombre & Me._documentType, False)
        GetDateSelector().Cargar(GetSearchPanel())
        GetSearchBox().Cargar(False)

        ' For these object types, the command bar and search box are hidden. Two toolbar items are
        ' hidden through the same decoded keys used when they were added: the separator and the
        ' button after it.
        Select Case Me._objectType
            Case Estructuras.dcTipoObjeto.FichasTecnicas, Estructuras.dcTipoObjeto.MacrosColaborativos, Estructuras.dcTipoObjeto.PaginasHTML5, Estructuras.dcTipoObjeto.HTML5Dos, Estructuras.dcTipoObjeto.Tablas, Estructuras.dcTipoObjeto.SubContenidos
                GetCommandBar().Hide()
                GetSearchBox().Hide()
                Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943597625), False, True)
                Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943485207), False, True)

        End Select
        GetTopPanel().BackColor = ColorPalette.FondoEstado

        ' In the CapturaSecciones and DatosFicha contexts, the stored value read with a key of
        ' decoded prefix, Nombre and _objectType (with 1 as the second argument) is compared, via
        ' CInt, with each RadioButton's Tag. Every radio in the status panel therefore needs a Tag
        ' that CInt accepts. The stored value is read again for each radio, and if no Tag matches,
        ' no radio is checked. Every other object type checks the third radio.
        Select Case Me._objectType
            Case Estructuras.dcTipoObjeto.CapturaSecciones, Estructuras.dcTipoObjeto.DatosFicha
                Dim vaControl As Control
                For Each vaControl In GetStatusPanel().Controls
                    If TypeOf vaControl Is RadioButton Then
                        If CInt(ReadKeyValue(StringDecoder.GetString(-943587267) & Nombre & Me._objectType, 1)) = CInt(vaControl.Tag) Then
                            CType(vaControl, RadioButton).Checked = True
                        End If
                    End If
                Next
            Case Else
                GetThirdRadio().Checked = True
        End Select

    End Sub

End Class
