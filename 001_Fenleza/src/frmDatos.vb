' Base record window that the data forms build on: Cargar sets the shared state, moves the
' designer's tab panels into one content panel and loads language, header and configuration
' buttons, and a subclass then calls TerminarCarga, which resumes layout, selects the first tab
' and hooks the text events. Choosing a tab runs through Fichas.BotonAplicado, FichaClick and
' ActulizacionVisibleDetener, which shows the one panel named at that content index in
' NombresFicha. Toolbar clicks and keys reach the overridable Modificar, Guardar and Cancelar, and
' MostrarGuardar switches the toolbar between viewing and editing. Closing offers to save changed
' tabs, then releases fields, tabs, workflow line and location window. Helper dialogs open
' modeless while this window is disabled and an event-pumping loop waits for their Abierto flag to
' drop.
Imports DrataLor.Estructuras

Imports System.Windows.Forms.ToolStripItem
Imports System.Windows.Forms.Control
Imports System.Globalization.CultureInfo

Partial Public Class frmDatos

    Public Sub New()
        MyBase.New()

        ' Double buffering and full user painting are switched on before InitializeComponent, so
        ' the designer's controls are created on a form that already paints this way; UpdateStyles
        ' applies the new style bits at once.
        Me.SetStyle(ControlStyles.DoubleBuffer Or _
                    ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint, True)
        Me.UpdateStyles()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#Region "Enumeraciones y estructuras"
    ''' <summary>
    ''' Signature of VentanaGuardado, which is raised only through Guardado with the saved record's
    ''' index and whether it was new.
    ''' </summary>
    Public Delegate Sub GuardadoHandler(mIndice As Long, mNuevo As Boolean)
    ''' <summary>
    ''' Signature of AnteriorSiguiente; BotonClick passes 1 for tlbAnterior and 2 for tlbSiguiente,
    ''' and a handler sets Cancelar to True to keep this window open.
    ''' </summary>
    Public Delegate Sub NavegacionHandler(ByVal p As Byte, ByRef Cancelar As Boolean)
#End Region

