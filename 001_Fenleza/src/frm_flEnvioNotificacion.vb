' Lets the user review and send a notification to a list of users, and record that it was sent.
' Cargar must run first: it stores the company, user indexes, message fragments, owner object type
' and workflow line in fields, loads the customer, builds the toolbar and grid, then calls
' MostrarInformacion. MostrarInformacion fills one grid row per user and composes the editable
' message text from the fragments and the customer's name and address. The send button goes to
' EnviarMensajes, which validates through ValidarCaptura, asks for confirmation, reads a sequence
' value, and sends one message per checked row. Only when every send succeeds does it record an
' activity for the workflow line and close the form.
Imports DrataLor

Public Class frm_flEnvioNotificacion
#Region " Constructor de la Clase"
    '--------------------------------------------------------------------------------
    ' Constructor de la Clase
    '--------------------------------------------------------------------------------
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub
#End Region

#Region " Variables Globales del Formulario"
    ''' <summary>
    ''' Selects the message layout built in MostrarInformacion and which activity EnviarMensajes
    ''' records after sending.
    ''' </summary>
    Private dcTipoObjeto As DrataLor.Estructuras.dcTipoObjeto
    Private mEmpresa As Long

    'InformacionCliente
    Private mCliente As DrataLor.Estructuras.celCliente

    ''' <summary>
    ''' Read by fixed index: 0 through 4 for most object types and 0 through 5 for DevolucionVenta.
    ''' A shorter array throws IndexOutOfRangeException when the message is built. The empty default
    ''' also fails if Cargar is never called.
    ''' </summary>
    Private mMensajes As String() = {}          'Mensajes que se utilizan para armar el cuerpo del correo
    ''' <summary>
    ''' One grid row is created per entry, in array order.
    ''' </summary>
    Private mIndiceUsuarios As Long() = {}
    ''' <summary>
    ''' May be Nothing. The customer then comes from the optional index passed to Cargar, and no
    ''' activity is recorded after sending.
    ''' </summary>
    Private mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo

    ''' <summary>
    ''' Public flag that stays True until FormClosing clears it, so the caller can check whether the
    ''' window is still open.
    ''' </summary>
    Public Abierto As Boolean = True
#End Region

#Region " Métodos del formulario"
    '--------------------------------------------------------------------------------
    ' Metodo:	Cargar
    ' Objetivo:	Carga la forma con sus respectivos controles
    '--------------------------------------------------------------------------------
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceUsuarios As Long(), ByVal mMensajes As String(), ByVal mIndiceDireccion As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, Optional ByVal mIndiceCliente As Long = 0)


        ' All parameters are copied to fields before anything else, because the customer load,
        ' CrearEstructuras, MostrarInformacion and later EnviarMensajes read them.
        Me.mLineaFlujoTrabajo = mLineaFlujoTrabajo
        Me.mEmpresa = mEmpresa
        Me.mMensajes = mMensajes
        Me.mIndiceUsuarios = mIndiceUsuarios
        Me.dcTipoObjeto = mTipoObjetoPropietario

        ' Se carga la forma
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, False, Nothing)


        'Se descarga la información del cliente
        If Not IsNothing(Me.mLineaFlujoTrabajo) Then
            ' When a workflow line exists, its customer index wins over the optional parameter.
            ' mCliente is handed to the call so it can be filled for MostrarInformacion to read.
            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Me.mCliente, Me.mLineaFlujoTrabajo.IndiceCliente, True, Me.mEmpresa, mIndiceDireccion)
        Else
            ' Without a workflow line, the optional index is used; it defaults to 0 when the
            ' caller omits it.
            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Me.mCliente, mIndiceCliente, True, Me.mEmpresa, mIndiceDireccion)
        End If


        ' Se crean las estructuras del formulario
        CrearEstructuras()

        ' Se descaga la informacion
        MostrarInformacion()

    End Sub
#End Region

