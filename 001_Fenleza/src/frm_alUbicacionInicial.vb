' Lets the user choose a warehouse, list its products in the Captura grid, give every unit a
' location, and write those locations back to the identifier and serial-number tables. The chosen
' warehouse index lives in txtUbicacionInicial.Tag, where zero means none chosen. AgregarPartida,
' ValidarGuardado and AplicarSumaRestaDocumentos all read that Tag. Lookups opened from the grid
' or from the warehouse box come back through Seleccionados, which switches on a code: 1 fills a
' product line, 2 changes the warehouse and clears the grid, and 4 sets a line's location. Saving
' runs ValidarGuardado, then AplicarSumaRestaDocumentos between Begin Tran and Commit Tran, and
' finally BorrarLineas.
Partial Public Class frm_alUbicacionInicial
    Inherits frmDatos

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs first, so the tabs, grid and header panel that the following steps
        ' use are in place before they are configured.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Call InicializarControlesEspecificos()
        Call InicializarControlesDatos()
        Call TerminarCarga(False)
        Call TituloVentana()

        ' This runs last because InicializarControlesEspecificos has already set the header
        ' panel's height to 65.
        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Call MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

        ' This is set after the base handler runs, so the warehouse box ends up read-only whatever
        ' the base did. The warehouse can then change only through AccionBoton, and that path
        ' keeps Tag and Text together.
        txtUbicacionInicial.ReadOnly = True
    End Sub

