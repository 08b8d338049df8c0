' Shows the product lines of one follow-up record in the fraPartidas capture grid and writes them
' back to the seguimientos_productos table. Cargar must run first: it stores the company and
' follow-up index, builds columns and toolbar in CargarDetalles, then fills the grid in
' CargarDatos. Searching a concept or unit opens SeleccionGeneral, which calls back into
' fraPartidas_AgregandoConcepto to fill the line's celPartida and cells. Guardar inserts rows for
' lines with no matching sps_indice and updates quantities for the rest. Toolbar buttons hand
' control to the owner through the CancelarProductos and CrearCotizacion events.
Imports DrataLor.Estructuras

Public Class frm_acSeguimientoProducto

#Region " Declaraciones "

    ''' <summary>
    ''' Raised by the tbCancelar button; the form stays open.
    ''' </summary>
    Public Event CancelarProductos As CancelProductosHandler
    ''' <summary>
    ''' Raised by the tbSiguiente button with the whole grid, just before the form closes, so
    ''' handlers can still read its lines.
    ''' </summary>
    Public Event CrearCotizacion As CrearCotizacionHandler

    Private mEmpresa As Long
    ''' <summary>
    ''' Zero means there is no follow-up record: the grid is locked and no ID column is built. Any
    ''' other value selects rows by sps_numero.
    ''' </summary>
    Private mIndiceSeguimiento As Long
    ''' <summary>
    ''' Filled in CargarDetalles before the columns are built, because its DecimalCantidades sets
    ''' the decimals of the quantity column.
    ''' </summary>
    Private mEmpresaDatos As celEmpresa

    ''' <summary>
    ''' Set to True by grid edits, additions and deletions, and reset to False after each load.
    ''' </summary>
    Public Modificado As Boolean
    ''' <summary>
    ''' Goes False only in FormClosing; hiding through tbCerrar leaves it True.
    ''' </summary>
    Public Abierto As Boolean = True

#End Region

#Region " Crear Formulario "

    Public Sub New()
        Me.InitializeComponent()
    End Sub

#End Region

#Region " Cargar Datos "

    ''' <summary>
    ''' The parameters share the field names, hence the Me. prefixes. Order matters: CargarDatos
    ''' writes into the columns that CargarDetalles creates.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceSeguimiento As Long)
        Me.mEmpresa = mEmpresa
        Me.mIndiceSeguimiento = mIndiceSeguimiento

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
        Me.CargarDetalles()
        Me.CargarDatos()
    End Sub

