' Builds a tabbed report of per-branch totals, with one grid tab per branch row returned by a
' database query. SetContext must be called first: it stores the client and user keys, creates the
' tab collection and toolbar buttons once, then runs RealizarFiltro. RealizarFiltro reuses or
' creates each tab through AddRowFiltro and marks it as seen. It fills the tab's grid with date
' and place groups, one line per object and a subtotal per group, then disposes tabs not marked.
' The toolbar buttons act on the grid of the selected tab, which DGVSeleccionado resolves.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class TotalsReportControl

#Region "Declaraciones Privadas"

    ''' <summary>
    ''' Set by SetContext and used in the per-branch history query.
    ''' </summary>
    Private claveUsuario As Long '*Clave de usuario
    ''' <summary>
    ''' Set by SetContext and used in every query filter and as the client key for grid export.
    ''' </summary>
    Private claveCliente As Long '*Clave de cliente
    ''' <summary>
    ''' Holds celTotalFiltro objects keyed by the branch label with spaces turned into underscores.
    ''' It is Nothing until the first SetContext call, so ResetFilters checks inicializado before
    ''' touching it.
    ''' </summary>
    Private filtros As Collection '*Colección de celTotalFiltro
    ''' <summary>
    ''' Becomes True only at the end of the first SetContext. It keeps the collection and toolbar
    ''' buttons from being created twice and lets ResetFilters run.
    ''' </summary>
    Private inicializado As Boolean = False

#End Region

#Region "Inicializar"

    Public Sub New()
        ' Double buffering with user painting is set before InitializeComponent, so the styles are
        ' already in force when the designer controls are built.
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()

        ' Esta llamada es exigida por el diseñador de Windows Forms.
        InitializeComponent()
    End Sub

#End Region

#Region "Declaraciones Públicas"

    ''' <summary>
    ''' Each call reruns the whole report; only the first call builds the toolbar. The order
    ''' matters, because RealizarFiltro iterates filtros, which CrearTabFiltro creates.
    ''' </summary>
    Public Sub SetContext(ByVal cliente As Long, ByVal usuario As Long)
        claveUsuario = usuario
        claveCliente = cliente

        CrearTabFiltro()

        RealizarFiltro()
        inicializado = True
    End Sub

    Private Sub CrearTabFiltro()
        ' On later calls this block is skipped, so existing tabs survive into the next run and can
        ' be reused by key.
        If inicializado = False Then
            'Liberar la colección celfiltro
            filtros = New Collection

            AppGlobals.AddToolStripSeparator(Me.ToolStrip1, "addButtonC", String.Empty)

            ' Both buttons route to Acciones, which picks the action by the item name ("Copiar" or
            ' "btnExportarXLS"). Renaming an item here breaks that dispatch.
            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip1, "Copiar", 19, "Copiar", String.Empty, 0, AddressOf Acciones, String.Empty, 1)

            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip1, "btnExportarXLS", 31, "btnExportarXLS", String.Empty, 0, AddressOf Acciones, String.Empty, 1)
        End If
    End Sub

    ''' <summary>
    ''' Disposes every tab. A later SetContext rebuilds them, since the collection object is kept.
    ''' </summary>
    Public Sub ResetFilters()
        If Not inicializado Then Exit Sub

        LimpiarEventos(True)
    End Sub

    Private Sub LimpiarEventos(ByVal todos As Boolean)
        Dim indice As Integer = 1

        Do While indice <= filtros.Count
            Dim celfil As celTotalFiltro = filtros.Item(indice)
            If Not celfil.Revisado Or todos Then
                celfil.Dispose()
                filtros.Remove(indice)
                indice = indice - 1 'Se reduce una unidad para que el ciclo tome al siguiente elemento
            End If

            indice = indice + 1
        Loop

        If todos Then filtros.Clear()
    End Sub

#End Region

#Region "Propiedades"
    Public ReadOnly Property Nombre() As String
        Get
            ' Screen key passed to the language lookups and to AddGridColumn for captions and
            ' formatting.
            Return "Fenleza.ic"
        End Get
    End Property
