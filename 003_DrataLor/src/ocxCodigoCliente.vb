' User control for entering or picking a client or supplier code and its address, with an optional
' credit-status label. The resolved client id is stored in registro.Tag and the address id in
' labeld.Tag. Iniciar must run first, because only its application check sets Valido, and most
' public members do nothing until that flag is True. Key presses go from ProcessCmdKey to
' mostrarSeleccion. That method either resolves the typed code with a query or opens
' frmSeleccionGeneral and pumps messages until the form closes, while ProcesarSeleccion receives
' the choice. mmAcciones.Tag holds the name of the focused box, which decides whether an action
' targets the client or the address.
Imports MySql.Data.MySqlClient

Public Class ocxCodigoCliente
#Region " Inicializacion "
    Sub New()
        ' Styles are set before InitializeComponent so the child controls are created on a
        ' double-buffered surface that paints only in WM_PAINT.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        UpdateStyles()

        InitializeComponent()

    End Sub

    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoCliente As Estructuras.dcTipoObjeto, ByVal mBuscarDireccion As Boolean, ByVal mVerCredito As Boolean)
        Conexion = mConexion
        ' The check runs before any other setup; if it fails, mostrarMensajeErrorValidacion never
        ' returns and the rest of Iniciar never executes.
        ValidarAplicacion(mAplicacion)

        MostrarEstadoCredito = mVerCredito
        Empresa = mEmpresa
        mostrarSeleccionDireccion = mBuscarDireccion
        TipoCliente = mTipoCliente

        'Apariencia del Panel
        registro.BackColor = Color.White
        labeld.BackColor = Color.White

        labeld.Visible = mBuscarDireccion
        ' labelr stays hidden until CargarEstadoCredito shows it, and razon (the address link)
        ' appears only when address selection is enabled.
        labelr.Visible = False
        razon.Visible = mBuscarDireccion
        razon.Text = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884982886), ResourceStringDecoder.GetString(1885002049), 1, String.Empty)

        ' The action button stays hidden until a text box gains focus and TrackFocusedControl
        ' positions it.
        mmAcciones.Visible = False

        ' Layout reads mostrarSeleccionDireccion, so this call must follow the assignment made a
        ' few lines above.
        OrganizarControles()

        UiHelpers.ResetControl(Me)
    End Sub

    ''' <summary>
    ''' Set to True only at the end of ValidarAplicacion; while it is False, getters return 0, empty
    ''' or False and setters exit without changes.
    ''' </summary>
    Dim Valido As Boolean = False

#End Region

#Region " Eventos "
    ''' <summary>
    ''' AccionTeclado is True when the client was resolved from typed text, and False when it was
    ''' picked in the selection form.
    ''' </summary>
    Public Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)
    Public Event ModificadoSimple(ByVal sender As Object)
    ''' <summary>
    ''' Raised with False while a child selection or address form is open and with True afterwards,
    ''' so the host can disable its own controls meanwhile.
    ''' </summary>
    Public Event GeneralHabilitado(ByVal Valor As Boolean)
#End Region

#Region " Filtros de Busqueda "
    Private AplFiltroGeneral As String
    ''' <summary>
    ''' The stored text is passed as the filter argument when the client or supplier selection form
    ''' is loaded; it is ignored before validation.
    ''' </summary>
    Public WriteOnly Property AplicarFiltroGeneral() As String
        Set(ByVal Value As String)
            If Valido = False Then Exit Property
            AplFiltroGeneral = Value
        End Set
    End Property
#End Region

#Region " Variables Privadas "
    Private Conexion As clsConexion
    Private Empresa As Long
    Private TipoCliente As Estructuras.dcTipoObjeto
    Private mostrarSeleccionDireccion As Boolean
    Private mostrarSeleccionCodigo As Boolean = True
    ''' <summary>
    ''' A value of 1 makes Fiscal return True and replaces the address text with a fixed padded
    ''' label; CargarDireccion and the IndiceDireccion setter assign it.
    ''' </summary>
    Private MetodoFiscal As Byte
#End Region

