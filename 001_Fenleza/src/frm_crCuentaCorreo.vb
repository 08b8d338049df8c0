''' <summary>
''' Edits a single mail account record in a data form derived from Fenleza.frmDatos, tests its
''' settings, and saves it. Loading goes through Cargar or FichaClick into MontarFicha, which builds
''' the single tab once, and then into CargarContenidoBoton, which fills the controls from the
''' database. State is tracked per tab in the shared Fichas object through BotonCargado,
''' BotonModificando and BotonPreparado. Checkbox and radio changes set BotonModificando(1), and
''' Guardar saves only when that flag is set. Guardar runs ValidarGuardar before GuardarBoton and
''' brackets the write between database statements. Button1_Click checks the entered POP3 settings
''' and then sends a test message.
''' </summary>
Public Class frm_crCuentaCorreo
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Builds the tab with MontarFicha(0) before TerminarCarga, so the tab bar exists before the
    ''' base class finishes loading.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoContacto As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoContacto, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        MontarFicha(0)
        TerminarCarga(False)

    End Sub

    ''' <summary>
    ''' Cargando stays True while the tab content loads, so Texto_TextChanged ignores the
    ''' programmatic text changes made during loading.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        MontarFicha(IndiceContenido)
        CargarContenidoBoton(IndiceContenido)

        Dim Actual As Control = ObtenerPanelPrincipal().Controls.Item(StringTable.GetString(-943684137))

        Select Case IndiceContenido
            ' Tab 1 is the only content tab, so it is the only case that moves focus.
            Case 1
                AppGlobals.Functions.DarFoco(TextoRequerido9, False)

        End Select

        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    Private Sub MontarFicha(ByVal mBotonContenido As Long)
        Dim FichasVentana As objFichas.Fichas
        ' Index 0 sets up the whole window. Any other index only marks that tab as prepared the
        ' first time it is seen.
        If mBotonContenido = 0 Then
            BotonGeneral()

            ' The toolstrip button and menu entry are added only when no tab buttons exist yet, so
            ' calling this again does not create duplicates.
            If ObtenerFichas().TotalBotones = 0 Then
                FichasVentana = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, FichasVentana, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(FichasVentana)
                AgregarMenuConfig(StringTable.GetString(-943674868), 1)
            End If

            MostrarGuardar(False)
            accBoton.Tag = String.Empty

            LogoTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.Sistema, 2)

            ObtenerPanelCabecera().Hide()
            ActivarManejoTexto = False
        ElseIf Not ObtenerFichas().BotonPreparado(mBotonContenido) Then
            ObtenerFichas().BotonPreparado(mBotonContenido) = True
        End If

    End Sub

    Private Sub CargarContenidoBoton(ByVal mBotonContenido As Long)
        Dim DatosCampos1 As DataRow

        ' Returns early once the tab is loaded. Cancelar clears BotonCargado(1) so that this
        ' method will run again.
        If ObtenerFichas().BotonCargado(mBotonContenido) Then
            Exit Sub
        End If

        ' A new record gets default control values and is marked as loaded but not modified.
        ' Guardar therefore refuses to save it until the user changes a checkbox or radio button.
        If Nuevo Then
            MontarFicha(1)

            CheckBox1.Checked = True
            TextoRequerido8.Text = StringTable.GetString(-943609830)
            TextoRequerido5.Text = StringTable.GetString(-943609836)
            RadioConfigContacto.Checked = True

            ' Queries using the company, the contact-form object type and the current user. If the
            ' first row's count column is above 0, CheckBox1 starts unchecked. GuardarBoton runs a
            ' statement with the same filters when CheckBox1 is checked.
            Dim Tabla1 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943609809) & Empresa & StringTable.GetString(-943609733) & DrataLor.Estructuras.dcTipoObjeto.frmFichaGeneralContacto & StringTable.GetString(-943717957) & LicenseManager.CurrentUser.ID, True)
            Using (Tabla1)
                If Tabla1.Rows.Count > 0 AndAlso CLng(Tabla1.Rows(0)(StringTable.GetString(-943711212))) > 0 Then
                    CheckBox1.Checked = False
                End If
            End Using


            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = True

            MostrarGuardar(True)
            Exit Sub
        Else

            Select Case mBotonContenido
                Case 1

                    ' Expects the query on Indice to return at least one row, because Rows(0) is
                    ' read without a check.
                    Using TablaGeneral1 As System.Data.DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943609702) & Indice, True)
                        DatosCampos1 = TablaGeneral1.Rows(0)
                        ' Adds 1 to this byte column before display, and GuardarBoton subtracts 1
                        ' on save. For example, a stored value of 3 is shown as 4 and written back
                        ' as 3.
                        DatosCampos1.Item(StringTable.GetString(-943716328)) = CByte(DatosCampos1.Item(StringTable.GetString(-943716328))) + 1
                        ' A stored value of 100 checks ConfigurarEmailPredeterminado and resets
                        ' the column to 0 before the fields are copied into the controls. On save,
                        ' a checked box writes 100 back.
                        If CByte(DatosCampos1.Item(StringTable.GetString(-943706937))) = 100 Then
                            ConfigurarEmailPredeterminado.Checked = True
                            DatosCampos1.Item(StringTable.GetString(-943706937)) = 0
                        Else
                            ConfigurarEmailPredeterminado.Checked = False
                        End If

                        DatosCampos1 = Nothing
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, TablaGeneral1, StringTable.GetString(-943609679), True)
                    End Using
            End Select

            ObtenerFichas().BotonModificando(mBotonContenido) = False
            ObtenerFichas().BotonCargado(mBotonContenido) = True
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean


        ' A new record that was never modified is not saved.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then
            Return False
        End If

        If Not ValidarGuardar(1) Then
            Return False
        End If
        Espera_Guardar(True)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        Dim BotonGuardado As Boolean
        Try
            BotonGuardado = GuardarBoton(1)
        Catch
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Throw
        End Try

        If Not BotonGuardado Then
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        Else
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
            Espera_Guardar(False)
            ' Indice has already been updated by GuardarBoton, so a new record reports its saved
            ' key here and moves its open-window entry from IndiceOrigen to that key.
            Guardado(Indice, Nuevo)

            If Nuevo Then
                AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
                Nuevo = False
                AppGlobals.MainForm.VerificarCuentaCorreo()
            End If
        End If


        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943609654))
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False

        Return MyBase.Guardar()

    End Function