#Region "Variables"

    ''' <summary>
    ''' Set while Texto_TextChanged reformats a text box, so the TextChanged raised by that
    ''' reformatting returns at the guard instead of running again.
    ''' </summary>
    Protected ModificandoCampo As Boolean = False
    ''' <summary>
    ''' True only between TerminarCarga and BorrarFormulario; Resize, Activated and TextChanged do
    ''' nothing before it is set, and BorrarFormulario skips all cleanup while it is False.
    ''' </summary>
    Protected Cargado As Boolean = False
    ''' <summary>
    ''' Record index; a value below 1 marks a new record (see Nuevo), and 0 also skips reading and
    ''' saving the window image.
    ''' </summary>
    Protected Indice As Long
    Protected Empresa As Long
    Protected Nuevo As Boolean = False
    Protected Campos As Collection
    ''' <summary>
    ''' True from the start of Cargar until TerminarCarga, so text set while filling the window is
    ''' not taken as a user edit.
    ''' </summary>
    Protected Cargando As Boolean
    ''' <summary>
    ''' Makes the first activation after loading reselect tab 1; later activations only update the
    ''' focus state.
    ''' </summary>
    Protected Activado As Boolean = False
    Protected BarraPrincipal As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Mirrors the last result of MostrarGuardar: True while the window is in edit mode, with
    ''' Guardar and Cancelar showing.
    ''' </summary>
    Protected GuardarVisible As Boolean = False
    Protected TipoObjetoPropietario As dcTipoObjeto
    ''' <summary>
    ''' True only while FormClosing is asking to save and cleaning up, and reset on every exit path
    ''' of that handler.
    ''' </summary>
    Protected CerrandoVentana As Boolean = False
    Protected tltAyuda As New objContenidos.clsMensajeAyuda 'Mensaje de ayuda

    ''' <summary>
    ''' Passed to FormatoTexto for each field except txtIdentificador boxes, which always get False.
    ''' </summary>
    Protected ActivarManejoTexto As Boolean = True
    Protected Latitud, Longitud As Double
    ''' <summary>
    ''' Created on demand by AbrirVentanaUbicacion and disposed in BorrarFormulario.
    ''' </summary>
    Protected VentanaUbicacion As frmUbicacion
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' The window that held the wait cursor when loading started, kept so Espera_Cargar(False)
    ''' restores the cursor on that same window.
    ''' </summary>
    Dim VentanaActivaCarga As Form
    ''' <summary>
    ''' Token returned by SetFormBusy when a save starts, handed back so the same busy state is
    ''' ended.
    ''' </summary>
    Dim IdentificadorEspera As String
    ''' <summary>
    ''' True when the workflow line passed to Cargar is kept as is; BorrarFormulario disposes
    ''' LineaFlujoTrabajo only when this is False, that is, only for a line this window built
    ''' itself.
    ''' </summary>
    Dim LineaFlujoExterna As Boolean = False

#End Region

#Region "Eventos"
    Public Event VentanaGuardado As GuardadoHandler
    Public Event AnteriorSiguiente As NavegacionHandler
#End Region

#Region "Rutinas"
    Friend _datosEmpresa As celEmpresa
    ''' <summary>
    ''' Container created by ColocarPanelesFicha inside PanelPrincipal; every tab panel becomes its
    ''' child, and the padding routines for the configuration view change its padding.
    ''' </summary>
    Friend _panelContenidoFicha As Panel
    ''' <summary>
    ''' Marks a workflow document window: closing only hides it, and the load wait cursor and the
    ''' save busy state are skipped.
    ''' </summary>
    Public DocumentoEnlace As Boolean = False
    Public DocumentoEnlaceGuardado As Boolean = False
    Public LineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' Cleared when the window closes or, for a linked document, hides; callers that show this
    ''' window modeless can poll it as the helper dialogs here are polled.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Part of the key, with Name, Empresa and Indice, under which the open window is found,
    ''' registered and removed in the application's list.
    ''' </summary>
    Public IndiceOrigen As Long
    ''' <summary>
    ''' The tab panels' names by content index (1 to 10), as the record windows' designers give them.
    ''' </summary>
    Private Shared ReadOnly NombresFicha As String() = {StringDecoder.GetString(-943684543), StringDecoder.GetString(-943684102), StringDecoder.GetString(-943684803), StringDecoder.GetString(-943684837), StringDecoder.GetString(-943664085), StringDecoder.GetString(-943664118), StringDecoder.GetString(-943658884), StringDecoder.GetString(-943663819), StringDecoder.GetString(-943658720), StringDecoder.GetString(-943658917)}

    ''' <summary>
    ''' Keeps the wider signature: Opcion5 to Opcion7 are dropped and the rest are passed to Cargar
    ''' unchanged.
    ''' </summary>
    Public Overridable Sub Cargar2(mIndice As Long,
                      mEmpresa As Long,
                      Opcion1 As Long,
                      Opcion2 As Long,
                      Opcion3 As Long,
                      Opcion4 As Long,
                      Opcion5 As Long,
                      Opcion6 As Long,
                      Opcion7 As Long,
                      mTipoObjetoPropietario As dcTipoObjeto,
                      mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4,
               mTipoObjetoPropietario,
               mLineaFlujoTrabajo)
    End Sub
    ''' <summary>
    ''' First half of loading; a subclass fills its fields after this and must then call
    ''' TerminarCarga, which resumes the layout suspended here and clears Cargando.
    ''' </summary>
    Public Overridable Sub Cargar(mIndice As Long,
                      mEmpresa As Long,
                      Opcion1 As Long,
                      Opcion2 As Long,
                      Opcion3 As Long,
                      Opcion4 As Long,
                      mTipoObjetoPropietario As dcTipoObjeto,
                      mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' Wait cursor first, so it shows during the whole load; TerminarCarga turns it off.
        Espera_Cargar(True)
        ' Raised before any field is filled, so Texto_TextChanged ignores the text set while
        ' loading.
        Cargando = True
        Me.SuspendLayout()
        Empresa = mEmpresa
        Indice = mIndice
        TipoObjetoPropietario = mTipoObjetoPropietario
        LineaFlujoTrabajo = mLineaFlujoTrabajo

        ' A line with both a process and a sub-line and SinProceso False is reloaded as a new
        ' instance from its process index, owned and later disposed by this window; any other line
        ' is kept as given and marked external. With no line LineaFlujoTrabajo stays Nothing.
        If mLineaFlujoTrabajo IsNot Nothing Then
            If mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo > 0 And
                mLineaFlujoTrabajo.IndiceSubLinea > 0 And mLineaFlujoTrabajo.SinProceso = False Then
                LineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                LineaFlujoExterna = False
            Else
                LineaFlujoTrabajo = mLineaFlujoTrabajo
                LineaFlujoExterna = True
            End If
        End If
        ' The tab strip gets the system menu fonts and frame colours before any panel is placed.
        Fichas.Iniciar(My.Application.Info, AppGlobals.Variables.FuenteSistemaMenuNormal, AppGlobals.Variables.FuenteSistemaMenuNormalNegrita)
        Fichas.PropiedadesColor(Color.Transparent, Color.Black, AppGlobals.ColorPalette.FondoMarco, AppGlobals.ColorPalette.TextoMarco)
        ' The selection panel is docked right before the tab panels are moved, so the fill-docked
        ' content area takes only the space left.
        PanelSeleccion.Dock = DockStyle.Right
        'Ubicamos la barra principal: la que el diseñador nombra así, o si no la barra que la ventana tiene
        Dim mBarra() As Control = Me.Controls.Find(StringDecoder.GetString(-943681590), True)
        ' Falls back to the first ToolStrip directly on the form when no control carries the
        ' looked-up name; BarraPrincipal stays Nothing if the form has no bar at all.
        If mBarra.Length > 0 Then
            BarraPrincipal = mBarra(0)
        Else
            BarraPrincipal = Me.Controls.OfType(Of ToolStrip)().FirstOrDefault()
        End If

        ' Must run before the language load so the tab panels already sit under the content panel
        ' when the window's texts are applied.
        ColocarPanelesFicha()

        ' New field collection, keyed by control Tag, that the language load fills and
        ' Texto_LostFocus and Texto_TextChanged read from.
        Campos = New Collection

        'CARGAR IDIOMA
        If Nombre = "frmComunicadoGeneral" Then
            ' The two calls differ only in the fourth argument, which is True just for the
            ' frmComunicadoGeneral window.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, True, True, Campos, True, tltAyuda)
        Else
            AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Campos, True, tltAyuda)
        End If

        'Limpiar la ventana
        AppGlobals.Functions.LimpiarVentana(Me)

        '------------------------
        'Colocamos la imagen de la empresa
        PanelCabecera.Height = 120
        ' The header is set to 120 pixels before the company image is drawn into it.
        AppGlobals.ShowCompanyHeader(Empresa, _datosEmpresa, PanelCabecera)
        ' For example, Indice 0 gives Nuevo True and Indice 57 gives False.
        Nuevo = (Indice < 1)

        '------------------------
        Selector.ApplyColors(2, Color.Transparent, Color.Black, AppGlobals.ColorPalette.FondoMarco, AppGlobals.ColorPalette.TextoMarco)

        ' The configuration buttons load with drawing off; TerminarCarga turns drawing back on
        ' once the window is filled.
        CamposConfiguracion.LoadUnnamedGroup(Empresa, Nothing)
        CamposConfiguracion.Dibujar = False

        Me.DoubleBuffered = True
    End Sub
    ''' <summary>
    ''' Adds the content panel fraGeneral to PanelPrincipal and moves the window's tab panels into it,
    ''' docked and hidden until their tab is chosen.
    ''' </summary>
    Private Sub ColocarPanelesFicha()
        ' Built in code, not by the designer, so every record window gets the same content
        ' container.
        _panelContenidoFicha = New Panel
        With _panelContenidoFicha
            .Dock = DockStyle.Fill
            ' ActulizacionVisibleDetener, FichaClick and the record windows look it up under this
            ' name, so renaming it breaks those lookups.
            .Name = StringDecoder.GetString(-943684137)
            .Padding = New Padding(10)
            .TabIndex = 0
        End With
        PanelPrincipal.Controls.Add(_panelContenidoFicha)

        'MOVEMOS TODOS LOS PANELES A fraGeneral
        PanelPrincipal.Dock = DockStyle.Fill
        ' Walks Me.Controls by index because moving a control to another parent removes it from
        ' this collection.
        Dim index As Integer
        Dim cnt As Control
        index = 0
        Do While index < Me.Controls.Count
            cnt = Me.Controls(index)
            ' Only the tab panels are moved, under the names the designers give them; their place in
            ' NombresFicha is the content index that ActulizacionVisibleDetener and FichaClick use.
            If TypeOf cnt Is Panel AndAlso Array.IndexOf(NombresFicha, cnt.Name) >= 0 Then
                'Lo movemos a fraGeneral
                cnt.Parent = _panelContenidoFicha 'fraGeneral
                cnt.Dock = DockStyle.Fill
                cnt.Hide()
                ' The move shifts the next control down into this index, so the index is stepped
                ' back to check that slot again; with the panels at 0 and 1, moving the one at 0
                ' puts the other at 0, which the next pass then reads.
                index -= 1
            End If
            index += 1
        Loop
        ' Brought to the front so the fill-docked content sits on top of the other docked children
        ' of PanelPrincipal.
        _panelContenidoFicha.BringToFront()
    End Sub
    ''' <summary>
    ''' Second half of loading, to be called by a subclass after Cargar and its own filling;
    ''' SinAyuda is not read here.
    ''' </summary>
    Protected Sub TerminarCarga(Optional ByVal SinAyuda As Boolean = False)
        ' Drawing of tabs and configuration buttons is resumed before ResumeLayout, so the single
        ' layout pass includes them.
        Fichas.Dibujar = True
        CamposConfiguracion.Dibujar = True
        Me.ResumeLayout()

        ' Selecting tab 1 shows its panel through BotonAplicado; the window can be disposed by the
        ' time this returns, hence the check before the load flags are set.
        Fichas.BotonSeleccionado = 1

        If Me.IsDisposed Then Exit Sub
        Cargado = True
        Cargando = False

        ' Focus and text handlers are hooked only now, so nothing typed or set during loading was
        ' handled by them; FormClosing unhooks the same handlers.
        AppGlobals.Functions.EnlazarEventosVentana(Me, AddressOf Texto_GotFocus, AddressOf Texto_LostFocus, AddressOf Texto_TextChanged, Nothing)

        ' A high TabIndex puts the button last in the tab order.
        accBoton.TabIndex = 1000
        If BarraPrincipal IsNot Nothing Then
            ' Sending the bar and then the header to the back changes their docking order, so the
            ' fill-docked content is laid out inside the room they leave.
            BarraPrincipal.SendToBack()
        End If

        PanelCabecera.SendToBack()

        LeerImagenVentana()
        Espera_Cargar(False)
    End Sub

    ''' <summary>
    ''' Handles every tab change; mIndice is the content index (1 to 10) of the tab being shown, and
    ''' Precargando True skips FichaClick.
    ''' </summary>
    Private Sub BotonAplicado(ByVal mFichas As objFichas.Fichas,
                              mNombre As String,
                              mIndice As Long,
                              ByRef Cancelar As Boolean,
                              ByVal Precargando As Boolean) Handles Fichas.BotonAplicado

        ' Keeps the configuration button with the same name in step with the chosen tab.
        If CamposConfiguracion._buttons.Contains(mNombre) Then
            CamposConfiguracion.SelectByName(mNombre, True)
        End If

        ' PanelPrincipal is hidden while the tab switches and shown again on both paths below.
        PanelPrincipal.Hide()

        If Precargando = False Then
            ' FichaClick can set Cancelar or close the window, so disposal is checked before
            ' anything else touches controls.
            Call FichaClick(mNombre, mIndice, Cancelar)
            If Me.IsDisposed Then Exit Sub
        End If

        ' On cancel the previously shown panel stays as it was.
        If Cancelar = True Then
            PanelPrincipal.Show()
            Exit Sub
        End If

        'Detenemos la actualizacion de datos
        ActulizacionVisibleDetener(mIndice)
        PanelPrincipal.Show()

    End Sub
    ''' <summary>
    ''' Needs IndiceContenido from 1 to 10, read as NombresFicha(IndiceContenido - 1); for example,
    ''' index 3 looks up the third name.
    ''' </summary>
    Private Sub ActulizacionVisibleDetener(IndiceContenido As Long)
        'Ocultamos todos los paneles excepto el seleccionado
        Dim mResultado As Control

        ' Indexing a control collection by a name that is not there gives Nothing rather than an
        ' error, which the checks below allow for.
        mResultado = Me.PanelPrincipal.Controls(StringDecoder.GetString(-943684137)).Controls(NombresFicha(CInt(IndiceContenido) - 1))

        For Each mResultado1 As Control In Me.PanelPrincipal.Controls(StringDecoder.GetString(-943684137)).Controls
            ' When the chosen panel is not found every child is hidden; otherwise only the other
            ' panels are hidden and non-panel children keep their state.
            If mResultado Is Nothing OrElse (TypeOf mResultado1 Is Panel And mResultado1.Name <> mResultado.Name) Then
                mResultado1.Hide()
            End If
        Next
        'Mostramos el panel seleccionado
        If mResultado Is Nothing = False Then
            If mResultado.Visible = False Then
                mResultado.Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Default tab action; a subclass that overrides it can set Cancelar to keep the current tab.
    ''' </summary>
    Protected Overridable Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Locks the chosen tab's panel when the window is not in edit mode and passes False to the
        ' lock while editing.
        AppGlobals.Functions.BloquearVentana(Me.PanelPrincipal.Controls(StringDecoder.GetString(-943684137)).Controls(NombresFicha(CInt(IndiceContenido) - 1)), GuardarVisible = False)
    End Sub

    ''' <summary>
    ''' Key used for the window's language options, the image cache and the frmComunicadoGeneral
    ''' case in Cargar; it is the form's Name unless a subclass overrides it.
    ''' </summary>
    Public Overridable ReadOnly Property Nombre() As String
        Get
            Return Me.Name
        End Get
    End Property

    Private Sub frmDatos_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs once, on the first activation after loading, to reselect tab 1.
        If Not Activado And Cargado Then
            Activado = True
            Me.Fichas.BotonSeleccionado = 1
        End If
        ' The connection's focus flag follows this window: set on activation, cleared on
        ' deactivation.
        AppGlobals.Connection.EstadoFoco = True
    End Sub

    Private Sub frmDatos_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        AppGlobals.Connection.EstadoFoco = False
    End Sub

    Private Sub frmDatos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Removes the open-window entry under the same key that BotonGeneral looks up and Resize
        ' saves the window state against.
        AppGlobals.CloseOpenForm(IndiceOrigen, Me.Name, Empresa, Indice)
    End Sub

    Protected Overridable Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A disabled PanelPrincipal means GeneralHabilitado(False) is in force, as while a helper
        ' dialog runs, so closing is refused until it is enabled again.
        If PanelPrincipal.Enabled = False Then
            e.Cancel = True
        ElseIf DocumentoEnlace Then
            'Documento del flujo de trabajo
            Me.Hide()
            ' A linked workflow document is hidden rather than closed, and Abierto False lets
            ' whoever waits on it carry on.
            e.Cancel = True

            Abierto = False
        Else
            CerrandoVentana = True
            Dim Cambiado As Long

            Cambiado = Fichas.ComprobarBotones()
            ' A new record asks only when the change count is exactly 1 and an existing one on any
            ' count above 0; for example, a new record with 2 closes without asking, while an
            ' existing one with 2 asks.
            If (Nuevo And Cambiado = 1) Or (Nuevo = False And Cambiado > 0) Then
                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Variables.MostrarSistema(MSG_CANCELAR_CAPTURA, 12), MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3)

                ' Cancel keeps the window open; No goes straight to cleanup, dropping the changes;
                ' Yes saves until no tab reports changes.
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    CerrandoVentana = False
                    Exit Sub
                ElseIf AppGlobals.LastMsgBoxResult = MsgBoxResult.Yes Then
                    ' Each save is followed by a new count; a failed save cancels the close and
                    ' leaves the window as it was.
                    Do While Cambiado > 0
                        If Guardar() = False Then
                            e.Cancel = True
                            CerrandoVentana = False
                            Exit Sub
                        End If
                        Cambiado = Fichas.ComprobarBotones()
                    Loop
                End If
            End If

            ' Cleanup runs only after the save question is settled: the window options are saved
            ' before the text handlers are unhooked and the window's objects are released.
            Me.Selector.ClearItems()
            AppGlobals.Languages.GuardarOpcionesVentana(Me, 1)

            AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf Texto_GotFocus, AddressOf Texto_LostFocus, AddressOf Texto_TextChanged, Nothing)

            BorrarFormulario()
            CerrandoVentana = False

            Abierto = False
            VentanaActivaCarga = Nothing
        End If
    End Sub
    Private Sub frmDatos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Skipped while loading or for a window with no name, so only state changes made after
        ' loading are recorded.
        If Nombre.Length = 0 Or Cargado = False Then Exit Sub

        'Guardamos la informacion
        AppGlobals.SetFormWindowState(IndiceOrigen, Me.Name, Empresa, Indice, WindowState)

    End Sub


    ''' <summary>
    ''' Toolbar handler: passes the item's Name with the content index of the selected tab.
    ''' </summary>
    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        BotonClick(DirectCast(sender, ToolStripItem).Name, Fichas.BotonIndiceContenido(Fichas.BotonSeleccionado))
    End Sub
    ''' <summary>
    ''' Dispatches by toolbar item name; names with no case here do nothing, so a subclass overrides
    ''' this to handle its own items.
    ''' </summary>
    Protected Overridable Sub BotonClick(mNombre As String, IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case "Modificar"
                Modificar(IndiceContenido)
            Case "Guardar"
                Guardar()
            Case "Cancelar"
                ' Cancelling a new record, with Indice below 1, closes the window instead of
                ' calling Cancelar.
                If Indice < 1 Then
                    Me.Close()
                Else
                    Cancelar()
                End If
            Case "Salir"
                Me.Close()
            Case "tlbAnterior"
                Dim Cancelar As Boolean = False
                RaiseEvent AnteriorSiguiente(1, Cancelar)
                ' This window closes after navigation unless a handler set Cancelar to True; with
                ' no handler attached it closes as well.
                If Cancelar = False Then Me.Close()

            Case "tlbSiguiente"
                Dim Cancelar As Boolean = False
                RaiseEvent AnteriorSiguiente(2, Cancelar)
                If Cancelar = False Then Me.Close()
            Case "tlbLocalizacion"
                AbrirVentanaUbicacion(False)
        End Select


    End Sub
    ''' <summary>
    ''' Derecho places the window against the right side of the primary screen's working area.
    ''' </summary>
    Protected Sub AbrirVentanaUbicacion(Derecho As Boolean)
        ' The location window is reused across calls and rebuilt only after it has been disposed.
        If VentanaUbicacion Is Nothing OrElse VentanaUbicacion.IsDisposed Then
            VentanaUbicacion = New frmUbicacion
        End If
        ' Coordinates are passed on every call, so an open location window is updated even when it
        ' is not shown again.
        VentanaUbicacion.ShowLocation(Latitud, Longitud)

        If VentanaUbicacion.Visible = False Then
            'Abrirla
            If Derecho Then
                ' For example, on a 1920 pixel wide working area a 600 pixel wide window gets Left
                ' 1920 - 20 - 600 = 1300.
                VentanaUbicacion.Left = Screen.PrimaryScreen.WorkingArea.Width - 20 - VentanaUbicacion.Width
            End If
            VentanaUbicacion.ShowInTaskbar = False
            Try
                VentanaUbicacion.Show(Me)
            Catch
                ' If showing it modeless throws, it is shown as a modal dialog instead.
                VentanaUbicacion.ShowDialog(Me)
            End Try
        End If
    End Sub