#Region " Check Properties "
    ''' <summary>
    ''' The credit fields below are filled by the IndiceCliente setter and read by
    ''' CargarEstadoCredito.
    ''' </summary>
    Private MostrarEstadoCredito As Boolean = False
    Private Regime As Byte = 0
    Private mCreditoDolares As Decimal
    Private CreditoPesos As Decimal
    Private plazo As Integer = 0
    Private Sub ValidarAplicacion(ByVal Valor As Object)
        ' The caller passes its AssemblyInfo as Object, and the implicit conversion here relies on
        ' that type.
        Dim mApp As ApplicationServices.AssemblyInfo = Valor

        ' The assembly name must match one of six accepted values; each later check covers
        ' version, company and trademark, and every failure passes its own code, 30 to 33.
        If mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947680) And mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947694) And mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947709) And
            mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947665) And mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947616) And mApp.AssemblyName <> ResourceStringDecoder.GetString(1884947631) Then mostrarMensajeErrorValidacion(30) : Return

        If mApp.Version.Major <> 4 And mApp.Version.Minor <> 0 Then mostrarMensajeErrorValidacion(31) : Return

        If mApp.CompanyName <> ResourceStringDecoder.GetString(1884947467) Then mostrarMensajeErrorValidacion(32) : Return
        If mApp.Trademark <> ResourceStringDecoder.GetString(1884947909) Then mostrarMensajeErrorValidacion(33) : Return

        mApp = Nothing
        ' Valido becomes True only when every check above passes.
        Valido = True
    End Sub
    Private Sub mostrarMensajeErrorValidacion(ByVal mValidacionVersion As Long)
        ' The numeric code is shown, and then the empty loop below keeps the calling thread from
        ' ever returning.
        MsgBox(CStr(mValidacionVersion))

        Do While True
        Loop

    End Sub

#End Region