#Region " Guardar "


    ''' <summary>
    ''' Skips validation when the tab is unmodified. On failure, it selects the content that holds
    ''' the invalid field, shows the error and focuses the offending control.
    ''' </summary>
    Private Function ValidarGuardar(ByVal mBoton As Long) As Boolean
        Dim ValidacionCampos As DrataLor.Estructuras.ValidacionCampo

        If Not ObtenerFichas().BotonModificando(mBoton) Then
            Return True
        End If

        Select Case mBoton
            Case 1

                ValidacionCampos = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943609679), False)
                If Not ValidacionCampos.Valido Then
                    ObtenerCampos().SelectById(ValidacionCampos.IndiceContenido, False)
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), ValidacionCampos.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(ValidacionCampos.Objeto, True)
                    Return False
                End If
        End Select

        Return True
    End Function

    Private Function GuardarBoton(ByVal mBoton As Long) As Boolean
        Dim DatosCampos As DataRow

        ' An unmodified tab counts as saved successfully without touching the database.
        If Not ObtenerFichas().BotonModificando(mBoton) Then
            Return True
        End If

        Select Case mBoton
            Case 1

                If CheckBox1.Checked Then
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943609633) & Empresa & StringTable.GetString(-943609733) & DrataLor.Estructuras.dcTipoObjeto.frmFichaGeneralContacto & StringTable.GetString(-943717957) & LicenseManager.CurrentUser.ID, False)
                End If

                Using TablaGeneral As System.Data.DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943609702) & Indice, StringTable.GetString(-943681577), True, True)
                    If Not Nuevo Then
                        DatosCampos = TablaGeneral.Rows(0)
                    Else
                        DatosCampos = TablaGeneral.NewRow
                        TablaGeneral.Rows.Add(DatosCampos)

                        AppGlobals.Connection.ValoresPredeterminados(TablaGeneral, DatosCampos)
                        DatosCampos.Item(StringTable.GetString(-943717296)) = Empresa
                        DatosCampos.Item(StringTable.GetString(-943714839)) = DrataLor.Estructuras.dcTipoObjeto.frmFichaGeneralContacto
                        DatosCampos.Item(StringTable.GetString(-943698694)) = LicenseManager.CurrentUser.ID
                        DatosCampos.Item(StringTable.GetString(-943715327)) = 1
                    End If

                    DatosCampos.Item(StringTable.GetString(-943696601)) = 1

                    ' Copies the control values into the row first, so the byte adjustment and the
                    ' value of 100 written afterwards override what came from the controls.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, TablaGeneral, StringTable.GetString(-943609679), True)

                    DatosCampos.Item(StringTable.GetString(-943716328)) = CByte(DatosCampos.Item(StringTable.GetString(-943716328))) - 1
                    If ConfigurarEmailPredeterminado.Checked Then
                        DatosCampos.Item(StringTable.GetString(-943706937)) = 100
                    End If
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    ' Reads the key back from the row after the write, which gives Guardar the
                    ' identifier of a newly inserted record.
                    Indice = CLng(DatosCampos.Item(StringTable.GetString(-943717056)))
                    DatosCampos = Nothing

                End Using
        End Select

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Reloads tab 1 from the database only if it has unsaved changes, which discards those edits.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            CargarContenidoBoton(1)
        End If

        MostrarGuardar(False)

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringTable.GetString(-943609080)
        End Get
    End Property

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)

        ' Editing is allowed only while the named toolstrip item is visible.
        If Not ToolStrip1.Items(StringTable.GetString(-943684645)).Visible Then
            Exit Sub
        End If

        MyBase.Modificar(IndiceContenido)
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        MyBase.Texto_TextChanged(sender, e)

        If Not Cargado Or Not Activado Or Cargando Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Any of these controls changing marks tab 1 as modified. This is ignored before loading
    ''' finishes, while the form is inactive, or while ModificandoCampo is set.
    ''' </summary>
    Private Sub RadioButtonSelect(ByVal sender As Object, ByVal e As EventArgs) Handles RadioConfigContacto.CheckedChanged, RadioConfigEmpresa.CheckedChanged, RadioConfigSistema.CheckedChanged, CheckBox2.CheckedChanged, CheckBox1.CheckedChanged, TextoRequerido6.CheckedChanged, ConfigurarEmailPredeterminado.CheckedChanged

        If Not Cargado Or ModificandoCampo Or Not Activado Then
            Exit Sub
        End If

        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Button1 stays disabled during the test, and each early return re-enables it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim Pop3 As DrataLor.clsPop3 = Nothing

        Button1.Enabled = False


        AppGlobals.Functions.IniciarProgreso(1, True, 2, Me)
        AppGlobals.Functions.Avanzar()

        ' When ConfigurarEmailPredeterminado is checked, the POP3 check is skipped and only the
        ' test message is sent.
        If Not ConfigurarEmailPredeterminado.Checked Then
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943609069))

            Pop3 = New DrataLor.clsPop3
            Try
                ' CInt throws on non-numeric text, and that exception is handled by the Catch
                ' below. There, Disconnect is tried quietly before the error and the last server
                ' line are shown.
                Pop3.Connect(TextoRequerido7.Text, TextoRequerido10.Text, TextoRequerido3.Text, CInt(TextoRequerido8.Text), TextoRequerido6.Checked, 0)

                If Not Pop3.IsConnected(False) Then
                    AppGlobals.Functions.TerminarProgreso()
                    MsgBox(Pop3.LastLineRead, vbInformation, StringTable.GetString(-943712925))
                    Button1.Enabled = True

                    AppGlobals.Functions.TerminarProgreso()
                    Exit Sub
                End If
            Catch excepcion As System.Exception
                Try
                    Pop3.Disconnect()
                Catch
                End Try


                AppGlobals.Functions.TerminarProgreso()
                Button1.Enabled = True
                MsgBox(excepcion.Message & StringTable.GetString(-943712813) & Pop3.LastLineRead, vbInformation, StringTable.GetString(-943712925))
                Exit Sub
            End Try

            Try
                ' Statistics is a second check after the connection succeeds. Its failure reports
                ' the server's last line.
                Pop3.Statistics()
            Catch
                AppGlobals.Functions.TerminarProgreso()
                Button1.Enabled = True
                MsgBox(Pop3.LastLineRead, vbInformation, StringTable.GetString(-943712925))
                ' Disconnect reads the reply to QUIT into LastLineRead, so it runs after the
                ' message.
                Try
                    Pop3.Disconnect()
                Catch
                End Try
                Exit Sub

            End Try
            Pop3.Disconnect()
        End If
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943609010))


        Dim ListaDestinatarios1() As String = {TextoRequerido1.Text}
        Dim ListaDestinatarios() As String = {TextoRequerido9.Text}
        ' TipoConfiguracion is 0 unless RadioConfigEmpresa is checked, in which case it is 1. It
        ' is stored as text in ValoresPrueba.
        Dim TipoConfiguracion As Byte = 0


        If RadioConfigContacto.Checked Then
            TipoConfiguracion = 0
        End If

        If RadioConfigEmpresa.Checked Then
            TipoConfiguracion = 1
        End If

        Dim ValoresPrueba() As String = {TextoRequerido2.Text, TextoRequerido10.Text, TextoRequerido3.Text, TextoRequerido5.Text, TextoRequerido1.Text, TipoConfiguracion, LicenseManager.CurrentUser.Nombre}

        ' The test values are joined into one string with a separator. Only one specific return
        ' string counts as success and shows the confirmation message. Any other result just ends
        ' the progress display.
        If AppGlobals.Functions.EnviarCorreoUnico(Empresa, Indice, ListaDestinatarios1, ListaDestinatarios, StringTable.GetString(-943608989) & TextoRequerido9.Text, StringTable.GetString(-943608947), AppGlobals.Variables.MensajePruebaCorreo(), AppGlobals.Connection, True, True, True, Nothing, True, Join(ValoresPrueba, StringTable.GetString(-943715399))) = StringTable.GetString(-943694203) Then
            AppGlobals.Functions.TerminarProgreso()
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
        Else
            AppGlobals.Functions.TerminarProgreso()
        End If
        Button1.Enabled = True

    End Sub

    Private Function ConvertirABytes(ByVal Valor As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(Valor.ToCharArray)
    End Function

    ''' <summary>
    ''' Highlights the button while the pointer is over it, and MouseLeave removes the highlight.
    ''' </summary>
    Private Sub Button1_MouseEnter(ByVal mObjeto As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        AppGlobals.Functions.MarcarBoton(mObjeto, True)
    End Sub

    Private Sub Button1_MouseLeave(ByVal mObjeto As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        AppGlobals.Functions.MarcarBoton(mObjeto, False)
    End Sub
End Class