#End Region

#Region "Declaraciones Privadas"

#Region "Filtro"
    ''' <summary>
    ''' Runs in this order: reset existing tabs, suspend their layout, and build or refill one grid
    ''' per qualifying branch. It then disposes tabs not touched in this pass, resumes layout, and
    ''' hides the tab control when no tabs are left.
    ''' </summary>
    Private Sub RealizarFiltro()

        Dim tablaU, tablaX As DataTable

        '*Reiniciar los totales
        LimpiarCelFiltros()

        ' Mode 1 suspends layout on tabs that existed before this pass; the matching resume is the
        ' call with mode 2 near the end.
        SuspenderVisualizarFiltros(1)

        With AppGlobals.Connection
            tablaU = .Consultar("Select distinct UB.clave, C.nombre from visualizar_lugares_historial_c V inner join _cdh_ubicaciones UB on UB.clave = V.clave_lugar inner join _cdh_clientes as C on UB.clave_Cliente = C.clave where V.clave_cliente = " & claveCliente & " AND UB.tipo = " & ubTipoUbicación.Sucursal & " and V.clave_usuario = " & CByte(2) & " and V.clave_usuario = " & CByte(8) & ";", True)
        End With

        Using tablaU
            '*Recorrer los grupos de lugares para extraer la información desde el historial
            For Each fila As DataRow In tablaU.Rows
                ' A row passes if its tipo is not 3; a tipo 3 row passes only when habilitado is
                ' 1. So tipo 3 with habilitado 0 gets no tab.
                If Not (CByte(fila("tipo")) = 3) Or (CByte(fila("tipo")) = 3 And CByte(fila("habilitado")) = 1) Then
                    Dim tipo As srTipoEvento = CType(CByte(fila("tipo")), srTipoEvento)
                    ' The label becomes "Sucursal_<clave>" inside AddRowFiltro, so the same branch
                    ' maps to the same tab on every run.
                    Dim cel As celTotalFiltro = AddRowFiltro("Sucursal " & CStr(fila("clave")), CStr(fila("nombre")), tipo)

                    With AppGlobals.Connection
                        ' Rows come ordered by fecha_movimiento and then clave_objeto, which the
                        ' date and place grouping below relies on.
                        tablaX = .Consultar("SELECT  DH.*, O.clave_cliente,O.clave_lugar, today() as Hoy FROM historial_c DH INNER JOIN objetos_c O ON DH.clave_objeto = O.clave WHERE O.clave_cliente = " & claveCliente & " AND DH.clave_tipo_evento = " & CByte(tipo) & " AND O.clave_usuario = " & claveUsuario & " AND O.clave_lugar = " & CStr(fila("clave")) & " GROUP BY clave_objeto ORDER BY fecha_movimiento, clave_objeto", True)
                    End With

                    Using tablaX
                        Dim titulo As New Font(cel.Filtro.DefaultCellStyle.Font, FontStyle.Bold)
                        ' Fecha and lugar_ start as MinValue and 0, so the first data row always
                        ' opens a group.
                        Dim Fecha As Date = Date.MinValue
                        ' Running sum of DisponiblePeriodo for the current group, written into the
                        ' subtotal row and then reset.
                        Dim entradas_pesos As Decimal = 0
                        With cel.Filtro
                            Dim lugar_ As Long = 0

                            For Each fila_ As DataRow In tablaX.Rows

                                '------------------------------------------------------------------------agrupación
                                If Fecha <> CDate(fila_("fecha_movimiento")) Or lugar_ <> CLng(fila_("clave_lugar")) Then
                                    ' A subtotal is written only when the grid already has rows,
                                    ' so no subtotal comes before the first group. Example: dates
                                    ' D1, D1, D2 give header D1, two lines, subtotal, blank row,
                                    ' header D2, one line, and the closing subtotal added after
                                    ' the loop.
                                    If .RowCount > 0 Then
                                        .RowCount += 1
                                        With .Rows(.RowCount - 1)
                                            .Cells("DisponiblePeriodo").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Inv", 15, String.Empty)
                                            .Cells("DisponiblePeriodo").Style.Font = titulo
                                            .Cells("DisponibleTotal").Value = entradas_pesos 'Actualiza las unidades del grupo
                                            entradas_pesos = 0 'Reinicia el contador de unidades del grupo
                                        End With

                                        ' Adds an empty row that separates the subtotal from the
                                        ' next group's header.
                                        .RowCount += 1
                                    End If

                                    '-------------------------------------------------------------------------separador
                                    .RowCount += 1
                                    ' Header row, with the bold font set on the place cells and
                                    ' the formatted movement date.
                                    With .Rows(.RowCount - 1)
                                        '-------------------------------------------------------------------------imprimir lugar
                                        .Cells("Lugar").Style.Font = titulo
                                        .Cells("LugarDescrip").Style.Font = titulo

                                        .Cells("FechaRecuento").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Inv", 6, String.Empty)

                                        'Campo Fecha del movimiento
                                        .Cells("Fecha").Value = AppGlobals.Functions.Formato(fila_("fecha_movimiento"), tvTipoCampo.Fecha, 0, True, False)

                                        'Actualizar los datos
                                        Fecha = CDate(fila_("fecha_movimiento"))
                                        ' The group key is updated from the same row, so following
                                        ' rows with equal date and place stay in this group.
                                        lugar_ = CLng(fila_("clave_lugar"))
                                    End With

                                End If
                                '--------------------------------------------------------------------------------------------
                                .RowCount += 1
                                With .Rows(.RowCount - 1)
                                    Dim cantidad_act As Decimal = 0
                                    Dim renglones As Decimal = CDec(fila_("suma_piezas"))
                                    Dim hist_c As Long = 0
                                    Dim periodo As Long = CLng(fila_("clave_periodo"))
                                    Dim fecha_inicial As Date = Nothing
                                    Dim fecha_final As Date = CDate(fila_("fecha_final"))
                                    Dim fechaact As Date = Date.MinValue

                                    ' When clave_objetos is present it is read as space-separated
                                    ' tokens: quantity, date, then a history key. The date token
                                    ' fills both the Area cell and the start of the period range.
                                    If Not fila_.IsNull("clave_objetos") Then
                                        cantidad_act = Split(fila_("clave_objetos"), " ")(0)
                                        fechaact = Split(fila_("clave_objetos"), " ")(1)
                                        hist_c = Split(fila_("clave_objetos"), " ")(2)
                                        fecha_inicial = Split(fila_("clave_objetos"), " ")(1)
                                    Else
                                        ' Without clave_objetos, the current quantity comes from
                                        ' the first history row for this object and capture at or
                                        ' before the movement date, or 0 when none exists. In this
                                        ' branch hist_c stays 0, so the period adjustment below is
                                        ' skipped.
                                        Using tablainc As DataTable = AppGlobals.Connection.Consultar("select existencia, fecha from historial_c where clave_objeto = " & CLng(fila_("clave_objeto")) & " and clave_captura = " & CStr(fila_("clave_captura_obj")) & " and fecha_movimiento <= " & AppGlobals.Functions.FechaHoraMySQL(CDate(fila_("fecha_movimiento")), True), True)
                                            If tablainc.Rows.Count > 0 Then
                                                cantidad_act = tablainc.Rows(0)("existencia")
                                            Else
                                                cantidad_act = 0
                                            End If
                                        End Using
                                    End If

                                    .Cells("Lugar").Value = fila_("Lugar")
                                    .Cells("LugarDescrip").Value = fila_("LugarDescrip")
                                    .Cells("Piezas").Value = fila_("fecha_final")
                                    ' A missing date stays at MinValue and is shown as "-" instead
                                    ' of a date.
                                    If fechaact > Date.MinValue Then
                                        .Cells("Area").Value = fechaact
                                    Else
                                        .Cells("Area").Value = "-"
                                    End If
                                    .Cells("Codigo").Value = fila_("Codigo")
                                    'Campo cantidad de renglones
                                    .Cells("clave_objetos").Value = cantidad_act
                                    .Cells("suma_piezas").Value = renglones  'esto representa la cantidad total de lo que había
                                    ' Available before period movements equals total pieces minus
                                    ' current quantity, for example 50 - 12 = 38.
                                    Dim resultado As Decimal = renglones - cantidad_act
                                    'AQUI VA  LO DEL PERIODO
                                    If hist_c > 0 And periodo > 0 Then
                                        With AppGlobals.Connection
                                            Using tablaV As DataTable = .Consultar("Select sum(alta) as totalentradas, sum(baja) as totalsalidas from historial_c " &
                                                                             "where clave_movimiento = " & hist_c & " and clave_objeto = " & CLng(fila_("clave_objeto")) & " and clave_tipo_alta_baja = " & tvTipoAltaBaja.Periodo & " " &
                                                                             "and fecha_movimiento BETWEEN " & AppGlobals.Functions.FechaHoraMySQL(fecha_inicial, True) & " and " & AppGlobals.Functions.FechaHoraMySQL(fecha_final, True) & ";", True)

                                                ' Adds period entries minus exits between the start
                                                ' and end dates. Continuing the example, 10 in and 4
                                                ' out turn 38 into 44.
                                                For Each filaT As DataRow In tablaV.Rows
                                                    ' If no history rows match, the sums come back as
                                                    ' DBNull and count as 0.
                                                    resultado = resultado + (If(filaT.IsNull("totalentradas"), 0D, CDec(filaT("totalentradas"))) - If(filaT.IsNull("totalsalidas"), 0D, CDec(filaT("totalsalidas"))))
                                                Next
                                            End Using
                                        End With
                                    End If
                                    'AQUI TERMINA LO DEL PERIODO
                                    .Cells("DisponiblePeriodo").Value = resultado
                                    ' Each line's result adds to the group subtotal.
                                    entradas_pesos = entradas_pesos + resultado
                                End With
                            Next

                            ' Closes the last group. Without this the final group would have no
                            ' subtotal, because subtotals are otherwise written only when a new
                            ' group starts.
                            If .RowCount > 0 Then
                                .RowCount += 1
                                With .Rows(.RowCount - 1)
                                    .Cells("DisponiblePeriodo").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Inv", 15, String.Empty)
                                    .Cells("DisponiblePeriodo").Style.Font = titulo
                                    .Cells("DisponibleTotal").Value = entradas_pesos 'Actualiza las unidades del grupo
                                End With
                            End If

                        End With
                    End Using
                End If
            Next
        End Using

        ' Disposes the tabs whose Revisado flag is False, so branches no longer returned by the
        ' query lose their tab.
        LimpiarEventos(False)

        SuspenderVisualizarFiltros(2)

        ' Hides the tab strip entirely when no branch produced a tab.
        Me.PestañasFichas.Visible = Me.PestañasFichas.TabCount > 0
    End Sub

    Private Sub LimpiarCelFiltros()
        'Reiniciar todos los valores de totales
        For Each cel As celTotalFiltro In filtros
            ' Runs on every existing tab before the rebuild.
            cel.Reiniciar()
        Next cel
    End Sub

    ''' <summary>
    ''' Returns the tab for a branch, creating it with its grid columns on first use, and always
    ''' sets Revisado so the cleanup after the pass keeps it.
    ''' </summary>
    Private Function AddRowFiltro(ByVal etiqueta As String, ByVal etiquetaid As String, ByVal tipo_pdia As srTipoEvento) As celTotalFiltro
        ' Empty labels fall back to a system phrase, so the collection key is never empty.
        If etiqueta.Length = 0 Then
            etiqueta = AppGlobals.Variables.MostrarSistema("FRASE3", 40)
        End If

        If etiquetaid.Length = 0 Then
            etiquetaid = AppGlobals.Variables.MostrarSistema("FRASE3", 40)
        End If

        ' Spaces become underscores; the result is both the collection key and the grid's final
        ' name.
        etiqueta = etiqueta.Replace(" "c, "_"c)
        'Buscar si ya existe el elemento
        Dim cel As celTotalFiltro
        If Not filtros.Contains(etiqueta.Replace(" "c, "_"c)) Then

            '*Crear la fila de una vez
            cel = New celTotalFiltro(Me.PestañasFichas, Nothing, etiqueta, etiquetaid, -1)
            With cel
                ' The grid is named "Inv" while its columns are added, then given the key as its
                ' name at the end of this block.
                .Filtro.Name = "Inv"
                .Filtro.MultiSelect = True
                AppGlobals.AddGridColumn(Nombre, .Filtro, "FechaRecuento", 1, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Fecha", 2, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Area", 16, 120, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Piezas", 17, 120, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Descripcion", 14, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Entradas", 3, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Salidas", 4, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Existencia", 5, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "Disponible", 7, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                ' The piece and amount columns are added only for tipo_pdia 0. An existing tab
                ' keeps the columns from when it was created, even if the type differs on a later
                ' run.
                If tipo_pdia = 0 Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "CantidadPiezas", 8, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty) 'cantidad piezas
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "PiezasEntrada", 9, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)

                    AppGlobals.AddGridColumn(Nombre, .Filtro, "PiezasSalida", 10, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "PiezasExistencia", 11, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "PiezasDisponible", 12, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, "Importe", 13, 100, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, 0, String.Empty)
                End If
                .Filtro.Name = etiqueta
            End With
            ' Adding under the key lets later runs find this tab through Contains.
            filtros.Add(cel, etiqueta)

        Else
            cel = filtros(etiqueta)
        End If

        cel.Revisado = True
        Return cel
    End Function

    ''' <summary>
    ''' Mode 1 suspends layout; any other value resumes it. Calls must come in pairs so layout is
    ''' not left suspended.
    ''' </summary>
    Private Sub SuspenderVisualizarFiltros(ByVal modo As Byte)
        'Bloquear todas las tablas para evitar problemas en cuanto a visualización
        For Each celfil As celTotalFiltro In filtros
            If modo = 1 Then
                celfil.Filtro.SuspendLayout()
            Else
                celfil.Filtro.ResumeLayout()
            End If
        Next celfil
    End Sub
#End Region

#Region "Acciones Controles"

#Region "Eventos Botones DGV"
    ''' <summary>
    ''' Shared handler for both toolbar buttons; both return without action when no suitable grid is
    ''' selected.
    ''' </summary>
    Private Sub Acciones(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim parametros(), valores() As String
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "Copiar"
                If Not DGVSeleccionado() Is Nothing Then AppGlobals.Functions.CopiarListado(DGVSeleccionado(), False, False)
            Case "btnExportarXLS"

                If DGVSeleccionado() Is Nothing Then Exit Sub
                ' Empty parameter and value arrays for GridPrinter.
                ReDim parametros(-1)
                ReDim valores(-1)

                ' The GridPrinter is disposed after the preview or print returns.
                Using ncmbx As New GridPrinter(DGVSeleccionado(), "Basico_Filtro_Adicional", claveCliente, True, parametros, valores, False)
                    ncmbx.PrintOrPreview(Nothing, Me.FindForm)
                End Using

        End Select
    End Sub

    ''' <summary>
    ''' Returns the first control of the selected tab only when it is a DataGridView whose Tag
    ''' converts to 1. A failed cast or a Tag that cannot convert is caught and yields Nothing.
    ''' </summary>
    Private Function DGVSeleccionado() As DataGridView
        Dim dgv As DataGridView
        ' OrElse stops evaluation when there are no tabs, before SelectedTab is read.
        If Me.PestañasFichas.TabCount = 0 OrElse Me.PestañasFichas.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If

        Dim control As Control = Me.PestañasFichas.SelectedTab.Controls.Item(0)
        Try
            If CByte(DirectCast(control, DataGridView).Tag) = 1 Then
                dgv = DirectCast(control, DataGridView)
            Else
                dgv = Nothing
            End If
        Catch ex As Exception
            dgv = Nothing
        End Try

        Return dgv
    End Function
#End Region

#End Region

#End Region

End Class
