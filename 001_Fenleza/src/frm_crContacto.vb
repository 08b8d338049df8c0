' Drives a tabbed contact form. Cargar stores the contact type and prepares the general tab. Each
' tab click then prepares and loads that tab once, guarded by the per-tab BotonPreparado and
' BotonCargado flags. Contact type 1 loads and saves window fields through one table row and shows
' an owner header when another user owns the record, while type 2 fills text boxes from a separate
' query. Tab 1's BotonModificando flag is set by the radio buttons and cleared after loads and
' saves, and it decides whether validation and saving do any work. Saving runs the field write
' inside a transaction and, for a new record, moves the open entry to the new index.
Option Strict On
Option Explicit On
Imports DrataLor

Public Class frm_crContacto
    ''' <summary>
    ''' Only values 1 and 2 change behaviour. Any other value prepares and loads tab 1 with no
    ''' fields filled.
    ''' </summary>
    Private mTipoContacto As Byte
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoContacto As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoContacto, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Me. is needed because the parameter shadows the field. CByte throws OverflowException
        ' for values outside 0–255.
        Me.mTipoContacto = CByte(mTipoContacto)

        BotonPreparar(0)

        TerminarCarga(False)
    End Sub

#Region "Botones"

    Protected Overrides Sub FichaClick(ByVal mBoton As String, _
                                       ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando is raised while the tab is prepared and loaded so handlers that check it, such
        ' as Texto_TextChanged, ignore the programmatic changes.
        Cargando = True

        ' Preparation comes before loading because BotonCargar expects tab 1's panels to be
        ' already set up or hidden for the contact type.
        BotonPreparar(IndiceContenido)
        BotonCargar(IndiceContenido)

        Dim accLista As Control = ObtenerPanelPrincipal().Controls(StringDecoder.GetString(-943684137))

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(TitleTextBox, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    ''' <summary>
    ''' Index 0 sets up the general toolbar and header on every call. Any other index runs at most
    ''' once, because its BotonPreparado flag is set before the work.
    ''' </summary>
    Private Sub BotonPreparar(ByVal IndiceBoton As Long)

        If IndiceBoton = 0 Then
            BotonGeneral()

            ' The toolstrip button is only added when no buttons exist, so calling Cargar again
            ' does not create a duplicate tab.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringDecoder.GetString(-943674868), 1)
            End If

            Me.MostrarGuardar(False)

            accBoton.Tag = String.Empty

            Me.LogoTipoObjeto(Estructuras.dcTipoObjeto.Empresa, 2)

            Me.ObtenerPanelCabecera().Hide()

        Else

            If ObtenerFichas().BotonPreparado(IndiceBoton) Then Exit Sub
            ObtenerFichas().BotonPreparado(IndiceBoton) = True

            Select Case IndiceBoton
                Case 1
                    ' Type-2 contacts hide two group panels, so only the controls filled by the
                    ' type-2 query stay visible.
                    If Me.mTipoContacto = 2 Then
                        Me.GroupPanelC.Hide()
                        Me.GroupPanelA.Hide()
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns at once if the tab is already loaded. Cancelar clears that flag to force a reload.
    ''' </summary>
    Private Sub BotonCargar(ByVal IndiceBoton As Long)
        If ObtenerFichas().BotonCargado(IndiceBoton) Then Exit Sub

        ' A new record ignores IndiceBoton and always initialises tab 1 with the second radio
        ' button checked.
        If Nuevo Then
            SecondRadioButton.Checked = True
            BotonPreparar(1)

            ' Checking the radio button fires RadioButtonChecked, which marks tab 1 as modified.
            ' This reset makes an untouched new record report no changes, so Guardar returns False
            ' until the user edits something.
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = True

            Me.HeaderPanel.Hide()

            MostrarGuardar(True)
        Else

            Dim flBase As DataTable

            Select Case IndiceBoton
                Case 1
                    Select Case mTipoContacto
                        Case 1
                            ' The same query is used by GuardarCampos, so loading and saving work
                            ' on the same row of the current Indice.
                            flBase = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943608555) + Indice.ToString, True)
                            Try
                                AppGlobals.Connection.CargarCamposVentana(Me, Campos, flBase, StringDecoder.GetString(-943608504), False)
                                Dim rBase As DataRow = flBase.Rows(0)

                                ' If the current user owns the record, the header stays hidden.
                                ' Otherwise the owner's name is shown and a toolbar item is
                                ' hidden, which makes Modificar refuse edits.
                                If CLng(rBase("PropietarioAsignado")) = LicenseManager.CurrentUser.ID Then
                                    Me.HeaderPanel.Hide()
                                Else
                                    Me.HeaderPanel.Show()
                                    Me.OwnerNameLabel.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(rBase("PropietarioAsignado")))
                                    AppGlobals.Functions.BotonVisible(Me.ToolBar, StringDecoder.GetString(-943684645), False, True)
                                End If
                            Finally
                                If flBase IsNot Nothing Then flBase.Dispose()
                            End Try
                        Case 2
                            Dim d As DataTable
                            Try
                                ' Rows(0) throws if the query returns nothing. The Finally block
                                ' still disposes the table.
                                d = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943608507) & 12 & StringDecoder.GetString(-943608343) & Indice & StringDecoder.GetString(-943608323), True)
                                Dim c As DataRow = d.Rows(0)

                                Me.TitleTextBox.Text = LicenseManager.DecodeCipherText(CStr(c("Ubicacion")))
                                Me.FieldTextBox6.Text = LicenseManager.DecodeCipherText(CStr(c("Puesto")))

                                ' Example: with three rows, TitleTextBox and FieldTextBox6 take
                                ' row 0, FieldTextBox5 takes row 1's Puesto and FieldTextBox4
                                ' takes row 2's. With one row, boxes 5 and 4 keep their previous
                                ' text.
                                If d.Rows.Count > 1 Then Me.FieldTextBox5.Text = LicenseManager.DecodeCipherText(CStr(d.Rows(1)("Puesto")))

                                If d.Rows.Count > 2 Then Me.FieldTextBox4.Text = LicenseManager.DecodeCipherText(CStr(d.Rows(2)("Puesto")))
                            Finally
                                If d IsNot Nothing Then d.Dispose()
                            End Try

                            AppGlobals.Functions.BotonVisible(Me.ToolBar, StringDecoder.GetString(-943684645), False, True)
                    End Select
            End Select
            ' Marking the tab as loaded and unmodified here lets later edits alone set
            ' BotonModificando.
            ObtenerFichas().BotonModificando(IndiceBoton) = False
            ObtenerFichas().BotonCargado(IndiceBoton) = True
        End If

    End Sub

#End Region

#Region "  Guardar  "

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no user changes is not saved at all.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False

        If Not ValidarCampos(1) Then Return False

        Espera_Guardar(True)

        ' A False result and an exception both roll back and clear the wait state, and the
        ' exception is then re-thrown to the caller.
        AppGlobals.Connection.Ejecutar("BEGIN TRANSACTION ", False)

        Dim mGuardado As Boolean
        Try
            mGuardado = GuardarCampos(1)
        Catch
            AppGlobals.Connection.Ejecutar("ROLLBACK TRANSACTION ", False)
            Espera_Guardar(False)
            Throw
        End Try

        ' A False result or an exception from GuardarCampos rolls the transaction back.
        If Not mGuardado Then
            AppGlobals.Connection.Ejecutar("ROLLBACK TRANSACTION ", False)
            Espera_Guardar(False)
            Return False
        Else
            AppGlobals.Connection.Ejecutar("COMMIT TRANSACTION ", False)
        End If

        Espera_Guardar(False)

        ' Guardado is called while Nuevo still holds its pre-save value, and after GuardarCampos
        ' has set Indice.
        Guardado(Indice, Nuevo)

        If Nuevo Then
            ' The open entry is moved from IndiceOrigen to the index just assigned by
            ' GuardarCampos before Nuevo is cleared.
            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
            Nuevo = False
        End If

        AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943692235))
        MostrarGuardar(False)

        ObtenerFichas().BotonModificando(1) = False

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Returns True without checking when the tab has no pending changes.
    ''' </summary>
    Private Function ValidarCampos(ByVal IndiceBoton As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(IndiceBoton) Then Return True

        Dim clvRsp As Estructuras.ValidacionCampo

        Select Case IndiceBoton
            Case 1
                clvRsp = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.GetString(-943608504), False)
                If Not clvRsp.Valido Then
                    ' On failure, the tab holding the invalid field is selected first, so the
                    ' focus call can reach a visible control.
                    ObtenerFichas().BotonSeleccionado(False, False) = clvRsp.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), CInt(clvRsp.MensajeError)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(clvRsp.Objeto, True)
                    Return False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Returns True for unmodified tabs, so Guardar commits an empty transaction rather than
    ''' rolling back.
    ''' </summary>
    Private Function GuardarCampos(ByVal IndiceBoton As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(IndiceBoton) Then Return True

        Dim dt As DataTable
        Select Case IndiceBoton
            Case 1
                dt = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943608555) + Indice.ToString, StringDecoder.GetString(-943681577), True, True)
                Try
                    Dim r As DataRow

                    If Nuevo Then
                        r = dt.NewRow
                        dt.Rows.Add(r)

                        AppGlobals.Connection.ValoresPredeterminados(dt, r)

                        ' Only new records get an owner. Existing rows keep their
                        ' PropietarioAsignado.
                        r("PropietarioAsignado") = LicenseManager.CurrentUser.ID
                    Else
                        r = dt.Rows(0)
                    End If

                    r(StringDecoder.GetString(-943696601)) = 1

                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dt, StringDecoder.GetString(-943608504), False)

                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

                    ' Indice is read back from the row after Connection.Guardar, and the caller
                    ' then uses it for Guardado and MoveOpenEntry.
                    Indice = CLng(r(StringDecoder.GetString(-943717056)))
                Finally
                    If dt IsNot Nothing Then dt.Dispose()
                End Try
        End Select

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Discards edits by clearing tab 1's loaded flag and reloading it. For a new record this
    ''' reruns the new-record setup.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            Me.BotonCargar(1)
        End If

        Me.MostrarGuardar(False)
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_crContacto"
        End Get
    End Property

    ''' <summary>
    ''' Edits are blocked while the toolbar item is hidden, which happens for records owned by
    ''' another user and for every type-2 contact.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        If Not ToolBar.Items(StringDecoder.GetString(-943684645)).Visible Then Exit Sub
        MyBase.Modificar(IndiceContenido)
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

    End Sub

    ''' <summary>
    ''' Runs for programmatic changes too, because it does not check Cargando, so BotonCargar resets
    ''' the flag after setting a radio button.
    ''' </summary>
    Private Sub RadioButtonChecked(ByVal sender As Object, ByVal e As EventArgs) Handles FirstRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged
        ObtenerFichas().BotonModificando(1) = True
    End Sub

End Class
