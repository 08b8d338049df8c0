#Region "Importaciones"
Imports DrataLor
Imports DrataLor.Estructuras
Imports objFichas
#End Region
Public Class frm_alTipoCambio

#Region "Propiedades"
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "llp_Tipo_de_cambio"
        End Get
    End Property
#End Region

#Region "Eventos | Botones"
    ''' <summary>
    '''              Es el punto de entrada principal. 
    '''              Si se requiere hacer una carga en una referencia o con un tipo de objeto distinto al principal, se deberá sobreescribir.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long _
                                , ByVal Opcion3 As Long, ByVal Opcion4 As Long _
                                , ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        ' Inicia el valor de los controles, diccionarios y variables.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4 _
                      , mTipoObjetoPropietario, mLineaFlujoTrabajo)
        IniciarContenedorFichas(0)
        ObtenerPanelCabecera().Height = 65
        TerminarCarga(False)

    End Sub

    ''' <summary>
    '''              En fichas que sólo estan relacionadas a una tabla, no será necesario modificar.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True while the tab's values are set from code, so the Texto_TextChanged
        ' override below skips its title refresh until the tab has finished loading.
        Cargando = True
        IniciarContenedorFichas(IndiceContenido)
        InicializarValoresFicha(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                CtlMostrarMoneda.DarFoco()
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Dibuja los controles del formulario según la ficha seleccionada. 
    ''' </summary>
    ''' <param name="IndiceContenido">Ficha Actual</param>
    Private Sub IniciarContenedorFichas(ByVal IndiceContenido As Long)

        ' Antes de iniciar cada ficha, se verifica si no hay algún botón inicializado, esto sirve, por ejemplo, cuando es un catálogo en el que sólo los controles son modificados.
        ' Si estos no se han creado, en la ficha de inicio se crearán.

        If IndiceContenido = 0 Then
            BotonGeneral()
            ' The Aceptar button is added only when no buttons exist yet, so reloading the start
            ' tab does not duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, "llp_Aceptar", 1, "llp_Aceptar", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If
            MostrarGuardar(False)
            CtlMostrarMoneda.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, _datosEmpresa.DecimalTipoCambio, False, False)
            AppGlobals.Functions.BotonVisible(TlsTitulo, "llp_Historia_Moneda", False, True)
            accBoton.Tag = String.Empty
            OcultarConfig()
            Exit Sub
        End If
        ' BotonPreparado makes the per-tab setup run once for each tab.
        If ObtenerFichas().BotonPreparado(IndiceContenido) Then Exit Sub
        ObtenerFichas().BotonPreparado(IndiceContenido) = True
        Select Case IndiceContenido
            Case 1

        End Select
    End Sub


    ''' <summary>
    ''' Inicializa los valores de los controles de la ficha seleccionada.
    ''' </summary>
    ''' <param name="IndiceContenido">Ficha Actual.</param>
    Private Sub InicializarValoresFicha(ByVal IndiceContenido As Long)

        ' Se crean los controles solo una vez al entrar a la ficha
        If ObtenerFichas().BotonCargado(IndiceContenido) Then
            ' BotonCargado makes the load run once per tab; Cancelar clears it to force a reload
            ' from the database.
            Exit Sub
        End If

        ' A new record starts with currency index 0, the local time and the current user, and
        ' saving is enabled straight away.
        If Nuevo Then
            CtlMostrarMoneda.IndiceMoneda(0) = 0
            LblFecha.Text = AppGlobals.Functions.Formato(Now, Estructuras.tvTipoCampo.ctFechaHora, 0, True, False)
            LblUsuario.Text = LicenseManager.CurrentUser.Nombre
            ' The flags are set on tab 1 whatever IndiceContenido is, because tab 1 holds all of
            ' this form's data.
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonModificando(1) = False
            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    Dim mTabla As DataTable = AppGlobals.Connection.Consultar(ConsultaSELECT _
                                                                         & CStr(Indice), True)
                    Dim mDatos As DataRow
                    Try
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, mTabla, Nombre_Objeto_Usuario, False)    'llenado de datos de Monedas
                        ' Rows(0) throws when no row matches Indice; the Finally still disposes
                        ' the table.
                        mDatos = mTabla.Rows(0)
                        LblFecha.Text = AppGlobals.Functions.Formato(mDatos.Item(dbFechaHoraCreacion), Estructuras.tvTipoCampo.ctFechaHoraCompleta, 0, True, False)
                        CtlMostrarMoneda.IndiceMoneda(0) = CLng(mDatos.Item(dbNegociable))
                        LblUsuario.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(mDatos.Item(dbResponsableCreacion)))
                        mDatos = Nothing
                    Finally
                        If Not mTabla Is Nothing Then
                            mTabla.Dispose()
                        End If
                    End Try
                    TituloVentana(AppGlobals.Variables.MostrarNombreMoneda(AppGlobals.Connection, CtlMostrarMoneda.IndiceMoneda(0)))
            End Select
            ObtenerFichas().BotonModificando(IndiceContenido) = False
            ObtenerFichas().BotonCargado(IndiceContenido) = True
        End If
        ' Runs after both branches, so the rate box's visibility always follows the currency just
        ' loaded or reset.
        Inhabilitar_MonedaRestringida()
    End Sub

    ''' <summary>
    ''' Valores predefinidos cuando se va a guardar el objeto. 
    ''' Esta función es la principal para guardar el objeto formal y cualquier tabla relacionada.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        ' A new record is saved only after the currency control has raised Modificado; returning
        ' False leaves the form open.
        If Nuevo And (Not ObtenerFichas().BotonModificando(1)) Then Return False
        ' Validation runs before BEGIN, so a rejected input never opens a transaction.
        If Not Validar_Guardado(1) Then Return False

        Espera_Guardar(True)

        ' The record save and the product price update run between this BEGIN and the COMMIT
        ' below, so they belong to one transaction.
        AppGlobals.Connection.Ejecutar("BEGIN Transaction", False)
        Dim Resultado As Boolean

        Dim I As Long
        ' Only index 1 has a case in Guardar_Tablas; indices 2 to 5 return True without doing
        ' anything.
        Try
            For I = 1 To 5
                Guardar_Tablas(I)
            Next
            AppGlobals.Connection.Ejecutar("COMMIT Transaction", False)
        Catch
            AppGlobals.Connection.Ejecutar("ROLLBACK Transaction", False)
            Espera_Guardar(False)
            Throw
        End Try
        Resultado = True
        Espera_Guardar(False)
        ' Guardado and the log entry use the Indice assigned in Guardar_Tablas, so both must run
        ' before Indice is cleared.
        Guardado(Indice, Nuevo)
        If Nuevo Then
            AppGlobals.Connection.GuardarBitacora(Estructuras.dcTipoObjeto.ctMoneda, Indice, 0, String.Empty, Empresa, Estructuras.grTipoBitacora.ctNueva)
            ' Clearing Indice and the tab flags before Close makes a reuse of this form start as
            ' an empty record.
            Indice = 0
            ObtenerFichas().BotonCargado(1) = False
            ObtenerFichas().BotonModificando(1) = False
            Me.Close()
        Else
            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
            AppGlobals.Connection.GuardarBitacora(Estructuras.dcTipoObjeto.ctMoneda, Indice, 0, String.Empty, Empresa, Estructuras.grTipoBitacora.ctEditada)
        End If
        AppGlobals.DisposeTrackersNamed("llp_Tipo_de_cambio")
        MyBase.Guardar()
        Return Resultado
    End Function

    ''' <summary>
    ''' Valida que sólo en este punto se formateen los campos y que los controles sean elegidos adecuadamentente para cualquier cálculo requerido.
    ''' </summary>
    ''' <param name="mIndiceContenido">Número de ficha actual</param>
    Private Function Validar_Guardado(ByVal mIndiceContenido As Long) As Boolean
        ' A tab without edits passes unchecked, so an unchanged edit skips the principal-currency
        ' check too.
        If Not ObtenerFichas().BotonModificando(mIndiceContenido) Then Return True
        Select Case mIndiceContenido
            Case 1
                Dim mValidacion As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, Nombre_Objeto_Usuario, False)
                If Not mValidacion.Valido Then
                    ' Selects the tab that holds the invalid field first, so the focus call below
                    ' reaches a visible control.
                    ObtenerFichas().BotonSeleccionado(False, False) = mValidacion.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(Nombre_Objeto_Usuario, mValidacion.MensajeError), MsgBoxStyle.Information, gMensajeBarraTitulo)
                    AppGlobals.Functions.DarFoco(mValidacion.Objeto, True)
                    Return False
                End If
                ' The principal currency is rejected here; Inhabilitar_MonedaRestringida also
                ' hides the rate box for it.
                If CtlMostrarMoneda.MonedaPrincipal Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "llp_MonedaPrincipal", 1, String.Empty), MsgBoxStyle.Information, gMensajeBarraTitulo)
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Es el punto de entrada principal de Guardar, aparte de atomizar la colección de tablas, se deberá especializar su contenido.
    ''' Si existen varias partes (grupos) en las que se divida el objeto formal, el guardar de cada grupo se podrá llamar aquí antes de hacer el aspecto formal.
    ''' </summary>
    ''' <param name="mIndiceContenido">Número de ficha actual</param>
    Private Function Guardar_Tablas(ByVal mIndiceContenido As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(mIndiceContenido) Then Return True
        Select Case mIndiceContenido
            Case 1
                ' Creation time comes from the server, not from local Now, and the creation day is
                ' taken from the same value so the two fields always agree.
                Dim FechaHora As Date = AppGlobals.Connection.HoraServidor()
                Dim Moneda As DataTable = AppGlobals.Connection.Consultar(ConsultaSELECT _
                                                    & CStr(Indice) _
                                                    , ConsultaCampos_Moneda, True, True)
                Dim mDatos As DataRow
                Try
                    If Nuevo Then
                        mDatos = Moneda.NewRow
                        Moneda.Rows.Add(mDatos)
                        AppGlobals.Connection.ValoresPredeterminados(Moneda, mDatos)
                        mDatos.Item(dbNegociable) = CtlMostrarMoneda.IndiceMoneda(0)
                        mDatos.Item(dbFechaHoraCreacion) = FechaHora

                        mDatos.Item(dbDiaCreacion) = FechaHora.Date
                        mDatos.Item(dbResponsableCreacion) = LicenseManager.CurrentUser.ID
                        mDatos.Item(dbEmpresa) = Empresa
                    Else
                        mDatos = Moneda.Rows(0)
                    End If
                    ' Form fields are copied in after the creation fields, so they are written on
                    ' top of the defaults set above.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, Moneda, Nombre_Objeto_Usuario, False)

                    AppGlobals.Connection.Guardar(ConsultaCampos_Moneda, True)
                    ' Indice is read only after Guardar, so the log entry and later loads use the
                    ' key of the saved row.
                    Indice = CLng(mDatos.Item(dbIndice))

                    '******** ACTUALIZACIÓN DE PRECIO GENERAL EN PRODUCTOS PORQUE CAMBIÓ EL TIPO DE CAMBIO
                    AppGlobals.Connection.Ejecutar( _
                    "UPDATE tbProductos SET llp_elInCptoComprado = ROUND (llp_elInCptoComprado1*llp_elInCptoComprar1*llp_elInCptoComprar2/2*" & CStr(Decimal.Round(CDec(TxtTipoCambio.Text), 6)) & "," & CStr(_datosEmpresa.DecimalPreciosVenta) & ") WHERE llp_elInCptoComprar2 = " _
                    & CStr(CtlMostrarMoneda.IndiceMoneda(0)) & "", False)
                    mDatos = Nothing
                Finally
                    If Not Moneda Is Nothing Then
                        Moneda.Dispose()
                    End If
                End Try

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Prepara la ficha para su modificación.
    ''' </summary>
    ''' <param name="IndiceContenido">Ficha Actual.</param>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                CtlMostrarMoneda.DarFoco()
                TxtTipoCambio.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' Descarta los cambios de la ficha y vuelve a cargar sus valores.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        ' Reloads only when there were edits; clearing BotonCargado lets InicializarValoresFicha
        ' get past its once-only check.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            InicializarValoresFicha(1)
        End If
        MostrarGuardar(False)
    End Sub
#End Region

#Region "Mensajes del Usuario y cambios de controles en el Formulario."
    ''' <summary>
    ''' Actúa como una Buffer ante isTexto_TextChanged porque la acción de cambio activa eventos
    ''' de la opción del formulario de tipo de Cambio.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        ' No title refresh before the form is loaded, while it is inactive, or during a load from
        ' code.
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub
        Dim TextoCambiado As TextBox
        TextoCambiado = sender
        TituloVentana(AppGlobals.Variables.MostrarNombreMoneda(AppGlobals.Connection, CtlMostrarMoneda.IndiceMoneda(0)))
    End Sub

    ''' <summary>
    ''' Indispensable, automatiza la variable global de cambio con la tabla default del objeto.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Actúa como Buffer para las fichas en las que se deban inhabilitar controles.
    ''' </summary>
    ''' <param name="Valor">Valor de habilitado.</param>
    Private Sub Moneda_GeneralHabilitado(ByVal Valor As Boolean) Handles CtlMostrarMoneda.GeneralHabilitado
        GeneralHabilitado(Valor)
    End Sub


    ''' <summary>
    ''' Indispensable, es el origen del mensaje de modificación.
    ''' </summary>
    Private Sub _Tipo_de_cambio_Modificado(ByVal sender As Object, ByVal e As Boolean) Handles CtlMostrarMoneda.Modificado
        ' Any change in the currency control marks tab 1 as modified, and Guardar,
        ' Validar_Guardado and Guardar_Tablas all require that flag.
        ObtenerFichas().BotonModificando(1) = True
        Inhabilitar_MonedaRestringida()
    End Sub

    Private Sub Inhabilitar_MonedaRestringida()
        If CtlMostrarMoneda.MonedaPrincipal Then
            TxtTipoCambio.Visible = False
        Else
            TxtTipoCambio.Visible = True
        End If
    End Sub


    ''' <summary>
    '''              Solo se buscan las etiquetas que están en el formulario
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        ' The currency control follows the value the base returns, which may differ from the one
        ' requested.
        Valor = MyBase.MostrarGuardar(Valor)
        CtlMostrarMoneda.MostrarGuardar(Valor)
        Return Valor
    End Function
#End Region

End Class
