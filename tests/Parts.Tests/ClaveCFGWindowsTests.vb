Imports System.Reflection
Imports ClaveCFG
Imports Xunit

''' <summary>
''' ClaveCFG's main window and record windows as the program joins them, without the database: the
''' session's language catalog, fonts and settings are set up empty, as before a login loads them.
''' </summary>
<Collection("ClaveCFG windows")>
Public Class ClaveCFGWindowsTests

    Public Sub New()
        FormManager.Languages = New DrataLor.clsIdiomas
        FormManager.Functions = New DrataLor.clsFunciones
        ' clsVariables loads the program's font files, which this copy does not hold.
        FormManager.Variables = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(DrataLor.clsVariables)), DrataLor.clsVariables)
        FormManager.Variables.FuenteSistemaMenuNormal = SystemFonts.DefaultFont
        FormManager.Variables.FuenteSistemaMenuNormalNegrita = SystemFonts.DefaultFont
        FormManager.Variables.FuenteFichasNormal = SystemFonts.DefaultFont
        FormManager.Variables.FuenteFichasNegrita = SystemFonts.DefaultFont
    End Sub

    ''' <summary>Adds a text of the language catalog, as the login loads it.</summary>
    Private Shared Sub AddText(ByVal container As String, ByVal name As String, ByVal index As Integer)
        DrataLor.AppUtilities.Messages.Add(New DrataLor.Estructuras.celMensaje With {.NombreContenedor = container, .NombreObjeto = name, .IndiceObjeto = index, .Mensaje = name & index}, container & "|" & name & "|" & index)
    End Sub

    ''' <summary>Whether a control is among its own ancestors, looking no further up than a window could nest.</summary>
    Private Shared Function InsideItself(ByVal target As Control) As Boolean
        Dim ancestro As Control = target.Parent
        For nivel As Integer = 1 To 100
            If ancestro Is Nothing Then Return False
            If ancestro Is target Then Return True
            ancestro = ancestro.Parent
        Next
        Return True
    End Function

    Private Shared Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A click on a section's header shows its pages in the main window; a click on its second page
    ''' reaches ProcesarDatosObjetos with the code of the section's page group (sales documents,
    ''' section 9, in MainForm's group order) in front, page 2 and the menu item. A workflow section
    ''' opens its view on the header click and sends no page after it.
    ''' </summary>
    <Fact>
    Public Sub SectionPageClick_NamesItsPageGroupAndPage()
        Dim group As String = StringResolver.Decode(-2072615609)
        AddText("frmConfiguracion", group, 1)
        AddText("frmConfiguracion", group, 2)
        Dim sent As New List(Of String)
        Using home As New MainForm, menu As New SectionListControl
            FormManager.Home = home
            menu.SetItem(3, "Empresa", String.Empty)
            menu.AddSelectionListener(Sub(key, page, item) sent.Add(key & "|" & page & "|" & item))

            Click(menu.MainPanel.Controls(CTES_MENU.TITULO & "9_3").Controls(0))
            Click(home.TabStripPanel.Controls(0).Controls(0))
            Assert.Equal({CTES_MENU.TITULO & "9_3|9|3", group & "9_3|1|3", group & "9_3|2|3"}, sent)

            sent.Clear()
            Click(menu.MainPanel.Controls(CTES_MENU.TITULO & "17_3").Controls(0))
            Assert.Equal({CTES_MENU.TITULO & "17_3|17|3"}, sent)
        End Using
    End Sub

    ''' <summary>
    ''' A record window's tab panels (frmClasificacion's tab 1 and frmFolioFiscal's tab 4, under the
    ''' names their designers give them) are moved into the window's data panel on Cargar, and
    ''' choosing a chip shows its tab's panel alone. frmFolioFiscal's own Cargar runs frmDatos' load
    ''' steps up to TerminarCarga's chip selection, which reads the stored tab through the connection
    ''' that the host check stands before: its four tab panels lie in frmDatos' data panel, none inside
    ''' itself, and the window lays out; the bar it hands to BotonGeneral shows Edit, not Save, after
    ''' its load and Save, not Edit, once Modificar calls MostrarGuardar. frmActividad's content panel
    ''' is its tab 1, and the panel LoadActivity looks up for a hidden-word activity is the one holding
    ''' the detail list that load fills and save reads.
    ''' </summary>
    <Fact>
    Public Sub RecordWindow_ShowsItsTabPanelForTheChip()
        ' The session's settings table, empty as before any window position is stored.
        DrataLor.AppUtilities.ValueTable = New DataTable
        DrataLor.AppUtilities.ValueTable.Columns.Add("Parámetro")
        Using ventana As New frmDatos, clasificacion As New frmClasificacion, folio As New frmFolioFiscal
            Dim ficha As Panel = clasificacion.RootPanel, notas As Panel = folio.Panel17
            ventana.Controls.Add(ficha)
            ventana.Controls.Add(notas)
            ventana.Show()
            ventana.Cargar(0, 0, 0, 0, 0)
            Assert.False(ficha.Visible)
            ventana.Opciones.AddItem(1, "General", "General", 1)
            ventana.Opciones.AddItem(4, "Notas", "Notas", 4)
            ventana.Opciones.SelectByNumber(1)
            Assert.Same(ventana.Panel3.Controls("frmDatosPanel"), ficha.Parent)
            Assert.True(ficha.Visible)
            ventana.Opciones.SelectByNumber(4)
            Assert.True(notas.Visible)
            Assert.False(ficha.Visible)
        End Using
        Using folio As New frmFolioFiscal
            Dim parada As Exception = Record.Exception(Sub() folio.Cargar(0, 0, 0, 0, 0))
            Dim datos As Control = DirectCast(folio, frmDatos).Panel3.Controls("frmDatosPanel")
            For Each ficha As Panel In {folio.Panel1, folio.pnlFichas, folio.Panel15, folio.Panel17}
                Assert.False(InsideItself(ficha), ficha.Name & " lies inside itself")
                Assert.Same(datos, ficha.Parent)
            Next
            Assert.IsType(Of NullReferenceException)(parada)
            Assert.Null(FormManager.Connection)
            folio.Show()
            folio.PerformLayout()
            Assert.True(datos.Visible)
            Dim barra As ToolStrip = folio.GetDefaultButtons()
            Assert.True(barra.Items("Editar").Available)
            Assert.False(barra.Items("Guardar").Available)
            folio.Modificar(1)
            Assert.False(barra.Items("Editar").Available)
            Assert.True(barra.Items("Guardar").Available)
        End Using
        Using actividad As New frmActividad
            Dim tipo As Control = actividad.Controls(StringResolver.Decode(-2072621476) & CByte(DrataLor.Estructuras.acTipoActividad.LaPalabraEscondida))
            Assert.Same(actividad.GetDetailList().Parent, tipo)
            Assert.Equal(StringResolver.Decode(-2072616424), actividad.GetContentPanel().Name)
        End Using
    End Sub

    ''' <summary>
    ''' frmActividad once loaded and active (the end of its load reads the database, so the test sets
    ''' the two states that the load and the first activation set): a changed field check marks tab 1
    ''' as modified, which Guardar needs to save it; the monthly check also locks the other monthly
    ''' option, and the marketable check shows the reference box.
    ''' </summary>
    <Fact>
    Public Sub Activity_CheckChangesMarkTabOneForTheSave()
        Using actividad As New frmActividad
            actividad.Opciones.StartSession(0)
            actividad.Opciones.AddItem(1, "General", "General", 1)
            For Each estado As String In {"Cargado", "Activado"}
                GetType(frmDatos).GetField(estado, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(actividad, True)
            Next
            actividad.Show()
            actividad.GetExpressionERCheck().Checked = True
            Assert.True(actividad.Opciones.IsFlaggedById(1))
            actividad.Opciones.SetFlaggedById(1, False)
            actividad.ctrMensualidad().Checked = True
            Assert.True(actividad.Opciones.IsFlaggedById(1))
            Assert.False(actividad.ctrMensualizable().Enabled)
            actividad.ctrComercializable().Checked = True
            Assert.True(actividad.ctrReferencia().Visible)
        End Using
    End Sub

    ''' <summary>
    ''' The key settings page's toolbar holds Edit, Save and Undo (no print button); a click on Edit
    ''' unlocks the page, showing Save and Undo in place of Edit.
    ''' </summary>
    <Fact>
    Public Sub KeySettings_EditClickShowsSaveAndUndo()
        Using page As New KeyConfigControl
            GetType(KeyConfigControl).GetMethod("ConfigurarBarraHerramientas", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(page, Nothing)
            page.barHerramientas.Items("PCOrEDIT").PerformClick()
            Assert.False(page.barHerramientas.Items("PCOrEDIT").Available)
            Assert.True(page.barHerramientas.Items("PCOrUNDO").Available)
        End Using
    End Sub

    ''' <summary>
    ''' A menu emptied with ClearSections and built again reports the height of its new sections
    ''' alone, the height MainForm pins the menu to.
    ''' </summary>
    <Fact>
    Public Sub SectionList_RebuiltMenuReportsItsOwnHeight()
        Using home As New MainForm, menu As New SectionListControl
            FormManager.Home = home
            menu.SetItem(3, "Empresa", String.Empty)
            Dim alto As Integer = menu.ContentHeight
            menu.ClearSections()
            menu.SetItem(3, "Empresa", String.Empty)
            Assert.Equal(alto, menu.ContentHeight)
        End Using
    End Sub

    ''' <summary>
    ''' A classification whose subtype selection empties (a subtype picked, then deselected) hides its
    ''' colour footer and keeps the subtype list on screen, so another subtype can be picked for the save.
    ''' </summary>
    <Fact>
    Public Sub Classification_EmptySubtypeSelectionKeepsTheList()
        Using clasificacion As New frmClasificacion
            clasificacion.Opciones.StartSession(0)
            clasificacion.Opciones.AddItem(1, "General", "General", 1)
            clasificacion.Show()
            ' Tab 1 of a level-2 classification shows the subtype panel.
            clasificacion.SubtypePanel.Show()
            clasificacion.SubtypeListBox.Items.Add(New DrataLor.Estructuras.celValores(7, "Tipo", "1"))
            clasificacion.SubtypeListBox.SelectedIndex = 0
            clasificacion.SubtypeListBox.SelectedIndex = -1
            Assert.True(clasificacion.SubtypeListBox.Visible)
            Assert.False(clasificacion.FooterPanel.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' The mail account's server test sends each command as a line ending in CR LF, the end that an
    ''' SMTP server waits for before it answers.
    ''' </summary>
    <Fact>
    Public Sub MailAccountTest_SendsCommandsAsWholeLines()
        Using cuenta As New frmCuentaCorreo
            Dim bytes As Byte() = CType(GetType(frmCuentaCorreo).GetMethod("ConvertToByte", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cuenta, {"EHLO ana"}), Byte())
            Assert.Equal("EHLO ana" & vbCrLf, System.Text.Encoding.ASCII.GetString(bytes))
        End Using
    End Sub

    ''' <summary>
    ''' The mail account's server test, run against a small SMTP peer on 127.0.0.1 that records the
    ''' lines it receives, logs in with AUTH LOGIN as the protocol has it: the command alone, then the
    ''' user and the password in base64, each after the server's 334; MAIL FROM then names the account's
    ''' address, as the command needs.
    ''' </summary>
    <Fact>
    Public Sub MailAccountTest_LogsInWithAuthLoginSteps()
        Dim escucha As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        escucha.Start()
        Dim recibido As New List(Of String)
        Dim par As New Threading.Thread(
            Sub()
                Using cliente As Net.Sockets.TcpClient = escucha.AcceptTcpClient(), flujo As Net.Sockets.NetworkStream = cliente.GetStream()
                    Dim lector As New IO.StreamReader(flujo), escritor As New IO.StreamWriter(flujo) With {.NewLine = vbCrLf, .AutoFlush = True}
                    escritor.WriteLine("220 listo")
                    Dim respuesta As String = String.Empty
                    Dim linea As String = lector.ReadLine()
                    Do While linea IsNot Nothing
                        recibido.Add(linea)
                        If linea = "quit" Then
                            escritor.WriteLine("221 adios")
                            Exit Do
                        End If
                        respuesta = If(linea = "AUTH LOGIN", "334 VXNlcm5hbWU6", If(respuesta = "334 VXNlcm5hbWU6", "334 UGFzc3dvcmQ6", If(respuesta = "334 UGFzc3dvcmQ6", "235 aceptado", "250 ok")))
                        escritor.WriteLine(respuesta)
                        linea = lector.ReadLine()
                    Loop
                End Using
            End Sub)
        par.IsBackground = True
        par.Start()
        Using cuenta As New frmCuentaCorreo
            GetType(frmCuentaCorreo).GetField("mTipoDisponible", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(cuenta, DrataLor.Estructuras.dcTipoObjeto.objCorreoFicha)
            cuenta.ServerTextBox.Text = "127.0.0.1"
            cuenta.PortTextBox.Text = CStr(CType(escucha.LocalEndpoint, Net.IPEndPoint).Port)
            cuenta.UserTextBox.Text = "ana"
            cuenta.PasswordTextBox.Text = "secreto"
            cuenta.EmailTextBox.Text = "ana@example.com"
            cuenta.Show()
            ' The test mail that follows the server test goes through the connection, which this run lacks.
            Record.Exception(Sub() Click(cuenta.TestButton))
            FormManager.Functions.TerminarProgreso()
        End Using
        Assert.True(par.Join(10000))
        escucha.Stop()
        Assert.Equal({"EHLO ana", "AUTH LOGIN", "YW5h", "c2VjcmV0bw==", "MAIL FROM:<ana@example.com>", "quit"}, recibido)
    End Sub

    ''' <summary>
    ''' The payment plan trial with the term left empty shows the down payment row alone, with no
    ''' instalments, instead of failing on the division by the term.
    ''' </summary>
    <Fact>
    Public Sub PaymentTrial_EmptyTerm_ShowsTheDownPaymentAlone()
        Using prueba As New frmFormaPagoPrueba, forma As New DrataLor.ocxConfigFormaPago
            prueba.Cargar(forma)
            prueba.AmountTextBox.Text = "1000"
            forma.txtCampo_5.Text = "20"
            forma.txtCampo_6.Text = String.Empty
            forma.opcTipoInteres_1.Checked = True
            Click(prueba.CalculateButton)
            Assert.Equal(1, prueba.ScheduleGrid.RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' A new print format starts with page measures that the designer takes (10 or more after
    ''' scaling), so its designer section loads once the format is saved.
    ''' </summary>
    <Fact>
    Public Sub PrintFormat_NewFormatStartsWithMeasuresTheDesignerTakes()
        Using formato As New frmFormatoImpresion
            formato.Opciones.StartSession(0)
            formato.Opciones.AddItem(1, "General", "General", 1)
            GetType(frmDatos).GetField("Nuevo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(formato, True)
            Dim tipo As Type = GetType(frmFormatoImpresion)
            tipo.GetMethod("SeleccionarContenido", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(formato, {1L})
            tipo.GetMethod("InicializarValoresTxts", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(formato, Nothing)
            Assert.True(CInt(tipo.GetField("AltoMedida", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(formato)) >= 10)
            Assert.True(CInt(tipo.GetField("AnchoMedida", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(formato)) >= 10)
        End Using
    End Sub

    ''' <summary>
    ''' Picking the production service on the PAC window puts that service's caption in the
    ''' repository box.
    ''' </summary>
    <Fact>
    Public Sub Pac_PickedServiceSetsTheRepositoryText()
        Using pac As New frmPAC
            pac.Opciones.StartSession(0)
            pac.Opciones.AddItem(1, "General", "General", 1)
            pac.Show()
            pac.rdbServicio_Produccion.Checked = True
            Assert.Equal(pac.rdbServicio_Produccion.Text, pac.txtRepositorio.Text)
        End Using
    End Sub

    ''' <summary>Enter on a record window with no active control goes on to the base handler.</summary>
    <Fact>
    Public Sub RecordWindow_EnterWithNoActiveControl()
        Using ventana As New frmDatos
            Assert.Null(ventana.ActiveControl)
            Dim tecla As Object() = {Message.Create(IntPtr.Zero, &H100, New IntPtr(CInt(Keys.Enter)), IntPtr.Zero), Keys.Enter}
            Assert.False(CBool(GetType(frmDatos).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ventana, tecla)))
        End Using
    End Sub

    ''' <summary>
    ''' Loading the card panel again (here for another case file) drops the cards of the earlier load
    ''' before it reads the new case file's categories, which stops at the connection here.
    ''' </summary>
    <Fact>
    Public Sub CardPanel_LoadAgainDropsTheEarlierCards()
        Using panel As New HostPanelControl, tarjeta As New CaptureEditor
            panel.pnlContenedorTarjetas.Controls.Add(tarjeta)
            Assert.IsType(Of NullReferenceException)(Record.Exception(Sub() panel.LoadWindow(False, 2)))
            Assert.Null(FormManager.Connection)
            Assert.Empty(panel.pnlContenedorTarjetas.Controls)
        End Using
    End Sub
End Class
