''' <summary>
''' Shows and saves one tblClave record on a window with tabs. Cargar builds the window, FichaClick
''' loads each tab the first time it is opened, and Guardar checks and writes the record. Each tab's
''' state is kept in the record list by tab id: enabled once its controls are set up, locked once
''' its data is loaded, and flagged while it has unsaved edits. Text and radio edits set the flag
''' for tab 1. A save runs Guardar_Datos to check the fields and then Guardar_MenuDatos to check the
''' login and write; each does work only while tab 1 is flagged. The LinkedItemsForm made in
''' CargarFicha is shared by tab 2, Modificar and BorrarPrincipal, which disposes it.
''' </summary>
Public Class frmUsuario

    ''' <summary>
    ''' Created once by CargarFicha with no index and configured for the current record only when
    ''' tab 2 loads; it is disposed in BorrarPrincipal, so nothing may use it after that.
    ''' </summary>
    Private objMenúUsuarios As LinkedItemsForm

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        'Cargar los datos del menu Ficha
        CargarFicha()

        'Mandar a terminar la carga de la ventana
        TerminarCarga()

        'Titulo de la ventana
        TituloVentana(txtTipo)
    End Sub

#Region " Menu Ficha"

    ''' <summary>
    ''' Cargando stays True while the tab is set up and filled, so Texto_TextChanged ignores the
    ''' text that CargarDatos puts in the boxes and does not flag the tab. It is reset before the
    ''' base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        'Prevenir que entre a control de cambio de la ficha que tiene más 
        'código en el evento clic, pues esto genera duplicidad en la ejecución
        Cargando = True

        '
        'Primero las ventanas
        '
        CargarFicha(IndiceContenido)

        '
        'Segundo los datos por cada contenido
        '
        CargarDatos(IndiceContenido)

        Select Case IndiceContenido
            Case 1 'Datos
                FormManager.Functions.DarFoco(txtTipo, False)
            Case 2   'Menu 
                FormManager.Functions.DarFoco(objMenúUsuarios, False)
        End Select

        '
        'Prevenir que entre a control de cambio de la ficha
        '
        Cargando = False

        '
        'Al final segir con el comportamiento normal...
        '
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' With the default 0, it sets up the shared parts once: the toolbar, one config entry only
    ''' when the record list is empty, the LinkedItemsForm filling panBlancoDatos, and the save
    ''' button hidden. With a tab index, it only marks that tab enabled, and returns early when the
    ''' tab is already enabled.
    ''' </summary>
    Private Sub CargarFicha(Optional ByVal IndiceContenido As Long = 0)
        If IndiceContenido = 0 Then
            'Barra de Herramientas
            BotonGeneral(tsCampos)

            If GetRecordList().GetItemCount() = 0 Then AgregarMenuConfig(DrataLor.clsIdiomas.MensajePantalla(2118), 1, 1)

            objMenúUsuarios = New LinkedItemsForm
            objMenúUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
            panBlancoDatos.Controls.Add(objMenúUsuarios)

            MostrarGuardar(False)
        Else
            If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
            GetRecordList().SetEnabledById(IndiceContenido, True)
        End If
    End Sub

    ''' <summary>
    ''' Locked tabs are already loaded and are skipped. For a new record the index is ignored: tab 1
    ''' is enabled, rbUsuario is checked, and the flag that the radio event may have just set is
    ''' cleared before tab 1 is locked and save is shown.
    ''' </summary>
    Private Sub CargarDatos(ByVal IndiceContenido As Long)
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub
        If Nuevo Then
            CargarFicha(1)
            rbUsuario.Checked = True
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)

            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1          'Datos
                    ' Rows(0) below assumes a record with this IndiceNK exists.
                    Using dtVentana As DataTable = FormManager.Connection.Consultar("SELECT * FROM tblClave WHERE IndiceNK=" & CStr(Indice), True)
                        FormManager.Connection.CargarCamposVentana(Me, Campos, dtVentana, "tblClave", True)

                        'Se restringen los campos de los datos generales para que el propietario no los pueda modificar
                        Dim dtrUsuario As DataRow = dtVentana.Rows(0)
                        ' Only Estatus 2 disables the two fields; nothing here enables them again
                        ' for other values.
                        If CByte(dtrUsuario("Estatus")) = 2 Then
                            txtTipo.Enabled = False
                            txtLogin.Enabled = False
                        End If

                        dtrUsuario = Nothing
                    End Using

                    'Campos repetidos
                    txtNombre.Text = Predeterminado
                    ' Both boxes get Predeterminado rather than stored data. Both save functions
                    ' treat an unchanged txtNombre as "no new Valor" and skip checking and writing
                    ' it.
                    txtPassword.Text = Predeterminado

                Case 2          'Menú Datos
                    objMenúUsuarios.Configure(False, Empresa, Indice, DrataLor.Estructuras.dcTipoObjeto.Usuario, DrataLor.Estructuras.dcTipoObjeto.Usuario)
            End Select
            ' Marks the tab clean and loaded, so later clicks on it don't reload it.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub

    ''' <summary>
    ''' A new record with no edits on tab 1 returns False with nothing saved. If either step fails,
    ''' the save stops. After a new save, Indice is reset to 0, the window is cleared, and tab 1 is
    ''' unlocked and loaded again. For an existing record, only save is hidden and the flag cleared.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False

        If Not Guardar_Datos(1) Then Return False
        If Not Guardar_MenuDatos(1) Then Return False

        If Nuevo Then
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)

            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)

            CargarDatos(1)
        Else
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If

        'Devolver
        Return MyBase.Guardar
    End Function

    ''' <summary>
    ''' Checks only and writes nothing; an unflagged tab counts as valid.
    ''' </summary>
    Private Function Guardar_Datos(ByVal IndiceContenido As Long) As Boolean
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1      'Datos

                'Validar contenido de la ventana
                Dim mValidacion As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, "tblClave", False)
                ' On failure, it switches to the tab named in the result, shows the message by its
                ' number and gives focus to the control that failed.
                If Not mValidacion.Valido Then
                    'Indica que validación pasó
                    GetRecordList().SelectByNumber(mValidacion.IndiceContenido)

                    'Mensaje al usuario
                    MsgBox(FormManager.Variables.MostrarSistema(Moneda, CInt(mValidacion.MensajeError)), MsgBoxStyle.Information, CReferencia)

                    'Dar el foco al campo incorrecto
                    FormManager.Functions.DarFoco(mValidacion.Objeto, True)

                    'Como es error, regresar false
                    Return False
                End If

                'Se debe comparar con sus propios datos, aquí lo es con su nombre
                If txtNombre.Text <> Predeterminado Then
                    ' Once txtNombre is changed, it must be non-empty and equal to txtPassword.
                    ' For example, "abc" against "abd" fails, clears both boxes and returns focus
                    ' to txtNombre.
                    If txtNombre.Text.Length = 0 Then
                        MsgBox(FormManager.Variables.MostrarSistema(Moneda, 2), MsgBoxStyle.Information, CReferencia)
                        FormManager.Functions.DarFoco(txtNombre, True)

                        Return False
                    ElseIf txtNombre.Text <> txtPassword.Text Then
                        'Debe ser igual que se password, esto es un error y se le notifica al usuario de ello.
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, Objeto, 2, String.Empty), MsgBoxStyle.Information, CReferencia)
                        txtNombre.Text = String.Empty
                        txtPassword.Text = String.Empty
                        FormManager.Functions.DarFoco(txtNombre, True)
                        Return False
                    End If
                End If
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Refuses a Login already used by another record. The login text goes through
    ''' SessionManager.EncodeText and has its single quotes doubled to match the stored form, and
    ''' IndiceNK &lt;&gt; Indice leaves the record itself out.
    ''' </summary>
    Private Function Guardar_MenuDatos(ByVal IndiceContenido As Long) As Boolean
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1  'Datos
                Using dtVentana As DataTable = FormManager.Connection.Consultar("SELECT * FROM tblClave WHERE Login='" & Replace(SessionManager.EncodeText(txtLogin.Text), "'", "''") & "' AND IndiceNK <> " & CStr(Indice), True)
                    If dtVentana.Rows.Count > 0 Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, Objeto, 1, String.Empty), MsgBoxStyle.Information, CReferencia)
                        FormManager.Functions.DarFoco(txtLogin, True)
                        Return False
                    End If
                End Using

                ' Both this query and the Guardar calls below take Objeto; the row edits made here
                ' reach the database through those calls.
                Using dtTransacciones As DataTable = FormManager.Connection.Consultar("SELECT * FROM tblClave WHERE IndiceNK=" & CStr(Indice), Objeto, True, True)
                    Dim rowDatos As DataRow
                    If Nuevo Then
                        ' A new row gets the table defaults, then AutorNK 0, today's date and
                        ' Estatus 1.
                        rowDatos = dtTransacciones.NewRow
                        dtTransacciones.Rows.Add(rowDatos)

                        FormManager.Connection.ValoresPredeterminados(dtTransacciones, rowDatos)
                        rowDatos("AutorNK") = 0
                        rowDatos("Fecha") = Now.Date
                        rowDatos("Estatus") = 1
                    Else
                        rowDatos = dtTransacciones.Rows(0)
                    End If

                    'Validar que siempre se guarde como predeterminado
                    If CByte(rowDatos("Estatus")) = 0 Then
                        rowDatos("Estatus") = 1
                    End If

                    'Guardar campos de la ventana
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, dtTransacciones, "tblClave", True)

                    'Hacerlos efectivos
                    FormManager.Connection.Guardar(Objeto, True)

                    'Identificar el indice del reguistro actual
                    Indice = rowDatos("IndiceNK")

                    ' ScrambleBytes takes Indice, which is read back from the saved row, so Valor
                    ' is written afterwards by a second query and save. The text is encoded by
                    ' EncodeText and then turned into ASCII bytes.
                    If txtNombre.Text <> Predeterminado Then
                        Using dtContraseña As DataTable = FormManager.Connection.Consultar("SELECT Valor FROM tblClave WHERE IndiceNK=" & CStr(Indice), Objeto, True, True)
                            rowDatos = dtContraseña.Rows(0)

                            rowDatos("Valor") = SessionManager.ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(SessionManager.EncodeText(txtNombre.Text)), Indice)

                            FormManager.Connection.Guardar(Objeto, True)
                        End Using
                    End If

                    '
                    'Actualizar lista de datos
                    '
                    ActualizarListaDatos(Indice, txtTipo.Text, txtLogin.Text)

                    rowDatos = Nothing
                End Using
        End Select

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Only gives focus and shows save; the tab is flagged later by actual edits.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1 'Datos
                FormManager.Functions.DarFoco(txtTipo, False)
                txtTipo.SelectAll()
            Case 2   'Menu 
                FormManager.Functions.DarFoco(objMenúUsuarios, False)
        End Select
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' If tab 1 has unsaved edits, it is unlocked so CargarDatos reloads it from the database. Tab
    ''' 2 is not reloaded.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            CargarDatos(1)
        End If
        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)

        Dim Texto As TextBox = sender
        ' Ignores read-only or untagged boxes and any change made while loading or before the
        ' window is loaded. Of the boxes, only txtNombre and txtPassword flag tab 1 here.
        If Texto.ReadOnly Or Cargando Or Not Cargado Or Texto.Tag Is Nothing Then Exit Sub
        Select Case Texto.Name
            Case "txtNombre", "txtPassword"
                GetRecordList().SetFlaggedById(1, True)
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()

        ' The control is taken off the panel before its list is cleared and it is disposed.
        panBlancoDatos.Controls.Remove(objMenúUsuarios)
        objMenúUsuarios.ClearList()
        objMenúUsuarios.Dispose()
    End Sub

    Private Sub rbRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUsuario.CheckedChanged, rbPropietario.CheckedChanged, rbAdministrador.CheckedChanged
        ' Any of the three radio buttons changing marks tab 1 as edited; the new-record load in
        ' CargarDatos clears this flag after checking rbUsuario.
        GetRecordList().SetFlaggedById(1, True)
    End Sub
End Class