#Region " Barra de Botones del Formulario"
    '--------------------------------------------------------------------------------
    ' Procedimiento:	CrearEstructuras
    ' Objetivo:			Crea las estructuras para los controles del formulario
    '--------------------------------------------------------------------------------
    Private Sub CrearEstructuras()

        ' Se crea las estructuras de la barra de botones
        AppGlobals.AddToolStripSeparator(Me.tlsBarra, StringDecoder.GetString(-943682002), String.Empty)
        ' The name given to this button is the value BarraBotonClick compares against sender.Name
        ' to start sending.
        AppGlobals.AddToolStripButton(Me.Nombre, Me.tlsBarra, StringDecoder.GetString(-943608902), 1, StringDecoder.GetString(-943580097), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        AppGlobals.AddToolStripSeparator(Me.tlsBarra, StringDecoder.GetString(-943681989), String.Empty)
        ' The close button uses the same string for its name and its caption; BarraBotonClick
        ' matches that name to close.
        AppGlobals.AddToolStripButton(String.Empty, Me.tlsBarra, StringDecoder.GetString(-943685496), 7, StringDecoder.GetString(-943685496), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        ' Se crea el listado de usuarios
        AppGlobals.AddGridColumn(Me.Nombre, Me.dgvListado, StringDecoder.GetString(-943580093), 1, 20, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tcCasilla, 0, String.Empty)
        ' Column order matters: the checkbox column added just before these is the selection that
        ' ValidarCaptura and EnviarMensajes read per row.
        AppGlobals.AddGridColumn(Me.Nombre, Me.dgvListado, StringDecoder.GetString(-943672284), 2, 200, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tcTexto, 0, String.Empty)
        AppGlobals.AddGridColumn(Me.Nombre, Me.dgvListado, StringDecoder.GetString(-943682313), 3, 200, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.tcTexto, 0, String.Empty)

    End Sub
#End Region

#Region " Eventos de la barra de Botones"
    '--------------------------------------------------------------------------------
    ' Procedimiento:	BarraBotonClick
    ' Objetivo:			Response al evento click de la barra de botones
    '--------------------------------------------------------------------------------
    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' En función del botón presionado se ejecuta una acción
        Select Case CType(sender, ToolStripItem).Name

            ' Closes without validating or sending anything.
            Case StringDecoder.GetString(-943685496)
                Me.Close()

            Case StringDecoder.GetString(-943608902)

                ' Passes True so validation problems are shown and the user must confirm. The
                ' Boolean result is not needed here, because a successful send closes the form
                ' itself.
                EnviarMensajes(True)


        End Select


    End Sub
#End Region

    ''' <summary>
    ''' Passed as the form identifier to the language, toolbar and grid helpers and to
    ''' MensajePantallaReferencia.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943579651)
        End Get
    End Property

    ''' <summary>
    ''' Requires RowCount to be set from mIndiceUsuarios before the loop, so that Rows(indiceFila)
    ''' exists for every user.
    ''' </summary>
    Private Sub MostrarInformacion()
        ' Se obtienen los nombre y correos de los usuarios

        ' Se modifica el listado
        dgvListado.RowCount = mIndiceUsuarios.Length

        ' Row counter kept in step with the For Each, so row n holds the user at position n of
        ' mIndiceUsuarios.
        Dim indiceFila As Integer = 0
        For Each indiceUsuario As Long In mIndiceUsuarios
            ' Se obtiene la fila
            With Me.dgvListado.Rows(indiceFila).Cells
                ' Se obtiene el nombre del usuario
                .Item(StringDecoder.GetString(-943671572)).Value = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, indiceUsuario)
                ' tipo starts at the enum default and is handed to MostrarCorreoUsuario. Whatever
                ' value it holds afterward is kept in the address cell's Tag, where ValidarCaptura
                ' and EnviarMensajes read it back.
                Dim tipo As Estructuras.grTipoNotificacion
                ' Se obtiene el correo del usuario
                .Item(StringDecoder.GetString(-943580079)).Value = AppGlobals.Variables.MostrarCorreoUsuario(AppGlobals.Connection, indiceUsuario, tipo)
                .Item(StringDecoder.GetString(-943580079)).Tag = tipo
                ' Rows that are not SMS start checked. SMS rows start unchecked and their checkbox
                ' is hidden via Mostrado, which needs the cell to be a
                ' DataGridViewDisableCheckBoxCell or the cast throws.
                If tipo <> Estructuras.grTipoNotificacion.nNotificacionViaSMS Then
                    .Item(StringDecoder.GetString(-943580052)).Value = 1
                Else
                    .Item(StringDecoder.GetString(-943580052)).Value = 0

                    CType(.Item(StringDecoder.GetString(-943580052)), Estructuras.DataGridViewDisableCheckBoxCell).Mostrado = False
                End If
            End With
            ' Se incrementa el contador de filas
            indiceFila += 1
        Next

        ' Se obtiene el mensaje que se va a mandar
        Dim sbMensaje As New Text.StringBuilder
        With sbMensaje
            ' Object types other than the cases below leave the message empty, and ValidarCaptura
            ' then refuses to send until text is typed.
            Select Case dcTipoObjeto

                ' Layout: fragment 0, a blank line, the customer name, branch, fragments 1 to 3, a
                ' blank line, the address block, a blank line, fragment 4. Empty values are
                ' skipped by AgregarLineaTexto, so missing data adds no line.
                Case Estructuras.dcTipoObjeto.PedidoVenta, Estructuras.dcTipoObjeto.Presupuesto
                    .AppendLine(mMensajes(0))
                    .AppendLine()
                    ' Falls back to RazonSocial when NombreComercial is empty. For example,
                    ' NombreComercial "" and RazonSocial "ACME" gives the line "ACME".
                    .AppendLine(IIf(mCliente.NombreComercial.Length = 0, mCliente.RazonSocial, mCliente.NombreComercial))
                    AgregarLineaTexto(sbMensaje, mCliente.NombreSucursal)
                    ' The prefix is added only when fragment 1 has text. Otherwise String.Empty is
                    ' passed and AgregarLineaTexto writes nothing.
                    AgregarLineaTexto(sbMensaje, IIf(mMensajes(1).Length > 0, StringDecoder.GetString(-943580038) & mMensajes(1), String.Empty))
                    AgregarLineaTexto(sbMensaje, mMensajes(2))
                    AgregarLineaTexto(sbMensaje, mMensajes(3))
                    .AppendLine()


                    ' Se Agrega la direccion del cliente
                    AgregarLineaTexto(sbMensaje, mCliente.Calle & IIf(mCliente.Exterior.Length > 0, StringDecoder.GetString(-943580022) & mCliente.Exterior, String.Empty) & IIf(mCliente.Interior.Length > 0, StringDecoder.GetString(-943678108) & mCliente.Interior, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Colonia)
                    AgregarLineaTexto(sbMensaje, mCliente.Municipio)
                    AgregarLineaTexto(sbMensaje, mCliente.Localidad)
                    ' The postal code, with its prefix, is appended to the state only when it is
                    ' not empty.
                    AgregarLineaTexto(sbMensaje, mCliente.Estado & IIf(mCliente.CodigoPostal.Length > 0, StringDecoder.GetString(-943580025) & mCliente.CodigoPostal, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Referencia)

                    .AppendLine()
                    AgregarLineaTexto(sbMensaje, mMensajes(4))


                ' Same as the first layout except that fragment 4 follows the branch and fragment
                ' 5 closes the message, so this type needs at least six fragments.
                Case Estructuras.dcTipoObjeto.DevolucionVenta
                    .AppendLine(mMensajes(0))
                    .AppendLine()
                    .AppendLine(IIf(mCliente.NombreComercial.Length = 0, mCliente.RazonSocial, mCliente.NombreComercial))
                    AgregarLineaTexto(sbMensaje, mCliente.NombreSucursal)
                    AgregarLineaTexto(sbMensaje, mMensajes(4))
                    AgregarLineaTexto(sbMensaje, IIf(mMensajes(1).Length > 0, StringDecoder.GetString(-943580038) & mMensajes(1), String.Empty))
                    AgregarLineaTexto(sbMensaje, mMensajes(2))
                    AgregarLineaTexto(sbMensaje, mMensajes(3))
                    .AppendLine()


                    ' Se Agrega la direccion del cliente
                    AgregarLineaTexto(sbMensaje, mCliente.Calle & IIf(mCliente.Exterior.Length > 0, StringDecoder.GetString(-943580022) & mCliente.Exterior, String.Empty) & IIf(mCliente.Interior.Length > 0, StringDecoder.GetString(-943678108) & mCliente.Interior, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Colonia)
                    AgregarLineaTexto(sbMensaje, mCliente.Municipio)
                    AgregarLineaTexto(sbMensaje, mCliente.Localidad)
                    AgregarLineaTexto(sbMensaje, mCliente.Estado & IIf(mCliente.CodigoPostal.Length > 0, StringDecoder.GetString(-943580025) & mCliente.CodigoPostal, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Referencia)

                    .AppendLine()
                    AgregarLineaTexto(sbMensaje, mMensajes(5))


                ' Same order and content as the first layout.
                Case Estructuras.dcTipoObjeto.FacturaVenta
                    .AppendLine(mMensajes(0))
                    .AppendLine()
                    .AppendLine(IIf(mCliente.NombreComercial.Length = 0, mCliente.RazonSocial, mCliente.NombreComercial))
                    AgregarLineaTexto(sbMensaje, mCliente.NombreSucursal)
                    AgregarLineaTexto(sbMensaje, IIf(mMensajes(1).Length > 0, StringDecoder.GetString(-943580038) & mMensajes(1), String.Empty))
                    AgregarLineaTexto(sbMensaje, mMensajes(2))
                    AgregarLineaTexto(sbMensaje, mMensajes(3))
                    .AppendLine()


                    ' Se Agrega la direccion del cliente
                    AgregarLineaTexto(sbMensaje, mCliente.Calle & IIf(mCliente.Exterior.Length > 0, StringDecoder.GetString(-943580022) & mCliente.Exterior, String.Empty) & IIf(mCliente.Interior.Length > 0, StringDecoder.GetString(-943678108) & mCliente.Interior, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Colonia)
                    AgregarLineaTexto(sbMensaje, mCliente.Municipio)
                    AgregarLineaTexto(sbMensaje, mCliente.Localidad)
                    AgregarLineaTexto(sbMensaje, mCliente.Estado & IIf(mCliente.CodigoPostal.Length > 0, StringDecoder.GetString(-943580025) & mCliente.CodigoPostal, String.Empty))
                    AgregarLineaTexto(sbMensaje, mCliente.Referencia)

                    .AppendLine()
                    AgregarLineaTexto(sbMensaje, mMensajes(4))

            End Select

        End With

        ' Se muestra el mnsaje
        txtMensaje.Text = sbMensaje.ToString

    End Sub

    ''' <summary>
    ''' Appends the text plus a line break only when the text is non-empty. A Nothing value would
    ''' throw on .Length.
    ''' </summary>
    Private Sub AgregarLineaTexto(ByVal msgEnvio As Text.StringBuilder, ByVal mTexto As String)
        If mTexto.Length > 0 Then msgEnvio.AppendLine(mTexto)
    End Sub

    ''' <summary>
    ''' Genera el texto que se va enviar en el correo
    ''' </summary>
    ''' <param name="Titulo">Titulo para el mensaje</param>
    ''' <param name="Mensaje">Cuerpo del mensaje a enviar</param>
    ''' <returns>String</returns> 
    Public Function MensajeHTML(ByVal Titulo As String, ByVal Mensaje As String) As String
        ' Joins fixed pieces with this separator around the message. It strips two fragments from
        ' the message text and replaces a third before the closing piece is added.
        Dim salto As String = StringDecoder.GetString(-943704985)

        Return StringDecoder.GetString(-943580016) & salto & StringDecoder.GetString(-943579995) & salto & StringDecoder.GetString(-943695538) _
            & Mensaje.Replace(StringDecoder.GetString(-943695562), String.Empty).Replace(StringDecoder.GetString(-943695538), String.Empty).Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943579953)) & StringDecoder.GetString(-943579944)

    End Function

    ''' <summary>
    ''' Runs on every close path, including Me.Close after a successful send.
    ''' </summary>
    Private Sub frm_flEnvioNotificacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

#Region " Métodos de captura y validación del formulario"
    '--------------------------------------------------------------------------------
    ' Procedimiento: EnviarMensajes
    ' Proposito: Envia los correos de la notificacion
    '--------------------------------------------------------------------------------
    Friend Function EnviarMensajes(ByVal preguntar As Boolean) As Boolean

        ' Validation runs before any prompt. preguntar also decides whether validation shows its
        ' messages.
        If ValidarCaptura(preguntar) = False Then Return False

        If preguntar Then

            ' The default button is No (vbDefaultButton2), so pressing Enter does not send. The
            ' answer is also stored in AppGlobals.LastMsgBoxResult.
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), vbYesNo Or vbQuestion Or vbDefaultButton2, StringDecoder.GetString(-943712925))
            If AppGlobals.LastMsgBoxResult = vbNo Then

                Return False

            End If

        End If

        ' Filled from the first row of a query built from the constant 12 and the current user ID.
        ' If no row comes back, message 3 is shown and nothing is sent.
        Dim consecutivo As Long = 0
        ' Se obtiene el consecutivo
        Dim dtAgente = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943579946) & 12 & StringDecoder.GetString(-943717957) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943579371), True)
        ' Disposes the DataTable whether the value is read or the function returns early.
        Using (dtAgente)

            If dtAgente.Rows.Count > 0 Then
                consecutivo = dtAgente.Rows(0).Item(StringDecoder.GetString(-943717056))
            Else

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 3, String.Empty), vbInformation, StringDecoder.GetString(-943712925))
                Return False

            End If
        End Using

        ' Se envian los correos
        Dim listadoCorreosTo(-1) As String
        ' Together with listadoCorreosTo, these are parallel arrays: index i in each refers to the
        ' same checked row. All three start empty and grow together.
        Dim listadoCorreosCC(-1) As String
        Dim listadoTipos(-1) As DrataLor.Estructuras.grTipoNotificacion

        ' Se obtienen los correos en los cuales se va a enviar la notificacion
        For Each dgvLinea As DataGridViewRow In dgvListado.Rows

            ' Se valida si el correo tiene que salir
            With dgvLinea.Cells
                ' Only rows whose checkbox value converts to 1 are collected.
                If CByte(.Item(StringDecoder.GetString(-943580093)).Value) = 1 Then

                    ' Se obtiene la información de la notificacion
                    ReDim Preserve listadoCorreosTo(listadoCorreosTo.Length)
                    ' ReDim Preserve to the old Length raises the upper bound by one. For example,
                    ' Length 0 becomes one element, and the new slot at index Length - 1 is 0.
                    listadoCorreosTo(listadoCorreosTo.Length - 1) = .Item(StringDecoder.GetString(-943580079)).Value

                    ReDim Preserve listadoTipos(listadoTipos.Length)
                    listadoTipos(listadoTipos.Length - 1) = CType(.Item(StringDecoder.GetString(-943580079)).Tag, DrataLor.Estructuras.grTipoNotificacion)

                    Select Case CType(.Item(StringDecoder.GetString(-943580079)).Tag, DrataLor.Estructuras.grTipoNotificacion)
                        Case Estructuras.grTipoNotificacion.nNotificacionEmail
                            ' Email recipients get a fixed suffix appended to the stored address;
                            ' other types are used as stored.
                            listadoCorreosTo(listadoCorreosTo.Length - 1) &= StringDecoder.GetString(-943579354)
                    End Select
                    ReDim Preserve listadoCorreosCC(listadoCorreosCC.Length)
                    ' The entry for the second recipient list is taken from the row's name cell.
                    listadoCorreosCC(listadoCorreosCC.Length - 1) = .Item(StringDecoder.GetString(-943671572)).Value
                End If
            End With
        Next

        ' Keeps the token returned here, which must be passed back to SetFormBusy to clear the
        ' busy state on both the failure and success paths.
        Dim Espera = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        ' Se envia el correo
        Dim mResultado As String = String.Empty
        ' One send per collected row. The stored type picks how the body is built.
        For indicex As Integer = 0 To listadoTipos.Length - 1

            Select Case listadoTipos(indicex)

                Case Estructuras.grTipoNotificacion.nNotificacionViaDocumento

                    ' Sends the grid text as plain text together with an HTML version, using
                    ' fragment 0 as the title.
                    Dim mBodyHTML = Me.MensajeHTML(mMensajes(0), txtMensaje.Text)

                    ' Se envia el correo
                    mResultado = AppGlobals.Functions.EnviarCorreoUnico(mEmpresa, consecutivo, _
                                                    {listadoCorreosTo(indicex)}, {listadoCorreosCC(indicex)}, _
                                                    mMensajes(0), txtMensaje.Text, mBodyHTML, AppGlobals.Connection, True, _
                                                    True, True, Nothing, False, String.Empty)

                ' The email body is the message flattened into one string: several characters are
                ' replaced by one replacement, accents are removed, and two fragments are
                ' stripped. The result is passed as both body arguments.
                Case Estructuras.grTipoNotificacion.nNotificacionEmail


                    ' Se asigna el título del correo
                    Dim nombreDocumento As String = AppGlobals.Functions.QuitarAcento(txtMensaje.Text().Trim().Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579317), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579303), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579308), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579296), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579267), StringDecoder.GetString(-943717017)).Replace(StringDecoder.GetString(-943579273), StringDecoder.GetString(-943717017))).Replace(StringDecoder.GetString(-943695562), String.Empty).Replace(StringDecoder.GetString(-943695538), String.Empty)
                    ' Se envia el correo
                    mResultado = AppGlobals.Functions.EnviarCorreoUnico(mEmpresa, consecutivo, _
                                                {listadoCorreosTo(indicex)}, {listadoCorreosCC(indicex)}, _
                                                mMensajes(0), nombreDocumento, nombreDocumento, _
                                        AppGlobals.Connection, True, True, False, Nothing, False, String.Empty)

            End Select


            ' Any result other than the expected success value stops the loop, shows the result,
            ' clears the busy state and returns False. Rows already sent are not undone.
            If mResultado <> StringDecoder.GetString(-943694203) Then

                ' Se se canceló la operación
                MsgBox(mResultado, vbInformation, StringDecoder.GetString(-943712925))

                ' Se finaliza la función
                AppGlobals.SetFormBusy(Me, False, Espera, String.Empty)

                ' y se regresa la función mensaje de error
                Return False

            End If

        Next

        ' A fixed statement runs before the activity writes, and another runs after them at the
        ' end.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

        ' The server time, not the local clock, is stamped on the recorded activity.
        Dim mHoraServidor = AppGlobals.Connection.HoraServidor()
        If Not IsNothing(mLineaFlujoTrabajo) Then
        Select Case dcTipoObjeto

            Case Estructuras.dcTipoObjeto.PedidoVenta

                ' Opens a table by name, adds a new row and later saves through Guardar with the
                ' same name.
                Using dtDetalle = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943700531), StringDecoder.GetString(-943681577), True, True)
                    Dim dRow As DataRow = dtDetalle.NewRow
                    dtDetalle.Rows.Add(dRow)

                    ' Defaults are applied after the row is added and before the explicit values,
                    ' so the assignments below override them.
                    AppGlobals.Connection.ValoresPredeterminados(dtDetalle, dRow)

                    dRow.Item(StringDecoder.GetString(-943717296)) = mEmpresa
                    ' Requires mLineaFlujoTrabajo, which the If above checks, as Cargar accepts Nothing.
                    dRow.Item(StringDecoder.GetString(-943716875)) = mLineaFlujoTrabajo.IndiceCliente
                    dRow.Item(StringDecoder.GetString(-943700982)) = mLineaFlujoTrabajo.IndiceDocumentoModelo
                    dRow.Item(StringDecoder.GetString(-943717850)) = Estructuras.dcTipoObjeto.PedidoVenta
                    dRow.Item(StringDecoder.GetString(-943715989)) = txtMensaje.Text
                    dRow.Item(StringDecoder.GetString(-943714845)) = mHoraServidor
                    dRow.Item(StringDecoder.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                    dRow.Item(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.ID
                    dRow.Item(StringDecoder.GetString(-943715301)) = 1
                    dRow.Item(StringDecoder.GetString(-943703114)) = mMensajes(2)
                    dRow.Item(StringDecoder.GetString(-943704649)) = mMensajes(1)
                    dRow.Item(StringDecoder.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                    dRow.Item(StringDecoder.GetString(-943612742)) = mMensajes(3)
                    ' The activity is recorded as a delivery-type task.
                    dRow.Item(StringDecoder.GetString(-943700943)) = Estructuras.acTipoActividad.taEntrega
                    dRow.Item(StringDecoder.GetString(-943704795)) = 1

                    ' Saves the pending new row using the same table name given to Consultar.
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

                End Using

            ' DevolucionVenta delegates the record to the workflow line. Presupuesto and
            ' FacturaVenta record nothing here.
            Case Estructuras.dcTipoObjeto.DevolucionVenta
                mLineaFlujoTrabajo.GenerarActividadNotificacion(txtMensaje.Text)
        End Select
        End If


        ' Closes the pair of statements started before the activity writes; the busy state is
        ' cleared only after it.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' Se finaliza la función
        AppGlobals.SetFormBusy(Me, False, Espera, String.Empty)

        ' Se cierra la ventana
        Me.Close()

        ' Se finaliza la función
        ' exitosamente
        Return True

    End Function

    '--------------------------------------------------------------------------------
    ' Procedimiento:	ValidarCaptura
    ' Objetivo:			Se valida la información capturada en el formulario
    ' Parametros:       aMensaje = indicada si el mensaje de error debe ser mostrado
    '--------------------------------------------------------------------------------
    Private Function ValidarCaptura(ByVal aMensaje As Boolean) As Boolean

        ' - Se establece el formato del mnsaje
        AppGlobals.Functions.FormatoValor(Me.txtMensaje, Estructuras.tvTipoCampo.tcTextoMultilinea, 5000)

        ' - Se se capturó el mensaje
        If txtMensaje.Text.Length = 0 Then

            ' ...se abandona el procedimiento
            Return False

        End If

        ' - Se valida si alguien fue seleccionado
        Dim VinculacionValida As Boolean = False
        ' Reads the Tag set in MostrarInformacion and compares its numeric value with the enum. A
        ' single checked row is enough to pass the selection check.
        For Each fila As DataGridViewRow In dgvListado.Rows
            ' A checked SMS row stops validation before the selection is checked.
            If CByte(fila.Cells(StringDecoder.GetString(-943580079)).Tag) = Estructuras.grTipoNotificacion.nNotificacionViaSMS AndAlso CByte(fila.Cells(StringDecoder.GetString(-943580093)).Value) = 1 Then
                If aMensaje Then MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), vbInformation, StringDecoder.GetString(-943712925))
                Return False
            End If
            If CByte(fila.Cells(StringDecoder.GetString(-943580093)).Value) = 1 Then VinculacionValida = True
        Next
        ' No checked row shows message 4 (only when aMensaje is True) and blocks sending.
        If Not VinculacionValida Then
            If aMensaje Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), vbInformation, StringDecoder.GetString(-943712925))
            End If
            Return False
        End If

        ' Se finaliza el procedimiento
        ' exitosamente
        Return True

    End Function
#End Region

    Private Sub txtMensaje_TextChanged(sender As Object, e As EventArgs) Handles txtMensaje.TextChanged
        ' Recomputed on every edit: a fixed prefix plus the length of the trimmed text after the
        ' same first replacement used for email bodies.
        lblCC.Text = StringDecoder.GetString(-943579250) & Me.txtMensaje.Text.Trim().Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943717017)).Length
    End Sub


End Class