#Region " Codigo Cliente "
    ''' <summary>
    ''' Places the boxes left to right with 6-pixel gaps plus room for the action button. Example:
    ''' registro width 80 and mmAcciones width 20 give labeld.Left = 106; with labeld width 150,
    ''' razon.Left = 106 + 150 + 6 + 20 = 282.
    ''' </summary>
    Private Sub OrganizarControles()
        If mostrarSeleccionCodigo Then
            labeld.Left = registro.Width + 6 + mmAcciones.Width
        Else
            labeld.Left = 0
        End If
        razon.Left = labeld.Left + labeld.Width + 6 + mmAcciones.Width

        ' The credit label follows the address link when addresses are shown, otherwise it sits
        ' just after the code box.
        If mostrarSeleccionDireccion Then
            labelr.Left = razon.Left + razon.Width + 6
        Else
            labelr.Left = registro.Left + registro.Width + 6 + mmAcciones.Width
        End If

        Me.Size = Panel1.PreferredSize
    End Sub

    Private Sub mmAcciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmAcciones.Click
        ' A button click always opens the selection form without first trying to resolve the typed
        ' text.
        Select Case CStr(mmAcciones.Tag)
            Case "registro" : mostrarSeleccion(False)
            Case "labeld" : mostrarSeleccion(False)
        End Select
    End Sub

    ''' <summary>
    ''' mmAcciones.Tag picks the target: Tipo 1 for the client code, Tipo 2 for the address. A
    ''' read-only code box does nothing, and a read-only address box only raises ModificadoSimple.
    ''' With mValidarValor set, a typed code is resolved by query first, and the form opens only
    ''' when the code is empty or unmatched.
    ''' </summary>
    Private Sub mostrarSeleccion(ByVal mValidarValor As Boolean)
        Dim Tipo As Integer

        Select Case CStr(mmAcciones.Tag)
            Case "registro"
                If registro.ReadOnly Then Return
                Tipo = 1
            Case "labeld"
                If labeld.ReadOnly Then
                    RaiseEvent ModificadoSimple(Me)
                    Return
                End If
                Tipo = 2
            Case Else
                Return
        End Select

        If mValidarValor Then
            Select Case Tipo
                Case 1
                    ' The code is normalised to trimmed uppercase, the same form CodigoCliente
                    ' returns, and it is escaped before being joined into the query text.
                    registro.Text = registro.Text.Trim.ToUpper
                    If registro.Text.Length > 0 Then
                        Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885002065) & MySqlHelper.EscapeString(registro.Text) & ResourceStringDecoder.GetString(1884970100) & CStr(IIf(TipoCliente = Estructuras.dcTipoObjeto.Cliente, ResourceStringDecoder.GetString(1885001435), ResourceStringDecoder.GetString(1885001387))) & ResourceStringDecoder.GetString(1885001403) & Empresa, True)
                            If mTabla.Rows.Count > 0 Then
                                With mTabla.Rows(0)
                                    ' The previous id is compared so the default address reloads
                                    ' only when the client actually changes; re-entering the same
                                    ' code keeps the chosen address.
                                    Dim Anterior As Long = CLng(registro.Tag)
                                    registro.Tag = CLng(.Item(ResourceStringDecoder.GetString(1884947148)))
                                    If Anterior <> CLng(.Item(ResourceStringDecoder.GetString(1884947148))) Then CargarDireccion()

                                    labelrs.Text = SecurityProbe.DecodeText(CStr(.Item(ResourceStringDecoder.GetString(1884949251))))
                                    Me.Size = Panel1.PreferredSize

                                    RaiseEvent Modificado(Me, mValidarValor)
                                    ' An early return skips the selection form once the code
                                    ' resolves.
                                    Return
                                End With
                            End If
                        End Using
                    End If
                Case 2
                    ' Address selection needs a client; with a client set it falls through to the
                    ' address form, because typed addresses are not resolved.
                    If CLng(registro.Tag) = 0 Then Return
            End Select
        End If

        ' The form is shown modeless and then waited on by a DoEvents and Sleep(10) loop until
        ' Abierto turns False. This lets ProcesarSeleccion run while the form is open; Using
        ' disposes the form afterwards.
        Using Seleccion As New frmSeleccionGeneral
            With Seleccion
                Select Case Tipo
                    Case 1
                        Select Case TipoCliente
                            Case Estructuras.dcTipoObjeto.Cliente
                                .Cargar(Estructuras.tsgTipoSeleccion.Clientes, Empresa, 0, CLng(registro.Tag), True, 1, AplFiltroGeneral, 0, String.Empty, String.Empty, Nothing, False, Nothing)
                            Case Estructuras.dcTipoObjeto.Proveedor
                                .Cargar(Estructuras.tsgTipoSeleccion.Proveedores, Empresa, 0, CLng(registro.Tag), True, 1, AplFiltroGeneral, 0, String.Empty, String.Empty, Nothing, False, Nothing)
                        End Select
                    Case 2
                        ' The address filter is built from the current client id, so the list is
                        ' limited to that client's addresses.
                        .Cargar(Estructuras.tsgTipoSeleccion.Direcciones, Empresa, 0, CLng(labeld.Tag), True, 2, ResourceStringDecoder.GetString(1884960116) & CStr(CLng(registro.Tag)), 0, String.Empty, String.Empty, Nothing, False, Nothing)
                End Select

                ' The handler is attached only for the lifetime of this form instance and detached
                ' after the wait loop.
                AddHandler Seleccion.Seleccionados, AddressOf ProcesarSeleccion
                AppUtilities.CenterFormOver(Me.FindForm, Seleccion)
                .Show(Me.FindForm)

                RaiseEvent GeneralHabilitado(False)
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                Loop
                RaiseEvent GeneralHabilitado(True)

                RemoveHandler Seleccion.Seleccionados, AddressOf ProcesarSeleccion

                Select Case Tipo
                    Case 1
                        ' If no client is chosen after the form closes, a timer returns focus to
                        ' the code box.
                        If CLng(registro.Tag) = 0 Then AppUtilities.StartFocusTimer(registro, False)
                End Select
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Callback from the selection form. Tipo echoes the value given to Cargar (1 for client, 2 for
    ''' address), only the first selected value is used, and an empty collection changes nothing.
    ''' </summary>
    Private Sub ProcesarSeleccion(ByVal Indice As Long, ByVal Tipo As Integer, ByVal Valores As Collection, ByRef Cancelar As Boolean)
        If Valores.Count = 0 Then Exit Sub

        Dim Valor As Estructuras.celValores = Valores(1)

        Select Case Tipo
            Case 1
                Dim Anterior As Long = CLng(registro.Tag)
                registro.Tag = Valor.Indice
                ' The code text and the default address are refreshed only when the id differs. A
                ' blank code is replaced by a fixed text, so TieneCodigoCliente still reports
                ' True.
                If Anterior <> Valor.Indice Then
                    registro.Text = Valor(1)
                    If registro.Text.Length = 0 Then registro.Text = ResourceStringDecoder.GetString(1885001359)
                    CargarDireccion()
                End If
                labelrs.Text = Valor(2)
                Me.Size = Panel1.PreferredSize

                RaiseEvent GeneralHabilitado(True)
                RaiseEvent Modificado(Me, False)
            Case 2
                Dim Anterior As Long = CLng(labeld.Tag)
                labeld.Tag = Valor.Indice
                labeld.Text = Valor(1)
                Me.Size = Panel1.PreferredSize

                RaiseEvent GeneralHabilitado(True)
                RaiseEvent ModificadoSimple(Me)
        End Select

        Valor = Nothing
    End Sub
#End Region

#Region " Codigo Cliente "
    ''' <summary>
    ''' Get returns the stored client id, 0 when none. Set loads that client's regime, credit
    ''' limits, term, code and name. An unknown id clears the client and address and hides the
    ''' credit label.
    ''' </summary>
    Public Property IndiceCliente() As Long
        Get
            If Valido = False Then Return 0
            Return registro.Tag
        End Get
        Set(ByVal Value As Long)
            If Valido = False Then Exit Property
            Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885001314) & Value, True)
                If mTabla.Rows.Count > 0 Then
                    registro.Tag = Value
                    With mTabla.Rows(0)
                        Me.Regime = .Item(ResourceStringDecoder.GetString(1884950311))
                        Me.CreditoPesos = .Item(ResourceStringDecoder.GetString(1884949393))
                        Me.mCreditoDolares = .Item(ResourceStringDecoder.GetString(1884957554))
                        Me.plazo = .Item(ResourceStringDecoder.GetString(1885001250))

                        registro.Text = .Item(ResourceStringDecoder.GetString(1884949261))
                        labelrs.Text = SecurityProbe.DecodeText(mTabla.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))

                        ' The default address loads only when no address id is set, so an address
                        ' id already in labeld.Tag is kept.
                        If CLng(labeld.Tag) = 0 Then CargarDireccion()
                        ' Credit status is computed with no additional amount.
                        If MostrarEstadoCredito Then CargarEstadoCredito(0)

                        OrganizarControles()
                    End With
                Else
                    labelrs.Text = String.Empty
                    registro.Tag = 0
                    registro.Text = String.Empty
                    labeld.Tag = 0
                    labeld.Text = String.Empty
                    labelr.Hide()

                    Me.Size = Panel1.PreferredSize
                End If
            End Using
        End Set
    End Property

