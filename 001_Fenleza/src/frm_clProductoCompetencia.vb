''' <summary>
''' Shows and edits one clProductoCompetencia record in a single "General" tab, where the product is
''' chosen only through a selection dialog and never typed. Cargar stores the owning index and
''' builds the tab; FichaClick then fills it through PrepararFicha and CargarFicha.
''' txtNomProducto.Tag holds the chosen product: 0 means none chosen yet, -1 means the system entry
''' (stored as 0), and any other value is the product's index. The help window (opened by F3, by
''' Enter on an empty product, or by accBoton) passes its pick back through SeleccionDatos, which
''' sets the tab's modifying flag. Guardar validates, then writes the row inside a BEGIN/COMMIT TRAN
''' pair through GuardarObjeto, and closes the form after a first insert.
''' </summary>
Public Class frm_clProductoCompetencia

    ''' <summary>
    ''' Index passed to Cargar as mIndiceCliente; GuardarObjeto writes it into the Cliente column
    ''' only when inserting a new row.
    ''' </summary>
    Private mIndiceProveedor As Long

    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                ByVal mEmpresa As Long, _
                                ByVal mIndiceCliente As Long, _
                                ByVal Opcion2 As Long, _
                                ByVal Opcion3 As Long, _
                                ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, _
                      mEmpresa, _
                      mIndiceCliente, _
                      Opcion2, _
                      Opcion3, _
                      Opcion4, _
                      mTipoObjetoPropietario, _
                      mLineaFlujoTrabajo)


        ' Kept in a field because GuardarObjeto needs it later, long after Cargar has returned.
        mIndiceProveedor = mIndiceCliente


        ' Index 0 does one-time setup of the form (tab button, header, labels) rather than
        ' preparing a tab.
        PrepararFicha(0)


        TerminarCarga(False)
        Me.ObtenerPanelCabecera().Hide()
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True while the tab is filled, and is cleared before the base FichaClick
        ' runs.
        Cargando = True

        PrepararFicha(IndiceContenido)
        CargarFicha(IndiceContenido)


        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(txtNomProducto, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

        ' Reset after the base call so the product box stays read-only whatever that call did; the
        ' product changes only through the selection window.
        txtNomProducto.ReadOnly = True

    End Sub

#Region "  Ficha "
    Private Sub PrepararFicha(ByVal IndiceContenido As Long)
        If IndiceContenido = 0 Then
            BotonGeneral()

            ' The "General" button is added only when the tab strip has none yet, so repeated
            ' setup does not duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, "General", 1, "General", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If


            ObtenerPanelCabecera().Height = 65

            ' An empty Tag matches no case in MostrarVentanaAyuda, so the button does nothing
            ' until Texto_GotFocus sets it to a control name.
            accBoton.Tag = String.Empty
            CType(ObtenerFichas(), Control).BringToFront()
            ObtenerPanelCabecera().SendToBack()

            rbCliente.Text = AppGlobals.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tipoCliente)
            rbProveedor.Text = AppGlobals.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.tipoProveedor)

            MostrarGuardar(False)
            OcultarConfig()
        Else
            If Not ObtenerFichas().BotonPreparado(IndiceContenido) Then
                ObtenerFichas().BotonPreparado(IndiceContenido) = True

            End If
        End If
    End Sub

    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        ' Each tab loads once; Cancelar and Guardar clear BotonCargado to force a fresh read.
        If ObtenerFichas().BotonCargado(IndiceContenido) Then
            Exit Sub
        End If

        Dim Tabla As DataTable
        If Nuevo Then


            ' A new record has no row to read, so tab 1 is marked loaded and filled with defaults:
            ' Cliente selected, chkSistema unchecked, no product.
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonModificando(1) = False

            rbCliente.Checked = True
            chkSistema.Checked = False
            CamargarTipo()

            ' Tag 0 means "no product chosen"; ValidarObjeto rejects saving while it stays 0.
            txtNomProducto.Tag = 0

            MostrarGuardar(True)

        Else
            Select Case IndiceContenido
                Case 1
                    Tabla = AppGlobals.Connection.Consultar("Select * From clProductoCompetencia Where Indice = " & Indice, True)
                    Try
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, Tabla, "clProductoCompetencia", False)

                        With Tabla.Rows(0)

                            txtNomProducto.Tag = CLng(!clProducto)

                            ' A stored product of 0 is shown as the system entry and kept as -1,
                            ' so it is not mistaken for "nothing chosen" (0) by validation or the
                            ' key handling.
                            If CLng(txtNomProducto.Tag) = 0 Then
                                txtNomProducto.Tag = -1
                                txtNomProducto.Text = AppGlobals.Variables.MostrarSistema("48", 16)
                            Else

                                txtNomProducto.Text = AppGlobals.Variables.MostrarProductoCompetencia(AppGlobals.Connection, CLng(!clProducto))

                            End If

                        End With
                    Finally
                        If Not (Tabla Is Nothing) Then
                            Tabla.Dispose()
                        End If
                    End Try
                    ' The title and the type colours are refreshed only after the fields and the
                    ' product text are filled.
                    TituloVentana(txtNomProducto)
                    CamargarTipo()
            End Select
            ObtenerFichas().BotonModificando(IndiceContenido) = False
            ObtenerFichas().BotonCargado(IndiceContenido) = True
        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record that was never edited is not saved, so no empty row is inserted.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then
            Return False
        End If

        If Not ValidarObjeto(1) Then
            Return False
        End If
        Espera_Guardar(True)
        ' The row write happens between BEGIN TRAN and COMMIT TRAN; if GuardarObjeto fails,
        ' ROLLBACK TRAN runs and the wait indicator is cleared before returning False.
        AppGlobals.Connection.Ejecutar("BEGIN TRAN", False)

        If Not GuardarObjeto(1) Then
            AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
            Espera_Guardar(False)
            Return False
        End If


        AppGlobals.Connection.Ejecutar("COMMIT TRAN", False)
        Espera_Guardar(False)
        Guardado(Indice, Nuevo)

        If Nuevo Then
            ' Only after a first insert is Indice a real key, so the open-entry record is moved
            ' from IndiceOrigen to it.
            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
        End If

        AppGlobals.DisposeTrackersNamed("LimpiarMensajeConti")

        MostrarGuardar(False)
        ' Clearing both flags makes the next tab click reread the saved row from the database.
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonCargado(1) = False

        ' Nuevo is read before the base Guardar, so the decision to close uses the state from
        ' before that call.
        Dim EraNuevo As Boolean = Nuevo
        Dim Resultado As Boolean = MyBase.Guardar()

        If EraNuevo Then
            Me.Close()
        End If

        Return Resultado
    End Function

    Private Function ValidarObjeto(ByVal IndiceContenido As Long) As Boolean

        ' A tab with no edits counts as valid, so it is skipped.
        If Not ObtenerFichas().BotonModificando(IndiceContenido) Then
            Return True

        Else
            Dim MsgCampos As DrataLor.Estructuras.ValidacionCampo

            Select Case IndiceContenido
                Case 1
                    If CLng(txtNomProducto.Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "txtProducto", 1, String.Empty), vbInformation, "Aviso")
                        Return False

                    End If

                    MsgCampos = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "clProductoCompetencia", False)

                    If Not MsgCampos.Valido Then
                        ' On a failed field check, the tab that holds the bad field is selected,
                        ' the message shown and focus moved to that control.
                        ObtenerFichas().BotonSeleccionado(False, False) = MsgCampos.IndiceContenido
                        MsgBox(AppGlobals.Variables.MostrarSistema("Mensaje", CInt(MsgCampos.MensajeError)), vbInformation, "Aviso")
                        AppGlobals.Functions.DarFoco(MsgCampos.Objeto, True)
                        Return False
                    End If

            End Select

            Return True
        End If

    End Function

    Private Function GuardarObjeto(ByVal IndiceContenido As Long) As Boolean
        ' An unmodified tab needs no write and reports success.
        If Not ObtenerFichas().BotonModificando(IndiceContenido) Then
            Return True
        Else
            Select Case IndiceContenido
                Case 1
                    Dim Tabla As DataTable
                    Dim RowObj As DataRow

                    ' The same query shape serves both cases: an update edits its single row, and
                    ' a new record adds a row to the returned table.
                    Tabla = AppGlobals.Connection.Consultar("Select * From clProductoCompetencia Where Indice = " & Indice, "clProductoCompetencia", True, True)
                    Try
                        If Nuevo Then
                            RowObj = Tabla.NewRow
                            Tabla.Rows.Add(RowObj)

                            ' Defaults are applied before Cliente, clProducto and Lote are set, so
                            ' those explicit values win over any default.
                            AppGlobals.Connection.ValoresPredeterminados(Tabla, RowObj)
                            RowObj("Cliente") = mIndiceProveedor

                        Else
                            RowObj = Tabla.Rows(0)
                        End If

                        If CLng(txtNomProducto.Tag) = -1 Then
                            RowObj("clProducto") = 0
                        Else
                            RowObj("clProducto") = CLng(txtNomProducto.Tag)
                        End If

                        RowObj("Lote") = 1

                        'Guardar los campos
                        AppGlobals.Connection.GuardarCamposVentana(Me, Campos, Tabla, "clProductoCompetencia", False)

                        AppGlobals.Connection.Guardar("clProductoCompetencia", True)

                        ' Indice is read back after the save so that Guardar and MoveOpenEntry get
                        ' the row's key, including for a new row.
                        Indice = RowObj("Indice")

                        RowObj = Nothing

                    Finally
                        If Not (Tabla Is Nothing) Then
                            Tabla.Dispose()
                        End If
                    End Try
            End Select
        End If

        Return True
    End Function

    Protected Overrides Sub Cancelar()
        ' Unsaved edits are thrown away by reloading tab 1 from the database; with no edits, only
        ' the save button is hidden.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)

        End If

        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()

    End Sub
