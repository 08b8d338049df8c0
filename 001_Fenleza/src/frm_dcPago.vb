' Shows the amounts still pending on a sale or purchase document in a grid, one row per
' installment or credit, and opens the follow-up windows for each row: payment, return, charge
' note, reschedule and detail. Cargar sets the sale or purchase context first: decimal places, the
' dependency type and the filter of credit types. FichaClick then builds tab 1 through CargarFicha
' and fills it through MostrarFicha, which finds the main document, reads its header and calls
' MostrarPagosCxCPagos. That method fills GridPagos, corrects stored balances, and decides from
' license permissions which action buttons each row shows. It finishes by recomputing the totals
' that ActualizarCantidades writes into the labels CargarDatosCliente created. Child windows open
' modeless while this form is disabled and are polled until they close; the grid is then reloaded
' from the database.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_dcPago
    Inherits frmDatos

#Region " Variables Locales "

    ''' <summary>
    ''' Begins as the third Cargar argument cast to an object type and is forced to PEDIDO_COMPRA
    ''' for purchase owners. It chooses the sale or purchase branch for the toolbar icon, the credit
    ''' types queried, the dialog types passed to child windows and the note type each grid button
    ''' creates.
    ''' </summary>
    Dim mTipoObjetoDependencia As dcTipoObjeto
    ''' <summary>
    ''' Main document key. Cargar sets it, and MostrarFicha and CargarDocumento overwrite it from
    ''' database rows. It is used to find an already open window for the same document, as the
    ''' fallback for DocumentoControl and to open the main document from the toolbar.
    ''' </summary>
    Dim mIndiceDocumentoPrincipal As Long
    ''' <summary>
    ''' Type read from the loaded document header. Each open grid row takes its permission rules
    ''' from this type, and it also sets the window logo; it stays at its default when no document
    ''' is loaded.
    ''' </summary>
    Dim mTipoDocumento As dcTipoObjeto
    ''' <summary>
    ''' Running sums of the amount and balance columns. Only rows whose type cell has Tag 1 count
    ''' toward them. CalcularLineaCXP rebuilds both from zero each time it runs.
    ''' </summary>
    Dim mImporteTotal As Decimal = 0
    Dim mImporteBalanceTotal As Decimal = 0
    ''' <summary>
    ''' Client shown in the header panel. Its RazonSocial goes into the window title, and its
    ''' PermitirReprogramarPago flag must equal 1 for sale rows to offer rescheduling.
    ''' </summary>
    Dim mCliente As celCliente
    Dim mIndiceCliente As Long
    Dim mEstadoDocumento As dcEstadoDocumento
    ''' <summary>
    ''' Decimal places for amounts, taken from the company's sale or purchase setting in Cargar. It
    ''' is appended to a format prefix wherever amounts are formatted, and it sets the precision of
    ''' the three currency columns. Owner types outside both lists leave it at 0.
    ''' </summary>
    Dim mDecimales As Integer
    ''' <summary>
    ''' Query fragment listing three numeric type codes, a credit, a return and a verification type,
    ''' joined by a separator and wrapped in a prefix and suffix. It is inserted into the balance
    ''' query in MostrarPagosCxCPagos and stays Nothing for owner types that Cargar does not map.
    ''' </summary>
    Dim mFiltroConceptosAbono As String
    ''' <summary>
    ''' Account state read for the loaded document. A stored 0 becomes 2, and the value 1, like an
    ''' ABONO_A_CUENTA document, switches both the grid and AccesoPosponer to the advance-payment
    ''' view.
    ''' </summary>
    Dim mEstadoCuenta As Byte = 2
    ''' <summary>
    ''' Receivable row to preselect when the grid first loads. It is filled only when the form opens
    ''' on an existing record: verification rows store it in their own column, and any other record
    ''' is itself that row.
    ''' </summary>
    Dim mIndiceCxC As Long = 0

#End Region

#Region " Sobrecargas "

#Region "Inicio"
    ''' <summary>
    ''' Only creates the designer controls. Every data-dependent setup waits for Cargar, which the
    ''' opener has to call before showing the form.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

    End Sub
#End Region

#End Region

#Region " Formulario "

    ''' <summary>
    ''' Runs the base load first, because Me.TipoObjetoPropietario and Empresa come from it. The
    ''' steps then have to stay in this order: set the context fields, build the one-time layout,
    ''' finish the load, then set the title. TituloVentana depends on the title text that
    ''' CargarFicha(0) writes.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal mIndiceDocumentoPrincipal As Long, ByVal mIndiceCliente As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, mIndiceDocumentoPrincipal, mIndiceCliente, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' The argument named mTipoCliente carries the dependency object type, not a client
        ' category, so it is cast straight to dcTipoObjeto.
        mTipoObjetoDependencia = CType(mTipoCliente, dcTipoObjeto)
        Me.mIndiceDocumentoPrincipal = mIndiceDocumentoPrincipal
        Me.mIndiceCliente = mIndiceCliente

        ' A sale account statement is handled as a sale order so the Select below gives it sale
        ' decimals and the sale filter. A purchase account statement keeps its type, which the
        ' purchase Case already lists.
        If Me.TipoObjetoPropietario = dcTipoObjeto.ESTADO_CUENTA_VENTA Then
            Me.TipoObjetoPropietario = dcTipoObjeto.PEDIDO_VENTA
        ElseIf Me.TipoObjetoPropietario = dcTipoObjeto.ESTADO_CUENTA_COMPRA Then
            Me.TipoObjetoPropietario = dcTipoObjeto.ESTADO_CUENTA_COMPRA
        End If

        ' Sale owners take the sale decimals and sale credit types. Purchase owners take the
        ' purchase ones and also reset the dependency type to PEDIDO_COMPRA, so every later
        ' purchase branch keys on that single value.
        Select Case Me.TipoObjetoPropietario
            Case dcTipoObjeto.PEDIDO_VENTA, dcTipoObjeto.COMPROBACION_VENTA, dcTipoObjeto.REMISION_VENTA, dcTipoObjeto.DEVOLUCION_VENTA
                mDecimales = _datosEmpresa.DecimalImportesVenta
                ' Concatenating the enum values converts them to their numeric text. The result is
                ' the prefix, the ABONO code, the separator, the DEVOLUCION code, the separator,
                ' the COMPROBACION code and then the suffix.
                mFiltroConceptosAbono = StringDecoder.GetString(-943615553) & dcTipoObjeto.ABONO_VENTA & StringDecoder.GetString(-943717017) & dcTipoObjeto.DEVOLUCION_VENTA & StringDecoder.GetString(-943717017) & dcTipoObjeto.COMPROBACION_VENTA & StringDecoder.GetString(-943695351)

            Case dcTipoObjeto.PEDIDO_COMPRA, dcTipoObjeto.COMPROBACION_COMPRA, dcTipoObjeto.ESTADO_CUENTA_COMPRA, dcTipoObjeto.DEVOLUCION_COMPRA
                mDecimales = _datosEmpresa.DecimalImportesCompra
                mTipoObjetoDependencia = dcTipoObjeto.PEDIDO_COMPRA
                mFiltroConceptosAbono = StringDecoder.GetString(-943615553) & dcTipoObjeto.ABONO_COMPRA & StringDecoder.GetString(-943717017) & dcTipoObjeto.DEVOLUCION_COMPRA & StringDecoder.GetString(-943717017) & dcTipoObjeto.COMPROBACION_COMPRA & StringDecoder.GetString(-943695351)

        End Select

        ' Index 0 runs the one-time setup: tab button, title text, currency and document controls,
        ' and header height.
        CargarFicha(0)

        TerminarCarga(False)
        ' TerminarCarga can close the form, for example on a load error, so nothing after it may
        ' touch controls once the form is disposed.
        If Me.IsDisposed Then Exit Sub

        'Coloca el titulo de la ventana
        TituloVentana()

        ' Builds the sidebar into the header panel first, because the client panel is then looked
        ' up by name among that panel's child controls and filled from mCliente.
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)

        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), mCliente)

    End Sub

    ''' <summary>
    ''' The base class calls this when a tab is selected. Cargando stays True while the tab is built
    ''' and filled, so change handlers can tell programmatic updates from user edits, and it is
    ''' cleared before the base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        'Marca la carga del formulario
        Me.Cargando = True

        'Carga de los controles de la Ficha
        CargarFicha(IndiceContenido)

        'Muestra los datos segun IndiceContenido
        MostrarFicha(IndiceContenido)

        'Es posible que la descarga del formulario suceda dentro de las funciones de carga.
        'O que se presente un error por lo que no seria posible seguir mostrando la informacion
        If Me.IsDisposed Then Exit Sub

        ' On tab 1 the currency and folio controls lose their own save buttons and focus moves to
        ' the document picker; tab 2 needs no extra step.
        Select Case IndiceContenido
            Case 1
                MonedaMostrar.MostrarGuardar(False)
                FolioDocumento.MostrarGuardar(False)
                DocumentoControl.DarFoco()
            Case 2
        End Select

        Me.Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

