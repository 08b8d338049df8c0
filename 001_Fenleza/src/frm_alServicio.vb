' A specialised service record form built on the shared product/service base form. Cargar runs the
' base load, takes the object type from Opcion1 and calls SetupContent(0) once to build the tab
' buttons, captions, toolbar and event wiring, then sets titles and the logo. Later tab clicks
' arrive in FichaClick, which calls SetupContent with that tab's index to prepare its content the
' first time only. It then locks or unlocks the tab's capture grid from GuardarVisible and moves
' focus. The Fichas.BotonPreparado flags and the Cargando flag are the state the two paths share.
Option Explicit On
Option Strict On

Partial Public Class frm_alServicio
    Inherits frm_bsProductoServicio

#Region " Propiedades "

#End Region

#Region " Eventos Formulario "

    ''' <summary>
    ''' Calls the base load first, then builds this form's content and wiring on top of the state
    ''' the base has set up, such as Empresa and Nuevo.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Must come before SetupContent(0), which builds the check box, label and window captions
        ' from CInt(Me.TipoProducto), and before LogoTipoObjeto. The cast accepts any Long, even
        ' one with no matching enum member.
        Me.TipoProducto = CType(Opcion1, DrataLor.Estructuras.dcTipoObjeto)

        '@ ---------------------------------------------------------------------------------------------------- @
        '@ Status de las fichas
        '@ ---------------------------------------------------------------------------------------------------- @
        Call SetupContent(0)
        '@ ---------------------------------------------------------------------------------------------------- @
        '@ ---------------------------------------------------------------------------------------------------- @
        PanelCabecera.Height = 65
        Call TerminarCarga(False)
        '@ ---------------------------------------------------------------------------------------------------- @
        TextBox3.CharacterCasing = CharacterCasing.Upper
        '@ ---------------------------------------------------------------------------------------------------- @
        Call TituloVentana(CType(TextBox2, Control))
        Call AppGlobals.BuildSidebarPanel(PanelCabecera, 2)
        '@ ---------------------------------------------------------------------------------------------------- @
        Call CambiarTitulo(TextBox2)
        Call CambiarTitulo(TextBox3)
        '@ ---------------------------------------------------------------------------------------------------- @
        Call LogoTipoObjeto(TipoProducto, 1)
        '@ ---------------------------------------------------------------------------------------------------- @

    End Sub

#End Region

#Region " Eventos Fichas "

    ''' <summary>
    ''' Prepares the tab's content, then adjusts locking and focus for it. Cargando stays True while
    ''' that work runs and is cleared just before the base handler is called.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Me.Cargando = True

        Call SetupContent(IndiceContenido)

        Call LoadStep(IndiceContenido)

        ' Each tab locks its capture grid when saving is not visible (GuardarVisible False gives
        ' Bloqueado True) and focuses its first control. Tabs 7 and 9 need no extra step here.
        Select Case IndiceContenido
            Case 1
                Captura1.Bloqueado(True) = Not Me.GuardarVisible
                Call AppGlobals.Functions.DarFoco(TextBox3, False)
            Case 2
                Captura3.Bloqueado(True) = Not Me.GuardarVisible
                Call Me.CurrencyDisplay1.MostrarGuardar(Me.GuardarVisible)
                Call AppGlobals.Functions.DarFoco(TextBox5, False)
                ' Moves the shared accBoton into Panel6 just right of TextBox5 and level with its
                ' top. With TextBox5.Left 100 and Width 120 it lands at Left 223. The Tag records
                ' which box the button serves.
                With Me.accBoton
                    .Parent = Me.Panel6
                    .Left = TextBox5.Left + TextBox5.Width + 3
                    .Top = TextBox5.Top
                    .Tag = TextBox5.Name
                End With
                accBoton.Visible = Me.GuardarVisible
            Case 4
                Captura2.Bloqueado = Not Me.GuardarVisible
                Call AppGlobals.Functions.DarFoco(CheckBox2, False)
            Case 6
                Call Documentation.DarFoco()
        End Select

        Me.Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

        ' Applied after the base handler on every tab click, so these four boxes end up read-only
        ' whatever the base handler set.
        TextBox5.ReadOnly = True
        TextBox10.ReadOnly = True
        txtReferencia.ReadOnly = True
        TextBox8.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Index 0 is the one-time general setup called from Cargar. Any other index prepares that tab
    ''' on first use and does nothing on later calls.
    ''' </summary>
    Private Sub SetupContent(ByVal Indice As Long)

        If Indice = 0 Then
            Call Me.BotonGeneral()
            ' Buttons are added only while Fichas is empty, so a second general setup cannot
            ' duplicate them. Their ids (1, 2, 4, 7, 6, 9) are the indices that FichaClick and the
            ' Select below handle.
            If Me.Fichas.TotalBotones = 0 Then
                Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)

                Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943658239), 2, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)

                Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943702805), 4, StringTable.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)

                ' The buttons for tabs 7 and 6 are added only for an existing record, so a new
                ' record never reaches the Tracker or Documentation preparation.
                If Not Me.Nuevo Then
                    Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943658789), 7, StringTable.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                    Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943647829), 6, StringTable.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                End If

                Call AppGlobals.AddToolStripButtonFor(CType(Me, frm_bsProductoServicio).Nombre, Me.Fichas, StringTable.GetString(-943658771), 9, StringTable.GetString(-943674868), String.Empty, 9, Nothing, Nothing, 1)
            End If

            Me.CheckBox1.Text = AppGlobals.Languages.MensajePantallaReferencia(CType(Me, frm_bsProductoServicio).Nombre, StringTable.GetString(-943666836), CInt(Me.TipoProducto), String.Empty)
            Me.Label7.Text = AppGlobals.Languages.MensajePantallaReferencia(CType(Me, frm_bsProductoServicio).Nombre, StringTable.GetString(-943692747), CInt(Me.TipoProducto), String.Empty)
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), CInt(Me.TipoProducto), String.Empty) & StringTable.GetString(-943711179)

            Call MostrarGuardar(False)
            ' Starts the currency control with the company's exchange-rate decimals. Its
            ' Modificado event is wired to FocusAfterModify below.
            CurrencyDisplay1.Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, _datosEmpresa.DecimalTipoCambio, False, True)
            accBoton.Tag = String.Empty
            Label18.Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 1)
            Label17.Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 2)
            Label16.Text = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943655415), 3)
            CType(Me.Campos(StringTable.GetString(-943658767)), DrataLor.Estructuras.celCampo).Mensaje.Longitud = 6
            Me.LockCheck.Visible = False
            ' The toolbar's button clicks are routed to BarraBotonClick through the EventHandler
            ' passed here.
            Call AppGlobals.BuildToolbar(Me.ToolBar, True, False, False, False, True, False, False, True, New EventHandler(AddressOf BarraBotonClick), False, False)
            ' Handlers are attached each time this branch runs. Captura1 and Captura3 share the
            ' selection, duplicate-check and line-validation handlers. All three grids share the
            ' modification, error and line-removal handlers.
            AddHandler GetCaptura1().BotonAplicado, AddressOf SelectGeneralOption
            AddHandler GetCaptura3().BotonAplicado, AddressOf SelectGeneralOption
            AddHandler GetCaptura1().CampoProcesando, AddressOf ValidateLineDuplicates
            AddHandler GetCaptura3().CampoProcesando, AddressOf ValidateLineDuplicates
            AddHandler GetCaptura1().LineaCompleta, AddressOf ValidateCurrentLine
            AddHandler GetCaptura3().LineaCompleta, AddressOf ValidateCurrentLine
            AddHandler GetCaptura1().CampoModificado, AddressOf MarkModifiedByControl
            AddHandler GetCaptura2().CampoModificado, AddressOf MarkModifiedByControl
            AddHandler GetCaptura3().CampoModificado, AddressOf MarkModifiedByControl
            AddHandler GetCaptura1().Errores, AddressOf ShowSystemMessage
            AddHandler GetCaptura2().Errores, AddressOf ShowSystemMessage
            AddHandler GetCaptura3().Errores, AddressOf ShowSystemMessage
            AddHandler GetCaptura1().QuitarLinea, AddressOf HandleLineChanged
            AddHandler GetCaptura2().QuitarLinea, AddressOf HandleLineChanged
            AddHandler GetCaptura3().QuitarLinea, AddressOf HandleLineChanged
            AddHandler GetCurrencyDisplay1().Modificado, AddressOf FocusAfterModify
            AddHandler GetActionButton().Click, AddressOf AlPulsarSeleccion
            ' All seven check boxes route changes to one handler, including LockCheck, which is
            ' hidden just above.
            AddHandler GetActiveCheck().CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler GetCheckBox1().CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler GetCheckBox2().CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler CheckBox3.CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler SaveCheck.CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler GetLockCheck().CheckedChanged, AddressOf UpdateModifyButtonState
            AddHandler GetDefaultCheck().CheckedChanged, AddressOf UpdateModifyButtonState

        Else
            ' The flag is set before any preparation runs, so each tab's content is built at most
            ' once per form instance.
            If Me.Fichas.BotonPreparado(Indice) Then Exit Sub
            Me.Fichas.BotonPreparado(Indice) = True

            Select Case Indice
                ' Tabs 1 and 2 prepare both Captura1 and Captura3, so opening either readies both
                ' grids. The field's length follows the company's purchase-cost decimals.
                Case 1, 2
                    CType(Me.Campos(StringTable.GetString(-943647600)), DrataLor.Estructuras.celCampo).Mensaje.Longitud = _datosEmpresa.DecimalCostosCompra
                    Call Me.PrepararCaptura(Captura1)
                    Call Me.PrepararCaptura(Captura3)
                Case 4
                    Call PrepararCaptura(Captura2)
                Case 6
                    Call Me.Documentation.Iniciar(My.Application.Info, Me.Empresa, DrataLor.Estructuras.dcTipoObjeto.Servicio)
                Case 7
                    ' Fills the tracker only while it has no buttons. Drawing is switched off
                    ' while MostrarMensaje runs and back on afterwards, then ButtonPanel is sent
                    ' behind the other controls.
                    If Me.Tracker.TotalBotones = 0 Then
                        Me.Tracker.LoadUnnamedGroup(Me.Empresa, Nothing)
                        Me.Tracker.Dibujar = False
                        Call MostrarMensaje(StringTable.GetString(-943658789), 1)
                        Me.Tracker.Dibujar = True
                        Me.ButtonPanel.SendToBack()
                    End If
            End Select

        End If

    End Sub

#End Region

#Region " Objetos del Formulario "

#Region " ToolBar "

    ''' <summary>
    ''' Filled by BuildToolbar during general setup, with its clicks going to BarraBotonClick.
    ''' </summary>
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip

#End Region

#Region " HeaderPanel "

    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel

#End Region

#Region " Documentación "

    ''' <summary>
    ''' Initialised for the Servicio type only when tab 6 is first opened, and focused on every
    ''' click of that tab.
    ''' </summary>
    Friend WithEvents Documentation As DrataLor.ocxDocumentacion

#End Region

#End Region

    Friend WithEvents ActiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PrintCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents RightPanel As System.Windows.Forms.Panel
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Only wired to UpdateModifyButtonState in the code shown.
    ''' </summary>
    Friend WithEvents SaveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Populated with an unnamed group the first time tab 7 is opened, and only while it has no
    ''' buttons.
    ''' </summary>
    Friend WithEvents Tracker As ButtonListPanel
    ''' <summary>
    ''' Hidden during general setup, yet its CheckedChanged event stays wired to
    ''' UpdateModifyButtonState.
    ''' </summary>
    Friend WithEvents LockCheck As System.Windows.Forms.CheckBox

End Class
