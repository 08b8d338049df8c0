' The form reassigns a sale labor to a product and an adviser chosen by the user. Cargar receives
' the company, client, labor, workflow step and parent form, fills the field collection, and wires
' the toolbar and text events. Selection lists are opened by ValidarUsuarioComboBox, and the
' chosen values come back through SeleccionarGeneral, which stores them in button Tags and
' mContactoEmpresa. The Reasignar button validates those choices, updates the origin row, marks
' pending assignments as attended, inserts a new Labores row, saves the first workflow step, and
' then closes this form and disposes the parent. Cargar must run before the form is used, because
' it creates Campos and sets mPasoInicial.
Imports DrataLor

Public Class frm_clLaborVentaReasignar

    Private mIndiceEmpresa As Long
    ''' <summary>
    ''' Labor being reassigned: it is the Origen filter in LaboresOrigenes, the Ejercicio filter in
    ''' LaboresAsignaciones, and the Origen of the new Labores row.
    ''' </summary>
    Private mIndiceLabor As Long
    Private mIndiceCliente As Long
    ''' <summary>
    ''' Parent form, disposed right after this window closes on a successful reassignment.
    ''' </summary>
    Private mForma As Windows.Forms.Form
    Private mProducto As Long
    ''' <summary>
    ''' Stays False until Cargar finishes, so txt_TextChanged skips text that is set while the
    ''' window loads.
    ''' </summary>
    Private mPasoInicial As Boolean = False
    ''' <summary>
    ''' Index of the client contact chosen through selection type 2. It is written to
    ''' AsignadoProducto of the new row, and it is reset to 0 whenever the te_contactoempresa text
    ''' is edited.
    ''' </summary>
    Private mContactoEmpresa As Long = 0
    ''' <summary>
    ''' Workflow step used as the Origen filter on TablasTitulos when the adviser list is built.
    ''' </summary>
    Private mPasoFlujoTrabajo As Long = 0
    ''' <summary>
    ''' Reentrancy guard: FormatoTexto can change the text and raise TextChanged again while the
    ''' first call is still running.
    ''' </summary>
    Private mCambiandoTexto As Boolean = False

    ''' <summary>
    ''' Field descriptors keyed by control Tag. CargarOpcionesVentana fills them, and validation,
    ''' saving and formatting read them. They are disposed when the form closes.
    ''' </summary>
    Public Campos As Collection

    ' Indica que la ventana se está abriendo
    Public Abierto As Boolean = True

    ' Indica que se va a cancelar la operación
    Public Cancelado As Boolean = True

    ''' <summary>
    ''' The paint styles are applied before InitializeComponent so that double buffering is active
    ''' for every child control.
    ''' </summary>
    Public Sub New()

        ' Optimizar renderización
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The order of steps matters. Campos must exist before CargarOpcionesVentana fills it, the
    ''' selection Tags must be 0 before validation can rely on them, and mPasoInicial is set last so
    ''' text loaded here is not reformatted.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, _
                      ByVal mIndiceCliente As Long, _
                      ByVal mIndiceLabor As Long, _
                      ByVal mIndicePasoFlujoTrabajo As Long, _
                      ByVal mForma As Windows.Forms.Form)
        Me.mIndiceLabor = mIndiceLabor
        Me.mIndiceCliente = mIndiceCliente
        Me.mPasoFlujoTrabajo = mIndicePasoFlujoTrabajo
        Me.mIndiceEmpresa = mEmpresa
        Me.mForma = mForma

        ' Variables para campos
        Campos = New Collection

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Campos, True, Nothing)

        ' Establecer herramientas de la ventana
        ConfigurarHerramientas()

        ' Estado del objeto
        AppGlobals.SetObjectState(Me, 30)

        ' Inicializar selecciones
        btn_empresaauxiliar.Tag = 0
        btn_empresaauxiliar.Text = String.Empty
        btn_buscarcontacto.Text = String.Empty
        btn_buscarcontacto.Tag = 0

        ' Enlazar eventos
        AppGlobals.Functions.EnlazarEventosVentana(Me, AddressOf txt_Enter, AddressOf txt_Leave, AddressOf txt_TextChanged, Nothing)

        ' Bloquear ventana
        AppGlobals.Functions.BloquearVentana(Me, False)

        ' Paso inicial
        mPasoInicial = True

    End Sub

    ''' <summary>
    ''' The item names "Reasignar" and "Cancelar" are exactly what MenuClick compares, so renaming
    ''' one here stops its button from working.
    ''' </summary>
    Private Sub ConfigurarHerramientas()
        ' Opciones
        AppGlobals.AddToolStripSeparator(ToolStrip3, "", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, ToolStrip3, "Reasignar", 6, "Reasignar", String.Empty, 0, AddressOf MenuClick, String.Empty, 1)

        AppGlobals.AddToolStripSeparator(ToolStrip3, "", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, ToolStrip3, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf MenuClick, String.Empty, 1)

        ' Mensaje de pantalla
        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14143", 3, String.Empty)
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_clLaborVentaReasignar"
        End Get
    End Property

    ''' <summary>
    ''' Collection is 1-based, so Campos(Campos.Count) is the last element. Each field is disposed
    ''' and then removed from the end, which keeps the remaining indexes stable. Abierto is set to
    ''' False so the caller can tell the window is gone.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Eliminar los enlaces de los eventos
        AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf txt_Enter, AddressOf txt_Leave, AddressOf txt_TextChanged, Nothing)

        ' Inicializar la colección de campos
        If Campos IsNot Nothing Then

            ' Eliminar los objetos
            While Campos.Count > 0
                DirectCast(Campos(Campos.Count), Estructuras.celCampo).Dispose()
                Campos.Remove(Campos.Count)
            End While

            ' Inicializar
            Campos.Clear()
            Campos = Nothing

        End If

        'Abierto false
        Abierto = False

    End Sub

    ''' <summary>
    ''' A toolbar item with any other name does nothing.
    ''' </summary>
    Private Sub MenuClick(sender As Object, e As EventArgs)

        If DirectCast(sender, ToolStripItem).Name = "Cancelar" Then

            ' Cerrar la ventana
            Me.Close()

        ElseIf DirectCast(sender, ToolStripItem).Name = "Reasignar" Then

            ' Reasignar
            Reasignar()

        End If

    End Sub

    ''' <summary>
    ''' The checks run in this order: product Tag, adviser Tag, window fields, then the contact. If
    ''' the adviser is missing, the selector opens once and the Tag is checked again. If no contact
    ''' is chosen and the user answers Yes, the contact list opens and False is returned, so
    ''' Reasignar must be pressed again. If the answer is No, the reassignment continues with
    ''' mContactoEmpresa at 0.
    ''' </summary>
    Private Function ValidarDatos() As Boolean

        ' Validar producto
        If CType(btn_empresaauxiliar.Tag, Long) = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14169", 5, String.Empty), vbInformation, "")
            Return False
        Else
            ' Validar usuario
            If CLng(btn_buscarcontacto.Tag) = 0 Then
                ValidarUsuarioComboBox(btn_buscarcontacto.Name)
                ' Notificar
                If CLng(btn_buscarcontacto.Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14169", 7, String.Empty), vbInformation, "")
                    Return False
                End If
            End If
        End If

        ' Validar campos
        Dim iResultado As Estructuras.ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, , False)
        ' When a field fails, its message is shown and focus moves to the control reported in
        ' iResultado.Objeto.
        If Not iResultado.Valido Then
            MsgBox(AppGlobals.Variables.MostrarSistema("2588", iResultado.MensajeError), MsgBoxStyle.Information, "")

            ' Dar foco
            AppGlobals.Functions.DarFoco(iResultado.Objeto, True)
            Return False
        End If

        ' Contacto
        If mContactoEmpresa = 0 And te_contactoempresa.Text.Length = 0 Then
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14169", 2, String.Empty), vbQuestion + vbYesNo, "")
            If AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes Then
                ValidarUsuarioComboBox(te_contactoempresa.Name)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Every write uses the single timestamp dFecha read from the server. Lock_Timeout is set to
    ''' 10000 ms before the reads and set back to 0 after the workflow step is saved.
    ''' </summary>
    Private Function Reasignar() As Boolean

        ' Validar datos
        If Not ValidarDatos() Then
            Return False
        End If

        Dim drLabor As DataRow
        Dim dFecha As Date = AppGlobals.Connection.HoraServidor
        Dim lAutorizaGerente As Long
        Dim lflujotrabajo As clsLineaFlujoTrabajo = Nothing

        ' The product index from btn_empresaauxiliar is written to Autorizagerente on the origin
        ' row and is also passed to GuardarPaso.
        lAutorizaGerente = CLng(btn_empresaauxiliar.Tag)

        ' Leer los datos ocupados
        AppGlobals.Connection.Ejecutar("Set Lock_Timeout 10000", False)
        Using dtTemp As DataTable = AppGlobals.Connection.Consultar("Select * From LaboresOrigenes (NoLock) Where " & _
                                                        "Origen = " & mIndiceLabor, "LaboresOrigenes", True, True)
            ' Only the first matching origin row is updated. If no row matches, Rows(0) throws
            ' before any table is saved.
            With dtTemp.Rows(0)

                ' Instanciar ruta operaciones
                lflujotrabajo = New clsLineaFlujoTrabajo(.Item("Empresa"), mIndiceLabor, 30, AppGlobals.Connection)

                ' Actualizar
                ' Autoriza gerente, 
                .Item("Autorizagerente") = lAutorizaGerente
                .Item("AsignadoEstado") = 0
                .Item("AsignadoEstadoClave") = 0

                ' Producto relacionado
                .Item("AsignadoProducto") = CLng(btn_buscarcontacto.Tag)

                ' Fecha de asignación
                .Item("AsignadoFecha") = dFecha
                .Item("AsignadoFechaClave") = dFecha.Date ' Fecha
                .Item("AsignadoFechaHora") = AppGlobals.FormatDateText(dFecha) ' Hora

                ' Dirigido al ejecutivo
                .Item("AsignadoAsesor") = dFecha
                .Item("AsignadoAsesorClave") = dFecha.Date

                ' Estatus is read here, before it is overwritten with 0 below. Only a status of 1
                ' clears the type-83 agenda for this labor.
                If CByte(.Item("Estatus")) = 1 Then
                    ' Borrar la agenda
                    AppGlobals.Connection.BorrarAgenda(mIndiceLabor, 83)
                End If

                .Item("Estatus") = 0

                AppGlobals.Connection.Guardar("LaboresOrigenes", True)

            End With

        End Using

        ' Utilizar esta conexión
        Using dtAsignacion As DataTable = AppGlobals.Connection.Consultar("Select * From LaboresAsignaciones (NoLock) Where " & _
                                                              "EmpresaOrigen = " & mIndiceEmpresa & _
                                                              " And Cliente = " & mIndiceCliente & _
                                                              " And Ejercicio = " & mIndiceLabor & _
                                                              " And Tipo = " & 30, "LaboresAsignaciones", True, True)

            For Each drAsignacion As DataRow In dtAsignacion.Rows
                ' Variable para marcar el pendiente como atendido
                drAsignacion("Atendido") = 1
            Next

            ' Importante
            AppGlobals.Connection.Guardar("LaboresAsignaciones", True)

        End Using

        ' The Indice = 0 query supplies a Labores table with its columns, and one new row is added
        ' to it.
        Using dtLabor As DataTable = AppGlobals.Connection.Consultar("Select * From Labores (NoLock) Where Indice = 0", "Labores", True, True)

            drLabor = dtLabor.NewRow
            dtLabor.Rows.Add(drLabor)

            ' Predeterminados
            AppGlobals.Connection.ValoresPredeterminados(dtLabor, drLabor)

            drLabor.Item("Empresa") = mIndiceEmpresa
            drLabor.Item("Cliente") = mIndiceCliente
            drLabor.Item("Origen") = mIndiceLabor
            drLabor.Item("Tipo") = 30
            drLabor.Item("Alta") = dFecha
            drLabor.Item("AsignadoFechaClave") = LicenseManager.CurrentUser.ID
            drLabor.Item("AsignadoFechaHora") = lAutorizaGerente
            drLabor.Item("Asignado") = CLng(btn_buscarcontacto.Tag)
            drLabor.Item("AsignadoProducto") = mContactoEmpresa
            drLabor.Item("AsignadoNombre") = LicenseManager.CurrentUser.Nombre
            drLabor.Item("AsignadoEstado") = Estructuras.acTipoActividad.noefectiva
            drLabor.Item("AsignadoAsesorNombre") = 1

            ' Guardar
            AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dtLabor, , False)

            AppGlobals.Connection.Guardar("Labores", True)

        End Using

        ' Crear el paso inicial
        lflujotrabajo.GuardarPaso(0, dFecha, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.AtendidoSatisfactorio, 1, String.Empty, True, True, lAutorizaGerente, False, False, True)

        ' Cerrar
        lflujotrabajo.Dispose()

        ' Liberar
        AppGlobals.Connection.Ejecutar("Set Lock_Timeout 0", False)

        ' Reiniciar la sesión principal
        AppGlobals.ResetMainSession()

        ' Cerrar
        Me.Close()
        mForma.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Both selection buttons are routed by their Name to the matching case in
    ''' ValidarUsuarioComboBox.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As EventArgs) Handles btn_empresaauxiliar.Click, btn_buscarcontacto.Click
        ' Validar
        ValidarUsuarioComboBox(CType(sender, Windows.Forms.Button).Name)
    End Sub

    ''' <summary>
    ''' sCampo chooses the list to show. The number passed after True (1 to 4) matches a case in
    ''' SeleccionarGeneral, and an unknown name shows nothing. cLista is disposed from the end once
    ''' the Select is done.
    ''' </summary>
    Private Sub ValidarUsuarioComboBox(sCampo As String)

        Dim cLista As New Collection

        Select Case sCampo

            Case "btn_empresaauxiliar"

                ' Usuario actual
                Dim lUsuarios(0) As Long
                ' The selector receives an array holding only the current user's ID.
                lUsuarios(0) = LicenseManager.CurrentUser.ID

                ' Mostrar
                AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, Estructuras.tsgTipoSeleccion.Productos, mIndiceEmpresa, 0, CLng(btn_empresaauxiliar.Tag), AddressOf SeleccionarGeneral, True, 1, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm, lUsuarios, False)

            Case "te_contactoempresa"

                ' Obtener los contactos del cliente
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, cLista, mIndiceCliente, 2)

                ' Mostrar
                If cLista.Count > 0 Then

                    ' Mostrar
                    AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, Estructuras.tsgTipoSeleccion.Contactos, mIndiceEmpresa, 0, 0, AddressOf SeleccionarGeneral, True, 2, String.Empty, cLista, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14143", 1, String.Empty), Me.FindForm, Nothing, False)

                Else

                    ' Dar el foco
                    AppGlobals.Functions.DarFoco(te_contactoaltaclave, False)

                End If

            Case "te_contactoaltaclave"

                ' Obtener los telefonos del cliente
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, cLista, mIndiceCliente)

                ' Mostrar
                If cLista.Count > 0 Then

                    ' Mostrar
                    AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, Estructuras.tsgTipoSeleccion.Contactos, mIndiceEmpresa, 0, 0, AddressOf SeleccionarGeneral, True, 3, String.Empty, cLista, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, "14143", 2, String.Empty), Me.FindForm, Nothing, False)

                Else

                    ' Dar el foco
                    AppGlobals.Functions.DarFoco(te_ComentarioHistorial, False)

                End If

            Case "btn_buscarcontacto"

                ' The type list always starts with 83, and each TablasTitulos row appends its
                ' Cliente. For example, rows with 5 and 9 give "83, 5, 9".
                Dim sTipos As String = "83"
                Dim dtTitulos As DataTable = Nothing

                dtTitulos = AppGlobals.Connection.Consultar("Select * From TablasTitulos (NoLock) Where Origen = " & mPasoFlujoTrabajo & _
                                                            " And Grupo = " & 11 & _
                                                            " And Tipo = " & 9 & _
                                                            " And Indice In (" & 26 & ")", True)

                ' If the query returns Nothing, sTipos stays "83".
                If dtTitulos IsNot Nothing Then

                    For Each drTitulo As DataRow In dtTitulos.Rows
                        sTipos = sTipos & ", " & CStr(drTitulo("Cliente"))
                    Next

                    dtTitulos.Dispose()

                End If

                dtTitulos = Nothing

                ' Mostrar
                AppGlobals.General.SeleccionGeneral(AddressOf Habilitar, Estructuras.tsgTipoSeleccion.Asesor, mIndiceEmpresa, 0, CLng(btn_buscarcontacto.Tag), AddressOf SeleccionarGeneral, True, 4, sTipos, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm, Nothing, False)

        End Select

        ' Liberar
        While cLista.Count > 0
            CType(cLista(cLista.Count), Estructuras.celValores).Dispose()
            cLista.Remove(cLista.Count)
        End While

    End Sub

    ''' <summary>
    ''' Passed to SeleccionGeneral as the callback that enables or disables ToolStrip3 and Panel1.
    ''' </summary>
    Private Sub Habilitar(ByVal Habilitado As Boolean)

        ' Cambiar el estado de los controles
        ToolStrip3.Enabled = Habilitado
        Me.Panel1.Enabled = Habilitado

    End Sub

    ''' <summary>
    ''' Only the first returned entry is used, and an empty collection leaves all state unchanged.
    ''' The Campos parameter hides the form field of the same name, and Cancelar is never set.
    ''' </summary>
    Private Sub SeleccionarGeneral(ByVal Empresa As Long, ByVal mTipo As Integer, ByVal Campos As Collection, ByRef Cancelar As Boolean)

        If Campos.Count = 0 Then Exit Sub

        Dim celValor As Estructuras.celValores = CType(Campos(1), Estructuras.celValores)

        Select Case mTipo

            Case 1 ' Producto

                ' Mostrar
                btn_empresaauxiliar.Text = celValor.ColN(1)

                ' Usar este indice para los filtros
                btn_empresaauxiliar.Tag = celValor.Indice

            Case 2 ' contacto
                ' Setting this text raises txt_TextChanged, which resets mContactoEmpresa to 0.
                ' The index must therefore be assigned after the text, as it is on the next lines.
                te_contactoempresa.Text = celValor.ColN(2)
                te_contactocodigo.Text = celValor.ColN(1)
                mContactoEmpresa = celValor.Indice

                ' Dar foco
                AppGlobals.Functions.DarFoco(te_contactoaltaclave, False)
            Case 3 ' telefono de contacto
                te_contactoaltaclave.Text = celValor.ColN(2)

                ' Dar foco
                AppGlobals.Functions.DarFoco(te_ComentarioHistorial, False)
            Case 4 ' Asesor
                btn_buscarcontacto.Text = celValor.ColN(1)
                ' Usar este indice para los filtros
                btn_buscarcontacto.Tag = celValor.Indice

                ' Dar foco
                AppGlobals.Functions.DarFoco(te_ComentarioHistorial, False)
        End Select

        celValor = Nothing

    End Sub

    ''' <summary>
    ''' For the contact and phone fields, btn_contactoempresa is moved 6 pixels to the right of the
    ''' field, and its Tag records the field name for btn_contactoempresa_Click.
    ''' </summary>
    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim tbCampo As TextBox = CType(sender, TextBox)

        Select Case tbCampo.Name

            Case "te_contactoempresa", "te_contactoaltaclave"

                With tbCampo
                    Dim Ctrl As Button = btn_contactoempresa
                    ' Mostrar el botón junto al campo
                    Ctrl.Visible = True
                    Ctrl.Tag = .Name
                    ' Mover
                    Ctrl.Parent = .Parent
                    Ctrl.Location = New Point(.Left + .Width + 6, .Top)

                End With

            Case "te_ComentarioHistorial"

                ' No seleccionar el texto
                tbCampo.Select(0, 0)

            ' An editable box has its text fully selected, a read-only box gets no selection, and
            ' in both cases the lookup button is hidden.
            Case Else
                If tbCampo.ReadOnly Then
                    tbCampo.Select(0, 0)
                Else
                    tbCampo.SelectAll()
                End If

                ' Color
                tbCampo.BackColor = Color.White

                ' Ocultar boton
                btn_contactoempresa.Hide()

        End Select

    End Sub

    ''' <summary>
    ''' Only controls whose Tag contains "Validar" are checked, and the Tag is also the key into
    ''' Campos. Any error raised during the check is swallowed.
    ''' </summary>
    Private Sub txt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim celCampo As Estructuras.celCampo
        Dim iResultado As Estructuras.ValidacionCampo
        Dim ctlCampo As Windows.Forms.Control = CType(sender, Windows.Forms.Control)

        If ctlCampo.Tag Is Nothing Then Exit Sub
        If Not CStr(ctlCampo.Tag).Contains("Validar") Then Exit Sub

        Try
            celCampo = CType(Campos(ctlCampo.Tag), Estructuras.celCampo)
            iResultado = AppGlobals.Connection.ValidarCampo(celCampo, ctlCampo, True, False)
            If Not iResultado.Valido Then
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Exits while another change is being formatted, for read-only boxes, before Cargar finishes,
    ''' and for untagged boxes.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim celCampo As Estructuras.celCampo
        Dim tbCampo As TextBox = CType(sender, TextBox)

        If mCambiandoTexto Then Exit Sub

        ' Salir
        If tbCampo.ReadOnly Then Exit Sub
        If Not mPasoInicial Then Exit Sub

        ' Validar
        If tbCampo.Tag Is Nothing Then Exit Sub

        celCampo = CType(Campos(tbCampo.Tag), Estructuras.celCampo)

        ' The guard is set before FormatoTexto so that text it rewrites does not run this handler
        ' again.
        mCambiandoTexto = True

        ' Cambiar el tipo
        AppGlobals.Functions.FormatoTexto(tbCampo, celCampo.Mensaje.TipoCampo, celCampo.Mensaje.Longitud, False)

        Select Case tbCampo.Name

            Case "te_contactoempresa"

                ' Reiniciar el contacto
                mContactoEmpresa = 0

        End Select

        mCambiandoTexto = False

    End Sub

    ''' <summary>
    ''' F3 or Enter on the contact fields opens the matching list, and returning True stops the key
    ''' from reaching the form. Any other key or control goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' WM_KEYDOWN o WM_SYSKEYDOWN
        If (msg.Msg = &H100) Or (msg.Msg = &H104) Then

            Select Case keyData

                Case Windows.Forms.Keys.F3, Windows.Forms.Keys.Return

                    If ActiveControl IsNot Nothing Then

                        Dim Control As Windows.Forms.Control = ActiveControl

                        Select Case Control.Name

                            Case "te_contactoempresa", "te_contactoaltaclave", "te_contactocodigo"

                                ' Desplegar el menu
                                ValidarUsuarioComboBox(Control.Name)

                                ' Regresar
                                Return True

                        End Select

                    End If

            End Select

        End If

        ' Ejecutar
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' The Tag holds the name of the last contact or phone field that txt_Enter saw, so the click
    ''' opens that field's list.
    ''' </summary>
    Private Sub btn_contactoempresa_Click(sender As Object, e As EventArgs) Handles btn_contactoempresa.Click
        ValidarUsuarioComboBox(CType(sender, Windows.Forms.Button).Tag)
    End Sub

End Class