#End Region

#Region " Configuracion "

    ''' <summary>
    ''' Index 0 performs the form-wide setup and may run more than once, except for the tab button,
    ''' which is guarded by the button count. Any other index builds that tab's grid and toolbar a
    ''' single time, guarded by the tab's BotonPreparado flag.
    ''' </summary>
    Private Sub CargarFicha(ByVal IndiceFicha As Long)
        'Controla que solo se ejecute la sub una sola vez.
        If IndiceFicha = 0 Then

            'cargar solo una vez las configuraciones
            If ObtenerFichas().TotalBotones = 0 Then
                ' Adds the single tab button the form uses and hands the collection back to the
                ' base class so FichaClick can raise index 1.
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, StringDecoder.GetString(-943674868), 5, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If

            ' The translated caption ends with a fixed separator. TituloVentana cuts the title at
            ' the first occurrence of that separator, so the separator must stay in this text.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661079), 1, String.Empty) & StringDecoder.GetString(-943711179)

            ' Hides the form-level save until MostrarFicha finishes filling tab 1, where it is
            ' shown again.
            MostrarGuardar(False)

            'Control que permite asignar todos los parametros para inicializar el objeto
            MonedaMostrar.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, True)

            'Inicializa el ocx para listar un documento y agregar objetos
            DocumentoControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, Me.TipoObjetoPropietario, mIndiceCliente)

            ' Clears the floating action button's tag so no earlier action stays attached to it.
            accBoton.Tag = String.Empty

            CamposObligatorios()

            OcultarConfig()

        ElseIf Not ObtenerFichas().BotonPreparado(IndiceFicha) Then
            ' The flag is set before the tab is built, so a re-entrant call during construction
            ' skips the build instead of doing it twice.
            ObtenerFichas().BotonPreparado(IndiceFicha) = True

            Select Case IndiceFicha

                Case 1

#Region " Productos "

                    ' Rows and columns are rebuilt from scratch with layout suspended. The three
                    ' currency columns take mDecimales as their precision, so Cargar has to set it
                    ' before tab 1 is built.
                    With GridPagos
                        .Rows.Clear()
                        .Columns.Clear()
                        .SuspendLayout()

                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943691963), 2, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943706135), 4, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943673936), 1, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597260), 5, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597222), 21, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943706520), 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, mDecimales, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597214), 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, mDecimales, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597175), 10, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Moneda, mDecimales, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597157), 11, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Fecha, 0, String.Empty)

                        ' The six button columns start with no data value. DataGridView_CellClick
                        ' dispatches on their names and checks each cell's Mostrado flag before
                        ' acting.
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597139), 0, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943604574), 0, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597125), 0, 70, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597107), 0, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597092), 0, 70, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)
                        AppGlobals.AddGridColumn(Me.Nombre, GridPagos, StringDecoder.GetString(-943597076), 0, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Boton, 0, String.Empty)

                        ' These three columns exist so rows can carry values in them, but they
                        ' start hidden from the user.
                        .Columns(StringDecoder.GetString(-943597058)).Visible = False
                        .Columns(StringDecoder.GetString(-943597554)).Visible = False
                        .Columns(StringDecoder.GetString(-943626180)).Visible = False

                        .ResumeLayout()
                    End With

#End Region

            End Select

            ' The new-payment button has the same name in both branches, and BotonClick maps that
            ' name to NuevoPago; only two display arguments differ between sale and purchase.
            ' Dependency types other than these two get no new-payment button.
            AppGlobals.AddToolStripSeparator(Toolbar, StringDecoder.GetString(-943671815), String.Empty)

            Select Case mTipoObjetoDependencia
                Case dcTipoObjeto.PEDIDO_VENTA
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                Case dcTipoObjeto.PEDIDO_COMPRA
                    AppGlobals.AddToolStripButton(String.Empty, Toolbar, StringDecoder.GetString(-943663910), 42, StringDecoder.GetString(-943645498), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            End Select

            AppGlobals.AddToolStripSeparator(Toolbar, StringDecoder.GetString(-943663200), String.Empty)

            ' The button that opens the main document, and the header panel, appear only for
            ' no-owner and sale-side owners; every other owner type gets a hidden header.
            Select Case Me.TipoObjetoPropietario
                Case dcTipoObjeto.SIN_OBJETO, dcTipoObjeto.REMISION_VENTA, dcTipoObjeto.PEDIDO_VENTA, dcTipoObjeto.COMPROBACION_VENTA
                    AppGlobals.AddToolStripButton(Me.Nombre, Toolbar, StringDecoder.GetString(-943657877), 25, StringDecoder.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    ObtenerPanelCabecera().Show()
                Case Else
                    ObtenerPanelCabecera().Hide()
            End Select

            ' Reload button: BotonClick redraws the grid with balance correction, but only when a
            ' document is selected.
            AppGlobals.AddToolStripButton(String.Empty, Toolbar, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        End If

    End Sub

    Private Sub CamposObligatorios()
        ' Fixed header height used by this form's layout.
        ObtenerPanelCabecera().Height = 120
    End Sub

    ''' <summary>
    ''' Builds the summary labels in Panel5. The field keys must match the ones ActualizarCantidades
    ''' writes to, so this has to run before any total is displayed.
    ''' </summary>
    Private Sub CargarDatosCliente()
        PanelInferior.Size = New Size(110, 110)

        Dim mTabla As Control = AppGlobals.CreateTwoColumnTable(Panel5, 4)

        AppGlobals.AddLabelPair(mTabla, StringDecoder.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943653910), 2, String.Empty))
        AppGlobals.AddLabelPair(mTabla, StringDecoder.GetString(-943710164), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943653910), 4, String.Empty))

        ' A third, converted-balance label exists only when a currency is chosen and it is not the
        ' company's main currency. ActualizarCantidades checks the same condition before writing
        ' to that label.
        If MonedaMostrar.IndiceMoneda(0) > 0 And Not MonedaMostrar.MonedaPrincipal Then

            AppGlobals.AddLabelPair(mTabla, StringDecoder.GetString(-943597551), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943603826), 6, String.Empty))

        End If

        AppGlobals.FitHeaderPanel(Panel5)

    End Sub

    ''' <summary>
    ''' Returns at once if the tab is already marked loaded. Anything that needs to redraw tab 1,
    ''' such as AccesoBotonesModificados, must clear BotonCargado(1) first.
    ''' </summary>
    Private Sub MostrarFicha(ByVal IndiceFicha As Long)

        If ObtenerFichas().BotonCargado(IndiceFicha) Then
            Exit Sub
        End If

        Select Case IndiceFicha
            Case 1
                ' Makes sure the grid and toolbar exist before any data is put into them.
                CargarFicha(1)
                ObtenerFichas().BotonCargado(1) = True

                'El formulario permite cargar un PV y validar su la existencia del documento principal
                If Me.Indice > 0 Then

                    ' The form was opened on a record but no document is selected yet, so the main
                    ' document and receivable keys are looked up from that record.
                    If DocumentoControl.IndiceDocumento = 0 Then

                        Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943597530) & Me.Indice, True)
                            With rs
                                If .Rows.Count > 0 Then
                                    'Solo para pasar las primeras variables.
                                    With rs.Rows(0)
                                        mIndiceDocumentoPrincipal = CLng(.Item(StringDecoder.GetString(-943714588)))

                                        ' Verification rows keep the receivable key in a separate
                                        ' column; any other record is used as the receivable key
                                        ' directly.
                                        If CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto) = dcTipoObjeto.COMPROBACION_VENTA Or CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto) = dcTipoObjeto.COMPROBACION_COMPRA Then
                                            mIndiceCxC = CLng(.Item(StringDecoder.GetString(-943676471)))
                                        Else
                                            mIndiceCxC = Indice
                                        End If

                                    End With
                                End If
                            End With
                        End Using

                        ' If ShowExistingForm returns a window, that window already shows the main
                        ' document. This duplicate disposes itself and returns, and FichaClick
                        ' detects the disposal. Otherwise the registry entry moves from the record
                        ' key to the main document key, and Indice follows it.
                        Dim r As frmDatos
                        r = AppGlobals.ShowExistingForm(IndiceOrigen, Me.Name, Empresa, mIndiceDocumentoPrincipal)
                        If Not r Is Nothing Then
                            Me.Dispose()
                            Exit Sub
                        Else
                            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, mIndiceDocumentoPrincipal, Indice)
                            Indice = mIndiceDocumentoPrincipal
                        End If

                    End If

                ElseIf mIndiceDocumentoPrincipal > 0 Then

                    ' The same duplicate check for forms opened with a main document key but no
                    ' record of their own.
                    Dim r As frmDatos

                    r = AppGlobals.ShowExistingForm(IndiceOrigen, Me.Name, Empresa, mIndiceDocumentoPrincipal)
                    If Not r Is Nothing Then
                        Me.Dispose()
                        Exit Sub
                    Else
                        AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, mIndiceDocumentoPrincipal, Indice)
                        Indice = mIndiceDocumentoPrincipal
                    End If

                End If

                If mIndiceDocumentoPrincipal > 0 Then
                    ' A main document supplied by the opener cannot be changed here, so the
                    ' document picker loses its save button.
                    DocumentoControl.MostrarGuardar(False)
                End If

                ' In practice this adopts the main document only when the picker is still empty.
                ' Example: picker 0 and main 57 gives (True Or False) AndAlso True, so the picker
                ' becomes 57; with the picker at 12 the AndAlso fails and 12 is kept.
                If (mIndiceDocumentoPrincipal > 0 Or DocumentoControl.IndiceDocumento > 0) AndAlso DocumentoControl.IndiceDocumento = 0 Then
                    DocumentoControl.IndiceDocumento = mIndiceDocumentoPrincipal
                End If


                If DocumentoControl.IndiceDocumento > 0 Then

                    'Monedas y tipos de cambio
                    Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943597463) & CStr(DocumentoControl.IndiceDocumento), True)
                        With rs.Rows(0)

                            'Asignar variables
                            mIndiceCliente = CLng(.Item(StringDecoder.GetString(-943716875)))
                            mTipoDocumento = CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)
                            ' Assigns the currency selector from two header columns so the
                            ' conversion label and the exchange rate match the document.
                            MonedaMostrar.IndiceMoneda(CDec(.Item(StringDecoder.GetString(-943717442)))) = CLng(.Item(StringDecoder.GetString(-943703060)))
                            FolioDocumento.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto))
                            FolioDocumento.IndiceFolio = CLng(.Item(StringDecoder.GetString(-943694072)))
                            FolioDocumento.Serie = CStr(.Item(StringDecoder.GetString(-943715989)))
                            FolioDocumento.Folio = CLng(.Item(StringDecoder.GetString(-943715995)))

                            mEstadoDocumento = CType(.Item(StringDecoder.GetString(-943704759)), dcEstadoDocumento)

                        End With
                    End Using


                    'Carga los datos del cliente
                    CargarDatosCliente()

                    ActualizarCantidades()

                    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, mCliente, mIndiceCliente, True, Empresa, 0)

                    ' Preselects the receivable row found earlier; it is 0 when the form was not
                    ' opened on a record.
                    MostrarPagosCxCPagos(mIndiceCxC, True)

                    FolioDocumento.Show()
                Else

                    'switch a else para hacer una limpieza de los controles en caso de que el cargado del documento se realizo desde barra de herramientas.
                    GridPagos.Rows.Clear()

                    ' With no document selected, the currency, picker and folio are reset and the
                    ' empty grid is summed, so every total shows zero.
                    MonedaMostrar.IndiceMoneda(0) = 0

                    DocumentoControl.IndiceDocumento = 0

                    FolioDocumento.Hide()

                    'Carga los datos del cliente
                    CargarDatosCliente()

                    ActualizarCantidades()

                    CalcularLineaCXP()

                    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, mCliente, mIndiceCliente, True, Empresa, 0)

                End If

                'Se limpian contadores y se ponen en cero, necesarios para negociar cantidades con los botones de la grilla.
                mImporteTotal = 0
                mImporteBalanceTotal = 0

                ' Save is shown again now that the tab content is in place.
                MostrarGuardar(True)

        End Select

        ' Any other tab index is also marked loaded here, so it is processed only once.
        ObtenerFichas().BotonCargado(IndiceFicha) = True

        'Cambio tema y logotipo del formulario.
        LogoTipoObjeto(mTipoDocumento, 1)

    End Sub

#End Region

#Region "Funciones locales"

    ''' <summary>
    ''' Reloads the grid for the selected document. Passing True for ActualizarBalance lets it
    ''' correct stored balances first, and IndicePago picks the row to select afterwards, where 0
    ''' keeps the current selection. Which rows appear depends on the account state: advance
    ''' payments when the state is 1 or the document is an account payment, and otherwise scheduled
    ''' items, falling back to advances when there are none. Permission flags are declared for the
    ''' whole method, so their final values also decide which button columns are visible.
    ''' </summary>
    Private Sub MostrarPagosCxCPagos(ByVal IndicePago As Long, ByVal ActualizarBalance As Boolean)
        Dim mAbonoAnticipado As Boolean = False
        Dim mPermitirReprogramar As Boolean
        Dim mReradicar As Boolean = False
        Dim mExisteDevolucion As Boolean = False
        Dim mPermiteAplicar As Boolean = False
        mPermitirReprogramar = False

        ' Server time, not the local clock, decides which rows count as due.
        Dim fecha As Date = AppGlobals.Connection.HoraServidor()
        ' Sums the client's outstanding balance over the credit types in mFiltroConceptosAbono for
        ' this dependency type and company. The sum feeds the bold label.
        Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943597402) & mIndiceCliente & StringDecoder.GetString(-943666717) & CInt(mTipoObjetoDependencia) & StringDecoder.GetString(-943596792) & mFiltroConceptosAbono & StringDecoder.GetString(-943596771) & Empresa, True)
            With rs.Rows(0)

                ' An empty sum comes back as NULL and is shown as zero. Tag always holds a
                ' Decimal, because later checks read it with CDec and compare it with 0 to allow
                ' the apply action.
                If .IsNull(StringDecoder.GetString(-943597554)) Then
                    LabelValorBold.Text = Format(0, StringDecoder.GetString(-943679844) & CStr(mDecimales))
                    LabelValorBold.Tag = Decimal.Zero
                Else
                    LabelValorBold.Text = Format(CDec(.Item(StringDecoder.GetString(-943597554))), StringDecoder.GetString(-943679844) & CStr(mDecimales))
                    LabelValorBold.Tag = CDec(.Item(StringDecoder.GetString(-943597554)))
                End If

            End With
        End Using

        Dim mIndiceAbono As Integer = 0
        ' Records the current grid position in mIndiceAbono, so a reload with IndicePago 0
        ' reselects the same row.
        AppGlobals.Functions.ObtenerUltimo(GridPagos, mIndiceAbono)

        Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943604266) & CStr(DocumentoControl.IndiceDocumento) & StringDecoder.GetString(-943703518), True)
            With rs.Rows(0)

                mEstadoCuenta = CByte(.Item(StringDecoder.GetString(-943714639)))

                ' A stored 0 is treated like the default state 2, so only an explicit 1 forces the
                ' advance-payment view.
                If mEstadoCuenta = 0 Then mEstadoCuenta = 2

            End With
        End Using

        If mEstadoCuenta = 1 Or mTipoDocumento = dcTipoObjeto.ABONO_A_CUENTA Then
' Jump target for the scheduled-item branch when it finds no rows, so the user sees the advances
' instead of an empty grid.
MostrarAnticipos:
            'Visualiza solo pagos de anticipos
            Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943596741) & CStr(DocumentoControl.IndiceDocumento), True)

                GridPagos.Rows.Clear()
                ' Sets RowCount to the number of result rows, so Rows(x) exists for every index
                ' the loop assigns.
                GridPagos.RowCount = rs.Rows.Count

                Dim x As Integer = 0

                ' The advance-payment view hides four columns, including the date column created
                ' during tab setup.
                GridPagos.Columns(StringDecoder.GetString(-943596626)).Visible = False
                GridPagos.Columns(StringDecoder.GetString(-943597260)).Visible = False
                GridPagos.Columns(StringDecoder.GetString(-943596623)).Visible = False
                GridPagos.Columns(StringDecoder.GetString(-943596583)).Visible = False

                For Each r As DataRow In rs.Rows

                    'Cargar las columnas con la informacion del documento
                    With GridPagos.Rows(x).Cells

                        .Item(StringDecoder.GetString(-943596626)).Tag = 1
                        .Item(StringDecoder.GetString(-943596565)).Value = r.Item(StringDecoder.GetString(-943677366))
                        .Item(StringDecoder.GetString(-943596559)).Value = r.Item(StringDecoder.GetString(-943677372))
                        .Item(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(r.Item(StringDecoder.GetString(-943717850))))
                        .Item(StringDecoder.GetString(-943705958)).Value = CStr(r.Item(StringDecoder.GetString(-943715989))) & CStr(r.Item(StringDecoder.GetString(-943715995)))
                        .Item(StringDecoder.GetString(-943711212)).Value = r.Item(StringDecoder.GetString(-943715327))
                        .Item(StringDecoder.GetString(-943597031)).Value = r.Item(StringDecoder.GetString(-943703114))
                        ' Rounded to 6 places, the difference between the two values just placed
                        ' in the previous two cells. Example: 1500.00 and 350.25 give 1149.75.
                        .Item(StringDecoder.GetString(-943597012)).Value = Decimal.Round(CDec(r.Item(StringDecoder.GetString(-943715327))) - CDec(r.Item(StringDecoder.GetString(-943703114))), 6)

                        ' A status value of 1 marks a finished row. It shows the stored value in
                        ' its status cell with Tag 1, hides all five action buttons and is painted
                        ' in the finished color.
                        If CByte(r.Item(StringDecoder.GetString(-943700917))) = 1 Then
                            .Item(StringDecoder.GetString(-943596994)).Value = r.Item(StringDecoder.GetString(-943621123))
                            .Item(StringDecoder.GetString(-943596994)).Tag = 1

                            'Acciones permitidas cuando el Concepto esta en estado rechazado.
                            DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = False

                            'Marcar con bandera la fila.
                            MostrarEstadoVencimiento(.Item(StringDecoder.GetString(-943596559)), 3)

                        Else
                            ' Open rows show every caption first; the document type then decides
                            ' which buttons can be clicked and which captions are blanked below.
                            .Item(StringDecoder.GetString(-943596994)).Tag = 0

                            'Todas las acciones estaran autorizadas de manera normal.
                            .Item(StringDecoder.GetString(-943596992)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 13, String.Empty)
                            .Item(StringDecoder.GetString(-943596964)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 18, String.Empty)
                            .Item(StringDecoder.GetString(-943597554)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 19, String.Empty)
                            .Item(StringDecoder.GetString(-943597058)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 21, String.Empty)
                            .Item(StringDecoder.GetString(-943596583)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 22, String.Empty)


                            'Dependiendo el tipo de documento es la asignacion de acciones.
                            Select Case mTipoDocumento

                                ' Sale account statements check a separate license key for each
                                ' action. The apply action also needs a positive balance on the
                                ' bold label, and rescheduling also needs the client flag set to
                                ' 1.
                                Case dcTipoObjeto.ESTADO_CUENTA_VENTA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa)
                                    mReradicar = LicenseManager.HasPermission(StringDecoder.GetString(-943596939), Empresa)
                                    mPermiteAplicar = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    mExisteDevolucion = LicenseManager.HasPermission(StringDecoder.GetString(-943596900), Empresa)
                                    mPermitirReprogramar = mCliente.PermitirReprogramarPago = 1 And LicenseManager.HasPermission(StringDecoder.GetString(-943596891), Empresa)

                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596939), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596900), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = mCliente.PermitirReprogramarPago = 1 And LicenseManager.HasPermission(StringDecoder.GetString(-943596891), Empresa)

                                ' Account payments offer only the first action, under its own
                                ' license key; the others are disabled.
                                Case dcTipoObjeto.ABONO_A_CUENTA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943596859), Empresa)

                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596859), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = False

                                ' Purchase account statements gate four actions with one license
                                ' key and rescheduling with another; apply also needs a positive
                                ' balance. Document types not listed keep whatever the flags
                                ' already hold.
                                Case dcTipoObjeto.ESTADO_CUENTA_COMPRA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    mReradicar = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    mPermiteAplicar = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    mExisteDevolucion = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    mPermitirReprogramar = LicenseManager.HasPermission(StringDecoder.GetString(-943596822), Empresa)

                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596822), Empresa)

                            End Select

                        End If

                        'Determinar si se dibuja el boton o se oculta.
                        If mAbonoAnticipado = False Then .Item(StringDecoder.GetString(-943596992)).Value = String.Empty
                        If mReradicar = False Then .Item(StringDecoder.GetString(-943596964)).Value = String.Empty
                        If mPermiteAplicar = False Then .Item(StringDecoder.GetString(-943597554)).Value = String.Empty
                        If mExisteDevolucion = False Then .Item(StringDecoder.GetString(-943597058)).Value = String.Empty
                        If mPermitirReprogramar = False Then .Item(StringDecoder.GetString(-943596583)).Value = String.Empty

                        ' reset variable.
                        mPermitirReprogramar = False

                        ' Due date on or before today's server date marks the cell as in review
                        ' (1). Closed rows keep the finished color (3).
                        Dim fechaActividad As Date = CDate(.Item(StringDecoder.GetString(-943596559)).Value)

                        'Vencido
                        If fechaActividad.Date <= fecha.Date AndAlso CByte(r.Item(StringDecoder.GetString(-943700917))) <> 1 Then
                            'Marcar con bandera la fila.
                            MostrarEstadoVencimiento(.Item(StringDecoder.GetString(-943596559)), 1)
                        End If

                        ' Fills the caption of one more action cell with a translated text; the
                        ' same text is used in both views.
                        .Item(StringDecoder.GetString(-943602421)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 12, String.Empty)

                        ' The row Tag holds the record key. Click handlers read it as the payment
                        ' key, and the match below compares against it.
                        GridPagos.Rows(x).Tag = CLng(r.Item(StringDecoder.GetString(-943717056)))

                        'Buscar el indice de primer proceso.
                        If IndicePago = CLng(r.Item(StringDecoder.GetString(-943717056))) Then

                            ' obtener fila del indice del proceso.
                            mIndiceAbono = GridPagos.Rows(x).Index

                        End If

                    End With

                    x = x + 1

                Next

            End Using

        Else

            Dim TipoObjetoAbono As String = String.Empty
            Dim ActualizarCxC As Boolean = False

            ' Credit types for the scheduled view: sale documents list two codes joined by the
            ' separator, and purchase documents list one. Any other dependency type leaves the
            ' list empty.
            Select Case mTipoObjetoDependencia

                Case dcTipoObjeto.PEDIDO_VENTA
                    TipoObjetoAbono = dcTipoObjeto.NOTA_CREDITO_VENTA & StringDecoder.GetString(-943717017) & dcTipoObjeto.ESTADO_CUENTA_VENTA

                Case dcTipoObjeto.PEDIDO_COMPRA
                    TipoObjetoAbono = CStr(dcTipoObjeto.NOTA_CREDITO_COMPRA)

            End Select

            ' Loads the document's scheduled items restricted to those credit types.
            Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943602407) & CStr(DocumentoControl.IndiceDocumento) & StringDecoder.GetString(-943602685) & TipoObjetoAbono & StringDecoder.GetString(-943695351), True)

                GridPagos.Rows.Clear()
                GridPagos.RowCount = rs.Rows.Count

                ' With no scheduled rows, control jumps to the advance-payment block. After that
                ' block it continues after End If, so the CxC refresh below is skipped, which is
                ' correct because nothing was changed.
                If rs.Rows.Count = 0 Then GoTo MostrarAnticipos

                Dim x As Integer = 0

                For Each r As DataRow In rs.Rows

                    ' Corrections run only when the caller asks for them; ReprogramarPago passes
                    ' False to just redraw. Both checks apply only to open rows, where the status
                    ' value and the second flag are both 0.
                    If ActualizarBalance Then
                        'Si el balance no coincide con el del pedido hay que actualizar
                        If CByte(r.Item(StringDecoder.GetString(-943700917))) = 0 AndAlso CByte(r.Item(StringDecoder.GetString(-943676874))) = 0 AndAlso CDec(r.Item(StringDecoder.GetString(-943703114))) <> CDec(r.Item(StringDecoder.GetString(-943602647))) Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943604012) & CStr(Decimal.Round(CDec(r.Item(StringDecoder.GetString(-943602647))), 6)) & StringDecoder.GetString(-943703865) & CStr(CLng(r.Item(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943703518), False)
                            r.Item(StringDecoder.GetString(-943703114)) = r.Item(StringDecoder.GetString(-943602647))
                            ActualizarCxC = True
                        End If

                        'Es posible que en otras validaciones se modifica el balance y se deba actualizar la cxc
                        If CByte(r.Item(StringDecoder.GetString(-943700917))) = 0 AndAlso CByte(r.Item(StringDecoder.GetString(-943676874))) = 0 AndAlso CDec(r.Item(StringDecoder.GetString(-943703114))) < 0.05D AndAlso CDec(r.Item(StringDecoder.GetString(-943703114))) > 0 Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943602632) & CStr(CLng(r.Item(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943703518), False)
                            r.Item(StringDecoder.GetString(-943703114)) = 0
                            ActualizarCxC = True
                        End If
                    End If

                    'Cargar las columnas con la informacion del documento
                    With GridPagos.Rows(x).Cells

                        ' The type cell's Tag decides whether CalcularLineaCXP counts the row: 0
                        ' for a concept, 1 for an item. With no value in the source column, sale
                        ' account-statement rows become concepts and everything else becomes
                        ' items.
                        If CLng(r.Item(StringDecoder.GetString(-943714582))) = 0 Then
                            'Cargar el tipo de objeto segun el tipo de documento
                            Select Case CType(r.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)

                                Case dcTipoObjeto.ESTADO_CUENTA_VENTA
                                    .Item(StringDecoder.GetString(-943673936)).Value = StringDecoder.GetString(-943602588)
                                    .Item(StringDecoder.GetString(-943673936)).Tag = 0  '0 = Concepto / 1 = Item.

                                Case Else
                                    .Item(StringDecoder.GetString(-943673936)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 11)
                                    .Item(StringDecoder.GetString(-943673936)).Tag = 1  '0 = Concepto / 1 = Item.

                            End Select
                        Else
                            .Item(StringDecoder.GetString(-943673936)).Value = r.Item(StringDecoder.GetString(-943714582))
                            .Item(StringDecoder.GetString(-943673936)).Tag = 1  '0 = Concepto / 1 = Item.
                        End If

                        .Item(StringDecoder.GetString(-943596565)).Value = r.Item(StringDecoder.GetString(-943677366))
                        .Item(StringDecoder.GetString(-943596559)).Value = r.Item(StringDecoder.GetString(-943677372))
                        .Item(StringDecoder.GetString(-943626180)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(r.Item(StringDecoder.GetString(-943717850))))
                        .Item(StringDecoder.GetString(-943705958)).Value = CStr(r.Item(StringDecoder.GetString(-943715989))) & CStr(r.Item(StringDecoder.GetString(-943715995)))
                        .Item(StringDecoder.GetString(-943711212)).Value = r.Item(StringDecoder.GetString(-943715327))
                        .Item(StringDecoder.GetString(-943597031)).Value = r.Item(StringDecoder.GetString(-943703114))
                        .Item(StringDecoder.GetString(-943597012)).Value = Decimal.Round(CDec(r.Item(StringDecoder.GetString(-943715327))) - CDec(r.Item(StringDecoder.GetString(-943703114))), 6)

                        'Documentos pendientes con saldo menor a la unidad.
                        If CDec(r.Item(StringDecoder.GetString(-943703114))) < 1 And CByte(r.Item(StringDecoder.GetString(-943700917))) = 0 Then

                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943604012) & CStr(Decimal.Zero) & StringDecoder.GetString(-943602576) & CStr(CLng(r.Item(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943703518), False)
                            r.Item(StringDecoder.GetString(-943700917)) = 1

                        End If

                        'Muestra las acciones que se pueden realizar con el documento.
                        If CByte(r.Item(StringDecoder.GetString(-943700917))) = 1 Then
                            .Item(StringDecoder.GetString(-943596994)).Value = r.Item(StringDecoder.GetString(-943621123))
                            .Item(StringDecoder.GetString(-943596994)).Tag = 1

                            DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = False
                            DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = False

                            'Marcar con bandera la fila.
                            MostrarEstadoVencimiento(.Item(StringDecoder.GetString(-943596559)), 3)
                        Else

                            ' Open rows follow the same permission rules as the advance-payment
                            ' view. In this view, purchase returns do not depend on the balance
                            ' for the flag.
                            .Item(StringDecoder.GetString(-943596992)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 13, String.Empty)
                            .Item(StringDecoder.GetString(-943596964)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 18, String.Empty)
                            .Item(StringDecoder.GetString(-943597058)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 21, String.Empty)
                            .Item(StringDecoder.GetString(-943597554)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 19, String.Empty)
                            .Item(StringDecoder.GetString(-943596583)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 22, String.Empty)

                            'Dependiendo el tipo de documento es la asignacion de acciones.
                            Select Case mTipoDocumento

                                Case dcTipoObjeto.ESTADO_CUENTA_VENTA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa)
                                    mReradicar = LicenseManager.HasPermission(StringDecoder.GetString(-943596939), Empresa)
                                    mExisteDevolucion = LicenseManager.HasPermission(StringDecoder.GetString(-943596900), Empresa)
                                    mPermiteAplicar = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    mPermitirReprogramar = mCliente.PermitirReprogramarPago = 1 And LicenseManager.HasPermission(StringDecoder.GetString(-943596891), Empresa)

                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596939), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596900), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596946), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = mCliente.PermitirReprogramarPago = 1 And LicenseManager.HasPermission(StringDecoder.GetString(-943596891), Empresa)

                                Case dcTipoObjeto.ABONO_A_CUENTA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943596859), Empresa)

                                    'Mostrar ocultar botones opcionales
                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596859), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = False
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = False

                                Case dcTipoObjeto.ESTADO_CUENTA_COMPRA

                                    mAbonoAnticipado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    mReradicar = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    mPermiteAplicar = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    mExisteDevolucion = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    mPermitirReprogramar = LicenseManager.HasPermission(StringDecoder.GetString(-943596822), Empresa)

                                    DirectCast(.Item(StringDecoder.GetString(-943596992)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943596964)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597058)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa)
                                    DirectCast(.Item(StringDecoder.GetString(-943597554)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943604596), Empresa) And CDec(LabelValorBold.Tag) > 0
                                    DirectCast(.Item(StringDecoder.GetString(-943596583)), DataGridViewDisableButtonCell).Mostrado = LicenseManager.HasPermission(StringDecoder.GetString(-943596822), Empresa)

                            End Select

                        End If

                        'Determinar si se dibuja el boton o se oculta.
                        If mAbonoAnticipado = False Then .Item(StringDecoder.GetString(-943596992)).Value = String.Empty
                        If mReradicar = False Then .Item(StringDecoder.GetString(-943596964)).Value = String.Empty
                        If mExisteDevolucion = False Then .Item(StringDecoder.GetString(-943597058)).Value = String.Empty
                        If mPermiteAplicar = False Then .Item(StringDecoder.GetString(-943597554)).Value = String.Empty
                        If mPermitirReprogramar = False Then .Item(StringDecoder.GetString(-943596583)).Value = String.Empty

                        ' Due dates on or before the server's date are colored as in review unless
                        ' the row is finished.
                        Dim fechaActividad As Date = CDate(.Item(StringDecoder.GetString(-943596559)).Value)

                        'Vencido
                        If fechaActividad.Date <= fecha.Date AndAlso CByte(r.Item(StringDecoder.GetString(-943700917))) <> 1 Then
                            'Marcar con bandera la fila.
                            MostrarEstadoVencimiento(.Item(StringDecoder.GetString(-943596559)), 1)
                        End If

                        .Item(StringDecoder.GetString(-943602421)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943595951), 12, String.Empty)

                        GridPagos.Rows(x).Tag = CLng(r.Item(StringDecoder.GetString(-943717056)))

                        'Buscar el indice de primer proceso.
                        If IndicePago = CLng(r.Item(StringDecoder.GetString(-943717056))) Then

                            ' obtener fila del indice del proceso.
                            mIndiceAbono = GridPagos.Rows(x).Index

                        End If

                    End With

                    x = x + 1

                Next

            End Using

            ' If any balance was rewritten, the change is reported through the same save path used
            ' when a payment child window saves.
            If ActualizarCxC Then
                Pago_VentanaGuardado(0, False)
            End If

        End If

        ' Column visibility follows the flags left by the last row processed, not a combination of
        ' all rows. An empty grid leaves them at their starting value of False.
        GridPagos.Columns(StringDecoder.GetString(-943596992)).Visible = mAbonoAnticipado
        GridPagos.Columns(StringDecoder.GetString(-943596964)).Visible = mReradicar
        GridPagos.Columns(StringDecoder.GetString(-943596583)).Visible = mPermitirReprogramar

        AppGlobals.Functions.SeleccionarUltimo(GridPagos, mIndiceAbono)

        ' Totals are always rebuilt from the new grid content, whichever view was loaded.
        CalcularLineaCXP()

    End Sub


    ''' <summary>
    ''' Colors one cell by process state: 0 keeps the default style, 1 is in review, 2 is denied and
    ''' 3 is finished. Selection colors match the normal ones so a selected row still shows its
    ''' state.
    ''' </summary>
    Private Sub MostrarEstadoVencimiento(ByVal Cel As DataGridViewCell, ByVal id As Byte)

        Select Case id

            Case 0 ' vivo (En blanco).

            Case 1 ' En revision.

                Cel.Style.BackColor = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                Cel.Style.SelectionBackColor = AppGlobals.ColorPalette.ProcesoEnRevision(False)
                Cel.Style.ForeColor = AppGlobals.ColorPalette.ProcesoEnRevision(True)
                Cel.Style.SelectionForeColor = AppGlobals.ColorPalette.ProcesoEnRevision(True)


            Case 2 ' Denegado.
                Cel.Style.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                Cel.Style.SelectionBackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                Cel.Style.ForeColor = AppGlobals.ColorPalette.ProcesoDenegado(True)
                Cel.Style.SelectionForeColor = AppGlobals.ColorPalette.ProcesoDenegado(True)


            Case 3 ' Terminado.

                Cel.Style.BackColor = AppGlobals.ColorPalette.ProcesoTerminado(False)
                Cel.Style.SelectionBackColor = AppGlobals.ColorPalette.ProcesoTerminado(False)
                Cel.Style.ForeColor = AppGlobals.ColorPalette.ProcesoTerminado(True)
                Cel.Style.SelectionForeColor = AppGlobals.ColorPalette.ProcesoTerminado(True)

        End Select

    End Sub

    Protected Overrides Sub TituloVentana()
        ' Keeps the title up to the first separator and appends the separator, the folio, a second
        ' separator and the client name. Example: if the separator starts at position 8, the first
        ' 7 characters are kept. The separator must already be in the title, as CargarFicha(0)
        ' puts it there.
        Me.Text = Me.Text.Substring(0, (InStr(Me.Text, StringDecoder.GetString(-943711179)) - 1)) & StringDecoder.GetString(-943711179) & FolioDocumento.SerieFolio & StringDecoder.GetString(-943680817) & mCliente.RazonSocial

    End Sub
    'Muestra los botones disponibles 
    Private Sub ModoConsulta(ByVal BDirecto As Boolean) Handles DocumentoControl.GeneralHabilitado, DocumentoControl.GeneralHabilitado

        ' Passes the document control's enable or disable request to the form's general controls.
        GeneralHabilitado(BDirecto)

    End Sub

    Private Sub AccesoBotonesModificados(ByVal Clave As Object, ByVal Cancelar As Boolean) Handles FolioDocumento.Modificado, MonedaMostrar.Modificado, DocumentoControl.Modificado

        ' Dispatches on the name of the control that raised the change, so Clave must be a
        ' Control. One name does nothing. Another forces tab 1 to reload by clearing its loaded
        ' flag. Any other control selects tab 1 and sends a fixed key sequence.
        Select Case CType(Clave, Control).Name

            Case StringDecoder.GetString(-943654902)

            Case StringDecoder.GetString(-943595897)
                ObtenerFichas().BotonCargado(1) = False
                MostrarFicha(1)
                DocumentoControl.DarFoco()

            Case Else
                ObtenerFichas().BotonSeleccionado(False, False) = 1
                SendKeys.Send(StringDecoder.GetString(-943681823))

        End Select

    End Sub

    Private Sub AccesoLimpiarrBarraMenu(ByVal sender As Object, ByVal e As EventArgs) Handles FolioDocumento.Enter, MonedaMostrar.Enter, DocumentoControl.Enter
        ' Hides the floating action button whenever focus enters one of the header controls, so it
        ' never points at a stale target.
        Me.accBoton.Hide()
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' The grid's rows and columns are removed before the base clears the rest; CargarFicha(1)
        ' recreates the columns.
        GridPagos.Rows.Clear()
        GridPagos.Columns.Clear()

        MyBase.BorrarPrincipal()

    End Sub

    Private Sub AccesoLimpiarBarraMenu(ByVal sender As Object, ByVal e As EventArgs) Handles PanelCabecera.Leave
        ' Also hides the floating button when focus leaves the header panel.
        Me.accBoton.Hide()

    End Sub

    Protected Sub CalcularLinea(ByVal Linea As Integer)
    End Sub

    ''' <summary>
    ''' Re-sums the amount and balance columns over rows whose type cell has Tag 1. Example: rows
    ''' (1000, 400, Tag 1), (500, 0, Tag 1) and (200, 200, Tag 0) give 1500 and 400. The result is
    ''' then shown through ActualizarCantidades.
    ''' </summary>
    Private Sub CalcularLineaCXP()
        Dim r As DataGridViewRow

        mImporteTotal = 0
        mImporteBalanceTotal = 0

        For Each r In GridPagos.Rows
            If CByte(r.Cells(StringDecoder.GetString(-943673936)).Tag) = 1 Then
                mImporteTotal = mImporteTotal + CDec(r.Cells(StringDecoder.GetString(-943706520)).Value)
                mImporteBalanceTotal = mImporteBalanceTotal + CDec(r.Cells(StringDecoder.GetString(-943597214)).Value)
            End If
        Next

        ActualizarCantidades()

    End Sub

    Private Sub ActualizarCantidades()

        ' Both totals use the same format prefix followed by mDecimales, so they match the grid's
        ' precision.
        AppGlobals.SetFieldText(Panel5, StringDecoder.GetString(-943706520), Format(mImporteTotal, StringDecoder.GetString(-943679844) & CStr(mDecimales)))
        AppGlobals.SetFieldText(Panel5, StringDecoder.GetString(-943710164), Format(mImporteBalanceTotal, StringDecoder.GetString(-943679844) & CStr(mDecimales)))

        If MonedaMostrar.IndiceMoneda(0) > 0 And Not MonedaMostrar.MonedaPrincipal Then

            '1/ tipo de cambio
            AppGlobals.SetFieldText(Panel5, StringDecoder.GetString(-943597551), Format(mImporteBalanceTotal / MonedaMostrar.TipoCambio, StringDecoder.GetString(-943679844) & CStr(mDecimales)))

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Fixed key that identifies this form to the translation, toolbar and grid-column helpers.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943717432)
        End Get
    End Property

#Region " Acciones Click "

    ''' <summary>
    ''' Dispatches toolbar buttons by name. One opens NuevoPago. One opens the main document's form
    ''' after reading its type from the database. The reload button redraws the grid with
    ''' corrections and no target row. The base handler always runs last.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        If Me.IsDisposed Then Exit Sub

        Select Case mNombre

            Case StringDecoder.GetString(-943663910)
                NuevoPago()


            Case StringDecoder.GetString(-943657877)

                Dim TipoDocumento As dcTipoObjeto

                Using rsCheck As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943602537) & CStr(mIndiceDocumentoPrincipal), True)

                    TipoDocumento = CType(rsCheck.Rows(0).Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)

                End Using

                AppGlobals.OpenFormByName(StringDecoder.GetString(-943674845), Empresa, mIndiceDocumentoPrincipal, TipoDocumento, 0, mIndiceCliente, 0, dcTipoObjeto.SIN_OBJETO, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case StringDecoder.GetString(-943648226)
                If DocumentoControl.IndiceDocumento > 0 Then MostrarPagosCxCPagos(0, True)

        End Select

        MyBase.BotonClick(mNombre, IndiceContenido)

    End Sub

    ''' <summary>
    ''' Header clicks, which have a negative row index, are ignored. Each action column returns
    ''' early when the clicked cell's Mostrado is False, so hidden actions stay inert even if
    ''' clicked. The row Tag supplies the record key.
    ''' </summary>
    Private Sub DataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridPagos.CellClick

        If e.RowIndex < 0 Then Exit Sub

        With GridPagos

            Select Case .Columns(e.ColumnIndex).Name

                ' Chooses the sale or purchase verification type for the new credit from the
                ' dependency type; any other dependency type does nothing.
                Case StringDecoder.GetString(-943604574)

                    If Not DirectCast(GridPagos.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then

                        Exit Sub

                    End If

                    Select Case mTipoObjetoDependencia

                        Case dcTipoObjeto.PEDIDO_VENTA
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.COMPROBACION_VENTA)

                        Case dcTipoObjeto.PEDIDO_COMPRA
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.COMPROBACION_COMPRA)

                    End Select

                Case StringDecoder.GetString(-943597139)

                    If Not DirectCast(GridPagos.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then

                        Exit Sub

                    End If

                    ' Opens the detail window for the clicked row's record.
                    AccesoPosponer(CLng(.Rows(e.RowIndex).Tag))


                Case StringDecoder.GetString(-943597125)

                    If Not DirectCast(GridPagos.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then

                        Exit Sub

                    End If

                    Select Case mTipoObjetoDependencia

                        Case dcTipoObjeto.PEDIDO_VENTA
                            ' The return action passes the sale or purchase return type in the
                            ' same way.
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.DEVOLUCION_VENTA)

                        Case dcTipoObjeto.PEDIDO_COMPRA
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.DEVOLUCION_COMPRA)

                    End Select

                Case StringDecoder.GetString(-943597107)


                ' The charge-note action passes the sale or purchase charge type.
                Case StringDecoder.GetString(-943597092)

                    If Not DirectCast(GridPagos.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then

                        Exit Sub

                    End If

                    Select Case mTipoObjetoDependencia

                        Case dcTipoObjeto.PEDIDO_VENTA
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.NOTA_CARGO_VENTA)

                        Case dcTipoObjeto.PEDIDO_COMPRA
                            AccesoAbono(CLng(.Rows(e.RowIndex).Tag), CByte(.Rows(e.RowIndex).Cells(StringDecoder.GetString(-943597157)).Tag), dcTipoObjeto.NOTA_CARGO_COMPRA)

                    End Select

                Case StringDecoder.GetString(-943597076)

                    If Not DirectCast(GridPagos.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then

                        Exit Sub

                    End If

                    ' Reschedules the selected row; AccesoReabrir reads the selection rather than
                    ' the clicked cell.
                    AccesoReabrir()

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Ignores a missing key and finished rows, which have status 1. The child window acts as a
    ''' dialog while this form stays responsive: it is shown owned and modeless, this form's
    ''' controls are disabled, and messages are pumped until it reports it has closed.
    ''' </summary>
    Private Sub AccesoAbono(ByVal IndicePago As Long, ByVal EstadoPago As Byte, ByVal TipoAbono As dcTipoObjeto)

        If IndicePago = 0 Then Exit Sub
        If EstadoPago = 1 Then Exit Sub

        Using frmAbono As New frm_dcPagoPagar
            With frmAbono
                ' Forwards the child's save notifications while it is open; the handler is removed
                ' before disposal so the disposed form keeps no link to this one.
                AddHandler .VentanaGuardado, AddressOf Pago_VentanaGuardado
                .Cargar(0, Empresa, CLng(TipoAbono), IndicePago, 0, 0, mTipoObjetoDependencia, LineaFlujoTrabajo)

                AppGlobals.Functions.CentrarForma(Me, frmAbono)

                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)

                ' The DoEvents loop keeps both windows painting and responsive. The short sleep
                ' keeps the wait from using a full core.
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                GeneralHabilitado(True)

                RemoveHandler .VentanaGuardado, AddressOf Pago_VentanaGuardado

            End With
        End Using

        ' Reloads the grid with corrections after the child closes, because the new credit changes
        ' balances.
        MostrarPagosCxCPagos(0, True)

    End Sub

    Private Sub Pago_VentanaGuardado(ByVal mIndice As Long, ByVal mNuevo As Boolean)
        ' Passes a child window's save, or an internal balance correction, to the base save
        ' handling.
        Guardado(mIndice, mNuevo)
    End Sub

    Private Sub AccesoPosponer(ByVal IndicePago As Long)

        If IndicePago = 0 Then Exit Sub
        Using frmAbono As New frm_dcPagoDetalle
            ' Advance-payment rows open the detail with the document's own type and no client;
            ' scheduled rows use the sale or purchase credit-note type and the client. Any other
            ' dependency type leaves the window unloaded.
            If mEstadoCuenta = 1 Or mTipoDocumento = dcTipoObjeto.ABONO_A_CUENTA Then
                frmAbono.Cargar(IndicePago, Empresa, CLng(mTipoDocumento), 0, 0, 0, mTipoObjetoDependencia, LineaFlujoTrabajo)
            Else
                Select Case mTipoObjetoDependencia
                    Case dcTipoObjeto.PEDIDO_VENTA
                        frmAbono.Cargar(IndicePago, Empresa, CLng(dcTipoObjeto.NOTA_CREDITO_VENTA), 0, mIndiceCliente, 0, mTipoObjetoDependencia, LineaFlujoTrabajo)
                    Case dcTipoObjeto.PEDIDO_COMPRA
                        frmAbono.Cargar(IndicePago, Empresa, CLng(dcTipoObjeto.NOTA_CREDITO_COMPRA), 0, mIndiceCliente, 0, mTipoObjetoDependencia, LineaFlujoTrabajo)
                End Select
            End If


            AppGlobals.Functions.CentrarForma(Me, frmAbono)

            frmAbono.ShowInTaskbar = False
            frmAbono.Show(Me)


            GeneralHabilitado(False)

            Do While frmAbono.Abierto
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop

            ' The grid reloads, targeting the receivable row, before the form is re-enabled, and
            ' only when a document is still selected.
            If DocumentoControl.IndiceDocumento > 0 Then
                MostrarPagosCxCPagos(mIndiceCxC, True)
            End If

            GeneralHabilitado(True)

        End Using
    End Sub

    ''' <summary>
    ''' Needs a selected row. The detail column opens the detail window, and any other column opens
    ''' the row's source document.
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridPagos.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub
        If GridPagos.SelectedRows.Count = 0 Then Exit Sub

        With GridPagos

            Select Case .Columns(e.ColumnIndex).Name

                Case StringDecoder.GetString(-943597139)
                    AccesoPosponer(CLng(GridPagos.SelectedRows(0).Tag))

                Case Else
                    CargarDocumento()

            End Select

        End With

    End Sub

    Public Sub CargarDocumento()
        ' Uses the key of the grid's current item; 0 means nothing usable is selected.
        Dim mIndice As Long = AppGlobals.Functions.ItemID(GridPagos)
        Dim TipoObjeto As dcTipoObjeto

        If mIndice = 0 Then Exit Sub

        Using rsComprobacion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943602484) & CStr(mIndice), True)
            With rsComprobacion.Rows(0)
                TipoObjeto = CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto)
                ' The main document key is updated even when the type below matches no case and no
                ' form opens.
                Me.mIndiceDocumentoPrincipal = CLng(.Item(StringDecoder.GetString(-943714588)))
            End With
        End Using

        Select Case TipoObjeto

            ' Both credit-note types open the same form, while sale account statements open the
            ' form the toolbar uses for the main document. Other types open nothing.
            Case dcTipoObjeto.NOTA_CREDITO_VENTA
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), Empresa, mIndice, TipoObjeto, 0, mIndiceCliente, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case dcTipoObjeto.ESTADO_CUENTA_VENTA
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943674845), Empresa, mIndice, TipoObjeto, 0, mIndiceCliente, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

            Case dcTipoObjeto.NOTA_CREDITO_COMPRA
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), Empresa, mIndice, TipoObjeto, 0, mIndiceCliente, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

        End Select

    End Sub

    Private Sub NuevoPago()

        ' A new payment needs a client, and the client key is passed as the record to open along
        ' with the dependency type.
        If mIndiceCliente = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, mIndiceCliente, mTipoObjetoDependencia, 0, 0, 0, dcTipoObjeto.SIN_OBJETO, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    Private Sub AccesoReabrir()
        Dim mIndice As Long = AppGlobals.Functions.ItemID(GridPagos)

        If mIndice = 0 Then Exit Sub
        If GridPagos.SelectedRows.Count = 0 Then Exit Sub

        Dim mFila As Integer = GridPagos.SelectedRows(0).Index
        Dim FechaVencimiento As Date = CDate(GridPagos.SelectedRows(0).Cells(StringDecoder.GetString(-943596559)).Value)
        Dim FechaProgramada As Date = CDate(GridPagos.SelectedRows(0).Cells(StringDecoder.GetString(-943596565)).Value)
        Dim FechaServidor As Date = AppGlobals.Connection.HoraServidor()

        'No se puede reprogramar a una fecha anterior a la actual.
        If FechaProgramada.Date < FechaServidor.Date Then
            FechaProgramada = FechaServidor.Date
        End If

        Using frmPosponer As New frm_flPosponerActividad
            With frmPosponer
                Dim LineaFlujo As clsLineaFlujoTrabajo = Nothing

                ' The record's workflow line is built from its stored line key, the record key and
                ' its object type.
                Using rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943602440) & CStr(mIndice), True)
                    With rs.Rows(0)
                        LineaFlujo = New clsLineaFlujoTrabajo(CLng(rs.Rows(0).Item(StringDecoder.GetString(-943717844))), mIndice, CType(.Item(StringDecoder.GetString(-943717850)), dcTipoObjeto), AppGlobals.Connection)
                    End With
                End Using

                If Not LineaFlujo.SinProceso Then

                    ' For workflow models other than sale account statements and account payments,
                    ' the query may find a more specific line. That line replaces the first one,
                    ' and the first is disposed.
                    If Not (LineaFlujo.TipoDocumentoModelo = dcTipoObjeto.ESTADO_CUENTA_VENTA) And Not (LineaFlujo.TipoDocumentoModelo = dcTipoObjeto.ABONO_A_CUENTA) Then
                        Using rsLinea As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943601900) & LineaFlujo.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943683477) & LineaFlujo.IndiceDocumentoModelo & StringDecoder.GetString(-943683459) & CInt(LineaFlujo.TipoDocumentoModelo) & StringDecoder.GetString(-943601802), True)
                            If rsLinea.Rows.Count > 0 Then
                                LineaFlujo.Dispose()
                                LineaFlujo = New clsLineaFlujoTrabajo(CLng(rsLinea.Rows(0).Item(StringDecoder.GetString(-943717056))), AppGlobals.Connection)
                            End If
                        End Using
                    End If

                    ' If the replacement has no process, the reschedule dialog is disposed without
                    ' being shown.
                    If Not LineaFlujo.SinProceso Then
                        .Cargar(Empresa, LineaFlujo, acTipoActividad.Reprogramar, FechaProgramada, mIndice)
                        AppGlobals.Functions.CentrarForma(Me, frmPosponer)
                        .ShowInTaskbar = False
                        .Show(Me)
                        ' Subscribing after Show still catches the event, because it can only fire
                        ' while the loop below pumps messages.
                        AddHandler .Reprogramado, AddressOf ReprogramarPago

                        GeneralHabilitado(False)

                        Do While .Abierto
                            System.Windows.Forms.Application.DoEvents()
                            System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        Loop

                        RemoveHandler .Reprogramado, AddressOf ReprogramarPago
                        GeneralHabilitado(True)
                    Else
                        .Dispose()
                    End If

                Else
                    ' A record with no workflow process still gets the reschedule dialog, built
                    ' from the original line.
                    .Cargar(Empresa, LineaFlujo, acTipoActividad.Reprogramar, FechaProgramada, mIndice)
                    AppGlobals.Functions.CentrarForma(Me, frmPosponer)
                    .ShowInTaskbar = False
                    .Show(Me)
                    AddHandler .Reprogramado, AddressOf ReprogramarPago

                    GeneralHabilitado(False)

                    Do While .Abierto
                        System.Windows.Forms.Application.DoEvents()
                        System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                    Loop

                    RemoveHandler .Reprogramado, AddressOf ReprogramarPago
                    GeneralHabilitado(True)
                End If
                ' The workflow line, whichever one ended up in use, is disposed once the dialog
                ' has closed.
                LineaFlujo.Dispose()
            End With
        End Using

    End Sub

    Private Sub ReprogramarPago(ByVal Fecha As Date)
        ' Takes the key from the grid's selection when the event fires; a key below 1 means
        ' nothing to update.
        Dim mIndice As Long = AppGlobals.Functions.ItemID(GridPagos)

        If mIndice < 1 Then Exit Sub

        ' Stores the new date in the database's date-time text format for that record.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943601770) & AppGlobals.Functions.FechaHoraMySQL(Fecha, True) & StringDecoder.GetString(-943703865) & CStr(mIndice) & StringDecoder.GetString(-943703518), False)

        ' Redraws without balance corrections and without a target row, so the current selection
        ' is kept.
        MostrarPagosCxCPagos(0, False)

    End Sub

    Private Sub frm_dcPago_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    End Sub


#End Region

End Class