#Region " Detalles de la Venta "

    Private Sub CargarDetalles()
        ' mEmpresaDatos is read by the quantity column below, so this call has to come first.
        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, mEmpresaDatos, mEmpresa, False)

        'Partidas
        With Me.fraPartidas
            ' The Cargado guard keeps a second Cargar from initialising the grid again.
            If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition,
             AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)

            ' Columns are added only while the grid has none, so reloading does not duplicate
            ' them; Dibujar is off to avoid redrawing on each column.
            If .TotalColumnas() = 0 Then
                .Dibujar = False

                If mIndiceSeguimiento > 0 Then
                    ' A zero-width column that is locked per line. CampoAplicado passes changes in
                    ' it to EliminarPartidas, and MostrarCotizar resets its edit mode.
                    .AgregarColumna("ID", String.Empty, 0, objCaptura.Captura.celTipoCampo.Identificador,
                     objCaptura.Captura.celEditable.BloqueadoPorLinea, 0, HorizontalAlignment.Left,
                     objCaptura.Captura.celOpcional.Total, 0)
                End If


                ' Captions come from the language resources under this screen's name, at positions
                ' 1 to 4. The concept column opens a direct search handled in
                ' fraPartidas_BuscandoConcepto.
                .AgregarColumna("mccConcepto", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "fraPartidas", 1, String.Empty), 150,
                 objCaptura.Captura.celTipoCampo.Identificador, objCaptura.Captura.celEditable.BuscarDirecto, 50,
                 HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Total, 0)
                .AgregarColumna("mccReferencia", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "fraPartidas", 2, String.Empty), 200,
                 objCaptura.Captura.celTipoCampo.Identificador, objCaptura.Captura.celEditable.Bloqueado, 0, HorizontalAlignment.Left,
                 objCaptura.Captura.celOpcional.Total, 0)
                .AgregarColumna("mccUnidad", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "fraPartidas", 3, String.Empty), 80,
                 objCaptura.Captura.celTipoCampo.Identificador, objCaptura.Captura.celEditable.BuscarDirecto, 0,
                 HorizontalAlignment.Center, objCaptura.Captura.celOpcional.Total, 0)
                ' The quantity is the only column that is always editable. It is optional, with
                ' decimals taken from the company settings.
                .AgregarColumna("mccUnidadesMedida", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "fraPartidas", 4, String.Empty), 80,
                 objCaptura.Captura.celTipoCampo.Numerico, objCaptura.Captura.celEditable.Siempre, mEmpresaDatos.DecimalCantidades,
                 HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Si, 0)

                .Dibujar = True
            End If
        End With

        Call AppGlobals.AddToolStripSeparator(Me.TabToolBar, "tbLista", String.Empty)

        ' Every button routes to OpcionSeleccionada, which tells them apart by item Name.
        ' tbSiguiente takes its caption from the mnuCotizar key of this screen.
        Call AppGlobals.AddToolStripButton(String.Empty, Me.TabToolBar, "tbCerrar", 6, "tbCerrar", String.Empty, 0,
         AddressOf OpcionSeleccionada, String.Empty, 1)

        Call AppGlobals.AddToolStripSeparator(Me.TabToolBar, "tbSeparador1", String.Empty)

        Call AppGlobals.AddToolStripButton(String.Empty, Me.TabToolBar, "tbCancelar", 7, "tbCancelar", String.Empty, 0,
         AddressOf OpcionSeleccionada, String.Empty, 1)
        Call AppGlobals.AddToolStripButton(Me.Nombre, Me.TabToolBar, "tbSiguiente", 8, "mnuCotizar", String.Empty, 0,
         AddressOf OpcionSeleccionada, String.Empty, 1)

        With Me
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Título", 3, String.Empty)
        End With
    End Sub

    Private Sub CargarDatos()
        'Obtener los datos de la ventana
        If mIndiceSeguimiento = 0 Then
            ' With no follow-up, the grid is read-only and Bloquear(True) shows the close and
            ' cancel buttons.
            Me.fraPartidas.Bloqueado = True

            Me.Bloquear(True)

            Me.Modificado = False
        Else
            Me.fraPartidas.Dibujar = False
            ' Old lines are cleared first so that repeated loads do not stack rows.
            Me.fraPartidas.BorrarLineas(False)

            Using dtDatos As DataTable = AppGlobals.Connection.Consultar("select sps.* from seguimientos_productos sps " & _
             "where sps.sps_numero = " & mIndiceSeguimiento, True)
                For Each objProducto As DataRow In dtDatos.Rows
                    Dim Linea As objCaptura.Captura.capLinea

                    ' The line ID becomes sps_indice, which Guardar later uses to find the stored
                    ' row.
                    Linea = Me.fraPartidas.AgregarLinea(objProducto("sps_indice"), False, Nothing, False, 0)
                    Linea.Objeto = New DrataLor.Estructuras.celPartida
                    With CType(Linea.Objeto, DrataLor.Estructuras.celPartida)
                        .IndiceProducto_FactorUnidad = objProducto("pr_indice")
                        .IndiceTipoUnidad = objProducto("uni_idtipo")
                        .TipoProducto = objProducto("vo_tipo")
                        .IndiceProducto = objProducto("pro_idtipo")
                        .IndiceFactorUnidad = objProducto("uni_indice")
                    End With
                    ' When the product name is empty, the raw sps_idtipo value is shown as the
                    ' concept instead.
                    If CStr(objProducto("producto")).Length = 0 Then
                        Linea.Valor("mccConcepto") = objProducto("sps_idtipo")
                    Else
                        Linea.Valor("mccConcepto") = objProducto("producto")
                    End If
                    Linea.Valor("mccReferencia") = objProducto("sps_productoreferencia")
                    Linea.Valor("mccUnidad") = objProducto("unidad")
                    ' Adicional of mccUnidad is set to -1 wherever a unit text is written in this
                    ' form.
                    Linea.Adicional("mccUnidad") = -1
                    Linea.Valor("mccUnidadesMedida") = objProducto("sps_unidades")
                Next
            End Using

            Me.fraPartidas.Dibujar = True

            Me.fraPartidas.Bloqueado = False

            With Me.fraPartidas
                ' A loaded follow-up is fully read-only: all four columns and the grid are locked
                ' until MostrarCotizar unlocks the grid.
                .ColumnaEditable("mccConcepto") = objCaptura.Captura.celEditable.Bloqueado
                .ColumnaEditable("mccReferencia") = objCaptura.Captura.celEditable.Bloqueado
                .ColumnaEditable("mccUnidad") = objCaptura.Captura.celEditable.Bloqueado
                .ColumnaEditable("mccUnidadesMedida") = objCaptura.Captura.celEditable.Bloqueado

                .Bloqueado = True
            End With

            ' For an existing follow-up the close and cancel buttons are hidden.
            Me.Bloquear(False)

            Me.Modificado = False
        End If
    End Sub

    ''' <summary>
    ''' Valor toggles close, separator and cancel together. tbSiguiente is hidden in every case, so
    ''' the quote button appears only through MostrarCotizar.
    ''' </summary>
    Private Sub Bloquear(ByVal Valor As Boolean)
        Call AppGlobals.Functions.BotonVisible(Me.TabToolBar, "tbCerrar", Valor, False)
        Call AppGlobals.Functions.BotonVisible(Me.TabToolBar, "tbSeparador1", Valor, False)
        Call AppGlobals.Functions.BotonVisible(Me.TabToolBar, "tbCancelar", Valor, False)
        Call AppGlobals.Functions.BotonVisible(Me.TabToolBar, "tbSiguiente", False, False)
    End Sub

    ''' <summary>
    ''' Called from outside after loading: it reveals the quote button, unlocks the grid and puts
    ''' the ID column back to per-line locking.
    ''' </summary>
    Public Sub MostrarCotizar()
        AppGlobals.Functions.BotonVisible(Me.TabToolBar, "tbSiguiente", True, False)

        Me.fraPartidas.Bloqueado = False
        Me.fraPartidas.ColumnaEditable("ID") = objCaptura.Captura.celEditable.BloqueadoPorLinea
    End Sub

