' Currency picker user control. Once Iniciar has passed the caller's assembly check and stored the
' connection and company, IndiceMoneda loads a currency row from the database. It then fills the
' code text, the flag, the exchange rate and the name forms, and switches between a read-only
' label and an editable box for the rate. The selection dialog, opened from the button or by
' Enter, F3 or Tab, writes back through the same property, and Modificado tells the host that the
' currency or rate changed. The mHab flag gates most members, so Iniciar must run before the
' property or the rate are used.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Partial Public Class ocxMostrarMoneda

    ''' <summary>
    ''' Set only when every check in Iniciando passes; while False, IndiceMoneda ignores writes and
    ''' returns 0, as does TipoCambio.
    ''' </summary>
    Private mHab As Boolean = False
    Private mEmpresa As Long
    Private mDecimales As Integer
    ''' <summary>
    ''' Rate rounded to 6 decimals when loaded, or as parsed from txtTexto after manual editing.
    ''' </summary>
    Private mtipocambio As Decimal
    Private mPlural As String
    Private mSingular As String
    Private mFinal As String
    ''' <summary>
    ''' When True and the currency is not the principal one, the editable box replaces the label.
    ''' </summary>
    Private mAjusteManual As Boolean
    Private mMonPrin As Boolean
    Private mMostrarTipoCambioActual As Boolean
    Public Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)
    Public Event GeneralHabilitado(ByVal Valor As Boolean)
    Private rCon As clsConexion

    Public Sub New()

        ' Double-buffered user painting reduces flicker, since the control resizes itself to its
        ' panel after most changes.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Must be called before any other member: it validates the caller first, then stores the
    ''' company and display options.
    ''' </summary>
    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mDecimales As Integer, ByVal mAjusteManual As Boolean, Optional ByVal mMostrarTipoCambioActual As Boolean = True)

        Me.rCon = mConexion

        ' The object is used as an AssemblyInfo, so callers pass their application's info object;
        ' a failed check never returns.
        Iniciando(mAplicacion)

        Me.mEmpresa = mEmpresa
        Me.mDecimales = mDecimales
        ' Fewer than four decimals are raised to four, e.g. 2 becomes 4, so rates always show at
        ' least four places.
        If Me.mDecimales < 4 Then Me.mDecimales = 4
        Me.mAjusteManual = mAjusteManual
        Me.mMostrarTipoCambioActual = mMostrarTipoCambioActual

        ' Initial layout before any currency is loaded; IndiceMoneda recomputes it for each
        ' currency.
        If mAjusteManual Then
            txtTexto.Visible = True
            lblTexto.Visible = False
        Else
            txtTexto.Visible = False
            lblTexto.Visible = mMostrarTipoCambioActual
        End If

        txtMon.BackColor = Color.White
        txtTexto.BackColor = Color.White
        lblTexto.BackColor = Color.Transparent

        ' Default flag from a fixed key, shown until a currency sets its own.
        picBandera.Image = AppUtilities.GetFlagIcons().Images(ResourceStringDecoder.GetString(1884950037))
        UiHelpers.ResetControl(Me)

    End Sub

    Private Sub Iniciando(ByVal mAplicacion As Object)

        Dim AssInfo As AssemblyInfo = mAplicacion

        ' The assembly name must match one of ten fixed names; then version, company and trademark
        ' are checked in turn, each failure giving its own code.
        If Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947680) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947694) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947709) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947665) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947616) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947584) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947595) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947606) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947553) And Not AssInfo.AssemblyName = ResourceStringDecoder.GetString(1884947519) Then
            LicenciaIncorrecta(54)
        ElseIf (Not AssInfo.Version.Major = 4) And (Not AssInfo.Version.Minor = 0) Then
            LicenciaIncorrecta(55)
        ElseIf Not AssInfo.CompanyName = ResourceStringDecoder.GetString(1884947467) Then
            LicenciaIncorrecta(56)
        ElseIf Not AssInfo.Trademark = ResourceStringDecoder.GetString(1884947909) Then
            LicenciaIncorrecta(57)
        Else
            AssInfo = Nothing
            mHab = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the numeric code, then spins forever on the calling thread, so the host cannot go on.
    ''' </summary>
    Private Sub LicenciaIncorrecta(ByVal Codigo As Long)

        MsgBox(CStr(Codigo))
        Do While True
        Loop

    End Sub

    Private Sub btnCambiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCambiar.Click
        Me.SeleccionarCambio(False)
    End Sub

    Private Sub SeleccionarCambio(ByVal AccionTeclado As Boolean)

        ' A read-only currency box means the currency is locked, so no dialog opens.
        If txtMon.ReadOnly Then Exit Sub

        If AccionTeclado Then
            RaiseEvent Modificado(Me, AccionTeclado)
        Else
            ' The dialog is shown modeless and the loop pumps messages every 10 ms until it
            ' closes, which lets its Seleccionados event reach GeneralSeleccionados while this
            ' method waits.
            Using frmSeleccion As New frmSeleccionGeneral
                With frmSeleccion
                    ' The current Tag is passed as the preselected currency.
                    .Cargar(Estructuras.tsgTipoSeleccion.Monedas, mEmpresa, 0, CLng(txtMon.Tag), True, 0, "", Me.mDecimales, "", "", Nothing, False, Nothing)
                    AddHandler frmSeleccion.Seleccionados, AddressOf GeneralSeleccionados
                    AppUtilities.CenterFormOver(Me.FindForm, frmSeleccion)
                    .Show(Me.FindForm)
                    ' GeneralHabilitado(False) lets the host disable itself while the dialog is
                    ' open; True is raised after the loop.
                    RaiseEvent GeneralHabilitado(False)
                    While .Abierto
                        Application.DoEvents()
                        Threading.Thread.Sleep(10)
                    End While
                    RaiseEvent GeneralHabilitado(True)
                    RemoveHandler frmSeleccion.Seleccionados, AddressOf GeneralSeleccionados
                    ' If no currency is set yet after the dialog closes, focus goes back to the
                    ' currency box.
                    If CLng(Me.txtMon.Tag) = 0 Then AppUtilities.StartFocusTimer(Me.txtMon, False)
                End With
            End Using
        End If

    End Sub

    Private Sub GeneralSeleccionados(ByVal idCodigoIncidencia As Long, ByVal idTipoSeleccion As Integer, ByVal Seleccion As Collection, ByRef Aceptado As Boolean)

        ' An empty selection leaves the current currency untouched.
        If Seleccion.Count = 0 Then Exit Sub
        ' Only the first selected item is used; the 0 argument makes the property take the stored
        ' rate.
        IndiceMoneda(0) = CType(Seleccion(1), Estructuras.celValores).Indice
        RaiseEvent GeneralHabilitado(True)
        RaiseEvent Modificado(Me, False)

    End Sub

    ''' <summary>
    ''' The optional argument overrides the stored exchange rate; 0 means use the rate from the
    ''' database.
    ''' </summary>
    Public Property IndiceMoneda(Optional ByVal intTipoCambio As Decimal = 0) As Long
        Get
            ' Nothing for a Long is 0, so a disabled control reports no currency.
            If Not mHab Then Return Nothing
            Return Me.txtMon.Tag
        End Get
        Set(ByVal Valor As Long)
            If Not mHab Then Exit Property
            ' 0 asks for the company default: the first row of a company query supplies the index,
            ' so that query must return a row.
            If Valor = 0 Then
                Using dtsMonedas As DataTable = rCon.Consultar(ResourceStringDecoder.GetString(1885026047) & CStr(Me.mEmpresa) & ResourceStringDecoder.GetString(1885025980), True)
                    Valor = dtsMonedas.Rows(0).Item(ResourceStringDecoder.GetString(1884948574))
                End Using
            End If
            Using dtsMonedas As DataTable = rCon.Consultar(ResourceStringDecoder.GetString(1885025935) & CStr(Valor), True)
                ' An unknown index changes nothing; the Tag, texts and rate keep their previous
                ' values.
                If dtsMonedas.Rows.Count > 0 Then
                    Me.txtMon.Tag = Valor
                    With dtsMonedas.Rows(0)
                        If intTipoCambio = 0 Then
                            ' For example, a stored 17.12345678 becomes 17.123457.
                            Me.mtipocambio = Decimal.Round(CDec(.Item(ResourceStringDecoder.GetString(1884949261))), 6)
                        Else
                            Me.mtipocambio = Decimal.Round(intTipoCambio, 6)
                        End If
                        mSingular = .Item(ResourceStringDecoder.GetString(1884948660))
                        mPlural = .Item(ResourceStringDecoder.GetString(1884948593))
                        mFinal = .Item(ResourceStringDecoder.GetString(1884952821))
                        ' The code text joins two columns with a fixed separator.
                        Me.txtMon.Text = CStr(.Item(ResourceStringDecoder.GetString(1884948583))) & ResourceStringDecoder.GetString(1884968693) & CStr(.Item(ResourceStringDecoder.GetString(1884949251)))
                        Me.picBandera.Image = AppUtilities.Icons.IconosBandera.Images.Item(CStr(dtsMonedas.Rows(0).Item(ResourceStringDecoder.GetString(1884952096))))
                        Me.lblTexto.Text = AppUtilities.FormatFieldValue(Me.mtipocambio, Estructuras.tvTipoCampo.Moneda, Me.mDecimales, True, False)
                        Me.txtTexto.Text = AppUtilities.FormatFieldValue(Me.mtipocambio, Estructuras.tvTipoCampo.Moneda, Me.mDecimales, True, False)
                        ' A flag column equal to 1 marks the principal currency, whose rate box
                        ' stays hidden even with manual adjustment on.
                        mMonPrin = CByte(.Item(ResourceStringDecoder.GetString(1884949425))) = 1
                        If CByte(.Item(ResourceStringDecoder.GetString(1884949425))) = 1 Then
                            txtTexto.Visible = False
                            lblTexto.Visible = mMostrarTipoCambioActual
                        Else
                            If mAjusteManual Then
                                txtTexto.Visible = True
                                lblTexto.Visible = False
                            Else
                                txtTexto.Visible = False
                                lblTexto.Visible = mMostrarTipoCambioActual
                            End If
                        End If
                        ' Size follows the panel's preferred size after the contents change.
                        Me.Size = Me.pnlMon.PreferredSize
                    End With
                End If
            End Using
        End Set
    End Property

    Public Sub MostrarGuardar(ByVal Valor As Boolean)

        ' Locking also hides the button; unlocking does not show it here, EnterPersonalizado does
        ' when the control gets focus.
        AppUtilities.SetControlReadOnly(Me.txtMon, Not Valor)
        If Not Valor Then Me.btnCambiar.Visible = False

    End Sub

    Public Sub PermitirCambiarTipoCambio(ByVal Valor As Boolean)

        ' Only the read-only state changes; whether the box is visible still depends on manual
        ' adjustment and the principal flag.
        Me.txtTexto.ReadOnly = Not Valor

    End Sub

    Private Sub ocxMostrarMoneda_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        EnterPersonalizado()

    End Sub


    Private Sub EnterPersonalizado()

        If Not mHab Then Exit Sub

        ' While editable, the button shows and the rate moves to x=200 to make room; when locked,
        ' the rate takes the button's place.
        btnCambiar.Visible = Not txtMon.ReadOnly
        lblTexto.Left = IIf(Not txtMon.ReadOnly, 200, btnCambiar.Left)
        txtTexto.Left = IIf(Not txtMon.ReadOnly, 200, btnCambiar.Left)
        Me.Size = Me.pnlMon.PreferredSize
        AppUtilities.StartFocusTimer(Me.txtMon, False)

    End Sub

    Private Sub ocxMostrarMoneda_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        LeaveWhidSeleccion()

    End Sub

    Private Sub LeaveWhidSeleccion()

        ' Leaving hides the button and slides the rate back to the button's position.
        btnCambiar.Visible = False
        Me.Size = Me.pnlMon.PreferredSize
        lblTexto.Left = btnCambiar.Left
        txtTexto.Left = btnCambiar.Left

        ' A manually edited rate is parsed again on leave so TipoCambio reflects the box's current
        ' text.
        If (mAjusteManual And Not txtTexto.ReadOnly And txtTexto.Visible = True) Then
            Me.mtipocambio = AppUtilities.ValidateTextBox(Me.txtTexto, Estructuras.tvTipoCampo.Moneda, mDecimales)
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' 256 and 260 are WM_KEYDOWN and WM_SYSKEYDOWN.
        If msg.Msg = 256 Or msg.Msg = 260 Then ' Si se presiona cualquier tecla 

            Select Case keyData

                ' Enter opens the dialog and is consumed.
                Case Keys.Enter ' Al presionar la tecla Enter
                    Me.SeleccionarCambio(False)
                    Return True

                Case Keys.Tab ' Al presionar la tecla Tabulador
                    ' Tab opens the dialog only while no currency is set; otherwise it moves focus
                    ' normally.
                    If CLng(Me.txtMon.Tag) = 0 Then
                        Me.SeleccionarCambio(False)
                        Return True
                    End If

                ' The flags combine into one key value, so only that exact combination matches,
                ' and it reaches the base handler unchanged.
                Case Keys.Back Or Keys.Shift Or Keys.LButton

                Case Keys.F3 ' Al presionar la tecla F3
                    ' F3 opens the dialog but is not consumed, so the base handler still sees it.
                    Me.SeleccionarCambio(False)

                Case Else
                    ' Any other key on the currency box is swallowed, so its text can only change
                    ' through the dialog.
                    If Me.ActiveControl.Name = Me.txtMon.Name Then
                        'Atrapa la Tecla para que no Cambie el Valor del Combo
                        Return True
                    End If

            End Select

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub txtMon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMon.GotFocus

        If Me.txtMon.ReadOnly Then Exit Sub
        Me.txtMon.SelectAll()

    End Sub
    Public ReadOnly Property TipoCambio() As Decimal
        Get
            ' Returns 0 until the assembly check passes.
            If Not mHab Then Return Nothing
            Return Me.mtipocambio
        End Get
    End Property
    ''' <summary>
    ''' The name forms are filled by IndiceMoneda and stay Nothing until a currency is found.
    ''' </summary>
    Public ReadOnly Property Plural() As String
        Get
            Return Me.mPlural
        End Get
    End Property
    Public ReadOnly Property Singular() As String
        Get
            Return Me.mSingular
        End Get
    End Property
    Public ReadOnly Property Final() As String
        Get
            Return Me.mFinal
        End Get
    End Property
    ''' <summary>
    ''' True only when the loaded currency's flag column is 1.
    ''' </summary>
    Public ReadOnly Property MonedaPrincipal() As Boolean
        Get
            Return Me.mMonPrin
        End Get
    End Property

    Private Sub ocxMostrarMoneda_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Any outside resize snaps back to the panel's preferred size.
        Me.Size = Me.pnlMon.PreferredSize

    End Sub

    Private Sub txtTexto_GotFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTexto.GotFocus

        If Me.txtTexto.ReadOnly Then Exit Sub
        Me.txtTexto.SelectAll()

    End Sub

    Private Sub txtTexto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTexto.LostFocus

        If Not mHab Or Me.txtTexto.ReadOnly Then Exit Sub
        ' Parses the typed rate with the control's decimal count, then reports the change as a
        ' keyboard action.
        If (mAjusteManual And Not txtTexto.ReadOnly And txtTexto.Visible = True) Then
            Me.mtipocambio = AppUtilities.ValidateTextBox(Me.txtTexto, Estructuras.tvTipoCampo.Moneda, mDecimales)
        End If

        RaiseEvent Modificado(Me, True)

    End Sub

    Private Sub txtTexto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTexto.TextChanged

        If Not mHab Then Exit Sub
        ' Input is reformatted on every change; the mHab check keeps this idle before Iniciar.
        AppUtilities.FormatTextBoxInput(Me.txtTexto, Estructuras.tvTipoCampo.Moneda, mDecimales, False)

    End Sub
    ''' <summary>
    ''' Lets the host put focus on the currency box.
    ''' </summary>
    Public Sub DarFoco()
        AppUtilities.StartFocusTimer(Me.txtMon, False)
    End Sub

End Class