#End Region

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' Fixed form name used as the key when registering tab buttons and looking up screen
            ' messages.
            Return "frm_clProductoCompetencia"
        End Get
    End Property

    Private Sub MostrarVentanaAyuda(ByVal mControl As String)
        Dim objColSelecc As New Collection

        Select Case mControl
            Case "txtNomProducto"

                ' An extra entry with index -1 and the system-entry label is added to the list, so
                ' picking it gives the same -1 Tag that CargarFicha uses for a stored 0.
                objColSelecc.Add(New DrataLor.Estructuras.celValores(-1, AppGlobals.Variables.MostrarSistema("48", 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))


                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.seleccionProductoCompetencia, Empresa, 0, CLng(txtNomProducto.Tag), _
                                           AddressOf SeleccionDatos, True, 1, String.Empty, objColSelecc, 0, False, String.Empty, String.Empty, Me, Nothing, False)

        End Select

        ' Entries are disposed and removed from the last one back, since a Collection is 1-based
        ' and removing by Count leaves the lower positions unchanged.
        While objColSelecc.Count > 0
            CType(objColSelecc(objColSelecc.Count), DrataLor.Estructuras.celValores).Dispose()
            objColSelecc.Remove(objColSelecc.Count)
        End While

    End Sub

    Private Sub accBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        ' The button's Tag holds the name of the text box that last had focus, as set in
        ' Texto_GotFocus.
        MostrarVentanaAyuda(CStr(CType(sender, Button).Tag))
    End Sub

    Private Sub SeleccionDatos(ByVal Indice As Long, _
                              ByVal mTipoAyuda As Integer, _
                              ByVal mSeleccionados As Collection, _
                              ByRef Cancel As Boolean)

        ' A closed window with nothing chosen leaves the form unchanged.
        If mSeleccionados.Count = 0 Then Exit Sub

        Dim objReg As DrataLor.Estructuras.celValores
        ' Only the first selected entry is used.
        objReg = mSeleccionados(1)

        Select Case mTipoAyuda
            Case 1

                ' For help type 1, Tag takes the entry's Indice (-1 for the system entry) and the
                ' text takes its first column.
                txtNomProducto.Tag = objReg.Indice
                txtNomProducto.Text = objReg.ColN(1)

                ObtenerFichas().BotonModificando(1) = True

                AppGlobals.Functions.DarFoco(txtObservaciones, False)

        End Select

        ' The tab is marked modified for any help type, not only type 1.
        ObtenerFichas().BotonModificando(1) = True
        objReg = Nothing

    End Sub

    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)

        ' Every switch into or out of save mode keeps the product read-only and refreshes the type
        ' display.
        txtNomProducto.ReadOnly = True
        CamargarTipo()

        Return Valor
    End Function

    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keyData As Keys) As Boolean

        If ActiveControl Is Nothing Then
            Return MyBase.AplicacionTecla(mControl, keyData)
        End If

        With ActiveControl
            Select Case .Name
                Case "txtNomProducto"

                    Select Case keyData
                        ' F3 always opens the product window; Enter opens it only while no product
                        ' is chosen (Tag 0), and otherwise goes to the base handling.
                        Case Keys.F3
                            MostrarVentanaAyuda(.Name)
                            Return True

                        Case Keys.Enter
                            If CLng(txtNomProducto.Tag) = 0 Then
                                MostrarVentanaAyuda(.Name)
                                Return True
                            End If

                    End Select


            End Select
        End With

        Return MyBase.AplicacionTecla(mControl, keyData)

    End Function
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        With CType(sender, TextBox)

            Select Case .Name

                Case "txtNomProducto"
                    ' The button shows only while save mode is on, and is placed 6 pixels to the
                    ' right of the product box inside the same parent.
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Point(.Left + .Width + 6, .Top)

                Case Else
                    ' Read-only boxes get the caret at the start; editable ones select all their
                    ' text. Leaving the product box also hides the help button.
                    If .ReadOnly Then
                        .Select(0, 0)
                    Else
                        .SelectAll()
                    End If

                    .BackColor = Color.White
                    accBoton.Hide()

            End Select


        End With
    End Sub

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Goes on only if the Guardar item is already visible or the record is new; otherwise this
        ' call does not enter save mode.
        If Not tsToolStrip.Items.Item("Guardar").Visible And Not Nuevo Then Exit Sub
        MostrarGuardar(True)
    End Sub


    Private Sub CamargarTipo()
        ' chkSistema is shown only while Cliente is selected, but its text and colour are updated
        ' either way: green with one system label when checked, red with another when not.
        If rbCliente.Checked Then
            chkSistema.Show()
        Else
            chkSistema.Hide()

        End If

        If chkSistema.Checked Then
            chkSistema.Text = AppGlobals.Variables.MostrarSistema("48", 33)
            chkSistema.BackColor = Color.Green
            chkSistema.ForeColor = Color.White
        Else
            chkSistema.Text = AppGlobals.Variables.MostrarSistema("48", 5)
            chkSistema.BackColor = Color.Red
            chkSistema.ForeColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Any change to the check box or either radio button refreshes the type display.
    ''' </summary>
    Private Sub chkProveedor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSistema.CheckedChanged, rbProveedor.CheckedChanged, rbCliente.CheckedChanged
        CamargarTipo()

    End Sub

    Private Sub Panel3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Enter
        ' Focus moving into this panel hides the help button, since it applies only to the product
        ' box.
        accBoton.Hide()

    End Sub

    Private Sub chkSistema_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSistema.Enter

        Me.accBoton.Hide()
    End Sub

End Class