#End Region

#End Region

#Region " Propiedades "

    Public ReadOnly Property Nombre() As String
        Get
            Return "acSeguimientoProducto"
        End Get
    End Property

#End Region

#Region " Menu Principal, Opciones "

    Private Sub OpcionSeleccionada(ByVal sender As Object, ByVal e As System.EventArgs)
        ' tbCerrar only hides the form, so the instance can be shown again. tbSiguiente closes it
        ' after raising CrearCotizacion.
        Select Case CType(sender, ToolStripItem).Name

            Case "tbCerrar"
                Me.Hide()
            Case "tbCancelar"
                RaiseEvent CancelarProductos()
            Case "tbSiguiente"
                RaiseEvent CrearCotizacion(fraPartidas)
                Me.Close()
        End Select
    End Sub

#End Region

#Region " Guardar Datos "

    ''' <summary>
    ''' The index passed in replaces the stored one, so the lines can be saved under a follow-up
    ''' number other than the loaded one.
    ''' </summary>
    Public Function Guardar(ByVal mIndiceSeguimiento As Long) As Boolean
        Me.mIndiceSeguimiento = mIndiceSeguimiento

        Dim drPartida As DataRow()
        Dim dr As DataRow

        Using dtDatos As DataTable = AppGlobals.Connection.Consultar("select * from seguimientos_productos " & _
                 "where sps_numero = " & Me.mIndiceSeguimiento, "seguimientos_productos", True, True)
            ' Each line is matched to a stored row by its ID. A line with no match, such as one
            ' added with ID 0, becomes a new row filled from its celPartida keys; only the
            ' quantity is written for both cases.
            For Each objLinea As objCaptura.Captura.capLinea In fraPartidas.Lineas
                drPartida = dtDatos.Select("sps_indice = " & objLinea.ID)

                With CType(objLinea.Objeto, DrataLor.Estructuras.celPartida)
                    If drPartida.Length = 0 Then
                        dr = dtDatos.NewRow
                        dtDatos.Rows.Add(dr)

                        ' Defaults are applied before the keys are copied, so the keys below
                        ' override any default value.
                        AppGlobals.Connection.ValoresPredeterminados(dtDatos, dr)

                        dr("sps_numero") = Me.mIndiceSeguimiento
                        dr("pro_idtipo") = .IndiceProducto
                        dr("pr_indice") = .IndiceProducto_FactorUnidad

                        ' AgregarPartida stores -1 when the product has no unit type, so the
                        ' column keeps its default in that case.
                        If .IndiceTipoUnidad > 0 Then
                            dr("uni_idtipo") = .IndiceTipoUnidad
                        End If

                        dr("uni_indice") = .IndiceFactorUnidad
                        dr("vo_tipo") = .TipoProducto
                    Else
                        dr = drPartida(0)
                    End If

                    dr("sps_unidades") = objLinea.Valor("mccUnidadesMedida")
                    ' Saving after each line lets the row's sps_indice be read back into
                    ' objLinea.ID. The next Guardar then finds this row instead of inserting it
                    ' again.
                    AppGlobals.Connection.Guardar("seguimientos_productos", False)

                    objLinea.ID = dr("sps_indice")
                    dr = Nothing
                End With
            Next

            AppGlobals.Connection.Guardar("seguimientos_productos", True)

            ' Runs after the final save, passing the grid's mccEliminar column and the sps_indice
            ' key together with the table.
            AppGlobals.Connection.ProcesarEliminados(Me.fraPartidas, dtDatos, "mccEliminar", "sps_indice")
        End Using

        ' Returns True once the loop and both saves finish; there is no False path.
        Return True
    End Function