#End Region

#Region " Direccion "
    ''' <summary>
    ''' Unlike most members, this setter is not gated by Valido; it toggles the address box and
    ''' link, then re-lays out the control.
    ''' </summary>
    Public Property MostrarDireccion() As Boolean
        Get
            Return mostrarSeleccionDireccion
        End Get
        Set(ByVal Value As Boolean)
            mostrarSeleccionDireccion = Value

            labeld.Visible = mostrarSeleccionDireccion

            razon.Visible = mostrarSeleccionDireccion

            OrganizarControles()
        End Set
    End Property
    ''' <summary>
    ''' Setting 0 reloads the current client's default address. A nonzero id is looked up directly;
    ''' an unknown id falls back to the fixed padded text with MetodoFiscal = 1.
    ''' </summary>
    Public Property IndiceDireccion() As Long
        Get
            If Valido = False Then Return 0
            Return labeld.Tag
        End Get
        Set(ByVal Value As Long)
            If Valido = False Then Return

            If Value = 0 Then
                CargarDireccion()
            Else
                Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885001260) & Value, True)
                    If mTabla.Rows.Count > 0 Then
                        labeld.Tag = Value
                        Me.MetodoFiscal = mTabla.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))
                        If MetodoFiscal = 1 Then
                            labeld.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 28)
                        Else
                            labeld.Text = SecurityProbe.DecodeText(mTabla.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))
                        End If
                    Else
                        labeld.Tag = 0
                        labeld.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 28)
                        Me.MetodoFiscal = 1
                    End If
                End Using
            End If
        End Set
    End Property
    ''' <summary>
    ''' Codigo and Domicilio set border and editability per box, and the action button is hidden if
    ''' either is read-only. TrackFocusedControl re-shows it on the next focus only for an editable
    ''' box.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Codigo As Boolean, ByVal Domicilio As Boolean)

        'Cambiamos el BorderStyle a los controles
        registro.BorderStyle = IIf(Codigo, BorderStyle.FixedSingle, BorderStyle.None)
        labeld.BorderStyle = IIf(Domicilio, BorderStyle.FixedSingle, BorderStyle.None)

        'Establecemos el modo de solo lectura
        AppUtilities.SetControlReadOnly(registro, Not Codigo)
        AppUtilities.SetControlReadOnly(labeld, Not Domicilio)

        If Codigo = False Or Domicilio = False Then mmAcciones.Visible = False

    End Sub
