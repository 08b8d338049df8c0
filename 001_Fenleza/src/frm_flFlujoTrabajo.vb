' Shows one workflow line as a horizontal strip of step cards, with a detail panel and a list of
' activity controls for the card the user picks. Cargar builds the toolbars and the card and
' activity collections first, then MostrarDatosFlujoTrabajo reads the detail rows for the
' document-type filter and creates the cards. On first activation MostrarFicha sizes the
' scrollbar, and CargarActividades selects the card matching the remembered document and runs
' ElementoClick on it. ElementoClick scrolls that card into view, fills the labels, reuses or
' discards activity controls and decides whether to show the scheduling notice. Actualizar repeats
' the load and reselection; Agregar opens the calendar for each selected card.
Imports DrataLor.Estructuras
Imports DrataLor


Public Class frm_flFlujoTrabajo
  Inherits Fenleza.frmDatos
  ''' <summary>
  ''' Filled by MostrarCliente from the client index read in MostrarDatosFlujoTrabajo; its
  ''' RazonSocial becomes the window title.
  ''' </summary>
  Private mcEmpresa As DrataLor.Estructuras.celCliente
  Private mIndiceCliente As Long
  ''' <summary>
  ''' Document-type filter passed to Cargar; it picks which Select Case branch in
  ''' MostrarDatosFlujoTrabajo builds the cards, and a value matching no branch leaves the strip
  ''' empty.
  ''' </summary>
  Private mFiltroTipoDocumentoModelo As DrataLor.Estructuras.dcTipoObjeto
  ''' <summary>
  ''' Document index given to Cargar; CargarActividades falls back to it while no card has been
  ''' shown yet.
  ''' </summary>
  Private IndiceDocumentoFicha As Long
  ''' <summary>
  ''' Guards the Activated handler so the initial card selection runs on the first activation only,
  ''' not each time the form regains focus.
  ''' </summary>
  Private mNavegando As Boolean = False
  ''' <summary>
  ''' Document index of the card last shown by ElementoClick, so a refresh through CargarActividades
  ''' reselects the same card; zero means nothing has been shown yet.
  ''' </summary>
  Private mindiceDocumentoCabecera As Long = 0

  ''' <summary>
  ''' Declared WithEvents so HScroll_Scroll receives its Scroll events; created in CargarBotones and
  ''' disposed in BorrarPrincipal.
  ''' </summary>
  Private WithEvents HScroll As System.Windows.Forms.HScrollBar

  ''' <summary>
  ''' Step cards of the strip; MostrarDatosFlujoTrabajo disposes and clears them before each
  ''' rebuild, and the other methods index them by position starting at 1 or test their keys.
  ''' </summary>
  Public Fichas As Collection
  ''' <summary>
  ''' Activity controls under the selected card; ElementoClick reuses them by position and removes
  ''' those left unused.
  ''' </summary>
  Public Actividades As Collection

  Public Sub New()

    ' Llamada necesaria para el Diseñador Windows Forms.
    InitializeComponent()

    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

  End Sub

  ''' <summary>
  ''' Order matters: CargarBotones(0) must run before MostrarDatosFlujoTrabajo, because it creates
  ''' the Fichas collection and the scrollbar that the rebuild and MostrarFicha use.
  ''' </summary>
  Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mFiltroTipoDocumentoModelo As Long, _
                              ByVal mIndiceDocumento As Long, ByVal Opcion3 As Long, _
                              ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

    MyBase.Cargar(mIndice, mEmpresa, mFiltroTipoDocumentoModelo, mIndiceDocumento, _
                  Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

    Me.IndiceDocumentoFicha = mIndiceDocumento
    ' The filter arrives as a Long and is cast to the enum so it can be matched against the
    ' dcTipoObjeto cases.
    Me.mFiltroTipoDocumentoModelo = CType(mFiltroTipoDocumentoModelo, dcTipoObjeto)
    Me.CargarBotones(0)
    Me.TerminarCarga(True)
    AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 3)
    Me.MostrarDatosFlujoTrabajo()

  End Sub

  ''' <summary>
  ''' Loads the client named by mIndiceCliente into mcEmpresa, fills the header panel from it and
  ''' titles the window with its RazonSocial; mIndiceCliente must already be set by
  ''' MostrarDatosFlujoTrabajo.
  ''' </summary>
  Private Sub MostrarCliente()

    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Me.mcEmpresa, Me.mIndiceCliente, False, Me.Empresa, 0)
    AppGlobals.FillClientPanel(Me.ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), Me.mcEmpresa)

    'Colocar el título de la ventana
    Me.TituloVentana(Me.mcEmpresa.RazonSocial)

  End Sub

  ''' <summary>
  ''' With Salir = 0 builds the form's panels, collections, scrollbar and toolbar buttons. Any other
  ''' value marks that button slot as prepared on the first call and does nothing on later calls.
  ''' </summary>
  Private Sub CargarBotones(ByVal Salir As Long)

    Dim mcFicha As objFichas.Fichas

    If Salir = 0 Then
      Me.ObtenerFichas().Hide()
      ' The card toolbar gets its Agregar button only when it has no buttons yet, so repeated
      ' loads do not add duplicates.
      If Me.ObtenerFichas().TotalBotones = 0 Then
        mcFicha = Me.ObtenerFichas()
        AppGlobals.AddToolStripButtonFor(Me.Nombre, mcFicha, "Agregar", 1, "Agregar", String.Empty, 1, Nothing, Nothing, 1)
        Me.EstablecerFichas(mcFicha)
      End If

      Me.ObtenerPanelCabecera().Height = 65
      Me.accBoton.Tag = String.Empty

      Me.MostrarGuardar(False)
      Me.ObtenerPanelPrincipal().BackgroundImage = Nothing
      Me.ObtenerPanelPrincipal().BackColor = AppGlobals.ColorPalette.FondoMarco
      Me.ObtenerPanelPrincipal().Padding = New Padding(0)
      Me.PanelContent.BackColor = Color.Transparent

      ' Fresh collections and scrollbar on every build with Salir = 0; anything already held in
      ' these fields is replaced, not disposed here.
      Me.Fichas = New Collection
      Me.Actividades = New Collection
      Me.HScroll = New HScrollBar

      ' The scrollbar fills the divider panel; its range is set later by MostrarFicha from the
      ' card host width.
      Me.HScroll.Dock = DockStyle.Fill
      Me.ButtonPrimary.FlatAppearance.MouseOverBackColor = Color.Navy
      Me.ButtonPrimary.FlatAppearance.MouseDownBackColor = Color.Transparent
      Me.PanelDivider.Controls.Add(Me.HScroll)

      ' The main toolbar is built only while empty: a separator, Agregar, another separator and
      ' Actualizar, with both buttons routed to BarraBotonClick.
      If Me.MainToolbar.Items.Count = 0 Then
        Dim cBarraHerramientas As System.Windows.Forms.ToolStrip = Me.MainToolbar

        AppGlobals.AddToolStripSeparator(cBarraHerramientas, "Botones Barra de Herramientas", String.Empty)
        ' The toolbar variable is assigned back after each addition so the form property holds the
        ' updated strip.
        Me.MainToolbar = cBarraHerramientas

        AppGlobals.AddToolStripButton(Me.Nombre, cBarraHerramientas, _
        "Agregar", 1, _
        "Agregar", String.Empty, _
        0, AddressOf Me.BarraBotonClick, String.Empty, 1)
        Me.MainToolbar = cBarraHerramientas

        AppGlobals.AddToolStripSeparator(cBarraHerramientas, "ToolStripSeparator1", String.Empty)
        Me.MainToolbar = cBarraHerramientas

        AppGlobals.AddToolStripButton(String.Empty, cBarraHerramientas, _
        "Actualizar", 15, _
        "Actualizar", String.Empty, _
        0, AddressOf Me.BarraBotonClick, String.Empty, 1)
        Me.MainToolbar = cBarraHerramientas

      End If

    Else
      If Me.ObtenerFichas().BotonPreparado(Salir) = False Then
        Me.ObtenerFichas().BotonPreparado(Salir) = True
      Else
        Exit Sub
      End If
    End If

  End Sub

  ''' <summary>
  ''' Rebuilds the card strip. It exits when the form has no Indice. Otherwise it reads the client
  ''' of the workflow line, disposes the old cards, queries the detail rows for the current filter
  ''' group and sub-line, and creates a card for each. It then sizes the host panel and shows the
  ''' client.
  ''' </summary>
  Private Sub MostrarDatosFlujoTrabajo()

    If Me.Indice = 0 Then
      Exit Sub
    End If

    Dim mrLineaFlujoTrabajo As System.Data.DataRow
    ' Rows(0) needs the workflow line to exist; an empty result throws here before any card is
    ' touched.
    Using objT As System.Data.DataTable = AppGlobals.Connection.Consultar("select * from ftLineaFlujoTrabajo where IndiceLinea=" & CStr(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo), True)
      mrLineaFlujoTrabajo = objT.Rows(0)
      Me.mIndiceCliente = CLng(mrLineaFlujoTrabajo("IndiceCliente"))
      mrLineaFlujoTrabajo = Nothing
    End Using

    Me.PanelContent.SuspendLayout()
    Me.PanelCardsHost.SuspendLayout()
    Me.PanelTitleBar.SuspendLayout()
    ' Layout is suspended on the three panels while cards are disposed and created, so they are
    ' laid out once when ResumeLayout runs at the end.
    Dim mFicha As StepCard
    For Each mFicha In Fichas
      mFicha.Dispose()
    Next

    Fichas.Clear()

    'Crear las fichas
    Select Case Me.mFiltroTipoDocumentoModelo
      ' Covers the empty filter and the quote filter: field tasks, every budget kind,
      ' opportunities, orders, delivery and return notes and invoices, all in the same sub-line.
      Case dcTipoObjeto.Vacio, dcTipoObjeto.PresupuestoCotizacion

        Dim objTablaLineas As System.Data.DataTable
        objTablaLineas = AppGlobals.Connection.Consultar("Select * from ftLineaFlujoTrabajoDetalle where " & _
                                                          "IndiceLineaFlujoTrabajo=" & Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                              " and (TipoObjeto=" & dcTipoObjeto.TareaCampo & " or TipoObjeto=" & dcTipoObjeto.PresupuestoCotizacion & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoContrato & " or TipoObjeto=" & dcTipoObjeto.PresupuestoFabricacion & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoServicio & " or TipoObjeto=" & dcTipoObjeto.PresupuestoObra & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoMuestra & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoReparacion & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoProyecto & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoVivienda & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoRenovacion & " or TipoObjeto=" & dcTipoObjeto.PresupuestoOriginal & _
                              " or TipoObjeto=" & dcTipoObjeto.OportunidadNegocio & " or TipoObjeto=" & dcTipoObjeto.Pedido & " or TipoObjeto=" & dcTipoObjeto.AlbaranEntrega & _
                              " or TipoObjeto=" & dcTipoObjeto.AlbaranDevolucion & " or TipoObjeto=" & dcTipoObjeto.FacturaFabricacion & _
                              " or TipoObjeto=" & dcTipoObjeto.FacturaEntrega & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoInterno & _
                              ") and SubLinea=" & Me.LineaFlujoTrabajo.IndiceSubLinea, True)
        Using objTablaLineas
          For Each FilaLinea As Data.DataRow In objTablaLineas.Rows
            Dim mcFicha As New StepCard
            ' Crear reports whether the card could be built; a card that fails is disposed at once
            ' so no half-built control stays on the panel.
            If mcFicha.Crear(Me.PanelContent, _
                         CType(FilaLinea("IndiceEntidad"), Long), CType(FilaLinea("tipoObjeto"), Estructuras.dcTipoObjeto), _
                         CType(FilaLinea("IndiceDocumento"), Long), _
                         CType(FilaLinea("Poryecto"), Byte) > 0, _
                         CType(FilaLinea("FechaPrevista"), DateTime), _
                         CType(FilaLinea("Opcional"), Integer), _
                         CType(FilaLinea("TextoCustomizado"), String)) = False Then
              mcFicha.Dispose()
            Else
              ' A card with a Version above zero also pulls the first row of its document
              ' instance, which becomes a second card unless a card keyed by that row's
              ' IndiceEntidad is already in Fichas.
              If mcFicha.Version > 0 Then
                Dim objTablaDocumentos As System.Data.DataTable
                objTablaDocumentos = AppGlobals.Connection.Consultar("Select * from ftInstanciaDocumento where Instancia=" & CType(mcFicha.Version, String), True)
                Using objTablaDocumentos
                  If objTablaDocumentos.Rows.Count > 0 Then
                    Dim mcNuevaFicha As New StepCard
                    Dim FilaDocumentos As Data.DataRow
                    FilaDocumentos = objTablaDocumentos.Rows(0)
                    If Not Fichas.Contains(CStr(FilaDocumentos("IndiceEntidad"))) Then
                      mcNuevaFicha.Crear(Me.PanelContent, _
                             CType(FilaDocumentos("IndiceEntidad"), Long), CType(FilaDocumentos("tipoObjeto"), Estructuras.dcTipoObjeto), _
                             CType(FilaDocumentos("IndiceDocumento"), Long), _
                             CType(FilaDocumentos("Poryecto"), Byte) > 0, _
                             CType(FilaDocumentos("FechaPrevista"), DateTime), _
                             CType(FilaDocumentos("Opcional"), Integer), _
                             CType(FilaDocumentos("TextoCustomizado"), String))
                    End If
                  End If
                End Using

              End If

            End If
          Next
        End Using

      ' Case file and sales campaign filters load only those two object types.
      Case dcTipoObjeto.HistorialExpediente, dcTipoObjeto.CampaniaVenta

        Dim objTablaLineas As System.Data.DataTable
        objTablaLineas = AppGlobals.Connection.Consultar("Select * from ftLineaFlujoTrabajoDetalle where " & _
                              "IndiceLineaFlujoTrabajo=" & Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                              " and (TipoObjeto=" & dcTipoObjeto.HistorialExpediente & _
                              " or TipoObjeto=" & dcTipoObjeto.CampaniaVenta & _
                              ") and SubLinea=" & Me.LineaFlujoTrabajo.IndiceSubLinea, True)
        Using objTablaLineas
          For Each FilaLinea As Data.DataRow In objTablaLineas.Rows
            Dim mcFicha As New StepCard
            If mcFicha.Crear(Me.PanelContent, _
                         CType(FilaLinea("IndiceEntidad"), Long), _
                         CType(FilaLinea("tipoObjeto"), Estructuras.dcTipoObjeto), _
                         CType(FilaLinea("IndiceDocumento"), Long), _
                         CType(FilaLinea("Poryecto"), Byte) > 0, _
                         CType(FilaLinea("FechaPrevista"), DateTime), _
                         CType(FilaLinea("Opcional"), Integer), _
                         CType(FilaLinea("TextoCustomizado"), String)) = False Then
              mcFicha.Dispose()
            End If
          Next
        End Using
      ' Client and supplier contact filters load only those two object types.
      Case dcTipoObjeto.ContactoCliente, dcTipoObjeto.ContactoProveedor

        Dim objTablaLineas As System.Data.DataTable
        objTablaLineas = AppGlobals.Connection.Consultar("Select * from ftLineaFlujoTrabajoDetalle where " & _
                              "IndiceLineaFlujoTrabajo=" & Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                              " and (TipoObjeto=" & dcTipoObjeto.ContactoCliente & _
                              " or TipoObjeto=" & dcTipoObjeto.ContactoProveedor & _
                              ") and SubLinea=" & Me.LineaFlujoTrabajo.IndiceSubLinea, True)
        Using objTablaLineas
          For Each FilaLinea As Data.DataRow In objTablaLineas.Rows
            Dim mcFicha As New StepCard
            If mcFicha.Crear(Me.PanelContent, _
                         CType(FilaLinea("IndiceEntidad"), Long), _
                         CType(FilaLinea("tipoObjeto"), Estructuras.dcTipoObjeto), _
                         CType(FilaLinea("IndiceDocumento"), Long), _
                         CType(FilaLinea("Poryecto"), Byte) > 0, _
                         CType(FilaLinea("FechaPrevista"), DateTime), _
                         CType(FilaLinea("Opcional"), Integer), _
                         CType(FilaLinea("TextoCustomizado"), String)) = False Then
              mcFicha.Dispose()
            End If
          Next
        End Using
      ' This group also loads delivery returns, although the return type is not one of the Case
      ' values.
      Case dcTipoObjeto.AlbaranEntrega, dcTipoObjeto.PresupuestoInterno

        Dim objTablaLineas As System.Data.DataTable
        objTablaLineas = AppGlobals.Connection.Consultar("Select * from ftLineaFlujoTrabajoDetalle where " & _
                              "IndiceLineaFlujoTrabajo=" & Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                              " and (TipoObjeto=" & dcTipoObjeto.AlbaranEntrega & _
                              " or TipoObjeto=" & dcTipoObjeto.AlbaranDevolucion & _
                              " or TipoObjeto=" & dcTipoObjeto.PresupuestoInterno & _
                              ") and SubLinea=" & Me.LineaFlujoTrabajo.IndiceSubLinea, True)
        Using objTablaLineas
          For Each FilaLinea As Data.DataRow In objTablaLineas.Rows
            Dim mcFicha As New StepCard
            If mcFicha.Crear(Me.PanelContent, _
                         CType(FilaLinea("IndiceEntidad"), Long), _
                         CType(FilaLinea("tipoObjeto"), Estructuras.dcTipoObjeto), _
                         CType(FilaLinea("IndiceDocumento"), Long), _
                         CType(FilaLinea("Poryecto"), Byte) > 0, _
                         CType(FilaLinea("FechaPrevista"), DateTime), _
                         CType(FilaLinea("Opcional"), Integer), _
                         CType(FilaLinea("TextoCustomizado"), String)) = False Then
              mcFicha.Dispose()
            End If
          Next
        End Using

    End Select

    ' Each card takes 154 pixels of width, so three cards give a host 462 pixels wide, which
    ' MostrarFicha then turns into the scroll range.
    Me.PanelCardsHost.Width = Me.Fichas.Count * 154

    Me.PanelTitleBar.ResumeLayout()
    Me.PanelCardsHost.ResumeLayout()
    Me.PanelContent.ResumeLayout()
    Me.MostrarCliente()

  End Sub

  ''' <summary>
  ''' Disposes the cards, the scrollbar and the activity controls before the base class clears the
  ''' main panel.
  ''' </summary>
  Protected Overrides Sub BorrarPrincipal()

    Me.PanelContent.SuspendLayout()
    Me.PanelCardsHost.SuspendLayout()
    Me.PanelTitleBar.SuspendLayout()
    Me.PanelFlowArea.SuspendLayout()
    Dim mFicha As StepCard
    For Each mFicha In Fichas
      mFicha.Dispose()
    Next
    Fichas.Clear()
    HScroll.Dispose()
    Dim mActividad As FlowActivityControl
    For Each mActividad In Actividades
      mActividad.Dispose()
    Next
    MyBase.BorrarPrincipal()

  End Sub


  ''' <summary>
  ''' Also passed as the owner name when CargarBotones adds the toolbar buttons.
  ''' </summary>
  Public Overrides ReadOnly Property Nombre() As String
    Get
      Return "frm_flFlujoTrabajo"
    End Get
  End Property

  Private Sub frm_flFlujoTrabajo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    If Me.mNavegando = False Then
      Me.mNavegando = True
      Me.MostrarFicha()
      Me.CargarActividades()
    End If
  End Sub

  ''' <summary>
  ''' Moves the card host left by the scroll value; a value of 186 places the host at -186, so
  ''' content 186 pixels in sits at the strip's left edge.
  ''' </summary>
  Private Sub ScrollContent(ByVal pixels As Integer)
    Me.PanelCardsHost.Left = 0 - pixels
  End Sub

  ''' <summary>
  ''' Each resize restarts the timer, so MostrarFicha runs once, after resizing pauses, instead of
  ''' on every size step.
  ''' </summary>
  Private Sub frm_flFlujoTrabajo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.AnimationTimer.Stop()
    Me.AnimationTimer.Start()
  End Sub

  Private Sub AnimationTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnimationTimer.Tick
    Me.AnimationTimer.Stop()
    Me.MostrarFicha()

  End Sub

  ''' <summary>
  ''' Sets the scroll range to the host width plus 20 pixels and a page step of half the visible
  ''' strip. Example: three cards give a 462-pixel host, so the Maximum is 482; on a 600-pixel strip
  ''' LargeChange is 300.
  ''' </summary>
  Private Sub MostrarFicha()

    ' The old Maximum is kept so the host can be moved back to the start only when the range
    ' changes.
    Dim mTotalFilas As Integer = Me.HScroll.Maximum

    Dim w As Integer = Me.PanelCardsHost.Width

    ' A negative width is clamped to zero and the divider holding the scrollbar is hidden.
    If w < 0 Then
      w = 0
      Me.PanelDivider.Hide()
    Else
      Me.PanelDivider.Show()
    End If

    Dim objScroll As System.Windows.Forms.HScrollBar
    objScroll = Me.HScroll
    objScroll.Maximum = (w + 20)
    objScroll.SmallChange = 10
    objScroll.LargeChange = CInt(Me.PanelStrip.Width / 2)
    ' When the range changed, the old offset may point past the new content, so the strip returns
    ' to its left edge.
    If mTotalFilas <> Me.HScroll.Maximum Then
      Me.PanelCardsHost.Left = 0
    End If
  End Sub

  Private Sub HScroll_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScroll.Scroll
    Me.ScrollContent(e.NewValue)
  End Sub

  ''' <summary>
  ''' Shows one card: scrolls it into view, fills the detail labels from vDocumentos, computes the
  ''' time to the next step, refreshes the activity controls and decides on the scheduling notice.
  ''' It also records the card's document index for later reselection.
  ''' </summary>
  Public Sub ElementoClick(ByVal Ficha As StepCard)

    Me.Cursor = Cursors.WaitCursor
    Me.PanelSidebar.SuspendLayout()
    'Posicionar la ficha
    If Me.PanelCardsHost.Left + Ficha.Left + Ficha.Width > Me.PanelStrip.Width - 20 Then
      Me.HScroll.Value = Ficha.Left + Ficha.Width - (Me.PanelStrip.Width - 20)
      Me.ScrollContent(HScroll.Value)

    End If
    ' A card cut off on the left is scrolled so its left edge sits at the strip's left edge.
    If Me.PanelCardsHost.Left + Ficha.Left < 0 Then
      Me.HScroll.Value = Ficha.Left
      Me.ScrollContent(HScroll.Value)

    End If

    Dim mIndiceDocumentoFicha As Long = 0

    'Mostrar los datos
    Dim mTipoObjetoFicha As dcTipoObjeto = Ficha.ObjectType
    'Mostrar los datos iniciales
    Me.PanelDetail.Show()
    'Seleccionar el icono correcto
    Me.ButtonPrimary.Image = AppGlobals.Functions.ImagenTipoObjeto120(mTipoObjetoFicha)
    ' Rows(0) expects a vDocumentos row for the card's Serial; none throws here.
    Using mObjTabla As System.Data.DataTable = AppGlobals.Connection.Consultar("Select * from vDocumentos where Indice=" & Ficha.Serial, True)
      Dim mRegistro As System.Data.DataRow = mObjTabla.Rows(0)

      'Descripcion
      If CType(mRegistro("TextoCustomizado"), String).Length > 0 Then
        Me.LabelPending.Text = ": " & CType(mRegistro("TextoCustomizado"), String)
        Me.LabelPending.Show()
      Else
        Me.LabelPending.Hide()
      End If

      If CType(mRegistro("Marcado"), Byte) = 1 Then
        Me.LabelAlert.Text = AppGlobals.Variables.MostrarSistema("Documento marcado", 34)
        Me.LabelAlert.Show()
      Else
        Me.LabelAlert.Hide()
      End If

      Me.LabelPrimaryUser.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, _
                                                                     CType(mRegistro("Concluido"), Long))
      Dim mProyectoDocumento As Byte = CType(mRegistro("Poryecto"), Byte)
      mIndiceDocumentoFicha = CType(mRegistro("IndiceDocumento"), Long)
      ' Remembered so the Actualizar button and CargarActividades reselect this document after the
      ' cards are rebuilt.
      Me.mindiceDocumentoCabecera = mIndiceDocumentoFicha

      'Limpiar antes de tomar los datos
      Me.LabelTimeNext.Text = AppGlobals.Functions.Formato(Ficha.Timestamp, Estructuras.tvTipoCampo.fcFechaHora, 0, True, False)
      Me.LabelNextStep.Text = String.Empty
      Me.PanelSeller.Hide()
      Me.PanelTechnician.Hide()
      Me.PanelAssignees.Hide()
      Me.PanelNotes.Hide()

      Me.LabelSellerValue.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, _
                    AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, _
                                                      mIndiceDocumentoFicha, mTipoObjetoFicha, _
                                                      acConfiguracionActividad.ModuloEmpresa))
      Me.LabelTechnicianTitle.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, _
                    AppGlobals.Variables.MostrarIndiceTecnicoCreadorDocumento(AppGlobals.Connection, _
                                                      mIndiceDocumentoFicha, mTipoObjetoFicha, _
                                                      acConfiguracionActividad.ModuloEmpresa))

      Me.LabelShipments.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, _
                    AppGlobals.Variables.MostrarIndiceEmbarquesCreadorDocumento(AppGlobals.Connection, _
                                                      mIndiceDocumentoFicha, mTipoObjetoFicha, _
                                                      acConfiguracionActividad.ModuloEmpresa))
      ' Each user panel is shown only when its name label came back non-empty; all four were
      ' hidden just above.
      If Me.LabelSellerValue.Text.Length > 0 Then
        Me.PanelSeller.Show()
      End If
      If Me.LabelTechnicianTitle.Text.Length > 0 Then
        Me.PanelTechnician.Show()
      End If
      If Me.LabelShipments.Text.Length > 0 Then
        Me.PanelAssignees.Show()
      End If
      If Me.LabelNoteTitle.Text.Length > 0 Then
        Me.PanelNotes.Show()
      End If

      mRegistro = Nothing
    End Using

    Select Case mTipoObjetoFicha

      Case DrataLor.Estructuras.dcTipoObjeto.TareaCampo
        ' Field tasks look back: only the card at position 2 shows the time since the card at
        ' position 1.
        If Ficha.Position = 2 And Me.Fichas.Count > 1 Then
          Me.LabelElapsed.Text = AppGlobals.Functions.MostrarTiempo(Ficha.Timestamp, _
                                                               CType(Me.Fichas(Ficha.Position - 1), StepCard).Timestamp, _
                                                               grTipoTiempo.ctgMinuto)
        End If

      Case dcTipoObjeto.PresupuestoCotizacion
        ' Quotes compare with the card two positions ahead; the check keeps that position within
        ' Fichas. Example: at position 3 of 5 the time is taken against card 5, while position 4
        ' of 5 shows nothing.
        If Ficha.Position < Me.Fichas.Count - 1 Then
          Me.LabelElapsed.Text = AppGlobals.Functions.MostrarTiempo(Ficha.Timestamp, _
                                                               CType(Me.Fichas(Ficha.Position + 2), StepCard).Timestamp, _
                                                               grTipoTiempo.ctgMinuto)
          Me.LabelNextStep.Text = String.Empty &
                        AppGlobals.Functions.Formato(CType(Me.Fichas(Ficha.Position + 2), StepCard).Timestamp, Estructuras.tvTipoCampo.fcFechaHora, 0, True, False)

        End If

      Case Else
        ' Other types compare with the next card; at position 3 of 5 that is card 4, and the last
        ' card shows nothing.
        If Ficha.Position < Me.Fichas.Count Then
          Me.LabelElapsed.Text = AppGlobals.Functions.MostrarTiempo(Ficha.Timestamp, _
                                                               CType(Me.Fichas(Ficha.Position + 1), StepCard).Timestamp, _
                                                               grTipoTiempo.ctgMinuto)
          Me.LabelNextStep.Text = String.Empty &
                        AppGlobals.Functions.Formato(CType(Me.Fichas(Ficha.Position + 1), StepCard).Timestamp, Estructuras.tvTipoCampo.fcFechaHora, 0, True, False)

        End If
    End Select

    Me.PanelFlowArea.Hide()
    Me.PanelFlowArea.SuspendLayout()
    Dim mActividad As FlowActivityControl
    ' Every existing activity control is first marked unused (0) and hidden; those reused below
    ' are marked 1 again.
    For Each mActividad In Me.Actividades
      mActividad._statusFlag = 0
      mActividad.Hide()
    Next

    Dim mIndice As Integer
    Dim mFilaI As Data.DataRow
    Dim mIndiceActividad As Integer = 1
    Using objTabla As System.Data.DataTable = AppGlobals.Connection.Consultar( _
                    "select * from ActividadHttp " & _
                    "WHERE IndiceLineaFlujoTrabajo=" & Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & _
                    " AND Modulo=" & mIndiceDocumentoFicha & _
                    " AND EstadoActividad=" & CType(mTipoObjetoFicha, Integer) & _
                    " AND (UsuarioTecnico=" & Ficha.Serial & _
                    " OR UsuarioEmbarques=" & Ficha.Serial & ")", True)

      For Each mFilaI In objTabla.Rows
        ' Activities whose IndiceEntidad is already a key in Fichas are skipped, so a document
        ' shown as a card is not also listed here.
        If Not Me.Fichas.Contains(CStr(mFilaI("IndiceEntidad"))) Then
          Dim mAct As FlowActivityControl = Nothing
          ' Controls are reused by position; a new one is created and attached to the flow panel
          ' only when the count is below the running position.
          If Me.Actividades.Count < mIndiceActividad Then
            mAct = New FlowActivityControl
            mAct.AttachTo(Me.PanelFlowArea)
          Else
            mAct = CType(Me.Actividades.Item(mIndiceActividad), FlowActivityControl)
          End If
          mAct.LoadActivity(mFilaI, Ficha)
          mAct._statusFlag = 1
          mAct.Show()
          mIndiceActividad += 1
          ' The position starts at 1 and the loop stops when it reaches 200, so at most 199
          ' activities are shown.
          If mIndiceActividad >= 200 Then
            Exit For
          End If
        End If
      Next
    End Using

    ' Removes the controls still marked 0. After a removal the index steps back, so the item that
    ' moved into the freed slot is checked next: in [1, 0, 1] the second is removed and the old
    ' third is tested at position 2.
    mIndice = 1
    While mIndice <= Me.Actividades.Count
      Dim mAct As FlowActivityControl = CType(Me.Actividades.Item(mIndice), FlowActivityControl)
      If mAct._statusFlag = 0 Then
        mAct.Dispose()
        Me.Actividades.Remove(mIndice)
        mIndice = mIndice - 1
      End If
      mAct = Nothing
      mIndice += 1
    End While

    Me.PanelSidebar.ResumeLayout()

    'Mostrar los botones
    Me.PanelFlowArea.ResumeLayout()
    Select Case mTipoObjetoFicha

      Case DrataLor.Estructuras.dcTipoObjeto.TareaCampo
        Me.PanelNotice.Hide()

      Case Else
        ' The notice is shown only for unfinished steps whose workflow line has a process, is not
        ' concluded and is scheduled; field tasks never show it.
        If Ficha.StepState = flEstadoPaso.Sin_Concluir Then

          Dim mclsLineaFlujoTrabajo As New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, _
                                                                         Ficha.Id, Ficha.ObjectType, _
                                                                         AppGlobals.Connection)

          If Not mclsLineaFlujoTrabajo.SinProceso And Not mclsLineaFlujoTrabajo.PasoConcluido And mclsLineaFlujoTrabajo.Programado Then

            If mclsLineaFlujoTrabajo.UsuariosProgramados.Length > 0 Then
              Dim mRecurso As String = String.Empty
              Dim tRecursos() As String
              ' The scheduled users come as lines such as "User12" and "User7"; the prefix is
              ' removed and Val gives 12 and 7, whose names are joined with ", ". A line with no
              ' leading digits gives 0.
              tRecursos = Split(mclsLineaFlujoTrabajo.UsuariosProgramados, vbLf)
              Dim mRecursoI As String
              For Each mRecursoI In tRecursos
                Dim mIndiceRecurso As Long = CLng(Int(Val(mRecursoI.Replace("User", String.Empty))))
                If mRecurso.Length > 0 Then
                  mRecurso &= ", "
                End If
                mRecurso &= AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, mIndiceRecurso)
              Next
              Me.LabelNoticeTitle.Text = ": " & mRecurso

            End If
            Me.PanelNotice.Show()
            Me.PanelNotice.BringToFront()
          Else
            Me.PanelNotice.Hide()
          End If
          ' The workflow-line object is disposed as soon as its flags and users have been read.
          mclsLineaFlujoTrabajo.Dispose()
          mclsLineaFlujoTrabajo = Nothing
        Else
          Me.PanelNotice.Hide()
        End If
    End Select

    Me.PanelFlowArea.Show()
    Me.Cursor = Cursors.Default

  End Sub


  ''' <summary>
  ''' Opens the calendar for each selected card, the same as the Agregar toolbar button.
  ''' </summary>
  Private Sub ButtonPrimary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrimary.Click
    Dim mcFicha As StepCard
    For Each mcFicha In Me.Fichas
      If mcFicha.Seleccionado Then
        CargarActividad(Me.Empresa, dcTipoObjeto.ActividadCalendario, mcFicha.Serial)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Only the calendar activity type opens a form, using the card's Serial; other types do nothing
  ''' and the result is True in every case.
  ''' </summary>
  Public Function CargarActividad(ByVal Empresa As Long, ByVal TipoEntidadPendiente As dcTipoObjeto, _
                                  ByVal IndiceEntidadPendiente As Long) As Boolean

    Select Case TipoEntidadPendiente
      Case dcTipoObjeto.ActividadCalendario
        AppGlobals.OpenFormByName("frm_Calendario", Empresa, IndiceEntidadPendiente, 0, 0, 0, 1, dcTipoObjeto.Vacio, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Select

    Return True

  End Function

  Public ReadOnly Property EmpresaFlujo() As Long
    Get
      Return Me.Empresa
    End Get
  End Property

  ''' <summary>
  ''' Ignored once the form is disposed. Actualizar rebuilds the cards and reselects the remembered
  ''' document; Agregar opens the calendar for each selected card.
  ''' </summary>
  Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

    If Me.IsDisposed Then
      Exit Sub
    End If

    Select Case mNombre

      Case "Actualizar"

        Me.MostrarDatosFlujoTrabajo()
        Me.CargarActividades()

      Case "Agregar"
        Dim mcFicha As StepCard
        For Each mcFicha In Me.Fichas
          If mcFicha.Seleccionado Then
            CargarActividad(Me.Empresa, dcTipoObjeto.ActividadCalendario, mcFicha.Serial)
          End If
        Next

    End Select
  End Sub


  ''' <summary>
  ''' Selects the first card whose Id equals the remembered document index, shows it through
  ''' ElementoClick and deselects every other card. It then runs the card's enter and mouse-move
  ''' handlers so it looks highlighted. If no card matches, nothing is shown.
  ''' </summary>
  Private Sub CargarActividades()
    Dim mSeleccionada As Boolean = False
    Dim mcFicha As StepCard = Nothing
    ' Before any card has been shown, the document index given to Cargar is used instead.
    If Me.mindiceDocumentoCabecera = 0 Then
      Me.mindiceDocumentoCabecera = Me.IndiceDocumentoFicha
    End If

    Dim mcF As StepCard
    For Each mcF In Me.Fichas
      ' The flag keeps the selection to the first match even if several cards share the same Id.
      If mcF.Id = Me.mindiceDocumentoCabecera And Not mSeleccionada Then
        mSeleccionada = True
        mcF.Seleccionado = True
        Me.ElementoClick(mcF)
        mcFicha = mcF
      Else
        mcF.Seleccionado = False
      End If
    Next
    If mcFicha IsNot Nothing Then
      mcFicha.FichasActividad_Enter(mcFicha)
      mcFicha.FichasActividad_MouseMove(mcFicha)
    End If

  End Sub

End Class