#End Region

#Region "Botones"
    ''' <summary>
    ''' Builds the standard buttons once: nothing is added when the bar already has items, and
    ''' BarraPrincipal must not be Nothing here.
    ''' </summary>
    Protected Sub BotonGeneral()
        'Mostraremos los botones de modificar, guardar y cancelar
        Dim Contador As Integer
        If BarraPrincipal.Items.Count = 0 Then
            ' Navigation is offered only when this window's open entry has a navigation handler.
            If AppGlobals.FindOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice) Is Nothing OrElse
                AppGlobals.FindOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice).NavigateHandler Is Nothing Then
                Contador = 0
            Else
                Contador = 1
            End If
            ' Bitwise And of an Integer and a Boolean: the comparison gives -1 for True, so
            ' Contador 1 with an existing record gives 1 And -1 = 1 and the buttons are added,
            ' while a new record gives 1 And 0 = 0.
            If Contador And Nuevo = False Then
                AppGlobals.AddToolStripSeparator(BarraPrincipal, "sepAnterior", String.Empty)
                AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "tlbAnterior", 21, "tlbAnterior", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "tlbSiguiente", 22, "tlbSiguiente", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            End If

            AppGlobals.AddToolStripSeparator(BarraPrincipal, "sepModificar", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "Modificar", 4, "Modificar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "Guardar", 6, "Guardar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(BarraPrincipal, "sepCancelar", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, BarraPrincipal, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        End If
    End Sub

    ''' <summary>
    ''' Switches between view mode (Modificar, navigation, print and tabs shown) and edit mode
    ''' (Guardar and Cancelar shown), and returns the mode actually applied.
    ''' </summary>
    Protected Overridable Function MostrarGuardar(Valor As Boolean) As Boolean
        'Habilitar o deshabilitar los botones
        If AppGlobals.CheckRecordLocked(Me.Name, Empresa, Indice) Then
            Valor = False
        End If


        If BarraPrincipal IsNot Nothing AndAlso BarraPrincipal.Items.ContainsKey("Modificar") Then
            If Valor And Nuevo = False Then
                ' For an existing record, a Modificar button that is both hidden and disabled also
                ' blocks edit mode.
                If BarraPrincipal.Items("Modificar").Visible = False And BarraPrincipal.Items("Modificar").Enabled = False Then
                    Valor = False
                End If
            End If
        End If

        AppGlobals.Functions.BotonVisible(BarraPrincipal, "Modificar", Not Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "Guardar", Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "Cancelar", Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "sepCancelar", Valor, False)

        AppGlobals.Functions.BotonVisible(BarraPrincipal, "tlbAnterior", Not Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "tlbSiguiente", Not Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "tlbImpresion", Not Valor, False)
        AppGlobals.Functions.BotonVisible(BarraPrincipal, "tlbFichas", Not Valor, False)

        AppGlobals.Functions.BotonVisible(BarraPrincipal, "frmComunicadoGeneral", Not Valor, False)

        GuardarVisible = Valor
        ' Reassigning the selected tab to itself runs the tab selection again, so the shown panel
        ' is relocked or unlocked for the new mode.
        If CStr(Fichas.BotonSeleccionado).Length > 0 Then
            Fichas.BotonSeleccionado = Fichas.BotonSeleccionado
        End If

        ' The edit state is recorded under this window's name, company and index.
        AppGlobals.SetRecordOpenState(Me.Name, Empresa, Indice, GuardarVisible)

        Return GuardarVisible
    End Function
#End Region

#Region "Texto"
    ''' <summary>
    ''' Cast assumes the sender is a TextBox; read-only boxes get the caret at the start, editable
    ''' ones get all text selected for overtyping.
    ''' </summary>
    Protected Overridable Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mObjeto As TextBox
        mObjeto = sender
        If mObjeto.ReadOnly = True Then
            mObjeto.Select(0, 0)
        Else
            mObjeto.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Only controls whose Tag contains "frmSimple" are validated, and the Tag must be a key of
    ''' Campos.
    ''' </summary>
    Protected Overridable Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mObjeto As Windows.Forms.Control
        mObjeto = sender
        If mObjeto.Tag Is Nothing Then Exit Sub
        If CStr(mObjeto.Tag).Contains("frmSimple") = False Then Exit Sub

        Try
            ' An unknown Tag makes this lookup throw, which the empty Catch below absorbs.
            Dim Campos As celCampo = Me.Campos(mObjeto.Tag)

            'Validacion del campo
            Dim Validacion As ValidacionCampo = AppGlobals.Connection.ValidarCampo(Campos, mObjeto, True, False)

            If Validacion.Valido = False Then
                ' A failed check only colours the control; the colour is not reset here when a
                ' later check passes.
                mObjeto.BackColor = AppGlobals.ColorPalette.CampoRequerido
            End If
        Catch
            'No debe de sacar el mensaje de error, ya que significa que no se encontro el objeto
        End Try
    End Sub

    ''' <summary>
    ''' TituloVentana runs for any txtTitulo box before the guards below, so it also runs while
    ''' loading.
    ''' </summary>
    Protected Overridable Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TextBox As TextBox = sender
        'validacion del titulo 
        If TextBox.Name.Contains("txtTitulo") Then
            Call TituloVentana(TextBox)

        End If
        ' Changes made while formatting, in read-only boxes, during loading or before loading ends
        ' are not user edits and stop here.
        If ModificandoCampo = True Or TextBox.ReadOnly = True Or Cargando = True Or Cargado = False Then Exit Sub
        If TextBox.Tag Is Nothing Then Exit Sub

        ' Any change in a tagged box marks tab 1 as modified, even when the box is not a frmSimple
        ' field.
        Me.Fichas.BotonModificando(1) = True
        If CStr(TextBox.Tag).Contains("frmSimple") = False Then Exit Sub
        ' A tag with no entry in Campos is no field of this window, as in Texto_LostFocus.
        If Me.Campos.Contains(TextBox.Tag) = False Then Exit Sub
        Dim Campos As celCampo = Me.Campos(TextBox.Tag)
        'txtidentificador
        ModificandoCampo = True
        Try
            ' Identifier boxes get False as the last formatting argument; every other field gets
            ' ActivarManejoTexto.
            If TextBox.Name.Contains("txtIdentificador") = True Then
                AppGlobals.Functions.FormatoTexto(TextBox, Campos.Mensaje.TipoCampo, Campos.Mensaje.Longitud, False)
            Else
                AppGlobals.Functions.FormatoTexto(TextBox, Campos.Mensaje.TipoCampo, Campos.Mensaje.Longitud, ActivarManejoTexto)
            End If
        Finally
            ModificandoCampo = False
        End Try

    End Sub
    ''' <summary>
    ''' Overridable hook, empty here, for keeping the window title in step with a txtTitulo box.
    ''' </summary>
    Protected Overridable Sub TituloVentana(mTexto As TextBox)


    End Sub

#End Region

#Region "Eliminación de objetos de la ventana"
    ''' <summary>
    ''' Runs from FormClosing and only for a loaded window, so a second call does nothing because
    ''' Cargado is cleared.
    ''' </summary>
    Private Sub BorrarFormulario()

        If Cargado = False Then Exit Sub

        Call AppGlobals.RemoveHelpMenu(BarraPrincipal)
        ' The help menu is removed before the bar reference is dropped, so the removal still has
        ' the bar to work on.
        BarraPrincipal = Nothing

        'Borramos el formulario
        BorrarPrincipal()
        Cargado = False

        If Campos IsNot Nothing Then
            ' Collection indexes start at 1, so each pass disposes and removes the last item until
            ' none are left.
            Do While Campos.Count > 0
                DirectCast(Campos.Item(Campos.Count), celCampo).Dispose()
                Campos.Remove(Campos.Count)
            Loop
            Campos.Clear()
            Campos = Nothing
        End If

        Fichas.BorrarTodo()

        ' Only a workflow line this window built in Cargar is disposed; a line kept from the
        ' caller stays alive.
        If LineaFlujoTrabajo Is Nothing = False And LineaFlujoExterna = False Then
            LineaFlujoTrabajo.Dispose()
        End If

        BorrarImagenVentana()

        VentanaActivaCarga = Nothing

        If VentanaUbicacion IsNot Nothing Then
            VentanaUbicacion.Dispose()
        End If
    End Sub
    Protected Overridable Sub BorrarPrincipal()

    End Sub
#End Region

#Region "Teclas aplicadas"
    ''' <summary>
    ''' Runs for the key messages the form sees before its controls do; True means the key was used.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message,
                                                keyData As System.Windows.Forms.Keys) As Boolean

        Dim mControl As System.Windows.Forms.Control

        ' Only the two key messages tested here are handled; all others go to the base handling.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            ' A subclass gets the key first through AplicacionTecla; True from it swallows the
            ' key.
            If AplicacionTecla(Me.ActiveControl, keyData) = False Then
                Select Case keyData
                    Case Keys.Control Or Keys.Tab
                        'Seguimos con la proxima ficha
                        Fichas.FichaSiguiente(False)
                        Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        'Regresamos a la anterior ficha
                        Fichas.FichaAnterior(False)
                        Return True

                    Case Keys.F7
                        'Modificar o guardar
                        If Fichas.ComprobarBotones = 0 Then
                            Modificar(Fichas.BotonIndiceContenido(Fichas.BotonSeleccionado))
                        Else
                            Guardar()
                        End If
                        Return True

                    Case Keys.Return
                        'Evitar que el ENTER se coma los botones del formulario
                        If Me.ActiveControl IsNot Nothing Then
                            mControl = Me.ActiveControl

                            ' Enter moves focus like Tab only for controls named txt, rad, chk,
                            ' lst or dtp with more than three characters and without txtBotones in
                            ' the name; other keys, and Enter elsewhere, reach the base handling.
                            If Me.ActiveControl.Name.Contains("txtBotones") = False Then
                                If mControl.Name.Length > 3 Then
                                    Select Case mControl.Name.Substring(0, 3)
                                        Case "txt", "rad", "chk", "lst", "dtp"
                                            SendKeys.Send("{TAB}")
                                            Return True
                                    End Select
                                End If
                            End If

                            mControl = Nothing
                        End If
                End Select
            Else
                'Significa que ya se aplico 
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Hook for subclasses; return True to mark the key as handled.
    ''' </summary>
    Protected Overridable Function AplicacionTecla(mControl As System.Windows.Forms.Control, keydata As Keys) As Boolean
        Return False 'Significa que no hubo una aplicacion
    End Function
#End Region

#Region "Guardar y modificar"
    ''' <summary>
    ''' Base save resets the main session and clears validation marks, returning True; FormClosing
    ''' keeps saving while tabs still report changes, so an override that returns True must clear
    ''' the changed state.
    ''' </summary>
    Protected Overridable Function Guardar() As Boolean
        'Guardamos los datos de la ventana y comprobamos si esta bien
        AppGlobals.ResetMainSession()
        AppGlobals.Functions.QuitarValidacion(Me)
        Return True
    End Function
    Protected Overridable Sub Cancelar()
    End Sub


    ''' <summary>
    ''' Enters edit mode; the selected content index is not used here.
    ''' </summary>
    Protected Overridable Sub Modificar(IndiceContenido As Long)
        Call MostrarGuardar(True)
    End Sub

#End Region
#Region "U.001 Validaciones de objetos"
    ''' <summary>
    ''' Stops at the first line whose state is Rellena_con_error, selects the tab with
    ''' IndiceContenido and returns False; a grid with no lines returns True.
    ''' </summary>
    Protected Function ValidarCeldasCaptura(Objeto As objCaptura.Captura, IndiceContenido As Long, ValidarUltimaLinea As Boolean) As Boolean
        With Objeto
            .AplicarUltimoValor()
            If ValidarUltimaLinea Then .ValidarUltimaLinea()
            ' The grid is left locked whether validation passes or fails.
            .Bloqueado = True
            'Recorremos todas las lineas
            For Each Linea As objCaptura.Captura.capLinea In .Lineas
                If .ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.Rellena_con_error Then
                    Me.Fichas.BotonSeleccionado = IndiceContenido
                    Return False
                End If
            Next
        End With
        Return True
    End Function
#End Region

    Protected Sub Guardado(mIndice As Long, mNuevo As Boolean)
        RaiseEvent VentanaGuardado(mIndice, mNuevo)
    End Sub
    Public Overridable Function GuardarDocumento(IndiceFlujoTrabajoAnterior As Long) As Boolean

    End Function

    ''' <summary>
    ''' The transparent back colour is set each time the selection panel is shown or hidden.
    ''' </summary>
    Protected Sub MostrarSeleccionObjetos(Valor As Boolean)
        Me.PanelSeleccion.Visible = Valor
        Me.PanelSeleccion.BackColor = Color.Transparent
    End Sub

    Private Sub Selector_ItemSelected(mNombre As String, mTipoObjeto As dcTipoObjeto) Handles Selector.ItemSelected
        SeleccionObjetoAccionAplicada(mNombre, mTipoObjeto)
    End Sub
    Protected Overridable Sub SeleccionObjetoAccionAplicada(mNombre As String, mTipoObjeto As dcTipoObjeto)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the header has no child named picLogo.
    ''' </summary>
    Protected Function ObtenerPanelEmpresa() As Control
        Return Me.PanelCabecera.Controls("picLogo")
    End Function

    ''' <summary>
    ''' Tipo 1 uses the 120 pixel header with the object's logo; any other value uses the 65 pixel
    ''' header without a logo, and both recolour the window for the object type.
    ''' </summary>
    Protected Sub LogoTipoObjeto(mTipoObjeto As dcTipoObjeto, Tipo As Byte)
        'Tipo=1 Seleccionar objeto
        If Tipo = 1 Then
            PanelCabecera.Height = 120
            PanelCabecera.BackgroundImage = ImageResources.GetBitmap14()
            AppGlobals.PanelLogoTipo(ObtenerPanelEmpresa, mTipoObjeto)
        Else
            PanelCabecera.Height = 65
            PanelCabecera.BackgroundImage = ImageResources.GetBitmap13()
        End If
        AppGlobals.ColorFondoPanelTipo(Me, mTipoObjeto)
    End Sub

    Private Sub TimerImagen_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerImagen.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida = True Then Exit Sub
    End Sub

    Protected Overridable Sub GuardarImagenVentana()
        If Indice = 0 Then Exit Sub
        AppGlobals.Functions.GuardarImagenVentana(Me, Nombre, Empresa, Indice, String.Empty, 0)
    End Sub

    ''' <summary>
    ''' The timer starts even for Indice 0; BorrarImagenVentana stops it.
    ''' </summary>
    Protected Overridable Sub LeerImagenVentana()
        TimerImagen.Start()
        If Indice = 0 Then Exit Sub
        AppGlobals.Functions.LeerImagenVentana(Me, Nombre, Empresa, Indice, String.Empty, 0)
    End Sub
    Protected Overridable Sub BorrarImagenVentana()
        'Vaciamos los datos de la memoria
        AppGlobals.Functions.BorrarImagenVentana(Me.Nombre, Empresa)
        TimerImagen.Stop()
    End Sub

    ''' <summary>
    ''' Disabling blocks the content and toolbar, and FormClosing refuses to close while
    ''' PanelPrincipal is disabled; enabling reactivates the window.
    ''' </summary>
    Public Overridable Sub GeneralHabilitado(Valor As Boolean)
        If Me.IsDisposed Then Exit Sub

        Me.PanelPrincipal.Enabled = Valor
        If BarraPrincipal IsNot Nothing Then
            BarraPrincipal.Enabled = Valor
        End If
        If Valor Then
            Activate()
        End If
    End Sub

#Region "Cancela todos los resultados"
    ''' <summary>
    ''' Clears the modified flag of each tab button; no data is reverted.
    ''' </summary>
    Public Sub CancelarTodo()
        For Each boton As objFichas.Fichas.celBotonFicha In Fichas.Botones
            boton.Modificando = False
        Next

    End Sub
#End Region

#Region "Posponer documentos"
    ''' <summary>
    ''' Adds the postpone button after tlbFichas when the bar has that item and no tlbPosponer
    ''' anywhere, otherwise appends it at the end if it is missing.
    ''' </summary>
    Public Overridable Sub MostrarPosponer(mBarra As ToolStrip)
        If mBarra Is Nothing Then Exit Sub

        If mBarra.Items.ContainsKey("tlbFichas") AndAlso
            mBarra.Items.Find("tlbPosponer", True).Length = 0 Then
            'Insertamos posponer
            AppGlobals.AddToolStripSeparator(mBarra, "sepPosponer", "tlbFichas")
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbPosponer", 25, "tlbPosponer", String.Empty, 0, AddressOf BarraBotonClick, "tlbFichas", 3)

        ElseIf mBarra.Items.ContainsKey("tlbPosponer") = False Then
            AppGlobals.AddToolStripSeparator(mBarra, "sepPosponer", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbPosponer", 25, "tlbPosponer", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        End If
    End Sub

    Protected Sub PosponerActividad(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        Dim Respuesta As DialogResult

        ' Answering No stops here before the dialog is built.
        Respuesta = MsgBox(AppGlobals.Variables.MostrarSistema(MSG_DESEA_ACCION, 42), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, TODO_TOOLBAR_PELVALIA)
        If Respuesta = Windows.Forms.DialogResult.No Then Exit Sub

        'Cargamos el formulario
        Using frm As New frm_flPosponerActividad
            With frm
                .Cargar(Empresa, mLineaFlujoTrabajo, acTipoActividad.tiPosponerActividad, Now, Indice)

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                ' Shown modeless with this window as owner; this window is disabled until the
                ' polling loop sees Abierto turn False.
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto = True
                    ' DoEvents keeps the dialog responsive while the loop waits, and the sleep
                    ' keeps the wait from running flat out.
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)

                ' A dialog that finished without cancelling also closes this window.
                If .Cancelado = False Then
                    Me.Close()
                End If
            End With
        End Using

    End Sub

    Protected Sub CambiarRepresentante(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        Dim Respuesta As DialogResult

        ' Same sequence as PosponerActividad: confirm, show the dialog modeless, wait with this
        ' window disabled, close this window unless it was cancelled.
        Respuesta = MsgBox(AppGlobals.Variables.MostrarSistema(MSG_DESEA_ACCION, 67), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, TODO_TOOLBAR_PELVALIA)
        If Respuesta = Windows.Forms.DialogResult.No Then Exit Sub

        'Cargamos el formulario
        Using frm As New frm_flCambiarRepresentante
            With frm
                .Cargar(Empresa, mLineaFlujoTrabajo, Indice)

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)

                If .Cancelado = False Then
                    Me.Close()
                End If
            End With
        End Using

    End Sub

#End Region

#Region "Opcion documentacion"
    ''' <summary>
    ''' Opens the documentation dialog and waits on it the same way as the other helper dialogs;
    ''' this window stays open afterwards.
    ''' </summary>
    Protected Sub AbrirDocumentacion(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, TipoObjeto As dcTipoObjeto, Modulo As dcTipoObjeto)
        Using frm As New frmDocumentacion
            With frm
                .Cargar(Empresa, TipoObjeto, Indice, Modulo, mLineaFlujoTrabajo)

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)

            End With
        End Using
    End Sub
#End Region

    Public Overridable Function BarraMostrada() As ToolStrip
        Return BarraPrincipal
    End Function

    ''' <summary>
    ''' Sets the wait cursor on the main form's active window and later restores the default on that
    ''' same stored window; linked documents skip both.
    ''' </summary>
    Protected Sub Espera_Cargar(Valor As Boolean)
        If DocumentoEnlace = True Then Exit Sub
        If Valor Then
            VentanaActivaCarga = AppGlobals.MainForm.VentanaActiva()
            If VentanaActivaCarga IsNot Nothing Then VentanaActivaCarga.Cursor = Cursors.WaitCursor
        Else
            If VentanaActivaCarga IsNot Nothing Then VentanaActivaCarga.Cursor = Cursors.Default
        End If
    End Sub

    Protected Sub Espera_Guardar(Valor As Boolean)
        ' Linked documents and hidden windows show no busy state; True starts it and stores its
        ' token, False ends it with that token.
        If DocumentoEnlace Or Me.Visible = False Then Exit Sub

        If Valor Then
            IdentificadorEspera = AppGlobals.SetFormBusy(Me.FindForm, Valor, String.Empty, String.Empty)
        Else
            AppGlobals.SetFormBusy(Me.FindForm, Valor, IdentificadorEspera, String.Empty)
        End If

    End Sub

#Region "Obtención de la ubicación"
    ''' <summary>
    ''' Same placement rules as MostrarUbicacion, for the tlbCancelar button.
    ''' </summary>
    Public Overridable Sub MostrarCancelar(mBarra As ToolStrip)
        If mBarra Is Nothing Then Exit Sub

        If mBarra.Items.ContainsKey("tlbFichas") AndAlso
            mBarra.Items.Find("tlbCancelar", True).Length = 0 Then
            'Insertamos cancelar
            AppGlobals.AddToolStripSeparator(mBarra, "sepMostrarCancelar", "tlbFichas")
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbCancelar", 30, "tlbCancelar", String.Empty, 0, AddressOf BarraBotonClick, "tlbFichas", 3)

        ElseIf mBarra.Items.ContainsKey("tlbFichas") = False And
            mBarra.Items.ContainsKey("tlbCancelar") = False Then
            AppGlobals.AddToolStripSeparator(mBarra, "sepMostrarCancelar", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbCancelar", 30, "tlbCancelar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        End If

    End Sub
    Protected Sub MostrarUbicacion(mBarra As ToolStrip)
        If mBarra Is Nothing Then Exit Sub

        ' Inserted after tlbFichas when the bar has it and no tlbLocalizacion anywhere; appended
        ' at the end when the bar has neither.
        If mBarra.Items.ContainsKey("tlbFichas") AndAlso
            mBarra.Items.Find("tlbLocalizacion", True).Length = 0 Then
            'Insertamos la localizacion
            AppGlobals.AddToolStripSeparator(mBarra, "sepLocalizacion", "tlbFichas")
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbLocalizacion", 56, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "tlbFichas", 3)

        ElseIf mBarra.Items.ContainsKey("tlbFichas") = False And
            mBarra.Items.ContainsKey("tlbLocalizacion") = False Then
            AppGlobals.AddToolStripSeparator(mBarra, "sepLocalizacion", String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, mBarra, "tlbLocalizacion", 56, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        End If
        ' The location window is opened every time this runs, whether or not a button was added.
        AbrirVentanaUbicacion(False)
    End Sub

#End Region

#Region "Seguimiento"
    Protected Sub SeguimientoActividad(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, _
                                       Optional mTipoObjeto As dcTipoObjeto = Nothing, _
                                        Optional mIndiceObjeto As Long = 0)
        Dim SeguimientoVisible As Boolean

        ' Follow-up needs a line that either has a process or comes with both an object type and
        ' an object index; with no line it always stops at the message below.
        If mLineaFlujoTrabajo IsNot Nothing AndAlso (mLineaFlujoTrabajo.SinProceso = False Or
            (mTipoObjeto <> Nothing And mIndiceObjeto <> Nothing)) Then
            SeguimientoVisible = True
        Else
            SeguimientoVisible = False
        End If

        If SeguimientoVisible = False Then
            MsgBox(SEGUIMIENTO_PROCESOS_37, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        ' A line whose process index is 0 is refused before any query runs.
        If mLineaFlujoTrabajo IsNot Nothing AndAlso mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo = 0 Then
            'Es linea vacia
            MsgBox(NO_DISPONIBLE_EN_LINEAS_VACIAS_38, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        'Buscamos si ya hay una actividad de proceso creada
        Dim cmdAux As String
        Dim IndiceActividad As Long = 0

        ' Looks for an existing activity of this line, model document and model type, with object
        ' type 1 and the current user's ID as object index.
        cmdAux = "ObtenerIndiceActividadLineaFlujo " &
                 " IndiceLineaFlujoTrabajo = " & mLineaFlujoTrabajo.IndiceLineaFlujoTrabajo & "," &
                 " IndiceDocumentoModelo = " & mLineaFlujoTrabajo.IndiceDocumentoModelo & "," &
                 " TipoDocumentoModelo = " & CInt(mLineaFlujoTrabajo.TipoDocumentoModelo) & "," &
                 " TipoObjeto = " & CByte(1) & "," &
                 " IndiceObjeto = " & LicenseManager.CurrentUser.ID

        Using mTabla As DataTable = AppGlobals.Connection.Consultar(cmdAux, True)
            If mTabla.Rows.Count > 0 Then
                ' Stays 0 when the query returns no row, and the follow-up form is then loaded
                ' with index 0.
                IndiceActividad = CLng(mTabla.Rows(0).Item("IndiceActividad"))
            End If
        End Using

        Using frm As New frm_acAccionSeguimiento
            With frm
                ' The form loads as an activity for the line's client, with this line passed on.
                .Cargar(IndiceActividad, Empresa, 1, mLineaFlujoTrabajo.IndiceCliente, 0, 0, dcTipoObjeto.dtFrmActividad, mLineaFlujoTrabajo)

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)

            End With
        End Using

    End Sub

#End Region

#Region "Notas"
    Protected Sub NotaMensajeActividad(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo,
                                       mTipoActividad As acTipoActividad,
                                        Optional mTipoObjeto As dcTipoObjeto = Nothing,
                                        Optional mIndiceObjeto As Long = 0,
                                        Optional Etiqueta As String = "")

        Dim MostrarNota As Boolean
        ' A note is tied to the workflow only when the line exists and has a process; otherwise
        ' both an object type and an object index are needed.
        MostrarNota = mLineaFlujoTrabajo IsNot Nothing AndAlso mLineaFlujoTrabajo.SinProceso = False

        If MostrarNota = False And (mTipoObjeto = Nothing OrElse mIndiceObjeto = Nothing) Then
            MsgBox(SEGUIMIENTO_PROCESOS_37, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        If mLineaFlujoTrabajo IsNot Nothing AndAlso mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo = 0 Then
            'Es linea vacia
            MsgBox(NO_DISPONIBLE_EN_LINEAS_VACIAS_38, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        Using frm As New frm_acNotaMensaje
            With frm
                ' With a process line the note carries the line; otherwise it is loaded without
                ' one and gets the object type, index and label instead. Only acNota and acMensaje
                ' load the form.
                If mLineaFlujoTrabajo IsNot Nothing AndAlso mLineaFlujoTrabajo.SinProceso = False Then
                    Select Case mTipoActividad
                        Case acTipoActividad.acNota
                            'Nota de actividad
                            .Cargar(0, Empresa, 0, 0, CUInt(mTipoActividad), 0, dcTipoObjeto.dtFrmNotaActividad, mLineaFlujoTrabajo)
                        Case acTipoActividad.acMensaje
                            'Mensaje de actividad
                            .Cargar(0, Empresa, 0, 0, CUInt(mTipoActividad), 0, dcTipoObjeto.dtFrmMensajeActividad, mLineaFlujoTrabajo)
                    End Select

                Else
                    Select Case mTipoActividad
                        Case acTipoActividad.acNota
                            'Nota de actividad
                            .Cargar(0, Empresa, 0, 0, CUInt(mTipoActividad), 0, dcTipoObjeto.dtFrmNotaActividad, Nothing)
                        Case acTipoActividad.acMensaje
                            'Mensaje de actividad
                            .Cargar(0, Empresa, 0, 0, CUInt(mTipoActividad), 0, dcTipoObjeto.dtFrmMensajeActividad, Nothing)
                    End Select
                    .PropiedadesAdicionales(mTipoObjeto, mIndiceObjeto, Etiqueta)
                End If

                AppGlobals.Functions.CentrarForma(Me, frm)

                .ShowInTaskbar = False
                .Show(Me)

                Me.GeneralHabilitado(False)
                While .Abierto = True
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
                ' After a saved note, with a review index above 0, the open notes are shown for
                ' that review.
                If .IndiceRevision > 0 And mTipoActividad = acTipoActividad.acNota Then
                    AppGlobals.ShowOpenNotes(Me, .IndiceRevision)
                End If
            End With
        End Using


    End Sub
#End Region

#Region "Apertura del flujo de trabajo"
    Protected Sub AbrirFlujoTrabajo(mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        ' The workflow opens only for a line that has a process and whose process index is not 0.
        If mLineaFlujoTrabajo Is Nothing OrElse
         mLineaFlujoTrabajo.SinProceso = True Then
            MsgBox(MSG_ES_NECESARIO_1, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        If mLineaFlujoTrabajo IsNot Nothing AndAlso mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo = 0 Then
            'Es linea vacia
            MsgBox(NO_DISPONIBLE_EN_LINEAS_VACIAS_38, MsgBoxStyle.Information, TODO_TOOLBAR_PELVALIA)
            Exit Sub
        End If

        ' Opens the workflow window by name, passing the sub-line and model document indexes and
        ' the line itself.
        AppGlobals.OpenFormByName("acAbrirFlujoTrabajo",
                                  Empresa,
                                  mLineaFlujoTrabajo.IndiceSubLinea,
                                  0,
                                  mLineaFlujoTrabajo.IndiceDocumentoModelo,
                                  0,
                                  0,
                                  Nothing,
                                  mLineaFlujoTrabajo,
                                  Nothing,
                                  Nothing,
                                  Nothing,
                                  False,
                                  0,
                                  0,
                                  0)
    End Sub

#End Region

#Region "Apertura de actividad"
    Protected Sub AbrirActividadGeneral(mTipoObjeto As dcTipoObjeto,
                                         mIndiceObjeto As Long,
                                         mIndiceCliente As Long)
        ' Opens a general communication for the given object and client, with 0 as the new record
        ' index.
        AppGlobals.OpenFormInstance(IndiceOrigen,
                                    "ComunicadoGeneral",
                                    Empresa,
                                    0,
                                    mTipoObjeto,
                                    mIndiceObjeto,
                                    mIndiceCliente,
                                    0,
                                    Nothing,
                                    Nothing,
                                    Nothing,
                                    Nothing,
                                    Nothing,
                                    False,
                                    0,
                                    0,
                                    0)
    End Sub
#End Region

    Public Overridable Sub OcultarFunciones()

    End Sub

#Region "configuracion del empresa"
    ''' <summary>
    ''' The first call switches the window from tabs to the configuration panel by hiding the tab
    ''' strip and changing padding; every call adds one button whose text comes from the language
    ''' reference for this window.
    ''' </summary>
    Protected Sub AgregarMenuConfig(mNombre As String, mIndice As Integer)
        Dim mValueMember As String = "Fichas"
        Dim Descripcion As String = String.Empty
        If PanelConfig.Visible = False Then
            Fichas.Hide()
            _panelContenidoFicha.Padding = New Padding(0)
            PanelPrincipal.Padding = New Padding(10, 0, 10, 10)
            PanelConfig.Show()
        End If
        CamposConfiguracion.AddButton(mIndice, mNombre, AppGlobals.Languages.MensajePantallaReferencia(Nombre, mValueMember, mIndice, Descripcion), 0, String.Empty)

    End Sub
    Private Sub CamposConfiguracion_ButtonSelected(mValueMember As String, mValor As Long, mIndice As Long) Handles CamposConfiguracion.ButtonSelected
        ' Selecting a configuration button selects the tab matching its value, which runs the
        ' usual tab change.
        Fichas.BotonSeleccionado = mValueMember
    End Sub
    Protected Overridable Sub MenuConfigClick(mNombre As String, mindice As Long, mIndiceContenido As Long)

    End Sub
    ''' <summary>
    ''' Hides the tab strip and removes the content padding without showing the configuration panel.
    ''' </summary>
    Protected Sub OcultarConfig()
        _panelContenidoFicha.Padding = New Padding(0)
        Fichas.Hide()
    End Sub
#End Region
End Class