#End Region

#Region " Eventos (Foco) "
    ''' <summary>
    ''' Records the focused box's name in mmAcciones.Tag for mostrarSeleccion and ProcessCmdKey. The
    ''' TextBox cast relies on only registro and labeld reaching here through their Enter handler.
    ''' Nothing focused hides the button.
    ''' </summary>
    Private Sub TrackFocusedControl(ByVal mControl As Control)
        'Si no es valido la funcion no es ejecutada
        If Valido = False Then Exit Sub

        If mControl Is Nothing Then
            mmAcciones.Hide()
            Me.Size = Panel1.PreferredSize
            Exit Sub
        End If

        mmAcciones.Visible = Not (CType(mControl, TextBox).ReadOnly)
        mmAcciones.Left = mControl.Left + mControl.Width + 3
        mmAcciones.Tag = mControl.Name

        Me.Size = Panel1.PreferredSize

        ' Clears the required-field colour that marcarControlRequerido may have applied.
        registro.BackColor = Color.White
        labeld.BackColor = Color.White
    End Sub
    Private Sub Me_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        marcarControlRequerido()
    End Sub
    ''' <summary>
    ''' On leaving the control, a missing client id paints the code box in the required-field colour
    ''' and hides the action button.
    ''' </summary>
    Private Sub marcarControlRequerido()
        If CLng(registro.Tag) = 0 Then registro.BackColor = AppUtilities.Colors.CampoRequerido(False)

        mmAcciones.Visible = False
        Me.Size = Panel1.PreferredSize
    End Sub
#End Region

    ''' <summary>
    ''' 256 and 260 are the Win32 WM_KEYDOWN and WM_SYSKEYDOWN messages. Enter always resolves the
    ''' typed code and consumes the key; F3 opens the form without resolving and still passes the
    ''' key on.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Si se pulso Enter, F3 o Tab (con valor vacio) se muestra el formulario de seleccion que corresponda
        If (msg.Msg = 256 Or msg.Msg = 260) Then
            Select Case keyData
                Case Keys.Return
                    mostrarSeleccion(True) : Return True
                Case Keys.Tab
                    ' Tab is intercepted while the client is still 0, or while the shown address
                    ' box has focus with no address; after one address lookup focus moves on.
                    If (CLng(registro.Tag) = 0 = True) Or (mostrarSeleccionDireccion And CStr(mmAcciones.Tag) = "labeld" And CLng(labeld.Tag) = 0 = True) Then
                        mostrarSeleccion(True)
                        ' Example: on the code box with id 0, the lookup runs; if the id is still
                        ' 0, True is returned and focus stays. On the address box with a client
                        ' set, the key reaches the base class and focus moves on.
                        If CLng(registro.Tag) = 0 Or CStr(mmAcciones.Tag) <> "labeld" Then Return True
                    End If
                Case Keys.F3
                    mostrarSeleccion(False)
            End Select

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub registro_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles registro.Enter, labeld.Enter
        ' Shared by both boxes; ActiveControl is the box just entered.
        TrackFocusedControl(ActiveControl)
    End Sub
    Private Sub registro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles registro.GotFocus, labeld.GotFocus
        Dim Control As TextBox = sender

        ' Read-only boxes keep their caret as is; only editable ones select all their text.
        If Control.ReadOnly = True Then Exit Sub
        'Seleccionamos todo el texto que contenga el control
        Control.SelectAll()
    End Sub
    ''' <summary>
    ''' Returns the typed text normalised as the lookup does, whether or not it resolved to a
    ''' client.
    ''' </summary>
    Public ReadOnly Property CodigoCliente() As String
        Get
            If Valido = False Then Return String.Empty

            Dim cod As String = registro.Text.Trim.ToUpper
            Return cod
        End Get
    End Property
    Private Sub ocxCodigoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The control always sizes itself to the panel's preferred size, overriding any size set
        ' by the host.
        Me.Size = Panel1.PreferredSize
    End Sub

    ''' <summary>
    ''' Loads the client's address using registro.Tag and sets the fiscal method, display text and
    ''' address id. With no row, the address text and id are cleared.
    ''' </summary>
    Private Sub CargarDireccion()
        Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885001240) & CLng(registro.Tag) & ResourceStringDecoder.GetString(1884952060), True)
            If mTabla.Rows.Count > 0 Then
                With mTabla.Rows(0)
                    Me.MetodoFiscal = .Item(ResourceStringDecoder.GetString(1884948583))
                    If MetodoFiscal = 1 Then
                        labeld.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 28)
                    Else
                        labeld.Text = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949251)))
                    End If
                    labeld.Tag = CLng(.Item(ResourceStringDecoder.GetString(1884948574)))
                End With
            Else
                labeld.Text = String.Empty
                labeld.Tag = 0
            End If
        End Using
    End Sub

    Public ReadOnly Property Fiscal() As Boolean
        Get
            If Valido = False Then Return False
            Return Me.MetodoFiscal = 1
        End Get
    End Property

    ''' <summary>
    ''' Checks the text, not the id, so a typed but unresolved code also counts.
    ''' </summary>
    Public ReadOnly Property TieneCodigoCliente() As Boolean
        Get
            If Valido = False Then Return False
            If registro.Text.Length > 0 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the displayed address text, which may be the fixed padded label rather than an
    ''' address name.
    ''' </summary>
    Public ReadOnly Property Sucursal() As String
        Get
            If Valido = False Then Return String.Empty
            Return labeld.Text
        End Get
    End Property

    Private Sub razon_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles razon.MouseEnter
        AppUtilities.SetControlColors(sender, True)
    End Sub

    Private Sub razon_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles razon.MouseLeave
        AppUtilities.SetControlColors(sender, False)
    End Sub

    Private Sub razon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles razon.Click
        ' The address form opens only when an address id is set.
        If IndiceDireccion = 0 Then Exit Sub

        RaiseEvent GeneralHabilitado(True)

        Using Direccion As New frmDireccionCliente
            With Direccion
                .Cargar(IndiceCliente, IndiceDireccion, Empresa)
                AppUtilities.CenterFormOver(Me.FindForm, Direccion)
                ' The same modeless wait as in mostrarSeleccion, but the sleep interval comes from
                ' AppUtilities.SessionNumber.
                .Show(Me.FindForm)

                RaiseEvent GeneralHabilitado(False)
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppUtilities.SessionNumber)
                Loop
                RaiseEvent GeneralHabilitado(True)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Only regime 4 checks limits: the outstanding amount plus Adicional is compared against
    ''' mCreditoDolares, then CreditoPesos, then plazo against overdue days, and the first exceeded
    ''' limit denies. Example: limit 1000, balance 900, Adicional 150 gives 1000 &lt; 1050, so
    ''' denied. Other regimes show an empty message in the authorised colour.
    ''' </summary>
    Public Sub CargarEstadoCredito(ByVal Adicional As Decimal)
        If MostrarEstadoCredito = False Then Exit Sub

        Dim Mensaje As String = String.Empty
        Dim ColorFondo As Color = AppUtilities.Colors.ProcesoAutorizado(False)
        Dim ColorTexto As Color = Color.Black
        Dim Descripcion As String = DataQueries.FormatLongMessage(TipoCliente)

        Select Case Regime
            Case 1
                Mensaje = Descripcion & ResourceStringDecoder.GetString(1885001695)
                ColorFondo = AppUtilities.Colors.ProcesoDenegado(False)
            Case 2
                Mensaje = ResourceStringDecoder.GetString(1885001649)
                ColorFondo = AppUtilities.Colors.ProcesoEnRevision(False)
            Case 3
                Mensaje = Descripcion & ResourceStringDecoder.GetString(1885001604)
            Case 4
                If mCreditoDolares < DataQueries.GetDocumentBalance(Conexion, Empresa, CLng(registro.Tag), 2) + Adicional Then
                    Mensaje = ResourceStringDecoder.GetString(1885001618)
                    ColorFondo = AppUtilities.Colors.ProcesoDenegado(False)
                ElseIf CreditoPesos < DataQueries.GetRoundedAmountById(Conexion, Empresa, CLng(registro.Tag), 2) + Adicional Then
                    Mensaje = ResourceStringDecoder.GetString(1885001583)
                    ColorFondo = AppUtilities.Colors.ProcesoDenegado(False)
                ElseIf plazo < DataQueries.GetDaysOverdue(Conexion, Empresa, CLng(registro.Tag)) Then
                    Mensaje = ResourceStringDecoder.GetString(1885001540)
                    ColorFondo = AppUtilities.Colors.ProcesoDenegado(False)
                Else
                    Mensaje = Descripcion & ResourceStringDecoder.GetString(1885001604)
                End If
        End Select

        labelr.Text = Mensaje
        labelr.ForeColor = ColorTexto
        labelr.BackColor = ColorFondo
        labelr.Show()
    End Sub

    ''' <summary>
    ''' Runs a query on every read; nothing is cached.
    ''' </summary>
    Public ReadOnly Property RazonSocial() As String
        Get
            If Valido = False Then Return String.Empty
            If IndiceCliente = 0 Then Return String.Empty

            Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885001504) & IndiceCliente, True)
                Return SecurityProbe.DecodeText(mTabla.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Also queried on every read, independently of RazonSocial.
    ''' </summary>
    Public ReadOnly Property NombreComercial() As String
        Get
            If Valido = False Then Return String.Empty
            If IndiceCliente = 0 Then Return String.Empty

            Using mTabla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1885001479) & IndiceCliente, True)
                Return SecurityProbe.DecodeText(mTabla.Rows(0).Item(ResourceStringDecoder.GetString(1884948583)))
            End Using
        End Get
    End Property

    Public WriteOnly Property MostrarRazonSocial() As Boolean
        Set(ByVal Value As Boolean)
            If Valido = False Then Exit Property
            labelrs.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Hiding the code box sets labeld.Left to 0 through OrganizarControles.
    ''' </summary>
    Public WriteOnly Property MostrarSeleccionCliente() As Boolean
        Set(ByVal Value As Boolean)
            If Valido = False Then Exit Property
            registro.Visible = Value
            mostrarSeleccionCodigo = Value
            OrganizarControles()
        End Set
    End Property

    ''' <summary>
    ''' Focus goes to the address box once a client exists, otherwise to the code box, by way of a
    ''' timer.
    ''' </summary>
    Public Sub DarFoco()
        If IndiceCliente > 0 Then
            AppUtilities.StartFocusTimer(labeld, False)
        Else
            AppUtilities.StartFocusTimer(registro, False)
        End If
    End Sub
End Class