#End Region

#Region " Comprobar Datos "

    ''' <summary>
    ''' Returns False at the first line that fails validation.
    ''' </summary>
    Public Function ComprobarDatos() As Boolean
        If Not Me.ComprobarLineas(Me.fraPartidas) Then
            Me.fraPartidas.Bloqueado = True

            Return False
        End If

        Return True
    End Function

    Private Function ComprobarLineas(ByVal viewPartidas As objCaptura.Captura) As Boolean
        With viewPartidas
            ' The pending cell edit is committed and the last line validated before the loop, so
            ' unfinished input is checked too. The grid stays locked afterwards whether or not
            ' validation passes.
            .AplicarUltimoValor()
            .ValidarUltimaLinea()
            .Bloqueado = True

            For Each objLinea As objCaptura.Captura.capLinea In .Lineas
                If .ValidarLinea(objLinea, True) = objCaptura.Captura.celEstadoLinea.Incorrecta Then
                    Return False
                End If
            Next
        End With

        Return True
    End Function

#End Region

#Region " Eventos Partidas "

    ''' <summary>
    ''' Callback passed to SeleccionGeneral. Opcion is 1 from the concept search and 2 from the unit
    ''' search. Only the first selected item is used, and an empty selection returns without marking
    ''' the form modified.
    ''' </summary>
    Private Sub fraPartidas_AgregandoConcepto(ByVal Linea As Long, ByVal Opcion As Integer,
     ByVal Seleccionados As Collection, ByRef Cancelar As Boolean)

        If Seleccionados.Count = 0 Then Return

        Dim Seleccion As DrataLor.Estructuras.celValores = CType(Seleccionados(1), DrataLor.Estructuras.celValores)
        Dim objLinea As objCaptura.Captura.capLinea
        Dim Fila As DataRow
        Dim Partida As DrataLor.Estructuras.celPartida
        ' Linea comes in as Long and is narrowed to index the grid's line collection.
        Dim NumeroLinea As Integer = CInt(Linea)

        Select Case Opcion
            Case 1
                ' Concept pick: the current line is filled in place (AutoLinea False) with a zero
                ' quantity.
                Me.AgregarPartida(Seleccion.Indice, 0, 0D, Me.fraPartidas.Lineas(NumeroLinea), False)

            Case 2
                objLinea = Me.fraPartidas.Lineas(NumeroLinea)

                ' Unit pick: the chosen pr_indice is read back with its factor and unit count. The
                ' line keeps its product but takes the new factor, and the quantity is reset to 0
                ' so it is re-entered in the new unit.
                Using dtDatos As DataTable = AppGlobals.Connection.Consultar("select pr.pr_indice, pr.uni_indice, prd.pro_unidades " &
                 "from productos pr, productos_datos prd where pr.pro_indice = prd.pro_indice and pr.pr_indice = " &
                 Seleccion.Indice, True)
                    Partida = CType(objLinea.Objeto, DrataLor.Estructuras.celPartida)
                    Fila = dtDatos.Rows(0)

                    Partida.IndiceProducto_FactorUnidad = Seleccion.Indice
                    Partida.CantidadUnidades = CDec(Fila("pro_unidades"))
                    Partida.IndiceFactorUnidad = CLng(Fila("uni_indice"))

                    objLinea.Valor("mccConcepto") = Fila("producto")
                    ' The unit caption is the first extra column of the selected item.
                    objLinea.Valor("mccUnidad") = Seleccion.ColN(1)
                    objLinea.Adicional("mccUnidad") = -1
                    objLinea.Valor("mccUnidadesMedida") = 0D
                End Using
        End Select

        Seleccion = Nothing
        Modificado = True
    End Sub

    Private Sub fraPartidas_BuscandoConcepto(ByVal viewPartidas As objCaptura.Captura, ByVal Campo As String,
     ByVal Linea As Integer, ByVal Valor As Object, ByRef Cancel As Boolean, ByRef MostrarBusqueda As Boolean,
     ByVal ForzadoAutomatico As Boolean) Handles fraPartidas.BotonAplicado

        ' Lines without a celPartida can only search the concept; a search on any other column is
        ' cancelled.
        If Campo <> "mccConcepto" AndAlso viewPartidas.Objeto(Linea) Is Nothing Then
            Cancel = True
            Exit Sub
        End If
        Dim pLinea As DrataLor.Estructuras.celPartida = CType(viewPartidas.Objeto(Linea), DrataLor.Estructuras.celPartida)
        Select Case Campo
            Case "mccConcepto"
                ' A null search text becomes empty so that CStr below receives a string.
                If Valor Is Nothing Then
                    Valor = String.Empty
                End If

                ' The option string joins enum values with pipes, limiting the catalogue to
                ' product kinds and services. GeneralHabilitado disables the grid and toolbar
                ' while the selector is open, and Cancel is passed through by reference.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Partidas,
                 mEmpresa, Linea, 0, AddressOf fraPartidas_AgregandoConcepto, True, 1,
                 DrataLor.Estructuras.tsgOpcionesVisibles.Producto & "|" & DrataLor.Estructuras.tmTipoCatalogo.Productos &
                 "|" & DrataLor.Estructuras.dcTipoObjeto.Producto & "|" & DrataLor.Estructuras.dcTipoObjeto.ProductoEspecial &
                 "|" & DrataLor.Estructuras.dcTipoObjeto.Productos & "|" & DrataLor.Estructuras.dcTipoObjeto.Servicio,
                 Nothing, 0, Cancel, CStr(Valor), String.Empty, Me, Nothing, False)
            Case "mccUnidad"
                ' The current factor is passed as the preselected value, and the filter pairs the
                ' Productos type with the line's IndiceProducto, so only that product's units are
                ' offered.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Factores, mEmpresa, Linea, pLinea.IndiceFactorUnidad, AddressOf fraPartidas_AgregandoConcepto, True, 2, DrataLor.Estructuras.dcTipoObjeto.Productos & "|" & pLinea.IndiceProducto, Nothing, 0, Cancel, CStr(Valor), String.Empty, Me, Nothing, False)
        End Select

    End Sub

    Private Sub GeneralHabilitado(ByVal Habilitar As Boolean)
        ' The selector can call back after the form is gone, so a disposed form is skipped.
        If Me.IsDisposed Then Exit Sub

        fraPartidas.Enabled = Habilitar
        TabToolBar.Enabled = Habilitar
    End Sub

    Private Sub fraPartidas_CampoAplicado(ByVal viewPartidas As objCaptura.Captura, ByVal NombreColumna As String, ByVal Linea As Integer, ByVal Valor As Object) Handles fraPartidas.CampoAplicado
        ' Changes on lines without a celPartida are ignored, except in the concept column. Only
        ' the ID column triggers any action.
        If NombreColumna <> "mccConcepto" AndAlso viewPartidas.Objeto(Linea) Is Nothing Then
            Exit Sub
        End If
        Select Case NombreColumna
            Case "ID"
                Me.EliminarPartidas(Linea)
        End Select
    End Sub

    Private Sub fraPartidas_CampoModificado(ByVal viewPartidas As objCaptura.Captura, ByVal NombreColumna As String, ByVal Linea As Integer) Handles fraPartidas.CampoModificado
        ' Edits on empty lines, other than the concept, do not count as modifications.
        If NombreColumna <> "mccConcepto" AndAlso viewPartidas.Objeto(Linea) Is Nothing Then
            Exit Sub
        End If

        Modificado = True
    End Sub

    Private Sub fraPartidas_Errores(ByVal viewPartida As objCaptura.Captura, ByVal NombreColumna As String, ByVal Linea As Integer, ByRef CampoValor As Object, ByVal TipoError As objCaptura.Captura.celError) Handles fraPartidas.Errores
        ' The message comes from the system text keyed "expresionInvalida", indexed by the numeric
        ' error type.
        MsgBox(AppGlobals.Variables.MostrarSistema("expresionInvalida", CInt(TipoError)), MsgBoxStyle.Information, "Error")
    End Sub

    Private Sub fraPartidas_LineaCompleta(ByVal viewPartida As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean) Handles fraPartidas.LineaCompleta
        With viewPartida
            If .ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.Correcta Then
                If Linea = .TotalLineas() Then
                    .AgregarLinea(0, True, Nothing, False, 0)
                End If
            Else
                Cancelar = True
            End If
        End With
    End Sub

    Private Sub fraPartidas_LineaEliminada(ByVal viewPartida As objCaptura.Captura, ByVal Linea As Integer) Handles fraPartidas.LineaEliminada
        Modificado = True
    End Sub

    Private Sub fraPartidas_QuitarLinea(ByVal viewPartida As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancel As Boolean, ByRef EliminarFila As Boolean, ByRef Valor As Object) Handles fraPartidas.QuitarLinea
        ' Removing a line always removes its grid row as well.
        EliminarFila = True
    End Sub

    ''' <summary>
    ''' With AutoLinea True, a new line is created and the Linea argument is ignored; otherwise the
    ''' given line is filled. Either way its Objeto is replaced by a fresh celPartida, and the
    ''' filled line is returned.
    ''' </summary>
    Public Function AgregarPartida(ByVal IndiceIndiceProducto As Long, ByVal IndiceAlmacen As Long,
     ByVal Cantidad As Decimal, ByVal Linea As objCaptura.Captura.capLinea, ByVal AutoLinea As Boolean) As objCaptura.Captura.capLinea

        If AutoLinea Then
            Linea = Me.fraPartidas.AgregarLinea(0, False, Nothing, False, 0)
        End If

        Linea.Objeto = New DrataLor.Estructuras.celPartida
        Dim Partida As celPartida = Linea.Objeto
        ' The LEFT JOIN keeps the product row even when productos_datos has no match. Rows(0)
        ' expects the pr_indice to exist.
        Using dtbDatos As DataTable = AppGlobals.Connection.Consultar("SELECT p.pr_indice, p.uni_indice, pr.pro_indice, " & _
         "pr.pro_idtipo, pr.vo_tipo, p.pr_estado, p.uni_idtipo " & _
         "FROM productos AS p LEFT JOIN productos_datos AS pr ON p.pro_indice = pr.pro_indice " & _
         "WHERE p.pr_indice = " & IndiceIndiceProducto, True)
            With dtbDatos.Rows(0)
                Partida.IndiceProducto_FactorUnidad = .Item("pr_indice")
                ' A unit type of 0 or below is stored as -1, which Guardar treats as "do not write
                ' uni_idtipo".
                If CLng(.Item("uni_idtipo")) > 0 Then
                    Partida.IndiceTipoUnidad = .Item("uni_idtipo")
                Else
                    Partida.IndiceTipoUnidad = -1
                End If
                Partida.TipoProducto = .Item("vo_tipo")
                ' A null uni_indice leaves IndiceFactorUnidad at its default.
                If Not .IsNull("uni_indice") Then
                    Partida.IndiceFactorUnidad = .Item("uni_indice")
                End If
                Partida.IndiceProducto = .Item("pro_indice")

                ' Once chosen, the concept cannot be edited on this line.
                Linea.CeldaEditable("mccConcepto") = objCaptura.Captura.celEditable.Bloqueado
                Linea.Valor("mccConcepto") = .Item("producto")
                Linea.Valor("mccReferencia") = .Item("sps_productoreferencia")
                Linea.Valor("mccUnidadesMedida") = Cantidad
                ' A pro_unidades value of 1 locks the unit cell.
                If CLng(.Item("pro_unidades")) = 1 Then
                    Linea.CeldaEditable("mccUnidad") = objCaptura.Captura.celEditable.Bloqueado
                End If
                If Not .IsNull("unidad") Then
                    Linea.Valor("mccUnidad") = .Item("unidad")
                    Linea.Adicional("mccUnidad") = -1
                End If

                Select Case Partida.TipoProducto
                    ' A tool (Heramienta) line gets a fixed, locked quantity of 1, overriding the
                    ' Cantidad written above.
                    Case DrataLor.Estructuras.dcTipoObjeto.Heramienta
                        Linea.Valor("mccUnidadesMedida") = 1
                        Linea.CeldaEditable("mccUnidadesMedida") = objCaptura.Captura.celEditable.Bloqueado
                End Select
            End With
        End Using

        Return Linea
    End Function

    Private Sub EliminarPartidas(ByVal linea As Integer)
        Dim pLinea As objCaptura.Captura.capLinea

        If CByte(fraPartidas.Valor("ID", linea)) <> 0 Then
            If CType(fraPartidas.Objeto(linea), DrataLor.Estructuras.celPartida).TipoProducto = DrataLor.Estructuras.dcTipoObjeto.Heramienta Then
                For Each pLinea In fraPartidas.Lineas
                    If pLinea.Index <> linea Then
                        pLinea.Valor("ID") = 0
                    End If
                Next pLinea
            Else
                For Each objLinea As objCaptura.Captura.capLinea In fraPartidas.Lineas
                    ' Lines without a celPartida are skipped here, but not in the tool branch
                    ' above.
                    If objLinea.Objeto IsNot Nothing AndAlso CType(objLinea.Objeto, DrataLor.Estructuras.celPartida).TipoProducto = DrataLor.Estructuras.dcTipoObjeto.Heramienta Then
                        objLinea.Valor("ID") = 0
                    End If
                Next objLinea
            End If
        End If
    End Sub

#End Region

#Region "Eventos Formulario"

    Private Sub Fenleza_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including the one after CrearCotizacion.
        Abierto = False
    End Sub

#End Region

    ''' <summary>
    ''' Event signatures: cancelling takes no data, while a quote receives the capture grid.
    ''' </summary>
    Public Delegate Sub CancelProductosHandler()
    Public Delegate Sub CrearCotizacionHandler(ByVal objPartidas As objCaptura.Captura)

End Class
