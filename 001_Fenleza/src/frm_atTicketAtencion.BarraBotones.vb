' Builds the form's button strips, its tab button, the capture control's columns and the items
' grid's columns, all chosen by a level number. Level 0 fills the second strip, the first strip
' and the tool bar. Each one sits behind a guard, either a key already present or an empty item
' list, so repeated calls do not duplicate items. It then sizes the panels through VentanasTamaño
' and finishes with BuildToolbar. Any other level is prepared at most once, tracked by the
' BotonPreparado flag on the Fichas object, and only level 1 has work. License permission codes
' decide which buttons and columns appear.
Imports DrataLor.Estructuras
Imports objCaptura.Captura
Partial Public Class frm_atTicketAtencion
   Inherits frmDatos

   ''' <summary>
   ''' Expects lngNivel 0 for the whole-form setup; every other value, negative ones included, goes
   ''' to the Else branch, where only 1 builds anything.
   ''' </summary>
   Private Sub BarraBotones(ByVal lngNivel As Long)
      If lngNivel = 0 Then
         BotonGeneral()

         Dim blnRelacionadas As Boolean = LicenseManager.HasPermission("P0158", Empresa)
         ' Declared in the level-0 branch and reused for both strips and the tool bar below.
         Dim tsBarra As ToolStrip

         ' The tbRelaciones key marks the second strip as already filled; on a repeat level-0 call
         ' the whole block is skipped, so none of its buttons is added twice.
         If GetToolStripSecond().Items.ContainsKey("tbRelaciones") = False Then
            ' Every addition reads the strip through its getter, adds one item and writes it back
            ' through the setter before the next item; the same pattern repeats for the first
            ' strip and the tool bar.
            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripSeparator(tsBarra, " [Item]", String.Empty)
            SetToolStripSecond(tsBarra)
            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripButton(String.Empty, tsBarra, "tbRelaciones", 14, "objCaptura.Captura", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripSecond(tsBarra)

            ' blnRelacionadas is taken from the permission on every level-0 call, so the value
            ' that reaches BuildToolbar does not depend on whether this block runs.
            If LicenseManager.HasPermission("P0158", Empresa) Then
               blnRelacionadas = True
            End If

            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripSeparator(tsBarra, "[Item]", String.Empty)
            SetToolStripSecond(tsBarra)
            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "tbMapa", 8, "objHerramientasMapas.Mapas_MostrarRegistros", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripSecond(tsBarra)

            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "[IT_PictureCuadroImagen]", 11, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripSecond(tsBarra)
            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "[RS_PictureCuadroImagen]", 12, "Cuadroimagen.Cuadroimagen", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripSecond(tsBarra)

            ' The [DC_Tab] button is added only with permission P0324.
            If LicenseManager.HasPermission("P0324", Empresa) Then
               tsBarra = GetToolStripSecond()
               AppGlobals.AddToolStripButton(Nombre, tsBarra, "[DC_Tab]", 7, "", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
               SetToolStripSecond(tsBarra)
            End If

            ' The BotonVisible call that follows runs whether or not this check added the
            ' [DC_TabSerieLote] button.
            If LicenseManager.HasPermission("P0328||P0336", Empresa) Then
               tsBarra = GetToolStripSecond()
               AppGlobals.AddToolStripButton(Nombre, tsBarra, "[DC_TabSerieLote]", 14, "", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
               SetToolStripSecond(tsBarra)
            End If

            ' Because this runs right after the permission block, a newly added [DC_TabSerieLote]
            ' button starts hidden.
            AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "[DC_TabSerieLote]", False, True)
         End If

         ' Set on every level-0 call, outside the guards: caption entry 1 of Actioncaption with "
         ' +" appended, so a caption "Tickets" becomes "Tickets +".
         Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Actioncaption", 1, String.Empty) & " +"

         ' The tbOrden tab button is added only while the Fichas object has no buttons, so repeat
         ' calls do not add it twice; the object is handed back through EstablecerFichas before
         ' the menu entry is registered.
         If ObtenerFichas().TotalBotones = 0 Then
            Dim fchBotones As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, fchBotones, "tbOrden", 1, "tbOrden", String.Empty, 1, Nothing, Nothing, 1)
            EstablecerFichas(fchBotones)
            AgregarMenuConfig("tbOrden", 1)
         End If

         ' These steps run on every level-0 call, not only the first.
         MostrarGuardar(False)

         Me.accBoton.Tag = String.Empty

         ' Started with the shared connection and the same object type later passed to
         ' LogoTipoObjeto.
         GetDocumentFolioControl().Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.objetoMantenimiento)

         VentanasTamaño()

         ' An empty first strip means it has not been built yet; this guard keeps repeat calls
         ' from duplicating its items.
         If GetToolStripFirst().Items.Count = 0 Then
            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripSeparator(tsBarra, "[Item]", String.Empty)
            SetToolStripFirst(tsBarra)

            ' Only tbLibres depends on P0324||P0336; the rest of the first strip is added with no
            ' permission check.
            If LicenseManager.HasPermission("P0324||P0336", Empresa) Then
               tsBarra = GetToolStripFirst()
               AppGlobals.AddToolStripButton(String.Empty, tsBarra, "tbLibres", 8, "objHerramientasLibres.MostrarLibres", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
               SetToolStripFirst(tsBarra)
            End If

            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(String.Empty, tsBarra, "tbEnviarCorreo", 2, "objHerramientasCorreo.frm_hcEnviarCorreoElectronico", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)

            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "tbHistorico", 1, "objDocHistorial.frm_docHistorial", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)
            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "tbAdjuntos", 4, "objDocAdjuntos.frm_DocAdjuntos", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)

            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripSeparator(tsBarra, "tbSeparador_Comentarios", String.Empty)
            SetToolStripFirst(tsBarra)

            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "tbComentarios", 2, "[TipoRelacionDocumento]", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)

            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "tbSeparador", 3, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)
            tsBarra = GetToolStripFirst()
            AppGlobals.AddToolStripButton(String.Empty, tsBarra, "tbInformacionAdicional", 15, "tbInformacionAdicional", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripFirst(tsBarra)

            ' tbSeparador and tbAdjuntos are added above and then hidden through BotonVisible with
            ' the same arguments used for [DC_TabSerieLote].
            AppGlobals.Functions.BotonVisible(GetToolStripFirst(), "tbSeparador", False, True)
            AppGlobals.Functions.BotonVisible(GetToolStripFirst(), "tbAdjuntos", False, True)
         End If

         ' Same empty-list guard for the tool bar, which gets one separator and one button.
         If GetToolBar().Items.Count = 0 Then
            tsBarra = GetToolBar()
            AppGlobals.AddToolStripSeparator(tsBarra, "[Item]", String.Empty)
            SetToolBar(tsBarra)

            tsBarra = GetToolBar()
            AppGlobals.AddToolStripButton(Nombre, tsBarra, "aut24_AutorizacionCuestionario.frmAutorizacionCuestionario", 1, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolBar(tsBarra)

         End If

         ' Runs on every level-0 call, outside any guard, and passes False as its last argument,
         ' unlike the other BotonVisible calls.
         AppGlobals.Functions.BotonVisible(GetToolStripSecond(), "[IT_PictureCuadroImagen]", False, False)

         ' Has its own key guard, separate from tbRelaciones, so this button is added once even
         ' when the second strip was filled earlier without it.
         If GetToolStripSecond().Items.ContainsKey("frmAtencionHistorial") = False Then
            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripSeparator(tsBarra, "Item", String.Empty)
            SetToolStripSecond(tsBarra)

            tsBarra = GetToolStripSecond()
            AppGlobals.AddToolStripButton(String.Empty, tsBarra, "frmAtencionHistorial", 17, "frmAtencionHistorial", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            SetToolStripSecond(tsBarra)
         End If

         ' BuildToolbar receives blnRelacionadas from the P0158 check and the same BarraBotonClick
         ' handler that every button above uses.
         Dim ehBarraBotonClick As EventHandler = New EventHandler(AddressOf BarraBotonClick)
         AppGlobals.BuildToolbar(GetToolStripSecond(), True, blnRelacionadas, True, False, False, True, True, True, ehBarraBotonClick, False, False)
         Me.LogoTipoObjeto(dcTipoObjeto.objetoMantenimiento, 1)
      Else
         ' Each nonzero level is prepared at most once: the first call sets its flag, and any
         ' later call for that level returns here.
         If ObtenerFichas().BotonPreparado(lngNivel) = True Then Return

         ' Marked before the Select Case, so a level with no case, such as 2, is marked too even
         ' though nothing is built for it.
         ObtenerFichas().BotonPreparado(lngNivel) = True

         Select Case lngNivel

            Case 1
               Dim ctlCaptura As objCaptura.Captura = GetCaptureControl()

               ' Iniciar runs only while Cargado is False, so the control is started once.
               If ctlCaptura.Cargado = False Then ctlCaptura.Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)

               ' Columns are defined only on a capture control that has none yet.
               If ctlCaptura.TotalColumnas() = 0 Then

                  ' Dibujar is turned off for the batch of AgregarColumna calls and set back to
                  ' True after the last one.
                  ctlCaptura.Dibujar = False

                  'Tipo Relacion
                  ctlCaptura.AgregarColumna("[TipoRelacionDocumento]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 2, String.Empty), 200, celTipoCampo.Letras, celEditable.ColumnasVarias, 50, HorizontalAlignment.Left, celOpcional.Automatico, 0)

                  ctlCaptura.AgregarColumna("[IT_CodigoTicket]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 1, String.Empty), 160, celTipoCampo.Letras, celEditable.ColumnasVarias, 0, HorizontalAlignment.Left, celOpcional.Invisible, 0)

                  ctlCaptura.AgregarColumna("[zTtitulo]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 8, String.Empty), 250, celTipoCampo.Letras, celEditable.ColumnasVarias, 0, HorizontalAlignment.Left, celOpcional.Invisible, 0)

                  ' Or does not short-circuit, so both permission checks run; the column is added
                  ' when either grants it, and the same condition gates the AT_Renglon column.
                  If LicenseManager.HasPermission("P0324||P0336", Empresa) Or LicenseManager.HasPermission("P0328", Empresa) Then
                     ctlCaptura.AgregarColumna("[HZ_Solucion]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 7, String.Empty), 200, celTipoCampo.Letras, celEditable.SinEditar, 0, HorizontalAlignment.Left, celOpcional.Invisible, 0)
                  End If

                  'Numero de renglon
                  ctlCaptura.AgregarColumna("[idrenglon]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 3, String.Empty), 0, celTipoCampo.Letras, celEditable.Invisible, 0, HorizontalAlignment.Left, celOpcional.Invisible, 0)

                  If LicenseManager.HasPermission("P0324||P0336", Empresa) Or LicenseManager.HasPermission("P0328", Empresa) Then
                     'Numero de renglon
                     ctlCaptura.AgregarColumna("[AT_Renglon]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 9, String.Empty), 80, celTipoCampo.Letras, celEditable.SoloLectura, 30, HorizontalAlignment.Left, celOpcional.Automatico, 0)
                  End If

                  'Codigo del asunto
                  ctlCaptura.AgregarColumna("[IT_CodigoAsunto]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 5, String.Empty), 150, celTipoCampo.Letras, celEditable.Editable, 0, HorizontalAlignment.Center, celOpcional.Invisible, 0)

                  'Tipo de objeto
                  ctlCaptura.AgregarColumna("[zTipoDocumento]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 4, String.Empty), 80, celTipoCampo.Letras, celEditable.Editable, 0, HorizontalAlignment.Center, celOpcional.Invisible, 0)

                  'idrenglondocumento
                  ctlCaptura.AgregarColumna("[IT_RenglonDocumento]", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "zTipoRelacion Title", 6, String.Empty), 150, celTipoCampo.Letras, celEditable.Editable, 0, HorizontalAlignment.Center, celOpcional.Invisible, 0)

                  ctlCaptura.Dibujar = True

               End If
               ' Only clears the local variable; the object returned by GetCaptureControl is not
               ' released by this.
               ctlCaptura = Nothing

               With GetItemsGrid()
                  ' The grid is rebuilt only when it holds exactly one column: it is cleared and
                  ' refilled with fourteen columns. With zero columns, or once the grid is built,
                  ' the block is skipped.
                  If .ColumnCount = 1 Then
                     .Columns.Clear()
                     ' Layout stays suspended from here until every column has been added.
                     .SuspendLayout()

                     Dim dgvColumnas As DataGridView

                     dgvColumnas = GetItemsGrid()
                     ' Each column follows the same get, add and write-back pattern as the
                     ' toolbars. Some names differ only by brackets, such as [IT_CodigoTicket] and
                     ' IT_CodigoTicket or [zTipoDocumento] and zTipoDocumento, and are passed as
                     ' distinct names.
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_NumeroAtencion", 3, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numerica, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_Titulo", 1, 200, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[IT_RenglonDocumento]", 5, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_Descripcion", 9, 120, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[TipoRelacionDocumento]", 7, 100, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[zTtitulo]", 15, 150, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[IT_CodigoTicket]", 8, 100, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "zTipoDocumento", 4, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Combinada, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_RenglonDocumento", 13, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "IT_CodigoTicket", 6, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Combinada, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_Solucion", 14, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[IT_CodigoAsunto]", 11, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "[zTipoDocumento]", 10, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.decimales, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)
                     dgvColumnas = GetItemsGrid()
                     AppGlobals.AddGridColumn(Nombre, dgvColumnas, "AT_DescripcionTecnico", 12, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Letras, 0, String.Empty)
                     SetItemsGrid(dgvColumnas)

                     .ResumeLayout()
                  End If
               End With

         End Select
      End If

   End Sub

   ''' <summary>
   ''' Called from the level-0 setup on every pass. It fixes the header panel at 120 pixels high,
   ''' moves the tenth panel inside the ninth and colors it from the palette.
   ''' </summary>
   Private Sub VentanasTamaño()
      ObtenerPanelCabecera().Height = 120
      GetPanelTenth().BackColor = AppGlobals.ColorPalette.FondoMarco
      GetPanelTenth().ForeColor = AppGlobals.ColorPalette.TextoMarco
      ' Reparenting before BringToFront puts the tenth panel at the front of the ninth panel's
      ' z-order, not its former parent's.
      GetPanelTenth().Parent = GetPanelNinth()
      GetPanelTenth().BringToFront()
      GetTextBoxFourth().BackColor = Color.White

   End Sub

End Class