#Region "Inicializar Controles"
    ''' <summary>
    ''' Each block is guarded by a count or a loaded flag, so a repeated load does not add duplicate
    ''' tabs, columns or toolbar buttons. The warehouse Tag, however, is reset to 0 on every call.
    ''' </summary>
    Private Sub InicializarControlesEspecificos()
        If ObtenerFichas().TotalBotones = 0 Then
            Dim mFichas As objFichas.Fichas = ObtenerFichas()
            Call AppGlobals.AddToolStripButtonFor(Nombre, mFichas, "Info", 1, "Info", String.Empty, 1, Nothing, Nothing, 1)
            Call EstablecerFichas(mFichas)
        End If

        With Captura
            If .Cargado = False Then
                ' Iniciar is called only the first time the grid is set up; later loads reuse the
                ' grid as it is.
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
            End If

            If .TotalColumnas = 0 Then
                ' Redrawing is switched off while the columns are added and switched back on after
                ' the last one.
                .Dibujar = False

                ' Producto and IndiceUbicacion are the only manually editable text columns. Their
                ' lookups run in Captura_BotonAplicado; the other text columns are filled in code
                ' by AgregarPartida.
                Call .AgregarColumna("Producto", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 1, String.Empty), 150, Captura.celTipoCampo.celTexto, Captura.celEditable.celManual, 50, HorizontalAlignment.Left, Captura.celOpcional.celOpcional, 0)
                Call .AgregarColumna("Descripcion", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 2, String.Empty), 200, Captura.celTipoCampo.celTexto, Captura.celEditable.celDeshabilitada, 0, HorizontalAlignment.Left, Captura.celOpcional.celOpcional, 0)

                Call .AgregarColumna("NumeroSerie", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 7, String.Empty), 200, Captura.celTipoCampo.celTexto, Captura.celEditable.celDeshabilitada, 0, HorizontalAlignment.Left, Captura.celOpcional.celOpcional, 0)

                Call .AgregarColumna("Imagen", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 9, String.Empty), 80, Captura.celTipoCampo.celTexto, Captura.celEditable.celDeshabilitada, 0, HorizontalAlignment.Center, Captura.celOpcional.celOpcional, 0)
                Call .AgregarColumna("Existencia", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 4, String.Empty), 80, Captura.celTipoCampo.celRefImagen, Captura.celEditable.celDeshabilitada, 0, HorizontalAlignment.Center, Captura.celOpcional.celOpcional, 0)
                ' This is the only required column. Its cell shows a location name, while
                ' Adicional("IndiceUbicacion") holds the numeric index that ValidarGuardado checks
                ' and AplicarSumaRestaDocumentos writes.
                Call .AgregarColumna("IndiceUbicacion", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 10, String.Empty), 165, Captura.celTipoCampo.celTexto, Captura.celEditable.celManual, 50, HorizontalAlignment.Left, Captura.celOpcional.celRequerido, 0)

                ' Cantidad is the only numeric editable column. Captura_CampoProcesando caps it at
                ' the line's Existencia, and Captura_CampoApplied uses it to split the remaining
                ' stock onto a new line.
                Call .AgregarColumna("Cantidad", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Captura", 11, String.Empty), 100, Captura.celTipoCampo.celTexto, Captura.celEditable.celNumerica, 0, HorizontalAlignment.Right, Captura.celOpcional.celNoHabilitado, 0)
                .Dibujar = True
            End If
        End With

        ' The names "New" and "Ver_Detalle" are the keys that BotonClick switches on: the first
        ' saves the grid, the second clears it after asking.
        If barMenu.Items.Count = 0 Then
            Call AppGlobals.AddToolStripSeparator(barMenu, "Separador1", String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, barMenu, "New", 24, "Nuevo", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            Call AppGlobals.AddToolStripSeparator(barMenu, "Separador2", String.Empty)
            Call AppGlobals.AddToolStripButton(Nombre, barMenu, "Ver_Detalle", 1, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        End If

        ' Zero marks "no warehouse chosen". AgregarPartida refuses to add lines and
        ' ValidarGuardado refuses to save until Seleccionados case 2 replaces it.
        txtUbicacionInicial.Tag = 0
        ObtenerPanelCabecera().Height = 65

        barMenu.SendToBack()

        Call OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' This name is the key passed to every MensajePantallaReferencia lookup, so renaming
            ' it changes which texts the form shows.
            Return "alUbicacionInicial"
        End Get
    End Property

    ''' <summary>
    ''' The grid starts locked. A warehouse choice, through Seleccionados case 2 and
    ''' BorrarLineas(True), is what first unlocks it.
    ''' </summary>
    Private Sub InicializarControlesDatos()
        Captura.Dibujar = False
        Captura.Bloqueado = True

        MostrarGuardar(True)
        Captura.Dibujar = True
    End Sub
#End Region

#Region "Eventos de Captura"
    ''' <summary>
    ''' This opens the lookup for the column whose button was pressed. Any column other than
    ''' Producto is refused until the line holds a celPartida, meaning a product has already been
    ''' chosen. Each lookup returns through Seleccionados with the code passed after True: 1 for
    ''' Producto, 2 for Descripcion (the same code the warehouse box uses), and 4 for
    ''' IndiceUbicacion.
    ''' </summary>
    Private Sub Captura_BotonAplicado(ByVal sender As objCaptura.Captura, ByVal NombreColumna As String, ByVal IndiceColumna As Integer, ByVal Valor As Object, ByRef Cancelar As Boolean, ByRef Manual As Boolean, ByVal NuevaLinea As Boolean) Handles Captura.BotonAplicado
        If NombreColumna <> "Producto" Then
            If sender.Objeto(IndiceColumna) Is Nothing Then
                Cancelar = True
                Exit Sub
            End If
        End If

        Dim mcelValor As DrataLor.Estructuras.celPartida = sender.Objeto(IndiceColumna)

        Select Case NombreColumna
            Case "Producto"
                ' An empty cell therefore searches with an empty string instead of a null value.
                If Valor Is Nothing Then Valor = String.Empty

                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.sgcAlmacenUbicacionProducto, Empresa, IndiceColumna, 0, AddressOf Seleccionados, True, 1, 5, Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me.FindForm(), Nothing, False)
            Case "Descripcion"
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.sgdAlmacenProductoExistencia, Empresa, IndiceColumna, mcelValor.IndiceAlmacen, AddressOf Seleccionados, True, 2, String.Empty, Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me, Nothing, _datosEmpresa.TecnicoAlmacen = 1)
            Case "IndiceUbicacion"
                ' The warehouse Tag is passed as text to this location lookup, and the line's
                ' current location index is passed as its starting value.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.sgcIdetificadorConUbicacion, Empresa, IndiceColumna, sender.Adicional("IndiceUbicacion", IndiceColumna), AddressOf Seleccionados, True, 4, CStr(txtUbicacionInicial.Tag), Nothing, 0, Cancelar, CStr(Valor), String.Empty, Me, Nothing, False)
        End Select
    End Sub

    ''' <summary>
    ''' After a quantity is accepted, the Cantidad values of every line with the same product code
    ''' are added up. If that sum is still below the stored stock, a new line for the same product
    ''' is appended to hold the rest. Example: a line with Existencia 10 receives 4; the sum is 4,
    ''' which is below 10, so a line is appended with Existencia 10 − 4 = 6, and this line's
    ''' Cantidad is locked.
    ''' </summary>
    Private Sub Captura_CampoAplicado(ByVal sender As objCaptura.Captura, ByVal NombreColumna As String, ByVal IndiceColumna As Integer, ByVal Valor As Object) Handles Captura.CampoAplicado
        If NombreColumna <> "Producto" Then
            If sender.Objeto(IndiceColumna) Is Nothing Then Exit Sub
        End If

        Dim mcelValor As DrataLor.Estructuras.celPartida = sender.Objeto(IndiceColumna)

        Dim mLinea As objCaptura.Captura.capLinea
        Dim mLineaAgregada As objCaptura.Captura.capLinea
        Dim mcelValorAgregada As DrataLor.Estructuras.celPartida

        Select Case NombreColumna
            Case "Cantidad"
                ' The value called IndiceColumna is used here as a line number in Captura.Lineas.
                mLinea = Captura.Lineas(IndiceColumna)
                Dim Cantidad As Integer = 0

                For Each mLineaAgregada In Captura.Lineas
                    If CStr(mLineaAgregada.Valor("Producto")) = CStr(mLinea.Valor("Producto")) Then
                        Cantidad += CInt(mLineaAgregada.Valor("Cantidad"))
                    End If
                Next

                If Cantidad < mcelValor.Existencia Then
                    Captura.Bloqueado = True
                    mcelValorAgregada = mLinea.Objeto
                    ' AgregarPartida expects the alProducto.Indice value, so the product index is
                    ' converted back first. Because AutoLinea is True, a new line is appended and
                    ' the duplicate-product check is skipped, which allows one product to span
                    ' several lines.
                    AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, mcelValorAgregada.IndiceProducto), True)
                    ' Lineas is indexed by TotalLineas here, so the line just appended is the last
                    ' one.
                    mLineaAgregada = Captura.Lineas(Captura.TotalLineas)
                    mLinea.CeldaEditable("Cantidad") = Captura.celEditable.celDeshabilitada
                    mLineaAgregada.Valor("Existencia") = CInt(mLinea.Valor("Existencia")) - CInt(Valor)
                    Captura.Bloqueado = False
                End If
        End Select
    End Sub

    Private Sub Captura_CampoModificado(ByVal sender As objCaptura.Captura, ByVal NombreColumna As String, ByVal IndiceColumna As Integer) Handles Captura.CampoModificado
        ' This flags tab 1 as having unsaved edits. A successful Guardar or closing the form
        ' clears the flag.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' This check runs before a typed value is accepted. Example: on a line with Existencia 6,
    ''' typing 7 shows message 9 and cancels, so the cell keeps its old value.
    ''' </summary>
    Private Sub Captura_CampoProcesando(ByVal sender As objCaptura.Captura, ByVal NombreColumna As String, ByVal IndiceColumna As Integer, ByRef Valor As Object, ByRef Cancelar As Boolean) Handles Captura.CampoProcesando
        If NombreColumna <> "Producto" Then
            If sender.Objeto(IndiceColumna) Is Nothing Then Exit Sub
        End If

        Dim mcelValor As DrataLor.Estructuras.celPartida = sender.Objeto(IndiceColumna)

        Select Case NombreColumna
            Case "Cantidad"
                If CInt(Valor) > CType(sender.Valor("Existencia", IndiceColumna), Integer) Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 9, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                    Cancelar = True
                End If
        End Select
    End Sub

    Private Sub Captura_Errores(ByVal sender As objCaptura.Captura, ByVal NombreColumna As String, ByVal IndiceColumna As Integer, ByRef Valor As Object, ByVal mError As objCaptura.Captura.celError) Handles Captura.Errores
        ' The grid's error code is turned into a system message through MostrarSistema under the
        ' key "msgIncoherencia".
        Call MsgBox(AppGlobals.Variables.MostrarSistema("msgIncoherencia", mError), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
    End Sub

    Private Sub Captura_LineaCompleta(ByVal sender As objCaptura.Captura, ByVal NumeroLinea As Integer, ByRef Cancelar As Boolean) Handles Captura.LineaCompleta
        With sender
            ' A blank line is appended only when the completed line is the last one. Any line that
            ' does not validate as complete is kept from being left.
            Select Case .ValidarLinea(NumeroLinea, True)
                Case objCaptura.Captura.celEstadoLinea.celCompleta
                    'Agrego una linea En blanco Aquí, Se supone que la línea Actual está completa
                    If NumeroLinea = .TotalLineas Then
                        Call .AgregarLinea(0, True, Nothing, False, 0)
                    End If
                Case Else
                    Cancelar = True
            End Select
        End With
    End Sub

    Private Sub Captura_QuitarLinea(ByVal sender As objCaptura.Captura, ByVal NumeroLinea As Integer, ByRef CancelarBorrado As Boolean, ByRef Manual As Boolean, ByRef Objeto As Object) Handles Captura.QuitarLinea
        Manual = True

        Select Case NumeroLinea
            Case 0, 1
            Case Else
                If NumeroLinea >= Captura.TotalLineas - 1 Then Captura.CeldaEditable("Cantidad", NumeroLinea - 1) = Captura.celEditable.celNumerica
                'Notas: Aquí tengo que regresar la edición de la celda de la cantidad en el detalle anterior
        End Select

        If NumeroLinea <> Captura.TotalLineas - 1 Then
            If NumeroLinea = Captura.TotalLineas Then Exit Sub
            CancelarBorrado = True
        Else
            If Captura.ValidarLinea(NumeroLinea, False) = objCaptura.Captura.celEstadoLinea.celCompleta Then Exit Sub
        End If
    End Sub
#End Region

#Region "Funciones (Métodos desarrollados para el Producto)"
    ''' <summary>
    ''' This fills a grid line from a product. IndiceIndiceProducto is the alProducto.Indice value,
    ''' not IndiceProducto. When AutoLinea is True a new line is appended (the CampoAplicado path);
    ''' otherwise the selected line is filled (the lookup path). It returns False after showing a
    ''' message when no warehouse is chosen, when the product is already on another line for the
    ''' same warehouse, or when the stock is not a whole number, and Seleccionados then cancels the
    ''' selection.
    ''' </summary>
    Public Function AgregarPartida(ByVal IndiceIndiceProducto As Long, ByVal AutoLinea As Boolean) As Boolean
        If CLng(txtUbicacionInicial.Tag) = 0 And Cargado = True Then 'Si el usuario borro el campo y no he guardado el detalle actual no se puede agregar el detalle
            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 7, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
            Return False
        End If

        Const msgNoAgregado As Integer = 3
        Const msgProductoAgregado As Integer = 4

        ' This warehouse index is used for the duplicate check, the stock lookup, the serial and
        ' location queries, and the celPartida's IndiceAlmacen.
        Dim IndiceAlmacen As Long = CLng(txtUbicacionInicial.Tag)
        Dim IndiceProducto As Long = 0
        Dim mLinea As objCaptura.Captura.capLinea = Nothing
        Dim mLineaAgrega As objCaptura.Captura.capLinea = Nothing

        If AutoLinea = True Then
            mLinea = Captura.AgregarLinea(0, False, Nothing, False, 0)
        Else
            mLinea = Captura.Lineas(Captura.LineaSeleccionada)
        End If

        Dim mcelValor As DrataLor.Estructuras.celPartida = Nothing
        Dim mcelValorAgrega As DrataLor.Estructuras.celPartida = Nothing

        'Validaciones
        Using mTabla As DataTable = AppGlobals.Connection.Consultar("Select * From alProducto Where alProducto.Indice = " & IndiceIndiceProducto, True)
            ' This step maps alProducto.Indice to IndiceProducto. Rows(0) needs a matching row, so
            ' an unknown Indice raises an exception here.
            IndiceProducto = CLng(mTabla.Rows(0)("IndiceProducto"))
        End Using

        ' Blank lines and the line being filled are skipped. Any other line with the same product
        ' and warehouse blocks the pick, so a user cannot list a product twice by hand.
        If AutoLinea = False Then
            For Each mLineaAgrega In Captura.Lineas
                If mLineaAgrega.Objeto Is Nothing Then Continue For
                If mLineaAgrega.Index <> mLinea.Index Then
                    mcelValorAgrega = mLineaAgrega.Objeto
                    If mcelValorAgrega.IndiceProducto = IndiceProducto And mcelValorAgrega.IndiceAlmacen = IndiceAlmacen Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", msgProductoAgregado, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                        Return False
                    End If
                End If
            Next
        End If

        Using mTabla As DataTable = AppGlobals.Connection.Consultar("Select * From alProducto Where alProducto.IndiceProducto = " & IndiceProducto, True)
            Dim mDatos As DataRow = mTabla.Rows(0)
            Dim Existencia As Decimal = AppGlobals.Connection.VerificarExistencia(IndiceProducto, IndiceAlmacen)
            ' The stock must be a whole number. Example: 2.5 converts to 2, which differs from
            ' 2.5, so message 3 is shown; 3.0 converts to 3 and passes.
            If CInt(Existencia) <> Existencia Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", msgNoAgregado, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                Return False
            End If

            With mLinea
                ' Each product line carries a fresh celPartida. The Producto cell is locked so the
                ' code cannot be retyped once the line is filled. Adicional("Descripcion") keeps
                ' the alProducto.Indice value.
                .Objeto = New DrataLor.Estructuras.celPartida
                .CeldaEditable("Producto") = Captura.celEditable.celDeshabilitada
                .Valor("Producto") = mDatos("Codigo")
                .Valor("Descripcion") = mDatos("Descripcion")
                .Valor("NumeroSerie") = String.Empty
                .Adicional("Descripcion") = IndiceIndiceProducto
                .Valor("Imagen") = mDatos("ImagenOriginal")
                ' The Existencia cell is read here and then copied into celPartida.Existencia.
                ' ValidarGuardado later checks that same value against the total placed quantity.
                .Valor("Existencia") = AppGlobals.Connection.VerificarExistencia(IndiceProducto, IndiceAlmacen)

                mcelValor = .Objeto
                With mcelValor
                    .TipoProducto = DrataLor.Estructuras.dcTipoObjeto.enProducto
                    .IndiceProducto = CLng(mDatos("IndiceProducto"))
                    .UnidadEntera = CByte(mDatos("UnidadEntera"))
                    .ManejaNumeroSerie = CByte(mDatos("ManejaNumeroSerie"))
                    .Existencia = CType(mLinea.Valor("Existencia"), Decimal)
                    .IndiceAlmacen = IndiceAlmacen
                End With
            End With
        End Using

        ' For a serial-managed product, each alNumeroSerie row in this warehouse, in Orden order,
        ' becomes one line with Cantidad fixed at 1. The first row fills the current line and each
        ' further row appends a line. Adicional("NumeroSerie") stores the serial's Indice, which
        ' AplicarSumaRestaDocumentos later matches. If there are no rows, the line keeps an empty
        ' serial and an editable Cantidad.
        If mcelValor.ManejaNumeroSerie = 1 Then 'Si el producto maneja numeros de serie
            Dim mDatosHijo As DataRow
            Using mTabla As DataTable = AppGlobals.Connection.Consultar("Select * From alNumeroSerie Where IndiceProducto =" & IndiceProducto & " And IndiceAlmacen = " & IndiceAlmacen & " Order By Orden", True)
                For m As Integer = 0 To mTabla.Rows.Count - 1
                    mDatosHijo = mTabla.Rows(m)

                    If m = 0 Then 'Asigno el primer valor 
                        mLinea.Valor("NumeroSerie") = mDatosHijo("NumeroSerie")
                        mLinea.Adicional("NumeroSerie") = CLng(mDatosHijo("Indice"))
                        mLinea.CeldaEditable("Cantidad") = Captura.celEditable.celDeshabilitada
                        mLinea.Valor("Cantidad") = 1

                        ' A location is prefilled only when the serial already has one; otherwise
                        ' the user must pick it before ValidarGuardado allows saving.
                        If mDatosHijo.IsNull("IndiceUbicacion") = False Then
                            mLinea.Valor("IndiceUbicacion") = mDatosHijo("Nombre")
                            mLinea.Adicional("IndiceUbicacion") = CLng(mDatosHijo("IndiceUbicacion"))
                        End If
                    Else
                        mLineaAgrega = Captura.AgregarLinea(0, False, Nothing, False, 0)
                        mLineaAgrega.Objeto = New DrataLor.Estructuras.celPartida

                        mLineaAgrega.CeldaEditable("Producto") = Captura.celEditable.celDeshabilitada
                        mLineaAgrega.Valor("Producto") = CStr(mLinea.Valor("Producto"))
                        mLineaAgrega.Valor("Descripcion") = CStr(mLinea.Valor("Descripcion"))
                        mLineaAgrega.Adicional("Descripcion") = IndiceIndiceProducto
                        mLineaAgrega.Valor("Imagen") = CStr(mLinea.Valor("Imagen"))
                        ' Each appended serial line shows one less stock than the line above it.
                        ' Example: three serials with stock 3 give the displayed values 3, 2 and
                        ' 1.
                        mLineaAgrega.Valor("Existencia") = CInt(CType(Captura.Lineas(mLineaAgrega.Index - 1), objCaptura.Captura.capLinea).Valor("Existencia")) - 1

                        mLineaAgrega.Valor("NumeroSerie") = mDatosHijo("NumeroSerie")
                        mLineaAgrega.Adicional("NumeroSerie") = CLng(mDatosHijo("Indice"))
                        mLineaAgrega.CeldaEditable("Cantidad") = Captura.celEditable.celDeshabilitada
                        mLineaAgrega.Valor("Cantidad") = 1

                        mcelValorAgrega = mLineaAgrega.Objeto

                        With mcelValorAgrega
                            .TipoProducto = DrataLor.Estructuras.dcTipoObjeto.enProducto
                            .IndiceProducto = mcelValor.IndiceProducto
                            .UnidadEntera = mcelValor.UnidadEntera
                            .ManejaNumeroSerie = mcelValor.ManejaNumeroSerie
                            ' The celPartida keeps the product's full stock rather than the
                            ' decremented display value. ValidarGuardado relies on this when it
                            ' compares the stock with the sum of Cantidad over the product's
                            ' lines.
                            .Existencia = mcelValor.Existencia
                            .IndiceAlmacen = IndiceAlmacen
                        End With

                        If mDatosHijo.IsNull("IndiceUbicacion") = False Then
                            mLineaAgrega.Valor("IndiceUbicacion") = mDatosHijo("Nombre")
                            mLineaAgrega.Adicional("IndiceUbicacion") = CLng(mDatosHijo("IndiceUbicacion"))
                        End If
                    End If
                Next

            End Using
            Captura.Dibujar = True
        Else
            ' For a product without serials, a location is prefilled only when exactly one
            ' location row exists for it in this warehouse. With zero rows or several, the user
            ' has to choose one through the IndiceUbicacion lookup.
            Using mTabla As DataTable = AppGlobals.Connection.Consultar("Select * From alUbicacinoProducto Where IndiceProducto =" & IndiceProducto & " And IndiceAlmacen = " & IndiceAlmacen & " Order By Orden", True)
                Dim dr As DataRow
                If mTabla.Rows.Count = 1 Then
                    dr = mTabla.Rows(0)
                    mLinea.Adicional("IndiceUbicacion") = CLng(dr("IndiceUbicacion"))
                    mLinea.Valor("IndiceUbicacion") = CStr(dr("Nombre"))
                    dr = Nothing
                End If
            End Using
        End If

        Return True
    End Function

    ''' <summary>
    ''' This is the callback for every SeleccionGeneral call in the form. Only the first returned
    ''' value is used, and an empty collection does nothing. Indice is treated as the grid line
    ''' number.
    ''' </summary>
    Private Sub Seleccionados(ByVal Indice As Long, ByVal TipoSeleccion As Integer, ByVal Valores As Collection, ByRef Cancelar As Boolean)
        If Valores.Count = 0 Then Exit Sub

        Dim mcelValor As DrataLor.Estructuras.celValores = Valores(1)
        Dim NumeroLinea As Integer = Indice

        Select Case TipoSeleccion
            Case 1 'Producto
                ' Setting Cancelar reports the failed add back to the lookup. AgregarPartida has
                ' already shown the reason.
                If Not AgregarPartida(mcelValor.Indice, False) Then
                    Cancelar = True
                    Exit Sub
                End If
            Case 2 'Almacen
                ' Tag receives the warehouse index and Text receives the first display column. The
                ' grid is then cleared without asking, because its stock and locations belonged to
                ' the previous warehouse, and BorrarLineas also unlocks the grid.
                txtUbicacionInicial.Tag = mcelValor.Indice
                txtUbicacionInicial.Text = mcelValor.ColN(1)
                Call BorrarLineas(True)
            Case 4
                ' The index goes to Adicional, which is what gets validated and saved, and the
                ' name goes to the visible cell.
                Captura.Adicional("IndiceUbicacion", NumeroLinea) = mcelValor.Indice
                Captura.Valor("IndiceUbicacion", NumeroLinea) = mcelValor.ColN(1)
        End Select
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed = True Then Exit Sub

        ' "New" saves the grid, while "Ver_Detalle" clears it after a confirmation prompt.
        Select Case mNombre
            Case "New"
                Call Guardar()
            Case "Ver_Detalle"
                Call BorrarLineas(False)
        End Select
    End Sub

    ''' <summary>
    ''' The grid is locked while checking, and every failing path unlocks it before returning False.
    ''' On success the grid stays locked and Guardar unlocks it later. The checks run in this order:
    ''' each product line has a location index, the base cell validation passes, a warehouse is
    ''' chosen, each stock value is whole, and each product's lines place its full stock.
    ''' </summary>
    Private Function ValidarGuardado() As Boolean
        Dim mLinea As objCaptura.Captura.capLinea

        Captura.Bloqueado = True
        'Validaciones de Linea Completa
        For Each mLinea In Captura.Lineas
            If mLinea.Objeto Is Nothing Then Continue For
            ' Every product line must have a location picked from the list; a typed name alone leaves the
            ' index at zero.
            If mLinea.Adicional("IndiceUbicacion") = 0 Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 8, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                Captura.LineaSeleccionada = mLinea.Index
                Captura.Select()
                Captura.Bloqueado = False
                Return False
            End If
        Next

        ' The base validation covers the column rules that were set when the columns were added,
        ' such as the required IndiceUbicacion.
        If ValidarCeldasCaptura(Captura, 0, True) = False Then
            Captura.Bloqueado = False
            Return False
        End If

        If CLng(txtUbicacionInicial.Tag) = 0 Then
            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 7, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
            Captura.Bloqueado = False
            Return False
        Else
            For Each mLinea In Captura.Lineas
                If mLinea.Objeto Is Nothing Then Continue For

                ' This is the same whole-number stock rule that AgregarPartida applies, checked
                ' again on each product line before saving.
                If CType(mLinea.Valor("Existencia"), Integer) <> CType(mLinea.Valor("Existencia"), Decimal) Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 3, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                    Captura.LineaSeleccionada = mLinea.Index
                    Captura.Bloqueado = False
                    Return False
                End If
            Next
        End If

        ' Lines are grouped into consecutive runs that share a Producto code; the variable
        ' IndiceProducto holds that code. For each run, the stock from its celPartida must not
        ' exceed the sum of its Cantidad values. Example: stock 10 with lines of 4 and 6 passes;
        ' stock 10 with a single line of 4 fails with message 10. This works because
        ' AgregarPartida appends a product's lines next to each other.
        Dim IndiceProducto As String = String.Empty
        Dim TotalAgregado As Integer = 0
        Dim mcelValorEliminado As DrataLor.Estructuras.celPartida
        Dim Existencia As Integer = 0

        For Each mLinea In Captura.Lineas
            If mLinea.Objeto Is Nothing Then Continue For
            mcelValorEliminado = mLinea.Objeto

            If IndiceProducto <> CStr(mLinea.Valor("Producto")) Then
                If IndiceProducto.Length > 0 Then
                    If Existencia > TotalAgregado Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 10, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                        Captura.Bloqueado = False
                        Return False
                    End If
                End If
                IndiceProducto = CStr(mLinea.Valor("Producto"))
                Existencia = CInt(mcelValorEliminado.Existencia)
                TotalAgregado = 0
            End If

            TotalAgregado += CType(mLinea.Valor("Cantidad"), Integer)
        Next

        ' This repeats the check for the last run, which the loop never closes because no further
        ' product follows it.
        If IndiceProducto.Length > 0 Then
            If Existencia > TotalAgregado Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 10, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
                Captura.Bloqueado = False
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The steps run in order: validate, confirm with message 1, mark the form busy, then apply the
    ''' changes between Begin Tran and Commit Tran. Any exception rolls back, clears the busy state,
    ''' unlocks the grid and is rethrown. After the commit, the grid is cleared without asking, a
    ''' success message is shown and the modified flag is reset. It returns False only when
    ''' validation fails or the user answers No.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If ValidarGuardado() = False Then Return False

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 1, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo, AppGlobals.Languages.MensajeTitulo)
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
            Captura.Bloqueado = False
            Return False
        End If

        ' The value returned by SetFormBusy is passed back on every path that clears the busy
        ' state.
        Dim TransAct As String = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        'Guardo
        AppGlobals.Connection.Ejecutar("Begin Tran", False)

        Try
            AplicarSumaRestaDocumentos()
        Catch
            AppGlobals.Connection.Ejecutar("Rollback Tran", False)
            Call AppGlobals.SetFormBusy(Me, False, TransAct, String.Empty)
            Captura.Bloqueado = False
            Throw
        End Try

        AppGlobals.Connection.Ejecutar("Commit Tran", False)

        Call AppGlobals.SetFormBusy(Me, False, TransAct, String.Empty)

        ' This runs after Commit Tran, so the table truncation inside BorrarLineas happens outside
        ' the transaction.
        Call BorrarLineas(True)
        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 6, String.Empty), MsgBoxStyle.Information, AppGlobals.Languages.MensajeTitulo)
        Captura.Bloqueado = False

        ObtenerFichas().BotonModificando(1) = False

        Return True
    End Function

    ''' <summary>
    ''' First the warehouse index is stored under the key "UbicacionInicial" followed by the
    ''' company, so company 3 uses "UbicacionInicial3". Then, for each distinct product on the grid,
    ''' it regenerates identifier rows from alUbicacinoProducto, saves them along with the
    ''' identifier counter, and finally walks the product's identifiers in Indice order, writing
    ''' each grid line's location onto as many identifiers as its Cantidad.
    ''' </summary>
    Private Sub AplicarSumaRestaDocumentos()
        Dim IndiceUbicacionInicial As Long = CLng(txtUbicacionInicial.Tag)
        Call AppGlobals.WriteKeyValue("UbicacionInicial" & Empresa, IndiceUbicacionInicial)

        Dim mProductos As New Collection
        Dim mLinea As objCaptura.Captura.capLinea
        Dim Clave As String
        Dim mcelNuevo As DrataLor.Estructuras.celPartida

        For Each mLinea In Captura.Lineas
            If mLinea.Objeto Is Nothing Then Continue For
            Clave = CStr(mLinea.Valor("Producto"))
            ' The Collection is keyed by product code, and Contains prevents a duplicate-key error
            ' when a product spans several lines.
            If mProductos.Contains(Clave) Then Continue For

            mcelNuevo = New DrataLor.Estructuras.celPartida
            With CType(mLinea.Objeto, DrataLor.Estructuras.celPartida)
                mcelNuevo.IndiceProducto = .IndiceProducto
                mcelNuevo.IndiceAlmacen = .IndiceAlmacen
                mcelNuevo.ManejaNumeroSerie = .ManejaNumeroSerie
            End With
            mProductos.Add(mcelNuevo, Clave)
        Next

        Dim mcelValor As DrataLor.Estructuras.celPartida
        Dim mcelPartida As DrataLor.Estructuras.celPartida
        Dim mLineaSerie As objCaptura.Captura.capLinea
        Dim Fragmentos As String
        Dim Ultimo As Integer
        Dim mFila As DataRow
        Dim mDatos As DataRow
        Dim Limite As Integer
        Dim Posicion As Integer

        For Each mcelValor In mProductos
            ' This update has no warehouse condition, so it clears the location of every serial of
            ' the product before the new assignments are written.
            AppGlobals.Connection.Ejecutar("Update alNumeroSerie Set IndiceUbicacion = Null Where IndiceProducto = " & mcelValor.IndiceProducto & ";", False)
            Fragmentos = String.Empty
            ' Ultimo is read again for each product. It is incremented once per new identifier and
            ' saved by GuardarUltimoIdentificador before the next product reads it, which keeps
            ' the numbers rising across products.
            Ultimo = AppGlobals.Connection.ObtenerUltimoIdentificador(Empresa)

            If mcelValor.ManejaNumeroSerie = 1 Then
                Using mUbicaciones As DataTable = AppGlobals.Connection.Consultar("Select * From alUbicacinoProducto Where IndiceProducto = " & mcelValor.IndiceProducto & " And IndiceAlmacen = " & mcelValor.IndiceAlmacen & " Order By Orden", True)
                    For Each mFila In mUbicaciones.Rows
                        AppGlobals.Connection.Ejecutar("Update alIdentificador Set Existencia = 0 Where IndiceUbicacion = " & CLng(mFila("IndiceUbicacion")) & ";", False)
                        Using mSeries As DataTable = AppGlobals.Connection.Consultar("Select * From alNumeroSerie Where Indice = " & CLng(mFila("IndiceNumeroSerie")), True)
                            If mSeries.Rows.Count > 0 Then
                                mDatos = mSeries.Rows(0)
                                ' Only a serial with no Identificador, either null or 0, gets a
                                ' new number. Its SQL fragment is appended to Fragmentos, and both
                                ' the serial and its identifier rows are updated with the new
                                ' number and the object's IndiceUbicacion.
                                If mDatos.IsNull("Identificador") OrElse CLng(mDatos("Identificador")) = 0 Then
                                    Ultimo += 1
                                    Dim mIdentificador As New DrataLor.Estructuras.celNumeroIdentificador(Ultimo, 0)
                                    Fragmentos &= AppGlobals.Connection.FragmentoIdentificador(Empresa, mcelValor.IndiceProducto, mIdentificador, CLng(mFila("Indice")), CLng(mFila("IndiceUbicacion")), 1, 1)
                                    AppGlobals.Connection.Ejecutar("Update alNumeroSerie Set Identificador = " & mIdentificador.Identificador & ", IndiceUbicacion = " & mIdentificador.IndiceUbicacion & " Where Indice = " & CLng(mDatos("Indice")) & ";", False)
                                    AppGlobals.Connection.Ejecutar("Update alIdentificador Set Identificador = " & mIdentificador.Identificador & ", Ubicacion = " & mIdentificador.IndiceUbicacion & " Where IndiceUbicacionProducto = " & CLng(mFila("Indice")) & ";", False)
                                End If
                                mDatos = Nothing
                            End If
                        End Using
                    Next
                End Using
            Else
                Using mUbicaciones As DataTable = AppGlobals.Connection.Consultar("Select Indice, IndiceUbicacion, Existencia, Apartado From alUbicacinoProducto Where IndiceProducto = " & mcelValor.IndiceProducto & " And IndiceAlmacen = " & mcelValor.IndiceAlmacen & " Order By Orden", True)
                    For Each mFila In mUbicaciones.Rows
                        AppGlobals.Connection.Ejecutar("Update alIdentificador Set Existencia = 0 Where IndiceUbicacion = " & CLng(mFila("IndiceUbicacion")) & ";", False)
                        Using mTotales As DataTable = AppGlobals.Connection.Consultar("Select Count(*) As Total From alIdentificador Where IndiceUbicacionProducto = " & CLng(mFila("Indice")), True)
                            If mTotales.Rows.Count > 0 Then
                                ' Missing identifiers are created up to Existencia. Numbers above
                                ' Existencia − Apartado are flagged as reserved. Example:
                                ' Existencia 5, Apartado 2 and 3 existing identifiers give Limite
                                ' 3; n = 4 and 5 are both above 3, so both are flagged 1, and
                                ' Ultimo rises by 2.
                                If CInt(mTotales.Rows(0)("Total")) < CInt(mFila("Existencia")) Then
                                    Dim mNuevoIdentificador As New DrataLor.Estructuras.celNumeroIdentificador(Ultimo, 0)
                                    Limite = CInt(mFila("Existencia")) - CInt(mFila("Apartado"))
                                    For n As Integer = CInt(mTotales.Rows(0)("Total")) + 1 To CInt(mFila("Existencia"))
                                        Ultimo += 1
                                        mNuevoIdentificador.Identificador = Ultimo
                                        Fragmentos &= AppGlobals.Connection.FragmentoIdentificador(Empresa, mcelValor.IndiceProducto, mNuevoIdentificador, CLng(mFila("Indice")), CLng(mFila("IndiceUbicacion")), CByte(IIf(n <= Limite, 0, 1)), CByte(IIf(n <= Limite, 0, 1)))
                                    Next
                                    ' The copied Total is raised to Existencia, so the trimming
                                    ' block below does not run for a location that was just topped
                                    ' up.
                                    mTotales.Rows(0)("Total") = CInt(mFila("Existencia"))
                                End If

                                ' Surplus identifiers are handled in Indice order. Example:
                                ' Existencia 3, Apartado 1 and 5 identifiers give Limite 2; d = 0
                                ' and 1 get Apartado 0, d = 2 gets Apartado 1, and d = 3 and 4 are
                                ' deleted. A location whose count already equals Existencia is
                                ' left untouched.
                                If CInt(mTotales.Rows(0)("Total")) > CInt(mFila("Existencia")) Then
                                    Using mIdentificadores As DataTable = AppGlobals.Connection.Consultar("Select Indice From alIdentificador Where IndiceUbicacionProducto = " & CLng(mFila("Indice")) & " Order By Indice", True)
                                        Limite = CInt(mFila("Existencia")) - CInt(mFila("Apartado"))
                                        For d As Integer = 0 To mIdentificadores.Rows.Count - 1
                                            If d + 1 > CInt(mFila("Existencia")) Then
                                                AppGlobals.Connection.Ejecutar("Delete From alIdentificador Where Indice = " & CLng(mIdentificadores.Rows(d)("Indice")), False)
                                            ElseIf d < Limite Then
                                                AppGlobals.Connection.Ejecutar("Update alIdentificador Set Apartado = 0 Where Indice = " & CLng(mIdentificadores.Rows(d)("Indice")), False)
                                            Else
                                                AppGlobals.Connection.Ejecutar("Update alIdentificador Set Apartado = 1 Where Indice = " & CLng(mIdentificadores.Rows(d)("Indice")), False)
                                            End If
                                        Next
                                    End Using
                                End If
                            End If
                        End Using
                    Next
                End Using
            End If

            ' The fragments are written before the query below, so that query also finds the
            ' identifiers created above.
            AppGlobals.Connection.GuardarIdentificador(Fragmentos)
            AppGlobals.Connection.GuardarUltimoIdentificador(Empresa, Ultimo)

            ' Each grid line of the product takes the next Cantidad identifiers. Example: lines
            ' with 4 and 6 give rows 0–3 the first line's location and rows 4–9 the second's. If
            ' there are fewer rows than the total Cantidad, Rows(Posicion) throws, and Guardar
            ' then rolls back.
            Using mIdentificadores As DataTable = AppGlobals.Connection.Consultar("Select * From alIdentificador Where IndiceProducto = " & mcelValor.IndiceProducto & " And IndiceAlmacen = " & IndiceUbicacionInicial & " Order By Indice", True)
                Posicion = 0
                For Each mLinea In Captura.Lineas
                    If mLinea.Objeto IsNot Nothing Then
                        mcelPartida = mLinea.Objeto
                        If mcelPartida.IndiceProducto = mcelValor.IndiceProducto Then
                            For m As Integer = 1 To CInt(mLinea.Valor("Cantidad"))
                                AppGlobals.Connection.Ejecutar("Update alIdentificador Set IndiceUbicacion = " & mLinea.Adicional("IndiceUbicacion") & " Where Indice = " & CStr(mIdentificadores.Rows(Posicion)("Indice")) & ";", False)
                                If mcelPartida.ManejaNumeroSerie = 1 Then
                                    ' This only confirms that the identifier's serial appears on
                                    ' some grid line. The location written is that of mLinea, the
                                    ' line consuming the identifier, and it is written to both the
                                    ' serial and its alUbicacinoProducto row.
                                    For Each mLineaSerie In Captura.Lineas
                                        If mLineaSerie.Adicional("NumeroSerie") = CLng(mIdentificadores.Rows(Posicion)("IndiceNumeroSerie")) Then
                                            Using mSeries As DataTable = AppGlobals.Connection.Consultar("Select * From alNumeroSerie Where Indice = " & CLng(mIdentificadores.Rows(Posicion)("IndiceNumeroSerie")), True)
                                                If mSeries.Rows.Count > 0 Then
                                                    AppGlobals.Connection.Ejecutar("Update alNumeroSerie Set IndiceUbicacion = " & mLinea.Adicional("IndiceUbicacion") & " Where Indice = " & CLng(mIdentificadores.Rows(Posicion)("IndiceNumeroSerie")) & ";", False)
                                                    AppGlobals.Connection.Ejecutar("Update alUbicacinoProducto Set IndiceUbicacion = " & mLinea.Adicional("IndiceUbicacion") & " Where Indice = " & CLng(mIdentificadores.Rows(Posicion)("IndiceUbicacionProducto")) & ";", False)
                                                End If
                                            End Using
                                            Exit For
                                        End If
                                    Next
                                End If
                                Posicion += 1
                            Next
                        End If
                    End If
                Next
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Ver_Detalle asks first using message 5; changing the warehouse and saving skip the question.
    ''' Answering No leaves both the grid and the table untouched. Otherwise the grid is emptied
    ''' while locked, then unlocked, and alUbicacinoProducto is truncated.
    ''' </summary>
    Private Sub BorrarLineas(ByVal SinConfirmacion As Boolean)
        If Not SinConfirmacion Then
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ConceptosPersonalizados", 5, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo, AppGlobals.Languages.MensajeTitulo)
            If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub
        End If

        Captura.Bloqueado = True
        Captura.BorrarLineas(True)
        Captura.Bloqueado = False

        AppGlobals.Connection.Ejecutar("Truncate Table alUbicacinoProducto", False)
    End Sub
#End Region

#Region "Eventos de la Ventana"
    ''' <summary>
    ''' The lookup button is placed 3 pixels to the right of the warehouse box, level with its top.
    ''' Its Tag records which box it serves so AccionBoton can route the click. Focus on any other
    ''' text box hides the button.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        Dim mControl As TextBox = sender

        With mControl
            Select Case .Name
                Case "txtUbicacionInicial"
                    With accBoton
                        .Parent = mControl.Parent
                        .Left = mControl.Left + mControl.Width + 3
                        .Top = mControl.Top
                        .Tag = mControl.Name
                        .Visible = True
                    End With
                Case Else
                    accBoton.Hide()
            End Select
        End With
    End Sub

    Private Sub accBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        ' The button's Tag holds the name of the text box it was last placed beside.
        Call AccionBoton(CStr(CType(sender, Button).Tag))
    End Sub

    Private Sub AccionBoton(ByVal mSender As String)
        Select Case mSender
            Case "txtUbicacionInicial"
                ' This opens the warehouse lookup with code 2, so the result goes to Seleccionados
                ' case 2, and the current Tag is passed as the starting value. Focus then moves to
                ' the grid.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.sgdAlmacenProductoExistencia, Empresa, 0, CLng(txtUbicacionInicial.Tag), AddressOf Seleccionados, True, 2, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, _datosEmpresa.TecnicoAlmacen = 1)
                Captura.Select()
        End Select
    End Sub

    ''' <summary>
    ''' In the warehouse box, Enter or F3 opens the lookup and returns True, so the base handler
    ''' does not also act on the key. All other keys and controls fall through to the base.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        If Me.ActiveControl IsNot Nothing Then
            Select Case Me.ActiveControl.Name
                Case "txtUbicacionInicial"
                    Select Case keydata
                        Case Keys.Enter, Keys.F3
                            Call AccionBoton(Me.ActiveControl.Name)
                            Return True
                    End Select
            End Select
        End If

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub frm_alUbicacionInicial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This clears the tab's modified flag on close, the same reset Guardar applies after a
        ' successful save.
        ObtenerFichas().BotonModificando(1) = False
    End Sub

    Private Sub txtUbicacionInicial_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUbicacionInicial.ReadOnlyChanged

    End Sub
#End Region

End Class
