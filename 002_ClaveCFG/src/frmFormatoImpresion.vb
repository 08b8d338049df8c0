' Edits one print format: its name, object type and folio type in the catalogo table, its page
' size, and footer and header images stored in the formato table. Tabs load lazily through the
' record list, where a locked tab has already been loaded and a flagged tab holds unsaved edits.
' Cargar builds the combo lists once, FichaClick enables a tab and then loads it, and Guardar
' validates and writes tab 1 before reloading the layout control. Each image is one formato row
' keyed by catalog index, object type and Tipo, where 0 is the footer and 1 is the header.
Imports DrataLor

Public Class frmFormatoImpresion
    Private TipoObjeto As Estructuras.dcTipoObjeto
    Private TipoFolio As Estructuras.dcTipoFolio

    ''' <summary>
    ''' Page height and width as returned by EscalaPX from the size text boxes. They are set only by
    ''' InicializarValoresTxts, so any path that passes them to OcxFormato calls that first.
    ''' </summary>
    Private AltoMedida, AnchoMedida As Integer

    ''' <summary>
    ''' Index 0 runs the one-time setup of lists and the layout control before the base class
    ''' finishes loading and the title is taken from the name box.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto)
        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        Call ConfigurarVentana(0)
        Call TerminarCarga()
        Call TituloVentana(TextBoxNombre)
    End Sub
    ''' <summary>
    ''' Enabling the tab comes before loading its content. Tab 2 then reloads the layout with the
    ''' current size on every click, even when SeleccionarContenido skipped it because it was
    ''' already locked.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True
        Call ConfigurarVentana(IndiceContenido)
        Call SeleccionarContenido(IndiceContenido)
        ' The properties panel is hidden for every tab and shown again only for tab 2.
        OcxFormato.Propiedades.Hide()
        Select Case IndiceContenido
            Case 1
                Call FormManager.Functions.DarFoco(TextBoxNombre, False)
            Case 2
                Call InicializarValoresTxts()
                OcxFormato.CargarFormato(AltoMedida, AnchoMedida)
                OcxFormato.Propiedades.Show()
        End Select
        Cargando = False
        Call MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Index 0 does the one-time setup. Any other index marks that tab as enabled and returns early
    ''' when it already is.
    ''' </summary>
    Private Sub ConfigurarVentana(ByVal IndiceContenido As Long)
        If IndiceContenido = 0 Then
            Call BotonGeneral(ToolStripAcciones)
            ' The General entry is added only to an empty record list, so it is never duplicated.
            If GetRecordList().GetItemCount() = 0 Then
                Call AgregarMenuConfig("General", 1, 1)
            End If
            Call MostrarGuardar(False)

            ' Object type 137 is offered only when the connection's SerieEspecial is set.
            Call CargarListaClaves(22)
            Call CargarListaClaves(24)
            If FormManager.Connection.SerieEspecial = True Then
                Call CargarListaClaves(137)
            End If
            Call CargarListaFolios(1)
            Call CargarListaFolios(4)
            ' Folio type 5 is offered only when the command line contains "-mr" in any letter
            ' case.
            If Command.ToLower.Contains("-mr") = True Then Call CargarListaFolios(5)
            ' This fires the shared combo handler, which exits at once while ComboTipoObjeto has
            ' no selection.
            ComboTipoFolio.SelectedIndex = 0
            OcxFormato.Iniciar(My.Application.Info, Empresa, SessionManager.ShowWelcome, SessionManager.EnableAudit, SessionManager.FeatureFlags)
            ' The logos part of the layout control is moved into PanelLogos and fills it.
            OcxFormato.Logos.Parent = PanelLogos
            OcxFormato.Logos.Dock = DockStyle.Fill
        Else
            If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
            Call GetRecordList().SetEnabledById(IndiceContenido, True)
        End If
    End Sub
    ''' <summary>
    ''' The type value is stored as the item's Indice, which the combo handler casts back to
    ''' dcTipoObjeto. The six trailing text fields stay empty.
    ''' </summary>
    Private Sub CargarListaClaves(ByVal mTipoObjeto As Estructuras.dcTipoObjeto)
        Call ComboTipoObjeto.Items.Add(New Estructuras.celValores(mTipoObjeto, FormManager.Variables.MostrarTipoObjeto(mTipoObjeto), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
    End Sub
    ''' <summary>
    ''' The caption is taken from system text group "625", keyed by the folio type value.
    ''' </summary>
    Private Sub CargarListaFolios(ByVal mTipoFolio As Estructuras.dcTipoFolio)
        If mTipoFolio = Estructuras.dcTipoFolio.DigitalCFDi32 Then
            ' Folio type DigitalCFDi32 shows its own caption followed by the caption of system entry 6.
            Call ComboTipoFolio.Items.Add(New Estructuras.celValores(mTipoFolio, FormManager.Variables.MostrarSistema("625", mTipoFolio) & " " & FormManager.Variables.MostrarSistema("625", 6), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
        Else
            Call ComboTipoFolio.Items.Add(New Estructuras.celValores(mTipoFolio, FormManager.Variables.MostrarSistema("625", mTipoFolio), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
        End If
    End Sub
    ''' <summary>
    ''' Tabs that are already locked are skipped. After a load, a tab is unflagged and locked so
    ''' that later clicks do not reload it from the database.
    ''' </summary>
    Private Sub SeleccionarContenido(ByVal IndiceContenido As Long)
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' For a new record the index argument is ignored and only tab 1 is prepared, with default
        ' values and the save button shown.
        If Nuevo Then
            Call ConfigurarVentana(1)
            ' A new format starts on a letter page, 279 mm high and 216 mm wide.
            TextBoxAlto.Text = "279"
            TextBoxAncho.Text = "216"
            Call GetRecordList().SetFlaggedById(1, False)
            Call GetRecordList().SetLockedById(1, True)
            Call MostrarGuardar(True)

        Else
            Select Case IndiceContenido
                Case 1
                    ' The record at Indice is expected to exist, because Rows(0) is read without a
                    ' count check.
                    Using rw As DataTable = FormManager.Connection.Consultar("SELECT * FROM catalogo WHERE Indice = " & Indice, True)
                        Call FormManager.Connection.CargarCamposVentana(Me, Campos, rw, "3112", False)
                        TipoObjeto = rw.Rows(0).Item("TipoObjeto")
                        TipoFolio = rw.Rows(0).Item("TipoFolio")
                    End Using
                    ' The Configuraciones and image tabs are added only once per form, however
                    ' often tab 1 reloads.
                    If GetRecordList().Items.Contains("Configuraciones") = False Then
                        Call AgregarMenuConfig("Configuraciones", 2, 2)
                        Call AgregarMenuConfig("Logos de imágenes", 3, 3)
                        Call GetRecordList().SetHighlighted(True)
                        PanelImagenes.Show()
                    End If
                    Call CargarCatalogosYPermisos()
                Case 2
                    Call InicializarValoresTxts()
                    ' The load is skipped when either converted dimension is below 10, which
                    ' leaves the tab unflagged and unlocked.
                    If AltoMedida < 10 Or AnchoMedida < 10 Then Exit Sub
                    ' The checkboxes are passed as 1 or 0. The folio type comes from the combo's
                    ' current item, not from the stored TipoFolio field.
                    OcxFormato.CargarFormato(Indice, TipoObjeto, CType(ComboTipoFolio.SelectedItem, Estructuras.celValores).Indice, AltoMedida, AnchoMedida, IIf(CheckOpcion1.Checked = True, 1, 0), IIf(CheckGeneral.Checked = True, 1, 0))
                Case 3
                    Call InicializarValoresTxts()
                    If AltoMedida < 10 Or AnchoMedida < 10 Then Exit Sub
                    OcxFormato.CargarLogos(Indice, TipoObjeto)
            End Select

            Call GetRecordList().SetFlaggedById(IndiceContenido, False)
            Call GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub
    ''' <summary>
    ''' Each label shows message 2 with Tag 1 when a formato row of its Tipo exists, and message 1
    ''' with Tag 0 otherwise.
    ''' </summary>
    Private Sub CargarCatalogosYPermisos()
        'Verificar si hay definicion de pie y encabezado:
        Using Tabla As DataTable = FormManager.Connection.Consultar("SELECT * FROM formato WHERE Catalogo = " & Indice & " AND TipoObjeto = " & TipoObjeto, True)
            If Tabla.Select("Tipo = 0").Length = 0 Then
                LabelEtiquetaPie.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 1, String.Empty)
                LabelEtiquetaPie.Tag = 0
            Else
                LabelEtiquetaPie.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 2, String.Empty)
                LabelEtiquetaPie.Tag = 1
            End If
            If Tabla.Select("Tipo = 1").Length = 0 Then
                LabelEtiquetaCabecera.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 1, String.Empty)
                LabelEtiquetaCabecera.Tag = 0
                ' Leaving here still disposes Tabla, because the exit is inside the Using block.
                Exit Sub
            End If
            LabelEtiquetaCabecera.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 2, String.Empty)
            LabelEtiquetaCabecera.Tag = 1
        End Using
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new format cannot be saved until tab 1 has been flagged by an edit.
        If Nuevo And GetRecordList().IsFlaggedById(1) = False Then Return False
        If ValidarDatosVentana(1) = False Then Return False
        If GuardarDatosVentana(1) = False Then Return False
        If Nuevo Then
            Nuevo = False
            Call AgregarMenuConfig("Configuraciones", 2, 2)
            Call AgregarMenuConfig("Logos de imágenes", 3, 3)
            PanelImagenes.Show()
            Call GetRecordList().SetHighlighted(True)
            ' Tab 2 is unlocked only around the size conversion and is left locked afterwards.
            Call GetRecordList().SetLockedById(2, False)
            Call InicializarValoresTxts()
            Call GetRecordList().SetLockedById(2, True)
            ' The form is re-registered under the key that the save assigned.
            Call FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)
        End If
        ' The layout control is cleared and then reloaded from the saved values, so it matches the
        ' database.
        OcxFormato.BorrarObjetos(True)
        OcxFormato.CargarFormato(Indice, TipoObjeto, CType(ComboTipoFolio.SelectedItem, Estructuras.celValores).Indice, AltoMedida, AnchoMedida, IIf(CheckOpcion1.Checked = True, 1, 0), IIf(CheckGeneral.Checked = True, 1, 0))
        Call MostrarGuardar(False)
        Call GetRecordList().SetFlaggedById(1, False)
        Return MyBase.Guardar
    End Function
    ''' <summary>
    ''' A tab with no pending edits passes without checks. On failure the record list switches to
    ''' the failing tab, a message is shown and focus moves to the offending control.
    ''' </summary>
    Private Function ValidarDatosVentana(ByVal IndiceContenido As Long) As Boolean
        If GetRecordList().IsFlaggedById(IndiceContenido) = False Then Return True
        Select Case IndiceContenido
            Case 1
                With FormManager.Connection.ValidarCamposVentana(Me, Campos, "3112", False)
                    If .Valido = False Then
                        Call GetRecordList().SelectByNumber(.IndiceContenido)
                        MsgBox(FormManager.Variables.MostrarSistema("615", .MensajeError), MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "Aviso")
                        Call FormManager.Functions.DarFoco(.Objeto, True)
                        Return False
                    End If
                End With
        End Select
        Return True
    End Function
    ''' <summary>
    ''' A tab with no pending edits returns True without writing anything.
    ''' </summary>
    Private Function GuardarDatosVentana(ByVal IndiceContenido As Long) As Boolean
        If GetRecordList().IsFlaggedById(IndiceContenido) = False Then Return True
        Select Case IndiceContenido
            Case 1
                Using Tabla As DataTable = FormManager.Connection.Consultar("SELECT * FROM catalogo WHERE Indice = " & Indice, "catalogo", True, True)
                    Dim rw As DataRow
                    ' A new row first gets the connection's default values and then the current
                    ' company.
                    If Nuevo Then
                        rw = Tabla.NewRow
                        Tabla.Rows.Add(rw)
                        Call FormManager.Connection.ValoresPredeterminados(Tabla, rw)
                        rw.Item("Empresa") = Empresa
                    Else
                        rw = Tabla.Rows(0)
                    End If
                    ' Every save writes Tabla = 1, whether the row is new or existing.
                    rw.Item("Tabla") = 1
                    Call FormManager.Connection.GuardarCamposVentana(Me, Campos, Tabla, "3112", False)
                    Call FormManager.Connection.Guardar("catalogo", True)
                    ' Indice is read back from the row after saving, so a new record takes the key
                    ' stored there.
                    Indice = rw.Item("Indice")
                    Call ActualizarListaDatos(Indice, TextBoxNombre.Text, String.Empty, String.Empty, "tipo_obj = " & CType(TipoObjeto, Integer), String.Empty, String.Empty)
                    If Nuevo = True Then
                        ' For a new record the added row is the table's only row, so Rows(0) is
                        ' that row.
                        TipoObjeto = Tabla.Rows(0)("TipoObjeto")
                        TipoFolio = Tabla.Rows(0)("TipoFolio")
                    End If
                    rw = Nothing
                End Using
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Only tab 1 moves focus and selects the name. Every tab shows the save button.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                Call FormManager.Functions.DarFoco(TextBoxNombre, False)
                TextBoxNombre.SelectAll()
        End Select
        Call MostrarGuardar(True)
    End Sub
    ''' <summary>
    ''' When tab 1 holds edits, unlocking it forces SeleccionarContenido to reload it. A saved
    ''' record is re-read from the database, and a new one gets the default size again.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) = True Then
            Call GetRecordList().SetLockedById(1, False)
            Call SeleccionarContenido(1)
        End If
        Call MostrarGuardar(False)
    End Sub
    ''' <summary>
    ''' Once the record is saved, both type combos stay disabled whatever Valor is.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        Call MyBase.MostrarGuardar(Valor)
        If Nuevo = False Then
            ComboTipoObjeto.Enabled = False
            ComboTipoFolio.Enabled = False
        End If
    End Sub
    Private Sub frmFormatoImpresion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cleanup is skipped when an earlier handler has already cancelled the close.
        If e.Cancel = True Then Exit Sub
        Call OcxFormato.BorrarTodo()
    End Sub

    ''' <summary>
    ''' When the layout control reports a change, the footer and header labels are refreshed from
    ''' the formato table.
    ''' </summary>
    Private Sub OcxFormato_Actualizar() Handles OcxFormato.Actualizar
        Call CargarCatalogosYPermisos()
    End Sub
    Private Sub OcxFormato_GeneralHabilitado(ByVal Valor As Boolean) Handles OcxFormato.GeneralHabilitado
        Call GeneralHabilitado(Valor)
    End Sub
    ''' <summary>
    ''' Both combos share this handler, and each change flags tab 1 as edited. It expects
    ''' ComboTipoFolio to have a selection whenever ComboTipoObjeto has one.
    ''' </summary>
    Private Sub ComboTipoObjeto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTipoObjeto.SelectedIndexChanged, ComboTipoFolio.SelectedIndexChanged
        If ComboTipoObjeto.SelectedIndex < 0 Then Exit Sub
        TipoObjeto = CType(CType(ComboTipoObjeto.SelectedItem, Estructuras.celValores).Indice, Estructuras.dcTipoObjeto)
        TipoFolio = CType(CType(ComboTipoFolio.SelectedItem, Estructuras.celValores).Indice, Estructuras.dcTipoFolio)
        Select Case TipoObjeto
            Case Estructuras.dcTipoObjeto.ModuloDocumento
                PanelGeneral.Show()
                PanelDetalle.Hide()
                PanelOpciones.Show()
                Call PanelOpciones.BringToFront()
            Case Estructuras.dcTipoObjeto.ModuloTicket
                PanelGeneral.Hide()
                PanelDetalle.Hide()
                PanelOpciones.Hide()
                ' Tickets and labelling force the first folio type. If the index actually changes,
                ' this handler runs again.
                ComboTipoFolio.SelectedIndex = 0
            Case Estructuras.dcTipoObjeto.ModuloEtiquetado
                PanelDetalle.Show()
                PanelGeneral.Hide()
                PanelOpciones.Hide()
                ComboTipoFolio.SelectedIndex = 0
        End Select
        ' Option 1 is only shown for folio type ImpresoCBB. Any other type unchecks it, so a hidden box
        ' always passes 0 to CargarFormato.
        Select Case TipoFolio
            Case Estructuras.dcTipoFolio.ImpresoCBB
                CheckOpcion1.Visible = True
            Case Else
                CheckOpcion1.Checked = False
                CheckOpcion1.Visible = False
        End Select
        Call GetRecordList().SetFlaggedById(1, True)
    End Sub
    ''' <summary>
    ''' Both sizes go through FormatoValor and then EscalaPX. Callers compare the results with the
    ''' minimum of 10.
    ''' </summary>
    Private Sub InicializarValoresTxts()
        AltoMedida = FormManager.Functions.EscalaPX(FormManager.Functions.FormatoValor(TextBoxAlto, 1, 2))
        AnchoMedida = FormManager.Functions.EscalaPX(FormManager.Functions.FormatoValor(TextBoxAncho, 1, 2))
    End Sub
    Private Sub ButtonExaminarPie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonExaminarPie.Click
        Call AbrirImagen(0)
    End Sub
    Private Sub ButtonExaminarCabecera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonExaminarCabecera.Click
        Call AbrirImagen(1)
    End Sub
    ''' <summary>
    ''' A cancelled dialog or a file that Bitmap cannot open ends the method without any change.
    ''' Otherwise the image bytes are written to the single formato row for this catalog, object
    ''' type and Tipo, which is created when missing.
    ''' </summary>
    Private Sub AbrirImagen(ByVal Tipo As Byte)
        Dim img As Bitmap
        Dim rw As DataRow
        Dim ctrl As Control
        Dim ImgArchivo As String = FormManager.Functions.AbrirArchivo("Selecciona", "Imágenes|*.bmp;*.jpg;*.jpeg;*.gif;*.png", String.Empty, String.Empty)
        If ImgArchivo = String.Empty Then Exit Sub
        Try
            img = New Bitmap(ImgArchivo)
        Catch
            Exit Sub
        End Try
        Dim arrayImagen As Byte() = FormManager.Functions.ImagenBytes(img)
        Using ds As DataTable = FormManager.Connection.Consultar("SELECT * FROM formato WHERE Catalogo = " & Indice & " AND TipoObjeto = " & TipoObjeto & " AND Tipo = " & Tipo, "formato", True, True)
            ' A new row gets the key columns here. An existing row keeps its own and only receives
            ' the new Valor and Tabla.
            If ds.Rows.Count = 0 Then
                rw = ds.NewRow
                ds.Rows.Add(rw)
                rw.Item("Catalogo") = Indice
                rw.Item("TipoObjeto") = TipoObjeto
                rw.Item("Orden") = 0
                rw.Item("Campo") = 0
                rw.Item("Tipo") = Tipo
            Else
                rw = ds.Rows(0)
            End If
            rw.Item("Valor") = arrayImagen
            rw.Item("Tabla") = 2
            Call FormManager.Connection.Guardar("formato", True)
            rw = Nothing
        End Using
        img.Dispose()
        ' Only the footer image, Tipo 0, is previewed as the page background.
        If Tipo = 0 Then
            OcxFormato.pnlPagina.BackgroundImage = FormManager.Functions.BytesImagen(arrayImagen)
        End If
        ' Because + binds tighter than &, Tipo 1 gives "lblPhoto2" and Tipo 0 gives "lblPhoto1".
        ctrl = PanelImagenes.Controls("lblPhoto" & Tipo + 1)
        ctrl.Tag = 1
        ctrl.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 2, String.Empty)
        ctrl = Nothing
    End Sub

    Private Sub ButtonQuitarPie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonQuitarPie.Click
        Call BorrarImagen(0)
    End Sub
    ''' <summary>
    ''' A label Tag of 0 means there is nothing to delete. The confirmation defaults to No, and No
    ''' leaves both the row and the preview unchanged.
    ''' </summary>
    Private Sub BorrarImagen(ByVal Tipo As Byte)
        Dim ctrl As Control
        If CByte(PanelImagenes.Controls("lblPhoto" & Tipo + 1).Tag) = 0 Then Exit Sub
        If MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "borrar_imagen", 3, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Aviso") = MsgBoxResult.No Then Exit Sub

        FormManager.Connection.Ejecutar("DELETE FROM formato WHERE Catalogo = " & Indice & " AND TipoObjeto = " & TipoObjeto _
                                      & " AND Tipo = " & Tipo, False)

        ' The preview image is disposed before it is cleared, and this happens only for the
        ' footer.
        If Tipo = 0 Then
            If Not OcxFormato.pnlPagina.BackgroundImage Is Nothing Then
                Call OcxFormato.pnlPagina.BackgroundImage.Dispose()
                OcxFormato.pnlPagina.BackgroundImage = Nothing
            End If
        End If
        ctrl = PanelImagenes.Controls("lblPhoto" & Tipo + 1)
        ctrl.Tag = 0
        ctrl.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "imagen_formato", 1, String.Empty)
        ctrl = Nothing
    End Sub

    ''' <summary>
    ''' Changing any option box flags tab 1, so the next save writes it.
    ''' </summary>
    Private Sub CheckOpciones_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckGeneral.CheckedChanged, CheckOpcion1.CheckedChanged, CheckOpcion3.CheckedChanged
        Call GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub ButtonQuitarCabecera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuitarCabecera.Click
        Call BorrarImagen(1)
    End Sub

End Class
