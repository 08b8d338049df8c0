' Edits the PAC settings of one company row in the Empresas table: server, user, password and an
' activation flag stored as 1 or 2. Cargar prepares the toolbar content (0). A tab click loads
' content 1 and its data. Edits flag content 1, and Guardar validates it and then writes the row
' back. The record list keeps flagged and locked states per content ID: locked means the data is
' already loaded, flagged means there are unsaved changes. The user and password boxes show
' UsuarioOculto in place of stored values, and only a changed value is saved.
Imports System.Text
Imports DrataLor.Estructuras

Public Class frmPAC

    Public Overloads Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        ' The base load runs first, then content 0 is built before TerminarCarga, and the title is
        ' taken from txtRepositorio.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        CargarContenido(0)
        TerminarCarga()
        TituloVentana(txtRepositorio)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while fields are filled so that Texto_TextChanged ignores those
        ' changes and does not flag the content.
        Cargando = True
        CargarContenido(IndiceContenido)
        CargarDatos(IndiceContenido)
        Select Case IndiceContenido
            Case 1 : FormManager.Functions.DarFoco(txtRepositorio, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub CargarContenido(ByVal ID As Long)

        Select Case ID

            Case 0

                BotonGeneral(tlsCFG_Herramientas)
                ' With an empty record list, a configuration menu item is added whose text is
                ' screen message 1383.
                If GetRecordList().GetItemCount() = 0 Then

                    AgregarMenuConfig(FormManager.Languages.MensajePantalla(1383), 1, 1)

                End If
                MostrarGuardar(False)

            Case Else

                ' Visibility of the service radio buttons is refreshed from feature flags 1 to 3
                ' on every load of a non-zero content, before the early exit.
                rdbServicio_Prueba.Visible = SessionManager.FeatureFlags(1)
                rdbServicio_Produccion.Visible = SessionManager.FeatureFlags(2)
                rdbServicio_Demo.Visible = SessionManager.FeatureFlags(3)

                'Si el contenido se esta modificando, no tocamos nada
                If GetRecordList().IsEnabledById(ID) Then Exit Sub

                'Ocultamos el último y mostramos el seleccionado
                GetRecordList().SetEnabledById(ID, True)

        End Select

    End Sub

    Private Sub CargarDatos(ByVal ID As Long)

        ' Locked content has already been loaded, so repeated tab clicks do not overwrite unsaved
        ' edits; Cancelar unlocks it to force a reload.
        If GetRecordList().IsLockedById(ID) Then Exit Sub

        ' A new record runs no query: content 1 is shown empty, left unflagged and locked, and the
        ' save button is shown.
        If Nuevo Then

            CargarContenido(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)

        Else

            Select Case ID

                Case 1

                    Using dt As DataTable = FormManager.Connection.Consultar("SELECT Empresa, PAC_Servidor, PAC_Usuario, PAC_Password, PAC_Activar, AuditorioAccion, " & _
                                                            "Auditorio FROM Empresas WHERE Empresa = " & Indice, True)
                        FormManager.Connection.CargarCamposVentana(Me, Campos, dt, "pnlLienzo", False)
                        ' A PAC_Activar value of 2 checks the box and any other value clears it.
                        ' Rows(0) requires the company row to exist.
                        chkActivar.Checked = CByte(dt.Rows(0).Item("PAC_Activar")) = 2
                    End Using
                    ' The stored credentials are never put in the boxes; the UsuarioOculto marker
                    ' lets validation and saving tell whether a new value was typed.
                    txtUsuario.Text = UsuarioOculto
                    txtPassword.Text = UsuarioOculto

            End Select

            GetRecordList().SetFlaggedById(ID, False)
            GetRecordList().SetLockedById(ID, True)
        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean

        ' A new record with no edits is not saved and returns False.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False
        If Not ValidarDatos(1) Then Return False
        If Not GuardarDatos(1) Then Return False

        ' After the first save the form is re-keyed with Empresa and Indice, so later saves update
        ' the row instead of adding one.
        If Nuevo Then
            Nuevo = False
            FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)
        End If

        MostrarGuardar(False)
        GetRecordList().SetFlaggedById(1, False)
        Return MyBase.Guardar

    End Function

    Private Function ValidarDatos(ByVal ID As Long) As Boolean

        'Si el contenido no ha sido modificado, es valido
        If Not GetRecordList().IsFlaggedById(ID) Then Return True
        Select Case ID

            Case 1

                Dim v As ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, "pnlLienzo", False)
                If Not v.Valido Then

                    GetRecordList().SelectByNumber(v.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("Mensajeria", v.MensajeError), MsgBoxStyle.Information, NombreAplicacion)
                    FormManager.Functions.DarFoco(v.Objeto, True)
                    Return False

                End If

                ' When activation is checked, a warning is shown but validation still succeeds,
                ' and the credential checks are skipped.
                If chkActivar.Checked Then

                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, Me.Name, 1, String.Empty), MsgBoxStyle.Exclamation, NombreAplicacion)

                Else

                    ' Only a box whose text differs from the marker is checked; an empty box means
                    ' the user cleared it, and it is rejected with system message 2.
                    If Not txtUsuario.Text = UsuarioOculto Then
                        If txtUsuario.Text.Length = 0 Then

                            MsgBox(FormManager.Variables.MostrarSistema("Mensajeria", 2), MsgBoxStyle.Information, NombreAplicacion)
                            FormManager.Functions.DarFoco(txtUsuario, True)
                            Return False

                        End If
                    End If
                    If Not txtPassword.Text = UsuarioOculto Then
                        If txtPassword.Text.Length = 0 Then

                            MsgBox(FormManager.Variables.MostrarSistema("Mensajeria", 2), MsgBoxStyle.Information, NombreAplicacion)
                            FormManager.Functions.DarFoco(txtPassword, True)
                            Return False

                        End If
                    End If
                End If
        End Select

        Return True

    End Function

    Private Function GuardarDatos(ByVal ID As Long) As Boolean

        Dim oRow As DataRow

        'Si el contenido no ha sido modificado, es valido
        If Not GetRecordList().IsFlaggedById(ID) Then Return True
        Select Case ID

            Case 1

                Using dt As DataTable = FormManager.Connection.Consultar("SELECT Empresa, PAC_Servidor, PAC_Usuario, PAC_Password, PAC_Activar, AuditorioAccion, " & _
                                                        "Auditorio FROM Empresas WHERE Empresa = " & Indice, "Empresas", True, True)

                    ' A new record gets a new row with default values and its Empresa key set;
                    ' otherwise the single queried row is edited.
                    If Nuevo Then
                        Dim NuevaFila As DataRow = dt.NewRow
                        dt.Rows.Add(NuevaFila)
                        FormManager.Connection.ValoresPredeterminados(dt, NuevaFila)
                        NuevaFila.Item("Empresa") = Empresa
                        oRow = NuevaFila
                    Else
                        oRow = dt.Rows(0)
                    End If

                    ' Unchecked maps to 1 and checked to 2, the reverse of the mapping used when
                    ' loading.
                    oRow.Item("PAC_Activar") = IIf(Not chkActivar.Checked, 1, 2)

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, dt, "pnlLienzo", False)
                    FormManager.Connection.Guardar("Empresas", False)

                    ' Indice is read back after the first save, so a new row's key is used when
                    ' scrambling the credentials and updating the list.
                    Indice = oRow.Item("Empresa")

                    If Not txtUsuario.Text = UsuarioOculto Then
                        ' The typed text goes through EncodeText, then Encoding.Default bytes,
                        ' then ScrambleBytes with Indice, and is saved at once; an unchanged
                        ' marker leaves the stored value untouched.
                        oRow.Item("PAC_Usuario") = SessionManager.ScrambleBytes(Encoding.Default.GetBytes(SessionManager.EncodeText(txtUsuario.Text)), Indice)
                        FormManager.Connection.Guardar("Empresas", False)
                    End If
                    If Not txtPassword.Text = UsuarioOculto Then
                        oRow.Item("PAC_Password") = SessionManager.ScrambleBytes(Encoding.Default.GetBytes(SessionManager.EncodeText(txtPassword.Text)), Indice)
                        FormManager.Connection.Guardar("Empresas", False)
                    End If

                    ' This final Guardar call is the only one passed True; the earlier calls pass
                    ' False.
                    FormManager.Connection.Guardar("Empresas", True)

                    ActualizarListaDatos(Indice, txtRepositorio.Text)

                    oRow = Nothing

                End Using

        End Select

        Return True

    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido
            ' For content 1, focus moves to txtRepositorio and its text is selected so the user
            ' can overwrite it directly.
            Case 1 : FormManager.Functions.DarFoco(txtRepositorio, False) : txtRepositorio.SelectAll()
        End Select
        MostrarGuardar(True)

    End Sub

    Protected Overrides Sub Cancelar()

        ' A reload happens only when there are pending changes: clearing the lock lets CargarDatos
        ' re-query and restore the marker texts.
        If GetRecordList().IsFlaggedById(1) Then

            GetRecordList().SetLockedById(1, False)
            CargarDatos(1)

        End If

        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        MyBase.Texto_TextChanged(sender, e)

        With DirectCast(sender, System.Windows.Forms.TextBox)

            ' Read-only boxes, changes made while loading or before the form is loaded, and boxes
            ' without a Tag are ignored.
            If .ReadOnly Or Cargando Or Not Cargado Or .Tag Is Nothing Then Exit Sub

            Select Case .Name
                Case txtUsuario.Name, txtPassword.Name : GetRecordList().SetFlaggedById(1, True)
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Only the Produccion and Prueba buttons are handled. Choosing one flags content 1 and copies
    ''' the button text, with "Prueba" removed, into txtRepositorio; for example, "ServidorPrueba"
    ''' becomes "Servidor".
    ''' </summary>
    Private Sub rdbServicioElegido_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdbServicio_Produccion.CheckedChanged, rdbServicio_Prueba.CheckedChanged

        GetRecordList().SetFlaggedById(1, True)
        With DirectCast(sender, RadioButton)

            If .Text.Length > 0 Then

                Me.txtRepositorio.Text = .Text.Replace("Prueba", String.Empty)

            End If

        End With

    End Sub

    Private Sub chkActivar_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkActivar.CheckedChanged

        ' Toggling activation counts as an edit, so Guardar will validate and save content 1.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

End Class
