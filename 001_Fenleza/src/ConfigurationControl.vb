Imports DrataLor.Estructuras

''' <summary>
''' Windows Forms user control for editing per-user settings in two modes, read-only and edit. The
''' modes are toggled by HabilitarControles, driven by the toolbar through Herramienta_Click, and
''' made permanent by Guardar after ValidaDatos passes. mbCargando suppresses check handling while
''' lists are filled, and mbActiva records that the one-time setup in LoadForm has run.
''' </summary>
Public NotInheritable Class ConfigurationControl
    Inherits UserControl
    ''' <summary>
    ''' Set after the first LoadForm; until then ItemCheck ignores all changes and LoadForm performs
    ''' its one-time setup.
    ''' </summary>
    Private mbActiva As Boolean = False
    Private mbCambiando As Boolean = False
    ''' <summary>
    ''' True while LoadForm or Cargar_Datos fill the list, so programmatic check changes skip the
    ''' rules in lsvDominio_ItemCheck.
    ''' </summary>
    Private mbCargando As Boolean
    ''' <summary>
    ''' True while the control is in edit mode, as set by HabilitarControles;
    ''' ocxEncabezado_ButtonSelected reads it to pick which toolbar buttons to show.
    ''' </summary>
    Private mbDolorosa As Boolean = False

    Public Sub New()

        ' Double buffering with user painting is enabled before the designer creates child
        ' controls, so the styles are in place when they first draw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        ' Llamada requerida por el Diseñador de formularios Windows Forms.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Fills the control for display in read-only mode; it can be called again to reload, for
    ''' example from CancelarHerramienta.
    ''' </summary>
    Public Sub LoadForm()
        mbCargando = True
        ' Language captions, toolbar and header buttons, and the stored parameters are set up only
        ' on the first call; later calls only refresh the list data.
        If Not mbActiva Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)
            Call CargaHerramientasNER()
            Call Cargar_Parametros()
        End If
        ' The list is rebuilt on every call, so changes made in edit mode are discarded unless
        ' Guardar has stored them.
        Call Cargar_Datos()
        Call HabilitarControles(False)
        mbCargando = False

        ' Set only after loading finishes, so check events raised while the list is filled are
        ' still ignored.
        mbActiva = True

        ' Header item 0 is selected so a panel is showing after load.
        ocxEncabezado.SelectItem(0, False, False)
    End Sub
    ''' <summary>
    ''' Switches between read-only (False) and edit mode (True): Edit shows only in read-only mode,
    ''' while Save, its separator and Cancel show only in edit mode.
    ''' </summary>
    Private Sub HabilitarControles(ByVal bHabilitar As Boolean)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_EDITAR, Not bHabilitar, False)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_GUARDAR, bHabilitar, False)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_SEPARADOR_GUARDAR, bHabilitar, False)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_CANCELAR, bHabilitar, False)

        ocxEditor.MostrarGuardar(bHabilitar)

        lsvDominio.Enabled = bHabilitar

        ' Locks the control's inputs whenever editing is off; the list's Enabled state is also set
        ' directly just above.
        AppGlobals.Functions.BloquearVentana(Me, Not bHabilitar)
        mbDolorosa = bHabilitar
    End Sub
    ''' <summary>
    ''' Each guard tests for an empty toolbar or header, so calling this again never adds duplicate
    ''' buttons.
    ''' </summary>
    Private Sub CargaHerramientasNER()
        If tlsBarra.Items.Count = 0 Then
            Call AppGlobals.AddToolStripSeparator(tlsBarra, C_FRM_SEPARADOR_EDITAR, String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, tlsBarra, C_FRM_EDITAR, 4, C_FRM_EDITAR, String.Empty, 0, AddressOf Herramienta_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, tlsBarra, C_FRM_GUARDAR, 6, C_FRM_GUARDAR, String.Empty, 0, AddressOf Herramienta_Click, String.Empty, 1)

            Call AppGlobals.AddToolStripSeparator(tlsBarra, C_FRM_SEPARADOR_GUARDAR, String.Empty)
            Call AppGlobals.AddToolStripButton(String.Empty, tlsBarra, C_FRM_CANCELAR, 7, C_FRM_CANCELAR, String.Empty, 0, AddressOf Herramienta_Click, String.Empty, 1)
        End If

        ' Header buttons are added with Dibujar cleared and set again afterwards; each index also
        ' selects the localized caption in CargaObjeto, so Parametros uses 5 and the editor title
        ' uses 4.
        If ocxEncabezado.TotalBotones = 0 Then
            ocxEncabezado.LoadUnnamedGroup(0, Nothing)
            ocxEncabezado.Dibujar = False
            CargaObjeto(C_FRM_DATOS_PERSONALES, 1)
            CargaObjeto(C_FRM_CREDENCIALES, 2)
            CargaObjeto(C_FRM_DOMINIOS, 3)
            CargaObjeto(C_FRM_PARAMETROS, 5)
            CargaObjeto(C_FRM_TITULO_EDITOR, 4)
            ocxEncabezado.Dibujar = True
        End If
        tlsBarra.SendToBack()
        pnlEncabezado.SendToBack()

        ocxEditor.Cargar(dcTipoObjeto.Plantilla)
    End Sub
    ''' <summary>
    ''' Shared click handler for the toolbar buttons; it dispatches on the item's Name, which the
    ''' Add calls above set to the same constant used as the key.
    ''' </summary>
    Private Sub Herramienta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nombre As String = CType(sender, ToolStripItem).Name
        If nombre = C_FRM_EDITAR Then
            Call CambioHerramienta()
        ElseIf nombre = C_FRM_CANCELAR Then
            Call CancelarHerramienta()
        ElseIf nombre = C_FRM_GUARDAR Then
            Call Guardar()
        End If
    End Sub
    Private Sub CambioHerramienta()
        Call HabilitarControles(True)
    End Sub

    ''' <summary>
    ''' Parameters are reloaded explicitly because LoadForm skips Cargar_Parametros once mbActiva is
    ''' set; without this, edited values would survive a cancel.
    ''' </summary>
    Private Sub CancelarHerramienta()
        Call Cargar_Parametros()
        Call LoadForm()
    End Sub

    ''' <summary>
    ''' Persists everything in a fixed order: key values, an optional new password, printer rows, an
    ''' optional editor image, then back to read-only mode. It returns False, with nothing written,
    ''' when validation fails.
    ''' </summary>
    Private Function Guardar() As Boolean
        If Not ValidaDatos() Then Return False

        ' txtLineasSello is stored under C_CFG_DIAS_VIGENCIA and txtDiasVigencia under
        ' C_CFG_LINEAS_MENSAJE, matching how Cargar_Parametros reads them back. The CByte
        ' conversions rely on ValidaDatos having limited both values to 0–255.
        AppGlobals.WriteKeyValue(C_CFG_MOSTRAR_FIRMA, CByte(IIf(chkMuestraQM.Checked, 1, 0)))
        AppGlobals.WriteKeyValue(C_CFG_MARGEN_SUPERIOR, CByte(IIf(chkMueutraPDF.Checked, 1, 0)))
        AppGlobals.WriteKeyValue(C_CFG_DIAS_VIGENCIA, CByte(AppGlobals.Functions.FormatoValor(txtLineasSello, tvTipoCampo.Numerico, 0)))
        AppGlobals.WriteKeyValue(C_CFG_LINEAS_MENSAJE, CByte(AppGlobals.Functions.FormatoValor(txtDiasVigencia, tvTipoCampo.Numerico, 0)))

        ' Copies the saved values into AppGlobals so the rest of the program sees them without
        ' rereading the keys.
        AppGlobals.IsInitialized = chkMuestraQM.Checked
        AppGlobals.IsClosing = chkMueutraPDF.Checked
        AppGlobals.RetryLimit = CInt(AppGlobals.Functions.FormatoValor(txtLineasSello, tvTipoCampo.Numerico, 0))
        AppGlobals.ErrorCount = CInt(AppGlobals.Functions.FormatoValor(txtDiasVigencia, tvTipoCampo.Numerico, 0))

        Dim lrFila As DataRow
        Dim lraFilas As DataRow()
        Dim lrReg As DataRow

        ' A password is written only when the confirmation field differs from C_STR_VACIO. The
        ' text is passed through LicenseManager.EncodeCipherText, ASCII-encoded, and combined with
        ' the current user ID by XorWithSeededStream before it is stored.
        If txtConfirmarContra.Text <> C_STR_VACIO Then
            Using tabla As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_CONSTRUCCION & LicenseManager.CurrentUser.ID, C_TABLA_CONSTRUCCION, True, True)
                Dim reg As DataRow = tabla.Rows(0)
                reg.Item(C_CAMPO_DOMINIO) = LicenseManager.XorWithSeededStream(System.Text.Encoding.ASCII.GetBytes(LicenseManager.EncodeCipherText(txtConfirmarContra.Text)), LicenseManager.CurrentUser.ID)
                reg = Nothing
                AppGlobals.Connection.Guardar(C_TABLA_CONSTRUCCION, True)
            End Using
        End If

        ' The credential fields are cleared after saving so they are not kept on the form.
        txtUsuario.Text = String.Empty
        txtConfirmarContra.Text = C_STR_VACIO
        txtContrasena.Text = C_STR_VACIO

        Using tabla As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_VENTANA & My.Computer.Name & C_AND_ID_USUARIO & LicenseManager.CurrentUser.ID, C_TABLA_VENTANA, True, True)
            For Each lviItem As ListViewItem In lsvDominio.Items
                ' Single quotes are doubled for the DataTable.Select expression, so a printer
                ' named O'Neil becomes O''Neil inside the filter.
                lraFilas = tabla.Select(C_CAMPO_DOMINIO_PADRE & lviItem.Name.Replace("'", "''") & "'")
                lrFila = Nothing
                ' A missing row is created only for a checked item. An existing row is marked
                ' visible when checked, or has tipo and visible cleared when unchecked. An
                ' unchecked item with no row is left alone.
                If lraFilas.Length = 0 And lviItem.Checked Then
                    lrFila = tabla.NewRow
                    tabla.Rows.Add(lrFila)
                    AppGlobals.Connection.ValoresPredeterminados(tabla, lrFila)
                    lrFila.Item(C_CAMPO_EQUIPO) = My.Computer.Name
                    lrFila.Item(C_CAMPO_DOMINIO) = lviItem.Name
                    lrFila.Item(C_CAMPO_TIPO) = 1
                    lrFila.Item(C_CAMPO_VISIBLE) = 1
                    lrFila.Item(C_CAMPO_ID_UNICO) = LicenseManager.CurrentUser.ID
                ElseIf lraFilas.Length > 0 Then
                    lrFila = lraFilas(0)
                    If lviItem.Checked Then
                        lrFila.Item(C_CAMPO_VISIBLE) = 1
                    Else
                        lrFila.Item(C_CAMPO_TIPO) = 0
                        lrFila.Item(C_CAMPO_VISIBLE) = 0
                    End If
                End If
                lrFila = Nothing
            Next
            AppGlobals.Connection.Guardar(C_TABLA_VENTANA, True)
        End Using

        ' After saving, a statement built from this computer's name is run, and the list is then
        ' rebuilt from the database.
        AppGlobals.Connection.Ejecutar(C_SQL_DEPURAR_VENTANA & My.Computer.Name & C_SQL_FIN_EQUIPO, False)
        Cargar_Datos()

        ' The editor's binary content is saved only when pnlDominio is visible; it is written to
        ' the first matching signature row, or to a new row with default values.
        If pnlDominio.Visible Then
            Using tabla As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_FIRMAS & LicenseManager.CurrentUser.ID & C_AND_FIRMA_ELECTRONICA & 1, C_TABLA_FIRMAS, True, True)
                lrReg = Nothing
                If tabla.Rows.Count = 0 Then
                    lrReg = tabla.NewRow
                    tabla.Rows.Add(lrReg)
                    AppGlobals.Connection.ValoresPredeterminados(tabla, lrReg)
                    lrReg.Item(C_CAMPO_ID_USUARIO) = LicenseManager.CurrentUser.ID
                    lrReg.Item(C_CAMPO_VISIBLE) = 1
                    lrReg.Item(C_CAMPO_TIPO_FIRMA) = crTipoFirma.Electronica
                Else
                    lrReg = tabla.Rows(0)
                End If
                lrReg.Item(C_CAMPO_TIPO) = ocxEditor.ContenidoBin(1)
                AppGlobals.Connection.Guardar(C_TABLA_FIRMAS, True)
            End Using
        End If

        Call HabilitarControles(False)
        Return True
    End Function
    ''' <summary>
    ''' Checks the inputs in order and stops at the first failure: txtDiasVigencia must be 0 to 30,
    ''' and txtLineasSello must be 10 to 255, which also keeps Guardar's CByte from overflowing. A
    ''' password change additionally requires the current password to match and the two new entries
    ''' to agree.
    ''' </summary>
    Private Function ValidaDatos() As Boolean

        Dim lvValor As Object
        lvValor = AppGlobals.Functions.FormatoValor(txtDiasVigencia, tvTipoCampo.Numerico, 0)
        If CInt(lvValor) < 0 Then
            txtDiasVigencia.Text = "Contraseña no capturada"
            Return False
        End If

        lvValor = AppGlobals.Functions.FormatoValor(txtDiasVigencia, tvTipoCampo.Numerico, 0)
        If CInt(lvValor) > 30 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 8, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
            Return False
        End If

        lvValor = AppGlobals.Functions.FormatoValor(txtLineasSello, tvTipoCampo.Numerico, 0)
        If CInt(lvValor) < 10 OrElse CInt(lvValor) > Byte.MaxValue Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 1, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
            Return False
        End If

        ' The current password in txtUsuario goes through the same transform Guardar uses, and is
        ' then compared byte by byte with the stored value. A length mismatch or any differing
        ' byte fails.
        If txtConfirmarContra.Text <> C_STR_VACIO Then
            Dim bClave1 As Byte()
            Dim lvArreglo As Byte()
            Dim lbValida As Byte
            Dim lvCiclo As Integer
            Using tabla As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_ACCESO & LicenseManager.CurrentUser.ID, True)
                Dim lrReg As DataRow = tabla.Rows(0)
                bClave1 = LicenseManager.XorWithSeededStream(System.Text.Encoding.ASCII.GetBytes(LicenseManager.EncodeCipherText(txtUsuario.Text)), LicenseManager.CurrentUser.ID)
                lvArreglo = CType(lrReg.Item(C_CAMPO_DOMINIO), Byte())
                lbValida = 1
                If bClave1.Length = lvArreglo.Length Then
                    For lvCiclo = 0 To bClave1.Length - 1
                        If bClave1(lvCiclo) <> lvArreglo(lvCiclo) Then
                            lbValida = 0
                            Exit For
                        End If
                    Next
                Else
                    lbValida = 0
                End If

                If lbValida = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 3, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
                    Return False
                End If

                ' Both new-password fields are formatted to a 50-character text limit before they
                ' are tested for emptiness and equality.
                AppGlobals.Functions.FormatoTexto(txtConfirmarContra, tvTipoCampo.Texto, 50, False)
                AppGlobals.Functions.FormatoTexto(txtContrasena, tvTipoCampo.Texto, 50, False)

                If txtConfirmarContra.Text.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 5, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
                    Return False
                ElseIf txtConfirmarContra.Text <> txtContrasena.Text Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 4, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
                    Return False
                End If
            End Using
        End If

        Return True
    End Function

    Public Sub ResetState()
    End Sub

    ''' <summary>
    ''' Used as the key for all localized messages and captions on this control.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "ConfigurationControl"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds lsvDominio. Stored active rows for this computer are first stamped with the current
    ''' user ID and saved. Then one item is added for each installed printer, followed by items for
    ''' stored rows whose printer is not installed.
    ''' </summary>
    Private Sub Cargar_Datos()
        Dim lrReg As DataRow
        mbCargando = True

        lsvDominio.Items.Clear()
        Using tabla As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_DOMINIO & My.Computer.Name & C_SOLO_ACTIVOS, C_TABLA_VENTANA, True, True)
            For Each lrReg In tabla.Rows
                lrReg.Item(C_CAMPO_ID_UNICO) = LicenseManager.CurrentUser.ID
            Next
            AppGlobals.Connection.Guardar(C_TABLA_VENTANA, True)
        End Using

        Using tbDominio As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_VENTANA & My.Computer.Name & C_AND_ID_USUARIO & LicenseManager.CurrentUser.ID, C_TABLA_VENTANA, True, True)
            Dim lviItem As ListViewItem
            Dim nombreImpresora As String
            Dim lrFila As DataRow
            Dim lraFilas As DataRow()
            ' For example, with printers A and B installed and rows for B and C: A is added
            ' unchecked with Tag 1 and no ID, B takes its checked state from the row, and C is
            ' added afterwards with Tag 0.
            For Each nombreImpresora In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                lraFilas = tbDominio.Select(C_CAMPO_DOMINIO_PADRE & nombreImpresora.Replace("'", "''") & "'")
                lrFila = Nothing

                If lraFilas.Length > 0 Then
                    lrFila = lraFilas(0)
                End If

                lviItem = New ListViewItem
                lviItem.Text = nombreImpresora
                lviItem.Checked = False
                lviItem.Name = nombreImpresora
                lviItem.Tag = 1
                ' A matching row supplies the checked state and the root domain ID used by the
                ' dependency check, and its tipo is marked 1 for an installed printer.
                If lrFila IsNot Nothing Then
                    lviItem.Checked = CByte(lrFila.Item(C_CAMPO_VISIBLE)) = 1
                    lrFila.Item(C_CAMPO_TIPO) = 1
                    lviItem.SubItems(0).Tag = CLng(lrFila.Item(C_CAMPO_ID_DOMINIO_RAIZ))
                End If
                lsvDominio.Items.Add(lviItem)
                lviItem = Nothing
            Next nombreImpresora

            ' Rows whose name has no installed printer get the C_STR_ACTIVO suffix, Tag 0 and tipo
            ' 0; the Tag 0 lets ItemCheck refuse to check them.
            For Each lrReg In tbDominio.Rows
                If Not lsvDominio.Items.ContainsKey(CStr(lrReg.Item(C_CAMPO_DOMINIO))) Then
                    lviItem = New ListViewItem
                    lviItem.Text = CStr(lrReg.Item(C_CAMPO_DOMINIO)) & C_STR_ACTIVO
                    lviItem.Checked = False
                    lviItem.Tag = 0
                    lviItem.Name = CStr(lrReg.Item(C_CAMPO_DOMINIO))
                    lviItem.Checked = CByte(lrReg.Item(C_CAMPO_VISIBLE)) = 1
                    lrReg.Item(C_CAMPO_TIPO) = 0

                    lviItem.SubItems(0).Tag = CLng(lrReg.Item(C_CAMPO_ID_DOMINIO_RAIZ))

                    lsvDominio.Items.Add(lviItem)
                    lviItem = Nothing
                End If
            Next
            AppGlobals.Connection.Guardar(C_TABLA_VENTANA, True)
        End Using
        mbCargando = False
    End Sub

    ''' <summary>
    ''' Reads the four stored settings, with defaults of 1, 1, 30 and 2, into the checkboxes and
    ''' text boxes and mirrors them into AppGlobals. Out-of-range stored values are corrected in the
    ''' key store.
    ''' </summary>
    Private Sub Cargar_Parametros()
        chkMuestraQM.Checked = CByte(AppGlobals.ReadKeyValue(C_CFG_MOSTRAR_FIRMA, 1)) = 1
        chkMueutraPDF.Checked = CByte(AppGlobals.ReadKeyValue(C_CFG_MARGEN_SUPERIOR, 1)) = 1

        txtLineasSello.Text = CStr(AppGlobals.ReadKeyValue(C_CFG_DIAS_VIGENCIA, 30))
        txtDiasVigencia.Text = CStr(AppGlobals.ReadKeyValue(C_CFG_LINEAS_MENSAJE, 2))

        AppGlobals.IsInitialized = chkMuestraQM.Checked
        AppGlobals.IsClosing = chkMueutraPDF.Checked
        AppGlobals.RetryLimit = CByte(txtLineasSello.Text)
        AppGlobals.ErrorCount = CByte(txtDiasVigencia.Text)

        ' A stored value below 10, such as 5, is raised to 10 on screen, in AppGlobals, and in the
        ' key store; the other value is capped at 30 the same way.
        If (AppGlobals.RetryLimit < 10) Then
            AppGlobals.RetryLimit = 10
            txtLineasSello.Text = "10"
            AppGlobals.WriteKeyValue(C_CFG_DIAS_VIGENCIA, CByte(AppGlobals.Functions.FormatoValor(txtLineasSello, tvTipoCampo.Numerico, 0)))
        End If
        If (AppGlobals.ErrorCount > 30) Then
            AppGlobals.ErrorCount = 30
            txtDiasVigencia.Text = "30"
            AppGlobals.WriteKeyValue(C_CFG_LINEAS_MENSAJE, CByte(AppGlobals.Functions.FormatoValor(txtDiasVigencia, tvTipoCampo.Numerico, 0)))
        End If
        txtUsuario.Text = String.Empty
        txtConfirmarContra.Text = C_STR_VACIO
        txtContrasena.Text = C_STR_VACIO
    End Sub

    ''' <summary>
    ''' Enforces two check rules for the user. An entry with no installed printer (Tag 0) cannot be
    ''' checked, and an entry cannot be unchecked while the dependency query reports dependents.
    ''' Both rules work by setting e.NewValue back to the old state.
    ''' </summary>
    Private Sub lsvDominio_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lsvDominio.ItemCheck
        If mbCargando Or Not mbActiva Then Return

        Dim lviElemento As ListViewItem

        lviElemento = lsvDominio.Items(e.Index)

        If CByte(lviElemento.Tag) = 0 And e.CurrentValue = CheckState.Unchecked And e.NewValue = CheckState.Checked Then
            e.NewValue = CheckState.Unchecked
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 6, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
            Return
        ElseIf e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            ' The root domain ID comes from SubItems(0).Tag. An item that never had a stored row
            ' has no tag, and CLng turns Nothing into 0.
            Using lrFila As DataTable = AppGlobals.Connection.Consultar(C_CFG_CONSULTA_DEPENDENCIAS & CLng(lviElemento.SubItems(0).Tag) & C_CTA_ID_TIPO_DOMINIO & 9 & C_CTA_INDICE_DOMINIO & 80 & C_CTA_DOMINIO_TIPO_FIRMA_TODOS & 36, True)
                If CLng(lrFila.Rows(0).Item(C_CAMPO_TOTAL_DEPENDENCIAS)) > 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, C_MSG_VALIDACION, 7, String.Empty), MsgBoxStyle.Information, C_TITULO_MENSAJE)
                    e.NewValue = CheckState.Checked
                    Return
                End If
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Loads the stored signature bytes into editor slot 1 for the current user; the editor is left
    ''' unchanged when no row exists.
    ''' </summary>
    Public Sub LoadContent()
        Dim mrRegitro As DataRow

        Using mtTablaL As DataTable = AppGlobals.Connection.Consultar(C_CFG_TABLA_FIRMAS & LicenseManager.CurrentUser.ID &
                                    C_AND_FIRMA_ELECTRONICA & 1, True)
            If mtTablaL.Rows.Count > 0 Then
                mrRegitro = mtTablaL.Rows(0)

                ocxEditor.ContenidoBin(1) = CType(mrRegitro.Item(C_CAMPO_TIPO), Byte())
                mrRegitro = Nothing
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Records the modified flag raised by the editor's Modificado event.
    ''' </summary>
    Private Sub ocxEditor_Modificado(mblnActivo As Boolean) Handles ocxEditor.Modificado
        mbCambiando = mblnActivo
    End Sub

    Private Sub CargaObjeto(ByVal titulo As String, ByVal indice As Integer)
        ocxEncabezado.AddButton(indice, titulo, AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ocxEncabezado", indice, String.Empty), 0, String.Empty)
    End Sub

    ''' <summary>
    ''' Hides all five panels and the Copy, New and Edit buttons, then shows the panel for the
    ''' selected header title.
    ''' </summary>
    Private Sub ocxEncabezado_ButtonSelected(ByVal titulo As String, ByVal idBoton As Long, ByVal idGrupo As Long) Handles ocxEncabezado.ButtonSelected
        pnlDominio.Hide()
        pnlCredenciales.Hide()
        pnlImagen.Hide()
        pnlBarraGeneral.Hide()
        pnlDatosPersonales.Hide()
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_COPIAR_FORMATO, False, False)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_NUEVO, False, False)
        AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_EDITAR, False, False)
        Select Case titulo
            Case C_FRM_DATOS_PERSONALES
                pnlDominio.Visible = True
            Case C_FRM_CREDENCIALES
                pnlCredenciales.Show()
            Case C_FRM_DOMINIOS
                pnlImagen.Show()
            Case C_FRM_TITULO_EDITOR
                pnlBarraGeneral.Show()
            Case C_FRM_PARAMETROS
                pnlDatosPersonales.Show()
        End Select

        ' The first four tabs show Edit in read-only mode and Copy and New in edit mode. The
        ' Parametros tab keeps all three hidden and instead loads ocxFirma and focuses its grid.
        Select Case titulo
            Case C_FRM_DATOS_PERSONALES, C_FRM_CREDENCIALES, C_FRM_DOMINIOS, C_FRM_TITULO_EDITOR
                AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_EDITAR, Not mbDolorosa, False)
                AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_COPIAR_FORMATO, mbDolorosa, False)
                AppGlobals.Functions.BotonVisible(tlsBarra, C_FRM_NUEVO, mbDolorosa, False)
            Case C_FRM_PARAMETROS
                ocxFirma.LoadForObjectType(dcTipoObjeto.Ninguno)
                ocxFirma.FocusGrid()
        End Select
    End Sub

    ''' <summary>
    ''' Handles Ctrl+Tab and Ctrl+Shift+Tab to move to the next or previous header item, and returns
    ''' True so the keys go no further. When the control is disabled, keys are passed straight to
    ''' the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef mgsMensaje As System.Windows.Forms.Message, ByVal mKeys As System.Windows.Forms.Keys) As Boolean
        If Not Enabled Then Return MyBase.ProcessCmdKey(mgsMensaje, mKeys)

        ' The values 256 and 260 are the Windows WM_KEYDOWN and WM_SYSKEYDOWN messages, so the
        ' shortcut works with Alt held as well.
        If mgsMensaje.Msg = 256 Or mgsMensaje.Msg = 260 Then
            Select Case mKeys
                Case Keys.Control Or Keys.Tab
                    ocxEncabezado.SelectNext(False)
                    Return True
                Case Keys.Control Or Keys.Shift Or Keys.Tab
                    ocxEncabezado.SelectPrevious(False)
                    Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(mgsMensaje, mKeys)
    End Function
End Class
