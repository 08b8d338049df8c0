Imports DrataLor.Estructuras

Public Class RecordEditorControl2
    Inherits UserControl

    Private _ControlIniciado As Boolean = False
    Private _Llave As Long
    Private _CamposVentana As Collection

    Private _EventoControlIniciado As Boolean
    Private _EventoControlCerrado As Boolean = False
    Private _EventoTeclasEspeciales As Boolean = False

    Private _TecleadoFA As Byte
    Private _TecleadoLC As String = String.Empty

    Private _GuardarOrigen As Long
    Private _SegundoRegistro As Long
    Private _PrimerRegistro As Long

    Private _MensajeAyuda As objContenidos.clsMensajeAyuda

    Public _isInitialized As Boolean = False
    Public _currentId As Long

    Public Event SearchTextChanged As SearchTextChangedHandler
    Public Event ValidationFailed As ValidationFailedHandler
    Public Event ExitRequested As ExitRequestedHandler
    Public Event ActionRequested As ActionRequestedHandler

    Public Sub AddSearchTextChangedListener(ByVal handler As SearchTextChangedHandler)
        AddHandler SearchTextChanged, handler
    End Sub
    Public Sub RemoveSearchTextChangedListener(ByVal handler As SearchTextChangedHandler)
        RemoveHandler SearchTextChanged, handler
    End Sub
    Public Sub AddValidationFailedListener(ByVal handler As ValidationFailedHandler)
        AddHandler ValidationFailed, handler
    End Sub
    Public Sub RemoveValidationFailedListener(ByVal handler As ValidationFailedHandler)
        RemoveHandler ValidationFailed, handler
    End Sub
    Public Sub AddActionRequestedListener(ByVal handler As ActionRequestedHandler)
        AddHandler ActionRequested, handler
    End Sub
    Public Sub RemoveActionRequestedListener(ByVal handler As ActionRequestedHandler)
        RemoveHandler ActionRequested, handler
    End Sub


    Public Sub LoadEditor(ByVal MensajeAyuda As objContenidos.clsMensajeAyuda)
        _EventoControlIniciado = True

        If Not _isInitialized Then

            _MensajeAyuda = MensajeAyuda

            Me.DoubleBuffered = True
            Me.SuspendLayout()

            _CamposVentana = New Collection
            FormManager.Languages.CargarOpcionesVentana(CType(Me, Control), 2, GetFormName(), False, True, _CamposVentana, True, _MensajeAyuda)
            MostrarAyudaDeCampoDesdeMensajes()

            FormManager.Functions.LimpiarVentana(CType(Me, Control))

            Me.ResumeLayout()

            _EventoControlIniciado = False

            _isInitialized = True

            FormManager.Functions.EnlazarEventosVentana(CType(Me, Control), AddressOf txt_GotFocus, AddressOf txt_LostFocus, AddressOf txt_Validating, Nothing)

            Me.SuggestionPanel.BackColor = FormManager.Colors.FondoMarco
            Me.MainPanel.BackColor = Color.White

        End If

    End Sub

    Public Function GetFormName() As String
        Return StringResolver.Decode(-2072606645)
    End Function

    Public Sub UnbindEvents()
        FormManager.Functions.DesenlazarEventosVentana(CType(Me, Control), AddressOf txt_GotFocus, AddressOf txt_LostFocus, AddressOf txt_Validating, Nothing)

        If Not _CamposVentana Is Nothing Then
            Do While _CamposVentana.Count > 0
                CType(_CamposVentana.Item(_CamposVentana.Count), celCampo).Dispose()
                _CamposVentana.Remove(_CamposVentana.Count)
            Loop
            _CamposVentana.Clear()
            _CamposVentana = Nothing

        End If
    End Sub

    Private Sub txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oContenedor As TextBox

        oContenedor = CType(sender, TextBox)
        If oContenedor.ReadOnly Then
            oContenedor.Select(0, 0)
            Exit Sub
        End If

        oContenedor.SelectAll()
    End Sub

    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim oContenedor As Control

        Dim oCampo As celCampo
        Dim oValidar As ValidacionCampo

        oContenedor = CType(sender, Control)

        If oContenedor.Tag Is Nothing Then Exit Sub

        If Not CStr(oContenedor.Tag).Contains(StringResolver.Decode(-2072626740)) Then Exit Sub

        Try

            oCampo = CType(_CamposVentana(oContenedor.Tag), celCampo)
            oValidar = FormManager.Connection.ValidarCampo(oCampo, oContenedor, True, False)

            If Not (oValidar.Valido) Then
                oContenedor.BackColor = FormManager.Colors.CampoRequerido(False)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_Validating(ByVal sender As Object, ByVal e As EventArgs)
        Dim oCampo As celCampo
        Dim oContenedor As TextBox

        oContenedor = CType(sender, TextBox)

        If _EventoTeclasEspeciales Or oContenedor.ReadOnly Or _EventoControlIniciado Or Not _isInitialized Or oContenedor.Tag Is Nothing Then Exit Sub

        _EventoControlCerrado = True
        RaiseEvent SearchTextChanged(Me, RecordIdBox.Text)

        If Not CStr(oContenedor.Tag).Contains(StringResolver.Decode(-2072626740)) Then Exit Sub

        oCampo = CType(_CamposVentana(oContenedor.Tag), celCampo)

        _EventoTeclasEspeciales = True
        FormManager.Functions.FormatoTexto(oContenedor, oCampo.Mensaje.TipoCampo, oCampo.Mensaje.Longitud, False)
        _EventoTeclasEspeciales = False

    End Sub

    Public Sub LoadRecord(ByVal Indice As Long)
        _currentId = Indice
        If _currentId < 1 Then
            StatusBox.Text = StringResolver.Decode(-2072638178)
        Else
            Using oDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072606532) & _currentId, True)
                FormManager.Connection.CargarCamposVentana(CType(Me, Control), _CamposVentana, oDatos, StringResolver.Decode(-2072606573), True)
            End Using
        End If

    End Sub

    Public Sub SetLocked(ByVal Activar As Boolean)
        _ControlIniciado = Activar
        FormManager.Functions.BloquearVentana(CType(Me, Control), Not Activar)
        If Not Activar Then
            Me.SuggestionPanel.Hide()
        End If
        Me.LookupButton.Hide()
        Me.ActionButton.Visible = Activar

    End Sub

    Public Function ValidateInput() As Boolean
        Dim oValidar As ValidacionCampo

        If RecordIdBox.Text.Length = 0 Then
            RaiseEvent ValidationFailed(Me)
            MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), 2), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
            FormManager.Functions.DarFoco(RecordIdBox, True)
            Return False
        End If

        oValidar = FormManager.Connection.ValidarCamposVentana(CType(Me, Control), _CamposVentana, StringResolver.Decode(-2072606573), False)
        If Not oValidar.Valido Then
            RaiseEvent ValidationFailed(Me)
            MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), CInt(oValidar.MensajeError)), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
            FormManager.Functions.DarFoco(oValidar.Objeto, True)
            Return False
        End If

        Return True
    End Function

    Public Sub SaveRecord(ByVal Llave As Long)
        Dim oDRDatos As DataRow

        _Llave = Llave

        Using oDTDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072606532) & _currentId, StringResolver.Decode(-2072623920), True, True)
            If oDTDatos.Rows.Count = 0 Then
                oDRDatos = oDTDatos.NewRow
                oDTDatos.Rows.Add(oDRDatos)
                FormManager.Connection.ValoresPredeterminados(oDTDatos, oDRDatos)
                oDRDatos.Item(StringResolver.Decode(-2072623281)) = _Llave
            Else
                oDRDatos = oDTDatos.Rows(0)
            End If

            oDRDatos.Item(StringResolver.Decode(-2072623977)) = 1

            FormManager.Connection.GuardarCamposVentana(CType(Me, Control), _CamposVentana, oDTDatos, StringResolver.Decode(-2072606573), True)
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)

            _currentId = CLng(oDRDatos.Item(StringResolver.Decode(-2072614484)))

            oDRDatos = Nothing
        End Using

    End Sub

    Private Sub MostrarAyudaDeCampoDesdeMensajes()
        Dim oCampo As celCampo

        For Each oCampo In _CamposVentana
            If oCampo.Mensaje.NombreObjeto = StringResolver.Decode(-2072637550) Then
                AgregarCampoAdicional(oCampo.Mensaje)
            End If
        Next
    End Sub

    Private Sub AgregarCampoAdicional(ByVal oMensaje As celMensaje)
        Dim lblEtiqueta As Label
        Dim txtCampo As TextBox = New TextBox

        With txtCampo
            .Name = StringResolver.Decode(-2072637446) & oMensaje.NombreContenedor & StringResolver.Decode(-2072616817) & CStr(oMensaje.IndiceObjeto)
            .Text = String.Empty
            .Font = RecordIdBox.Font
            .Tag = StringResolver.Decode(-2072626740) & oMensaje.Tabla & oMensaje.Campo
            .Top = NotesBox.Height + NotesBox.Top + 6 + (RecordIdBox.Height + 6) * (oMensaje.IndiceObjeto - 1)
            .Left = RecordIdBox.Left
            .Width = 6 + 6 * oMensaje.Longitud
            If .Width > TitleBox.Width Then
                .Width = TitleBox.Width
            End If
            .BackColor = Color.White
        End With

        lblEtiqueta = New Label
        With lblEtiqueta
            .Name = StringResolver.Decode(-2072637467) & oMensaje.NombreContenedor & StringResolver.Decode(-2072616817) & CStr(oMensaje.IndiceObjeto)
            .Width = ContainerLabel.Width
            .Height = ContainerLabel.Height
            .TextAlign = ContentAlignment.TopRight
            .Text = oMensaje.Mensaje
            .Top = txtCampo.Top + 2
            .Left = ContainerLabel.Left
            .AutoSize = False
        End With

        FieldsPanel.Controls.Add(txtCampo)
        FieldsPanel.Controls.Add(lblEtiqueta)

        txtCampo = Nothing
        lblEtiqueta = Nothing
    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Enter
                    If Not (Me.ActiveControl Is Nothing) Then
                        Dim oBtn As Control = Me.ActiveControl
                        Select Case oBtn.Name.Substring(0, 3)
                            Case StringResolver.Decode(-2072627197), StringResolver.Decode(-2072627075), StringResolver.Decode(-2072627081), StringResolver.Decode(-2072627103), StringResolver.Decode(-2072627109), StringResolver.Decode(-2072627115)
                                SendKeys.Send(StringResolver.Decode(-2072629559))
                                Return True

                        End Select
                        oBtn = Nothing

                    End If
                Case Keys.Escape
                    If Me.SuggestionPanel.Visible Then
                        Me.SuggestionPanel.Hide()
                        Return True
                    End If

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub txtCampo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles RecordIdBox.GotFocus, TitleBox.GotFocus, ShortCodeBox.GotFocus, NameBox.GotFocus, QuantityBox.GotFocus, CodeBox.GotFocus, ThresholdBox.GotFocus, StartDateBox.GotFocus, StatusBox.GotFocus, ParameterBox.GotFocus, NotesBox.GotFocus, ObservationsBox.GotFocus
        If Not _ControlIniciado Then Exit Sub

        Me.SuggestionPanel.Hide()

        Dim oContenedor As TextBox = CType(sender, TextBox)
        Dim sProcedencia As String = oContenedor.Name

        Select Case sProcedencia
            Case StringResolver.Decode(-2072609712)
                If oContenedor.Text.Length > 0 Then
                    With Me.LookupButton
                        .Parent = oContenedor.Parent
                        .Left = oContenedor.Left + oContenedor.Width + 3
                        .Top = oContenedor.Top
                        .Tag = oContenedor.Name
                        .Visible = True
                    End With
                Else
                    Me.LookupButton.Hide()
                End If
            Case Else
                Me.LookupButton.Hide()
        End Select

    End Sub


    Private Sub txtCampo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QuantityBox.KeyDown, ThresholdBox.KeyDown, StartDateBox.KeyDown, ParameterBox.KeyDown
        If Not _ControlIniciado Then Exit Sub

        Select Case e.KeyData

            Case Keys.Back
                Dim oContenedor As TextBox = CType(sender, TextBox)
                Dim sProcedencia As String = oContenedor.Name
                Select Case sProcedencia
                    Case StringResolver.Decode(-2072609712)

                    Case StringResolver.Decode(-2072611288)
                        _PrimerRegistro = 0
                        _GuardarOrigen = 0
                        _SegundoRegistro = 0
                    Case StringResolver.Decode(-2072610816)
                        _GuardarOrigen = 0
                        _SegundoRegistro = 0
                    Case StringResolver.Decode(-2072610986)
                        _GuardarOrigen = 0
                End Select

                oContenedor = Nothing

            Case Keys.Down
                FormManager.Functions.DarFoco(Me.SuggestionList, False)

        End Select

    End Sub

    Private Sub txtCampo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles QuantityBox.TextChanged, ThresholdBox.TextChanged, StartDateBox.TextChanged, ParameterBox.TextChanged
        BuscarTexto(CType(sender, TextBox).Name, CType(sender, TextBox))
    End Sub

    Private Sub BuscarTexto(ByVal sProcedencia As String, ByVal oContenedor As TextBox)
        If Not _ControlIniciado Then Exit Sub
        If _EventoTeclasEspeciales Then Exit Sub

        Dim PosicionCursor As Integer

        Select Case sProcedencia
            Case StringResolver.Decode(-2072609712)
                PosicionCursor = ParameterBox.SelectionStart
                ParameterBox.Text = ParameterBox.Text.Trim
                ParameterBox.SelectionStart = PosicionCursor
                _TecleadoFA = 1
            Case StringResolver.Decode(-2072611288)
                _TecleadoFA = 2
            Case StringResolver.Decode(-2072610816)
                If _PrimerRegistro = 0 Then Exit Sub
                _TecleadoFA = 3
            Case StringResolver.Decode(-2072610986)
                If _SegundoRegistro = 0 Then Exit Sub
                _TecleadoFA = 4
        End Select

        DelayTimer.Stop()
        DelayTimer.Start()
        _TecleadoLC = oContenedor.Text
    End Sub


    Private Sub DelayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DelayTimer.Tick
        Dim TextoNumero As String
        Dim TextoComparacion As String
        Dim YPosicionResultado As Integer

        If FormManager.Connection.GeneralAplicacionDetenida Then Exit Sub

        DelayTimer.Stop()

        Me.SuggestionList.Items.Clear()
        If Me._TecleadoLC = String.Empty Then Exit Sub

        YPosicionResultado = 0
        TextoComparacion = String.Empty

        TextoNumero = Me._TecleadoLC

        FormManager.Functions.CadenaBuscar(TextoNumero, StringResolver.Decode(-2072637492), Nothing)
        If TextoNumero.Length = 0 Then Return
        TextoNumero = TextoNumero.Trim

        'regresamos los terminadores ya buscados por vacio
        'para tener el texto limpio
        _TecleadoLC = _TecleadoLC.Replace(StringResolver.Decode(-2072616111), String.Empty) _
                                .Replace(StringResolver.Decode(-2072637492), String.Empty) _
                                .Replace(StringResolver.Decode(-2072620040), String.Empty) _
                                .Replace(StringResolver.Decode(-2072613486), String.Empty) _
                                .Replace(StringResolver.Decode(-2072637500), StringResolver.Decode(-2072637892)) _
                                .Replace(StringResolver.Decode(-2072637897), String.Empty) _
                                .Replace(StringResolver.Decode(-2072637905), String.Empty)

        Select Case Me._TecleadoFA

            Case 1
                If Me._TecleadoLC.Length < 5 Then Exit Sub

                TextoComparacion = StringResolver.Decode(-2072637913) & Me._TecleadoLC.Replace("'", "''") & StringResolver.Decode(-2072637871)

                YPosicionResultado = Me.ParameterBox.Top + Me.ParameterBox.Height + 5
            Case 2
                TextoComparacion = StringResolver.Decode(-2072637776) & 69 & StringResolver.Decode(-2072637818) & TextoNumero.Replace("'", "''") & StringResolver.Decode(-2072637732)

                YPosicionResultado = Me.StartDateBox.Top + Me.StartDateBox.Height + 5
            Case 3
                TextoComparacion = StringResolver.Decode(-2072637776) & 70 & StringResolver.Decode(-2072637746) & _PrimerRegistro & StringResolver.Decode(-2072637818) & TextoNumero.Replace("'", "''") & StringResolver.Decode(-2072637732)
                YPosicionResultado = Me.ThresholdBox.Top + Me.ThresholdBox.Height + 5
            Case 4
                TextoComparacion = StringResolver.Decode(-2072637776) & 71 & StringResolver.Decode(-2072638447) & _SegundoRegistro & StringResolver.Decode(-2072637818) & TextoNumero.Replace("'", "''") & StringResolver.Decode(-2072637732)
                YPosicionResultado = Me.QuantityBox.Top + Me.QuantityBox.Height + 5

        End Select

        Using ResultadoDatos As DataTable = FormManager.Connection.Consultar(TextoComparacion, True)
            For Each oDR As DataRow In ResultadoDatos.Rows
                Me.SuggestionList.Items.Add(New celValores(CLng(oDR(StringResolver.Decode(-2072614484))), CStr(oDR(StringResolver.Decode(-2072639184))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        End Using

        Me.SuggestionPanel.Top = YPosicionResultado
        Me.SuggestionPanel.BringToFront()
        Me.SuggestionPanel.Show()
        Me.SuggestionList.Refresh()

    End Sub

    Private Sub CargarResultadoBusquedas()
        Dim oDRDatos As DataRow

        Dim Seleccion As Long

        If Me.SuggestionList.SelectedItem Is Nothing Then Exit Sub
        _EventoTeclasEspeciales = True
        Me.SuggestionPanel.Hide()

        Seleccion = CType(Me.SuggestionList.SelectedItem, celValores).Indice

        Select Case Me._TecleadoFA

            Case 1
                Using oDTResultado As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639185) & Seleccion, True)
                    If oDTResultado.Rows.Count > 0 Then
                        oDRDatos = oDTResultado.Rows(0)

                        Me._GuardarOrigen = 0
                        Me._SegundoRegistro = 0
                        Me._PrimerRegistro = 0
                        Me.ParameterBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639028)))
                        Me.StartDateBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639033)))
                        Me.ThresholdBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639438)))
                        Me.QuantityBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639455)))
                        Me._PrimerRegistro = CLng(oDRDatos(StringResolver.Decode(-2072639457)))
                        Me._SegundoRegistro = CLng(oDRDatos(StringResolver.Decode(-2072639488)))
                        Me._GuardarOrigen = CLng(oDRDatos(StringResolver.Decode(-2072639371)))

                        oDRDatos = Nothing
                    End If
                End Using

                FormManager.Functions.DarFoco(Me.CodeBox, False)
            Case 2
                Using oDTResultado As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639399) & Seleccion, True)
                    If oDTResultado.Rows.Count > 0 Then
                        oDRDatos = oDTResultado.Rows(0)
                        Me._GuardarOrigen = 0
                        Me._SegundoRegistro = 0
                        Me.StartDateBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639033)))
                        Me._PrimerRegistro = CLng(oDRDatos(StringResolver.Decode(-2072639457)))
                        oDRDatos = Nothing
                    End If
                End Using
                FormManager.Functions.DarFoco(Me.ThresholdBox, False)

            Case 3
                Using oDTResultado As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639233) & Seleccion, True)
                    If oDTResultado.Rows.Count > 0 Then
                        oDRDatos = oDTResultado.Rows(0)
                        Me._GuardarOrigen = 0
                        Me.ThresholdBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639438)))
                        Me._SegundoRegistro = CLng(oDRDatos(StringResolver.Decode(-2072639488)))
                        oDRDatos = Nothing
                    End If
                End Using
                FormManager.Functions.DarFoco(Me.QuantityBox, False)

            Case 4
                Using oDTResultado As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072606580) & Seleccion, True)
                    If oDTResultado.Rows.Count > 0 Then
                        oDRDatos = oDTResultado.Rows(0)
                        Me.QuantityBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072639455)))
                        Me._GuardarOrigen = CLng(oDRDatos(StringResolver.Decode(-2072639371)))
                        If Me.ParameterBox.Text.Length = 0 Then Me.ParameterBox.Text = CStr(oDRDatos(StringResolver.Decode(-2072605939)))
                        oDRDatos = Nothing
                    End If
                End Using
                FormManager.Functions.DarFoco(Me.CodeBox, False)
        End Select

        _EventoControlCerrado = True

        RaiseEvent SearchTextChanged(Me, RecordIdBox.Text)

        _EventoTeclasEspeciales = False
    End Sub

    Private Sub SuggestionList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SuggestionList.DoubleClick
        CargarResultadoBusquedas()

    End Sub

    Private Sub SuggestionList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SuggestionList.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                CargarResultadoBusquedas()
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub LookupButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LookupButton.Click
        BuscarTexto(CStr(CType(sender, Button).Tag), CType(Me.FieldsPanel.Controls(CStr(CType(sender, Button).Tag)), TextBox))
    End Sub

    Private Sub CerrarControl_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ExitRequested()
    End Sub

    Private Sub ActionButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.MouseEnter
        FormManager.Functions.MarcarBoton(sender, True)
    End Sub

    Private Sub ActionButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.MouseLeave
        FormManager.Functions.MarcarBoton(sender, False)

    End Sub

    Private Sub ActionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        RaiseEvent ActionRequested(Me)
    End Sub

    Public Sub FocusPrimaryField()
        FormManager.Functions.DarFoco(Me.RecordIdBox, False)
    End Sub

    Public Function GetPrimaryKeyText() As String
        If Not _isInitialized Then
            Return String.Empty
        End If

        Return Me.RecordIdBox.Text
    End Function

    Public Delegate Sub ActionRequestedHandler(ByVal sender As RecordEditorControl2)
    Public Delegate Sub SearchTextChangedHandler(ByVal sender As RecordEditorControl2, ByVal ValorBuscar As String)
    Public Delegate Sub ValidationFailedHandler(ByVal sender As RecordEditorControl2)
    Public Delegate Sub ExitRequestedHandler()

End Class
