''' <summary>
''' A base data-entry window for editing one record, where an option strip selects which of up to
''' five content panels is shown. Cargar must run first: it suspends layout, moves the named panels
''' into a hidden container inside Panel3 and loads the field definitions into Campos. TerminarCarga
''' then shows the container, resumes layout and binds the text-box handlers. Edit mode, set by
''' MostrarGuardar, drives toolbar visibility and whether panels are locked. Modified options are
''' flagged so that closing can offer to save them, and derived windows override Guardar, Cancelar,
''' Modificar and BorrarPrincipal.
''' </summary>
Public Class frmDatos
    ''' <summary>
    ''' ModificandoCampo stops Texto_TextChanged from re-entering while FormatoTexto rewrites a
    ''' box's text. Cargado is set only by TerminarCarga and gates resize, text-change and teardown
    ''' handling.
    ''' </summary>
    Protected ModificandoCampo As Boolean = False, Cargado As Boolean = False
    ''' <summary>
    ''' An Indice of 0 means a new record, which changes how Cancel and Escape behave and whether
    ''' the window position is stored.
    ''' </summary>
    Protected Indice As Long, Empresa As Long
    Protected Nuevo As Boolean = False
    Protected Campos As Collection
    Protected Cargando As Boolean
    Protected Activado As Boolean = False
    Protected BarraPrincipal As ToolStrip
    ''' <summary>
    ''' True while the window is in edit mode; FichaClick locks the shown panel whenever this is
    ''' False.
    ''' </summary>
    Protected GuardarVisible As Boolean = False
    Protected TipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto
    Public Delegate Sub ListRefreshHandler(ByVal ID As Long, ByVal Valor1 As String, ByVal Valor2 As String, ByVal Valor3 As String, ByVal Actualizar As Boolean, ByVal Grupo As String, ByVal Valor4 As String, ByVal Valor5 As String)
    Public Delegate Sub WindowSavedHandler(ByVal Indice As Long)
    Public Event ActualizarLista As ListRefreshHandler
    Public Event VentanaGuardado As WindowSavedHandler
    ''' <summary>The names that the record windows give the panels of their tabs 1 to 5.</summary>
    Private Shared ReadOnly NombresFicha As String() = {StringResolver.Decode(-2072616424), StringResolver.Decode(-2072617860), StringResolver.Decode(-2072617476), StringResolver.Decode(-2072639967), StringResolver.Decode(-2072628711)}
    ''' <summary>
    ''' Does only the first half of loading and leaves layout suspended; callers must finish with
    ''' TerminarCarga, which resumes layout and shows the panel container.
    ''' </summary>
    Public Overridable Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        Cargando = True
        Me.SuspendLayout()
        Empresa = mEmpresa
        Indice = mIndice
        TipoObjetoPropietario = mTipoObjetoPropietario
        Me.Opciones.StartSession(Empresa)
        Me.Opciones.SetHighlighted(False)

        Dim Control() As Control = Me.Controls.Find("ToolStrip1", True)
        If Control.Length > 0 Then
            BarraPrincipal = Control(0)
        End If

        Dim PanelDatos As New Panel
        With PanelDatos
            .Hide()
            .Dock = DockStyle.Fill
            .Name = "frmDatosPanel"
            .Padding = New Padding(0)
            .TabIndex = 0
        End With
        Panel3.Controls.Add(PanelDatos)
        Panel3.Dock = DockStyle.Fill

        Dim I As Integer, Ctrl As Control
        I = 0
        Do While I < Me.Controls.Count
            Ctrl = Me.Controls(I)
            If TypeOf (Ctrl) Is Panel AndAlso Array.IndexOf(NombresFicha, Ctrl.Name) >= 0 Then
                Ctrl.Parent = PanelDatos
                Ctrl.Dock = DockStyle.Fill
                Ctrl.Hide()
                I -= 1
            End If
            I += 1
        Loop
        PanelDatos.BringToFront()
        PanelDatos = Nothing

        ' Campos is keyed by the text in each field box's Tag, which Texto_LostFocus and
        ' Texto_TextChanged use to find a field's definition.
        Campos = New Collection
        FormManager.Languages.CargarOpcionesVentana(Me, TextoIdioma.TextoVentana, Me.Nombre, False, True, Campos, True, Nothing)
        FormManager.Functions.LimpiarVentana(Me)

        Nuevo = (Indice = 0)

        Me.DoubleBuffered = True
    End Sub
    ''' <summary>
    ''' Handlers are bound only after Cargado is set, so text written during loading does not flag
    ''' the record as modified.
    ''' </summary>
    Protected Sub TerminarCarga()
        Me.Opciones.SetHighlighted(True)
        Panel3.Controls.Item("frmDatosPanel").Show()
        Me.ResumeLayout()
        Me.Opciones.SelectCurrent()
        Cargado = True
        Cargando = False
        FormManager.Functions.EnlazarEventosVentana(Me, AddressOf Texto_GotFocus, AddressOf Texto_LostFocus, AddressOf Texto_TextChanged, Nothing)
        Panel2.SendToBack()
        If Not BarraPrincipal Is Nothing Then
            BarraPrincipal.SendToBack()
        End If
        LeerImagenVentana()
    End Sub
    ''' <summary>
    ''' IndiceContenido is 1-based, so content 1 maps to NombresFicha(0). A value outside 1 to 5
    ''' raises an index error. The panel is locked unless the window is in edit mode.
    ''' </summary>
    Protected Overridable Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        FormManager.Functions.BloquearVentana(Panel3.Controls.Item("frmDatosPanel").Controls(NombresFicha(CInt(IndiceContenido) - 1)), Not GuardarVisible)
    End Sub
    ''' <summary>
    ''' Retorna el nombre del formulario.
    ''' </summary>
    Public Overridable ReadOnly Property Nombre As String
        Get
            Return Name
        End Get
    End Property
    Protected Overridable Sub ActualizarListaDatos(ByVal ID As Long, _
                                         ByVal Valor1 As String, _
                                         Optional ByVal Valor2 As String = "", _
                                         Optional ByVal Valor3 As String = "", _
                                         Optional ByVal Grupo As String = "", _
                                         Optional ByVal Valor4 As String = "", _
                                         Optional ByVal Valor5 As String = "")
        ' The Actualizar argument is always True here.
        RaiseEvent ActualizarLista(ID, Valor1, Valor2, Valor3, True, Grupo, Valor4, Valor5)
    End Sub
    Private Sub Activacion(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not Activado Then Activado = True
        FormManager.Connection.EstadoFoco = True
    End Sub
    Private Sub Desactivacion(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        FormManager.Connection.EstadoFoco = False
    End Sub
    Private Sub Cerrado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormManager.CloseForm(Me.Name, Empresa, Indice)
    End Sub
    Private Sub Cerrando(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While GeneralHabilitado(False) has disabled Panel3, every close attempt is cancelled.
        If Not Panel3.Enabled Then
            e.Cancel = True
            Return
        End If
        Dim Hijas As Long
        Hijas = Me.Opciones.GetFlaggedNumber()
        If Hijas > 0 Then
            ' Cancel is the default button, so pressing Enter keeps the window open. No closes
            ' without saving.
            FormManager.LastMessageResult = MsgBox(FormManager.Variables.MostrarSistema("PreguntaGuardarVarios", 12), vbQuestion Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, Nothing)
            If FormManager.LastMessageResult = MsgBoxResult.Cancel Then
                e.Cancel = True
                Return
            ElseIf FormManager.LastMessageResult = MsgBoxResult.Yes Then
                Dim Guardado As Boolean
                ' Guardar is called repeatedly until no option remains flagged. The first failed
                ' save cancels the close.
                Do While Hijas > 0
                    Guardado = Guardar()
                    If Not Guardado Then
                        e.Cancel = True
                        Return
                    End If
                    Hijas = Me.Opciones.GetFlaggedNumber()
                Loop
            End If
        End If
        ' Window options and event bindings are released only once closing is certain to proceed.
        FormManager.Languages.GuardarOpcionesVentana(Me, TextoIdioma.TextoVentana)

        FormManager.Functions.DesenlazarEventosVentana(Me, AddressOf Texto_GotFocus, AddressOf Texto_LostFocus, AddressOf Texto_TextChanged, Nothing)
        BorrarVentana()
    End Sub
    Private Sub BarraTransparencia(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Window state is recorded only after loading has finished, so resizes made during Cargar
        ' are ignored.
        If (Me.Nombre.Length = 0 Or Not Cargado) Then Return
        FormManager.SetFormWindowState(Me.Name, Empresa, Indice, Me.WindowState)
    End Sub

    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As EventArgs)
        BotonClick(DirectCast(sender, ToolStripItem).Name, Me.Opciones.GetSelectedNumber())
    End Sub
    ''' <summary>
    ''' A toolbar item's Name picks the action. Cancelling a new record (Indice 0) closes the
    ''' window, because there is no stored record to revert to.
    ''' </summary>
    Protected Overridable Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Return
        Select Case mNombre
            Case "Editar" : Modificar(IndiceContenido)
            Case "Guardar" : Guardar()
            Case "Cancelar"
                If Indice = 0 Then
                    Me.Close()
                Else
                    Cancelar()
                End If
            Case "Salir" : Me.Close()
        End Select
    End Sub
    Protected Sub BotonGeneral(ByVal mBarra As ToolStrip)
        ' The bar each window hands here is its main toolbar, whose Edit, Save and Cancel
        ' MostrarGuardar toggles.
        BarraPrincipal = mBarra
        ' The bar is still recorded as BarraPrincipal, but buttons are added only to an empty bar
        ' so they are never duplicated.
        If mBarra.Items.Count > 0 Then Return
        FormManager.AddSeparator(mBarra, "Manual")
        FormManager.AddToolStripButton(String.Empty, mBarra, "Editar", 4, "Editar", String.Empty, 0, AddressOf BarraBotonClick, 1)
        FormManager.AddToolStripButton(String.Empty, mBarra, "Guardar", 6, "Guardar", String.Empty, 0, AddressOf BarraBotonClick, 1)
        FormManager.AddSeparator(mBarra, "Sistema")
        FormManager.AddToolStripButton(String.Empty, mBarra, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf BarraBotonClick, 1)
    End Sub
    ''' <summary>
    ''' Valor True means edit mode: Editar is hidden, and Guardar, Cancelar and the Sistema
    ''' separator are shown. False reverses this.
    ''' </summary>
    Protected Overridable Sub MostrarGuardar(ByVal Valor As Boolean)
        If Not BarraPrincipal Is Nothing Then
            FormManager.Functions.BotonVisible(BarraPrincipal, "Editar", Not Valor, False)
            FormManager.Functions.BotonVisible(BarraPrincipal, "Guardar", Valor, False)
            FormManager.Functions.BotonVisible(BarraPrincipal, "Cancelar", Valor, False)
            FormManager.Functions.BotonVisible(BarraPrincipal, "Sistema", Valor, False)
        End If
        GuardarVisible = Valor

        ' The current option is selected again by name so that the panel switch, and FichaClick's
        ' lock, can apply the new GuardarVisible value.
        If Me.Opciones.GetSelectedName() <> String.Empty Then
            Me.Opciones.SelectByName(Me.Opciones.GetSelectedName())
        End If
    End Sub

    Protected Overridable Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, TextBox)
            ' A read-only box gets a caret at the start with nothing selected; an editable box has
            ' its whole text selected for overwriting.
            If .ReadOnly Then
                .Select(0, 0)
            Else
                .SelectAll()
            End If
        End With
    End Sub

    Protected Overridable Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Texto As Control = sender
        ' Only boxes whose Tag contains "Celda" have a field definition in Campos.
        If Texto.Tag Is Nothing Then Return
        If Not Texto.Tag.ToString().Contains("Celda") Then Return
        Try
            Dim CeldaCampo As DrataLor.Estructuras.celCampo = Campos.Item(Texto.Tag)
            ' A failed validation only marks the box with the required-field colour. Any
            ' exception, such as a Tag with no matching key in Campos, is ignored.
            Dim resValidacion As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCampo(CeldaCampo, Texto, True, False)
            If Not resValidacion.Valido Then
                Texto.BackColor = FormManager.Colors.CampoRequerido(False)
            End If
            Dim MensajeError As String = resValidacion.MensajeError
        Catch
        End Try
    End Sub

    Protected Overridable Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Texto As TextBox = sender

        ' The title follows any box whose name contains "Nombre", even during loading.
        If Texto.Name.Contains("Nombre") Then TituloVentana(Texto)
        If ModificandoCampo Or Texto.ReadOnly Or Cargando Or Not Cargado Or Texto.Tag Is Nothing Then Return
        ' Option 1 is flagged as modified, which Cerrando and F7 read through GetFlaggedNumber.
        Opciones.SetFlaggedById(1, True)

        If Not Texto.Tag.ToString().Contains("Celda") Then Return
        Dim CeldaCampo As DrataLor.Estructuras.celCampo = Campos.Item(Texto.Tag)
        ' FormatoTexto changes the text and so raises this handler again; the flag makes that
        ' nested call return early.
        ModificandoCampo = True
        FormManager.Functions.FormatoTexto(Texto, CeldaCampo.Mensaje.TipoCampo, CeldaCampo.Mensaje.Longitud, False)
        ModificandoCampo = False
    End Sub

    Protected Sub TituloVentana(ByVal Texto As Control)
        If Texto Is Nothing Then Return
        ' Everything before the first " - " is kept and the box text is appended. InStr is
        ' 1-based: for "Cliente - Old", " - " is at position 8, so Substring(0, 7) keeps
        ' "Cliente", and the text "New" gives "Cliente - New".
        Me.Text = Me.Text.Substring(0, InStr(Text, " - ") - 1) & " - " & Texto.Text
    End Sub

    Private Sub BorrarVentana()
        ' Clearing Cargado first means the teardown runs only once per load.
        If Not Cargado Then Return
        Cargado = False
        BarraPrincipal = Nothing
        BorrarPrincipal()
        If Not Campos Is Nothing Then
            ' Each field definition is disposed and removed from last to first; Collection indexes
            ' start at 1.
            Do Until Campos.Count <= 0
                DirectCast(Campos.Item(Campos.Count), DrataLor.Estructuras.celCampo).Dispose()
                Campos.Remove(Campos.Count)
            Loop
            Campos.Clear()
            Campos = Nothing
        End If
        Me.Opciones.ClearItems()
        BorrarImagenVentana()
    End Sub
    Protected Overridable Sub BorrarPrincipal()
        'Implementacion del borrado de los recursos creados por el objeto
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' &H100 and &H104 are the Win32 WM_KEYDOWN and WM_SYSKEYDOWN messages. Any other message
        ' goes to the base handling.
        If (msg.Msg = &H100 Or msg.Msg = &H104) Then
            ' A True result from AplicacionTecla means a derived window has handled the key, so it
            ' is consumed here.
            If Not AplicacionTecla(ActiveControl, keyData) Then
                Select Case keyData
                    Case Keys.Control Or Keys.Tab
                        Me.Opciones.SelectNext(False)
                        Return True
                    Case Keys.Shift Or Keys.Control Or Keys.Tab
                        Me.Opciones.SelectPrevious(False)
                        Return True
                    Case Keys.Escape
                        If Indice = 0 Then
                            Me.Close()
                        Else
                            Cancelar()
                        End If
                        Return True
                    Case Keys.F7
                        ' F7 toggles between modes: with nothing flagged it starts editing the
                        ' selected option, otherwise it saves.
                        If Me.Opciones.GetFlaggedNumber() = 0 Then Modificar(Me.Opciones.GetSelectedNumber()) Else Guardar()
                        Return True
                    Case Keys.Enter
                        ' Description and comment boxes keep Enter for their own input.
                        If Not Me.ActiveControl Is Nothing AndAlso Not Me.ActiveControl.Name.Contains("txtDescripcion") AndAlso Not Me.ActiveControl.Name.ToLower.Contains("comentario") Then
                            Dim Ctrl As Control = Me.ActiveControl
                            If Ctrl.Name.Length > 3 Then
                                Dim tipo As String = Ctrl.Name.Substring(0, 3)
                                Select Case tipo
                                    ' For controls whose name starts with one of these prefixes,
                                    ' Enter moves to the next control as Tab does. Other controls,
                                    ' such as text boxes, pass Enter to the base handling.
                                    Case "chk", "cbo", "cmb", "ram", "num", "dat"
                                        SendKeys.Send("{TAB}")
                                        Return True
                                End Select
                            End If
                            Ctrl = Nothing
                        End If
                End Select
            Else
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Protected Overridable Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The base version clears validation marks and reports success. Overrides decide whether
    ''' Cerrando's save loop can continue.
    ''' </summary>
    Protected Overridable Function Guardar() As Boolean
        FormManager.Functions.QuitarValidacion(Me)
        Return True
    End Function

    Protected Overridable Sub Cancelar()

    End Sub

    Public Overridable Sub Modificar(ByVal IndiceContenido As Long)

    End Sub
    ''' <summary>
    ''' Applies the pending cell value and optionally checks the last line, then locks the grid. It
    ''' returns False at the first line missing required data, after selecting that content's option
    ''' so the user sees it. The grid stays locked in both cases.
    ''' </summary>
    Protected Function ValidarCeldasCaptura(ByVal Objeto As objCaptura.Captura, ByVal IndiceContenido As Long, ByVal ValidarUltimaLinea As Boolean) As Boolean
        With Objeto
            .AplicarUltimoValor()
            If ValidarUltimaLinea Then .ValidarUltimaLinea()
            .Bloqueado = True
            For Each Linea As objCaptura.Captura.capLinea In .Lineas
                If .ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.IncorrectaDatosReq Then
                    Opciones.SelectByNumber(IndiceContenido)
                    Return False
                End If
            Next
        End With

        Return True
    End Function
    Protected Sub Guardado(ByVal mIndice As Long)
        RaiseEvent VentanaGuardado(mIndice)
    End Sub
    Private Sub GuardarImagenVentanaAutomatica(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Automatic saves are skipped while the application is stopped.
        If FormManager.Connection.GeneralAplicacionDetenida Then Return
        GuardarImagenVentana()
    End Sub
    ''' <summary> Almacena la posición de la ventana en el Registro. </summary>
    Protected Overridable Sub GuardarImagenVentana()
        ' Only new-record windows (Indice 0) store their position.
        If Me.Indice <> 0 Then Return
        FormManager.Functions.GuardarImagenVentana(Me, Me.Nombre, Empresa, Indice, String.Empty, 0)
    End Sub
    ''' <summary> Lee la posición guardada de la ventana según los registros. </summary>
    Protected Overridable Sub LeerImagenVentana()
        If Me.Indice = 0 Then FormManager.Functions.LeerImagenVentana(Me, Me.Nombre, Empresa, Indice, String.Empty, 0)
        ' The timer is stopped here as loading finishes, and again in BorrarImagenVentana when the
        ' window is torn down.
        Timer1.Stop()
    End Sub
    Protected Overridable Sub BorrarImagenVentana()
        FormManager.Functions.BorrarImagenVentana(Me.Nombre, Me.Empresa)
        Timer1.Stop()
    End Sub
    ''' <summary>
    ''' Disabling also makes Cerrando refuse to close the window. Enabling brings the window to the
    ''' front.
    ''' </summary>
    Public Overridable Sub GeneralHabilitado(ByVal Valor As Boolean)
        If Me.IsDisposed Then Return
        Panel3.Enabled = Valor
        If Not BarraPrincipal Is Nothing Then BarraPrincipal.Enabled = Valor
        If Valor Then Me.Activate()
    End Sub
    Protected Sub AgregarMenuConfig(ByVal mNombre As String, ByVal mIndice As Integer, ByVal mIndiceContenido As Long)
        Dim MITexto As String, MITextoFoco As String = String.Empty
        ' The option's label is taken from the language text for this window and index, and
        ' mIndiceContenido links the option to a content panel.
        Me.Opciones.AddItem(mIndice, mNombre, FormManager.Languages.MensajePantallaReferencia(Me.Nombre, MITexto, mIndice, MITextoFoco), mIndiceContenido)
    End Sub
    Private Sub CambioTabOpciones() Handles Opciones.Activate
    End Sub
    Private Sub MostrarTabsOpcion(ByVal Titulo As String, _
                                  ByVal Formato As Long, _
                                  ByVal mIndiceContenido As Long) Handles Opciones.ChipSelected
        Dim Opcion As Control, I As Control
        ' The container is hidden while panels are switched and is shown again at the end, after
        ' FichaClick has applied the lock to the chosen panel.
        Panel3.Controls.Item("frmDatosPanel").Hide()
        Opcion = Panel3.Controls.Item("frmDatosPanel").Controls(NombresFicha(CInt(mIndiceContenido) - 1))
        FichaClick(Titulo, mIndiceContenido)
        For Each I In Panel3.Controls.Item("frmDatosPanel").Controls
            If TypeOf (I) Is Panel And I.Name <> Opcion.Name Then
                I.Hide()
            End If
        Next
        If Not Opcion.Visible Then Opcion.Show() 'Se muestra en último lugar para optimizar el proceso de muestra de tabs
        Panel3.Controls.Item("frmDatosPanel").Show()
    End Sub
    Protected Overridable Sub BotonAgregar()
        'Instrucciones para gestionar el botón Agregar del ObjImagen cuando se muestra en ventana.
    End Sub
End Class
