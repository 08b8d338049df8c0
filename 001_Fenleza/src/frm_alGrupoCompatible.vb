' Edits one group record of the product type passed in at load time, on top of the shared
' product/service form. Load, tab clicks, edits, cancel and save all go through the same per-tab
' flags from ObtenerFichas: BotonPreparado, BotonCargado and BotonModificando. On a save, the main
' row is written first, then the tab and index rows, then a link row whose key goes into
' mIndicePadre, and finally the lines held by fraPadre. The form's Cargando flag is raised around
' programmatic loads so that change handlers do not mark tab 1 as modified. BotonClick handles the
' toolbar buttons, one of which runs statements over every line in fraPadre under a confirmation
' prompt.
Imports System
Imports System.Windows.Forms

Imports DrataLor
Imports DrataLor.Estructuras
Imports objFichas
Imports objCaptura.Captura


Public Class frm_alGrupoCompatible
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Key of the link row, read in CargarFichas or written in GuardarFichas, and handed to
    ''' fraPadre.LoadLines and SaveLines; it stays 0 until one of those sets it, so a new record
    ''' works with 0.
    ''' </summary>
    Private mIndicePadre As Long = 0

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The base Cargar runs first, then TipoProducto is set from Opcion1 before PrepararFichas(0),
    ''' because that setup passes TipoProducto to the text builders and to ocxCapacidadUtilizada's
    ''' owner form.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        'Cargar el indicador de si es catalogo o almacen
        Me.TipoProducto = Opcion1
        ' Index 0 is the one-time setup branch that builds the title bar, toolbar and first tab
        ' button and starts ocxCapacidadUtilizada.
        Me.PrepararFichas(0)
        Me.ObtenerPanelCabecera().Height = 65
        Me.TerminarCarga(False)
        Me.txtNombreGrupo.CharacterCasing = CharacterCasing.Upper
        TituloVentana(Me.txtReferencia)
        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 2)
        CambiarTitulo(Me.txtReferencia)
        CambiarTitulo(Me.txtNombreGrupo)
        LogoTipoObjeto(Me.TipoProducto, 1)
    End Sub
    ''' <summary>
    ''' Cargando is raised around prepare and load so that Texto_TextChanged and
    ''' chkGeneral_CheckedChanged ignore the values written by CargarFichas; the base handler is
    ''' called only after loading ends.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True                                                     'Indicar que se esta cargando
        PrepararFichas(IndiceContenido)                                'Preparar la ficha de los datos)
        CargarFichas(IndiceContenido)                                       'Cargar la ficha de datos
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Me.txtNombreGrupo, False)
        End Select
        Cargando = False                                                    'Terminar de cargar
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' For index 0 it does whole-form setup; for any other index it only sets BotonPreparado, and a
    ''' second call for the same index returns at once, so the flag makes the work run once per tab.
    ''' </summary>
    Private Sub PrepararFichas(ByVal IndiceContenido As Long)
        If IndiceContenido = 0 Then
            Call BotonGeneral()
            '-------------------------------------------------------------
            'Barra de Titulo de Contenido
            '-------------------------------------------------------------
            AppGlobals.AddToolStripSeparator(Me.BsTitulo1, StringDecoder.GetString(-943682002), String.Empty)
            '-------------------------------------------------------------
            'Barra de Botones de Contenido
            '-------------------------------------------------------------
            AppGlobals.AddToolStripButton(Me.Nombre, Me.BsTitulo1, StringDecoder.GetString(-943666877), 1, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            '-------------------------------------------------------------
            'Mensaje en el primer boton
            '-------------------------------------------------------------
            If Me.ObtenerFichas().TotalBotones = 0 Then
                ' The tab button is added only when no buttons exist yet, so repeated setup cannot
                ' add a second one; the collection is read, changed and written back with
                ' EstablecerFichas.
                Dim mFichas As objFichas.Fichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                Me.EstablecerFichas(mFichas)
            End If

            '-------------------------------------------------------------
            'Cargar una seria de datos dentro del control que muestra texto
            'Mostrar el nombre del objeto que se esta capturando
            '-------------------------------------------------------------
            Me.chkGeneral.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943666836), TipoProducto, String.Empty)
            Me.lblNombreGrupo.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943692747), TipoProducto, String.Empty)
            ' The window title is the localized text followed by one more decoded string joined
            ' with &.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943672299), StringDecoder.GetString(-943672299), TipoProducto, String.Empty) & StringDecoder.GetString(-943711179)
            '-------------------------------------------------------------
            Call MostrarGuardar(False)

            'Cargar los indices predeterminados
            With ocxCapacidadUtilizada
                ' The control gets the shared connection, the company and the company's
                ' exchange-rate decimals setting before any currency index is assigned to it.
                .Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            End With

            '-------------------------------------------------------------
            ' Mostrar los datos
            '-------------------------------------------------------------
            Me.accBoton.Tag = String.Empty
            AppGlobals.BuildToolbar(Me.BsTitulo1, True, False, False, False, True, False, False, True, AddressOf BarraBotonClick, False, False)

            '-------------------------------------------------------------
        Else
            ' Repeat calls for an already prepared tab stop here, so the flag below is set only
            ' once.
            If Me.ObtenerFichas().BotonPreparado(IndiceContenido) Then Exit Sub
            Me.ObtenerFichas().BotonPreparado(IndiceContenido) = True
        End If

    End Sub
    ''' <summary>
    ''' Returns at once when the tab is already loaded; Cancelar clears that flag to force a reload.
    ''' A new record always fills tab 1, whatever index is passed.
    ''' </summary>
    Private Sub CargarFichas(ByVal IndiceContenido As Long)

        If Me.ObtenerFichas().BotonCargado(IndiceContenido) = True Then Exit Sub


        If Me.Nuevo Then
            Me.ocxCapacidadUtilizada.IndiceMoneda() = 0
            Me.chkGeneral.Checked = True
            Me.PrepararFichas(1)
            ' Tab 1 is marked loaded but not modified, so Guardar on an untouched new record exits
            ' before any database work.
            Me.ObtenerFichas().BotonModificando(1) = False
            Me.ObtenerFichas().BotonCargado(1) = True

            '-------------------------------------------------------------
            Me.BloqueoPorUso = False
            ' A new record has no link row yet, so fraPadre is loaded for the company and product
            ' type, the code box is set to zero formatted as numeric with the argument 6, and
            ' lines are loaded with all keys 0.
            Me.fraPadre.LoadWindow(Me.Empresa, _datosEmpresa, Me.ocxCapacidadUtilizada, Me.BloqueoPorUso, 0, 0, Me.TipoProducto)
            Me.fraPadre.ProductCodeBox.Text = AppGlobals.Functions.Formato(0, tvTipoCampo.Numerico, 6, True, False)
            Me.fraPadre.LoadLines(0, 0, 0, 0)
            '-------------------------------------------------------------
            Call Me.MostrarGuardar(True)
            '-------------------------------------------------------------

        Else

            '-------------------------------------------------------------
            ' Datos Principales
            '-------------------------------------------------------------
            Select Case IndiceContenido
                Case 1
                    ' Reads the main row by Me.Indice and fills the window fields; Rows(0) expects
                    ' at least one row, so an empty result throws here.
                    Using mDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666821) & Me.Indice, True)
                        Call AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, mDatos, StringDecoder.GetString(-943666786), False)
                        With mDatos.Rows(0)
                            Me.ocxCapacidadUtilizada.IndiceMoneda() = .Item(StringDecoder.GetString(-943666773))
                        End With
                    End Using
                    '-------------------------------------------------------------

                    Using mbase As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666779) & Me.Indice & StringDecoder.GetString(-943666717) & CStr(Me.TipoProducto) & StringDecoder.GetString(-943682064) & Me.Empresa, True)
                        ' mIndicePadre is replaced only when a link row is found; otherwise it
                        ' keeps its earlier value, 0 on a form that has never loaded or saved one.
                        If mbase.Rows.Count > 0 Then
                            With mbase.Rows(0)
                                Me.mIndicePadre = .Item(StringDecoder.GetString(-943717056))
                            End With
                        End If
                    End Using

                    Using mDatosPadre As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666699) & Me.mIndicePadre & StringDecoder.GetString(-943667145), True)
                        ' When no row matches mIndicePadre, fraPadre is not reloaded and keeps
                        ' what it showed before.
                        If mDatosPadre.Rows.Count > 0 Then
                            With mDatosPadre.Rows(0)
                                Me.fraPadre.LoadWindow(Me.Empresa, _datosEmpresa, Me.ocxCapacidadUtilizada, Me.BloqueoPorUso, 0, 0, Me.TipoProducto)
                                Me.fraPadre.ProductCodeBox.Text = AppGlobals.Functions.Formato(CDec(.Item(StringDecoder.GetString(-943714819))), tvTipoCampo.Numerico, 6, True, False)
                                ' The lines are loaded with mIndicePadre and the key column read
                                ' from this same row.
                                Me.fraPadre.LoadLines(Me.mIndicePadre, .Item(StringDecoder.GetString(-943717056)), 0, 0)
                            End With
                        End If
                    End Using


                    Call AppGlobals.ShowNotesForType(Me, Me.TipoProducto, Me.Indice)
            End Select
            ' Only after the data is read is the tab marked loaded and unmodified; indices other
            ' than 1 get these flags without reading anything.
            Me.ObtenerFichas().BotonModificando(IndiceContenido) = False
            Me.ObtenerFichas().BotonCargado(IndiceContenido) = True
        End If
    End Sub
    ''' <summary>
    ''' Returns False by falling out of the function when a new record is untouched, when validation
    ''' fails or when GuardarFichas returns False. Validation runs before the wait indicator and
    ''' before any statement, so a rejected save leaves the database untouched.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Me.Nuevo And Not Me.ObtenerFichas().BotonModificando(1) Then Exit Function

        If Not PrepararGuardado(1) Then Exit Function
        Espera_Guardar(True)
        ' GuardarFichas is wrapped between statements: one runs before it, the same failure
        ' statement runs both on an exception (then rethrown) and on a False result, and a
        ' different one runs only on success.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        Dim mGuardado As Boolean
        Try
            mGuardado = GuardarFichas(1)
        Catch
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Espera_Guardar(False)
            Throw
        End Try
        If Not mGuardado Then
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Espera_Guardar(False)
            Exit Function
        End If
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
        Espera_Guardar(False)

        'Si es un objeto nuevo mandar guardar su codigo default
        Guardado(Me.Indice, Me.Nuevo)

        If Me.Nuevo Then
            ' New records are logged as an insert and their open-window entry is moved to the
            ' now-known Me.Indice; existing ones are logged as a change.
            AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, "", Me.Empresa, grTipoBitacora.Insertar)

            '************************************************************************
            AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            '************************************************************************

            Me.Nuevo = False
            Call MostrarGuardar(False)
            Me.ObtenerFichas().BotonModificando(1) = False
        Else
            Call MostrarGuardar(False)
            Me.ObtenerFichas().BotonModificando(1) = False
            AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, "", Me.Empresa, grTipoBitacora.Modificar)
        End If

        'Limpiar mensaje
        '--------------------------------------------------------------------
        AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943667116))
        '--------------------------------------------------------------------
        Return MyBase.Guardar()
    End Function
    ''' <summary>
    ''' An unmodified tab passes at once; tab 1 must pass ComprobarGeneral on the name and currency
    ''' control and then fraPadre's own check, and any other index passes.
    ''' </summary>
    Private Function PrepararGuardado(ByVal IndiceContenido As Long) As Boolean


        If Not Me.ObtenerFichas().BotonModificando(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                If Not ComprobarGeneral(Me.txtNombreGrupo, Me.ocxCapacidadUtilizada) Then Return False
                If Not Me.fraPadre.ValidateBeforeSave() Then Return False

        End Select

        Return True
    End Function
    ''' <summary>
    ''' Saves tab 1 in order: main row, tab row and index row, link row, then lines. Each later step
    ''' builds its query from Me.Indice or mIndicePadre as set by the step before it.
    ''' </summary>
    Private Function GuardarFichas(ByVal IndiceContenido As Long) As Boolean
        'Si el contenido no esta modificado, regresar verdadero
        If Not Me.ObtenerFichas().BotonModificando(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Using mDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666821) & Me.Indice, StringDecoder.GetString(-943681577), True, True)
                    Dim mDatosRenglon As DataRow
                    ' A new record gets a fresh row with table defaults plus company and product
                    ' type; an existing one edits the first returned row.
                    If Me.Nuevo Then
                        mDatosRenglon = mDatos.NewRow
                        mDatos.Rows.Add(mDatosRenglon)
                        AppGlobals.Connection.ValoresPredeterminados(mDatos, mDatosRenglon)
                        mDatosRenglon(StringDecoder.GetString(-943717296)) = Me.Empresa
                        mDatosRenglon(StringDecoder.GetString(-943717840)) = Me.TipoProducto
                    Else
                        mDatosRenglon = mDatos.Rows(0)
                    End If

                    mDatosRenglon(StringDecoder.GetString(-943696601)) = 1
                    ' The currency index is copied back from ocxCapacidadUtilizada, the same
                    ' column that CargarFichas reads into it.
                    mDatosRenglon(StringDecoder.GetString(-943666773)) = Me.ocxCapacidadUtilizada.IndiceMoneda
                    'Llenar los campos adicionales con datos
                    Call AppGlobals.Connection.GuardarCamposVentana(Me, Me.Campos, mDatos, StringDecoder.GetString(-943666786), False)
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    ' Me.Indice is read back from the saved row so that a new record's key, 0
                    ' before the save, is in place for every query below.
                    Me.Indice = mDatosRenglon(StringDecoder.GetString(-943717056))
                    mDatosRenglon = Nothing
                End Using
                '---------------------------------------------------------------------'
                ' Guardar los datos de ficha
                '---------------------------------------------------------------------'

                Dim fchTimeStamp As DateTime = AppGlobals.Connection.HoraServidor()


                ' The index table is opened under a different table name from the other queries
                ' and is saved on its own after both blocks close.
                Using mDatosIndice As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943667099) & Me.Indice & StringDecoder.GetString(-943667039), StringDecoder.GetString(-943667022), True, True)
                    Using mDatosFicha As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666983) & Me.Indice, StringDecoder.GetString(-943681577), True, True)
                        Dim mDatosFichaRenglon As DataRow
                        ' When the tab row does not exist yet, it is created with defaults and
                        ' tied to Me.Indice; otherwise the existing row is updated.
                        If mDatosFicha.Rows.Count = 0 Then
                            mDatosFichaRenglon = mDatosFicha.NewRow
                            mDatosFicha.Rows.Add(mDatosFichaRenglon)
                            AppGlobals.Connection.ValoresPredeterminados(mDatosFicha, mDatosFichaRenglon)
                            mDatosFichaRenglon(StringDecoder.GetString(-943717296)) = Me.Indice
                        Else
                            mDatosFichaRenglon = mDatosFicha.Rows(0)
                        End If
                        '-------------------------------------------------------------------'
                        ' Si es un alta 
                        '-------------------------------------------------------------------'
                        mDatosFichaRenglon(StringDecoder.GetString(-943716409)) = 1
                        mDatosFichaRenglon(StringDecoder.GetString(-943717850)) = 1

                        '-------------------------------------------------------------------'
                        ' Guardar Campo de ficha indice
                        '-------------------------------------------------------------------'
                        mDatosFichaRenglon(StringDecoder.GetString(-943715989)) = AppGlobals.Functions.FormatoValor(Me.txtNombreGrupo, tvTipoCampo.Texto, 0)


                        ' The tab row is saved before GuardarIndice so that its key column can be
                        ' read from it and passed on, and it is saved again afterwards.
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
                        '-------------------------------------------------------------------'
                        ' Aqui se guarda la tabla de nombres y descripciones
                        Me.GuardarIndice(mDatosIndice, Me.Indice, AppGlobals.Functions.FormatoValor(Me.txtNombreGrupo, tvTipoCampo.Texto, 0), AppGlobals.Functions.FormatoValor(Me.txtReferencia, tvTipoCampo.Texto, 0), AppGlobals.Functions.FormatoValor(Me.txtNota, tvTipoCampo.Texto, 0), Me.chkGeneral.Checked, 0, 0, 1, mDatosFichaRenglon(StringDecoder.GetString(-943717056)), fchTimeStamp)
                        '-------------------------------------------------------------------'
                        mDatosFichaRenglon = Nothing
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                End Using
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943667022), True)
                '---------------------------------------------------------------------'

                Using mbase As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666427) & Me.Indice & StringDecoder.GetString(-943666717) & CStr(Me.TipoProducto) & StringDecoder.GetString(-943682064) & Me.Empresa, StringDecoder.GetString(-943681577), True, True)
                    Dim mDatosRenglon As DataRow
                    ' A new row is added when none exists or the record is new; the new row
                    ' carries company, record key and product type, and the type goes into two
                    ' columns.
                    If mbase.Rows.Count = 0 Or Me.Nuevo Then
                        mDatosRenglon = mbase.NewRow
                        mbase.Rows.Add(mDatosRenglon)
                        AppGlobals.Connection.ValoresPredeterminados(mbase, mDatosRenglon)
                        mDatosRenglon(StringDecoder.GetString(-943717296)) = Me.Empresa
                        mDatosRenglon(StringDecoder.GetString(-943716875)) = Me.Indice
                        mDatosRenglon(StringDecoder.GetString(-943716869)) = Me.TipoProducto
                        mDatosRenglon(StringDecoder.GetString(-943717850)) = Me.TipoProducto
                    Else
                        mDatosRenglon = mbase.Rows(0)
                    End If
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    ' The saved link row's key becomes mIndicePadre, which SaveLines needs below
                    ' and CargarFichas reads on the next load.
                    Me.mIndicePadre = mDatosRenglon(StringDecoder.GetString(-943717056))
                    mDatosRenglon = Nothing
                End Using

                Using mbasePadre As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666368) & Me.mIndicePadre & StringDecoder.GetString(-943667145), True)
                    ' fraPadre writes its lines under the link key and the record key.
                    Me.fraPadre.SaveLines(Me.mIndicePadre, Me.Indice)
                End Using
        End Select
        ' Reached for any index once the steps for that index are done.
        Return True
    End Function
    ''' <summary>
    ''' Entering edit mode on tab 1 focuses and selects the whole name so typing replaces it; other
    ''' indices only switch the save state.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Me.txtNombreGrupo, False)
                Me.txtNombreGrupo.SelectAll()
        End Select
        Me.MostrarGuardar(True)
    End Sub
    ''' <summary>
    ''' A modified tab 1 is marked unloaded so CargarFichas reads it again and drops the edits. For
    ''' a new record that reload resets the defaults and turns editing on, and the
    ''' MostrarGuardar(False) after it turns editing off again.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If Me.ObtenerFichas().BotonModificando(1) Then
            Me.ObtenerFichas().BotonCargado(1) = False
            Call Me.CargarFichas(1)
        End If
        Call Me.MostrarGuardar(False)
    End Sub
    ''' <summary>
    ''' The base handler always runs; the title is refreshed from the edited box only once the form
    ''' is loaded, active and not being filled by code.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub
        Dim mTexto As TextBox = CType(sender, TextBox)
        Me.CambiarTitulo(mTexto)
    End Sub
    ''' <summary>
    ''' The check box marks tab 1 modified only in editing mode and outside programmatic loads, so
    ''' loading a record does not make Guardar write it.
    ''' </summary>
    Private Sub chkGeneral_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGeneral.CheckedChanged
        If (Not Cargado) Or (Not Activado) Or Me.Cargando Then
            Exit Sub
        End If

        If Me.GuardarVisible Then Me.ObtenerFichas().BotonModificando(1) = True
    End Sub

    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim mTexto As TextBox = CType(sender, TextBox)
    End Sub
    ''' <summary>
    ''' The base class decides the effective editing state; that result drives fraPadre's editing
    ''' state and hides the confirmation-guarded toolbar button while editing, showing it otherwise.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        Me.fraPadre.SetEditingState(Valor)


        AppGlobals.Functions.BotonVisible(Me.BsTitulo1, StringDecoder.GetString(-943666877), Not Valor, False)
        Return Valor
    End Function
    ''' <summary>
    ''' Any text change reported by fraPadre marks tab 1 modified, with no check of Cargando or the
    ''' editing state, unlike the check box handler.
    ''' </summary>
    Private Sub detLinea(ByVal sender As ProductLinesControl, ByVal Columna As String) Handles fraPadre.TextChanged
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' When fraPadre reports a failed validation, tab 1 is selected so the user sees the lines.
    ''' </summary>
    Private Sub detNuevaLinea(ByVal sender As ProductLinesControl) Handles fraPadre.ValidationFailed
        Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
    End Sub
    ''' <summary>
    ''' Does nothing on a disposed form; otherwise the base handler runs first, then the button name
    ''' picks the action.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        Dim mensaje As String
        Dim mensajes As String
        If Me.IsDisposed Then
            Exit Sub
        End If
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943666877)
                mensaje = StringDecoder.GetString(-943717423)
                mensajes = String.Empty
                ' The prompt defaults to No, and answering No leaves everything unchanged.
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, mensaje, 17, mensajes), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub


                ' This uses the same statement wrapping as Guardar: the shared opening statement,
                ' the failure statement plus a rethrow on an exception, and the success statement
                ' at the end.
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

                'Eliminar las lineas del Detalle
                AppGlobals.Functions.IniciarProgreso(1, True, Me.fraPadre.GetLineGrid().TotalLineas + 1, Me.FindForm)
                Try
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943666292) & Me.Indice, False)
                    For Each it As capLinea In Me.fraPadre.GetLineGrid().Lineas
                        AppGlobals.Functions.Avanzar()
                        ' Each line's Objeto must be a celPartida; a line holding anything else
                        ' throws on the cast, which runs the catch block.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943666245) & Me.Indice & StringDecoder.GetString(-943666234) & DirectCast(it.Objeto, Estructuras.celPartida).IndiceProducto, False)
                    Next
                Catch
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                    AppGlobals.Functions.TerminarProgreso()
                    Throw
                End Try
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
                AppGlobals.Functions.TerminarProgreso()


            Case StringDecoder.GetString(-943666198) 'la notificación
                ' The notification and call buttons differ only in activity type; both send the
                ' record and a text made of the object type name, a separator and the group name.
                Me.NotaMensajeActividad(Nothing, acTipoActividad.Mensaje, Me.TipoProducto, Me.Indice, AppGlobals.Variables.MostrarTipoObjeto(Me.TipoProducto) & StringDecoder.GetString(-943718069) & Me.txtNombreGrupo.Text)
            Case StringDecoder.GetString(-943666178)
                Me.NotaMensajeActividad(Nothing, acTipoActividad.Llamada, Me.TipoProducto, Me.Indice, AppGlobals.Variables.MostrarTipoObjeto(Me.TipoProducto) & StringDecoder.GetString(-943718069) & Me.txtNombreGrupo.Text)
            Case StringDecoder.GetString(-943666681) ' Actividades
                ' Opens the general activities for this product type and record.
                Me.AbrirActividadGeneral(Me.TipoProducto, Me.Indice, 0)
            Case StringDecoder.GetString(-943668181)
                Me.AbrirDocumentacion(Nothing, Me.TipoProducto, dcTipoObjeto.DocumentosDeAlmacen)
        End Select
    End Sub

End Class
