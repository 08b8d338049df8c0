' Loads and shows the data of one activity, switches the control between an editing layout and a
' read-only follow-up view, and opens selectors from keys and buttons. LoadActivityData queries
' the database for activity types 1 and 37 and fills labels and the text box. It also sets
' _queryId and _lastUpdated; _queryId then drives a second query that decides the wide panel.
' SetEditMode locks or unlocks the window, and when editing it calls ResetForm to clear fields and
' stamp the current time. OnFieldLeave reformats a text box using field metadata looked up by the
' box's Tag.
Imports DrataLor

Partial Public NotInheritable Class ActivityDetailControl
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Runs only for an editable, tagged text box while editing, with no formatting already in
    ''' progress and _initialized2 false. The Tag is the key into FieldCollection, whose field type
    ''' and length drive FormatoTexto.
    ''' </summary>
    Private Sub OnFieldLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim celda As Estructuras.celCampo
        Dim txt As TextBox
        txt = DirectCast(sender, TextBox)
        If _isFormatting = True Or txt.ReadOnly = True Or _initialized2 = True Or IsEditing = False Or txt.Tag Is Nothing Then Exit Sub
        celda = FieldCollection.Item(txt.Tag)

        'Activamos la bandera para que se actualice el formato modificado
        _dateChanged = True
        ' The event's backing delegate is copied to a local before the check, so the null test and
        ' the call use the same instance; True tells listeners there are changes.
        Dim notifier As BoolStateHandler = ChangeNotifierEvent
        If notifier IsNot Nothing Then
            notifier.Invoke(True)
        End If
        ' _isFormatting stays set while the text is reformatted, so a nested call to this handler
        ' during formatting leaves at the first check.
        _isFormatting = True
        AppGlobals.Functions.FormatoTexto(txt, celda.Mensaje.TipoCampo, celda.Mensaje.Longitud, False)
        ' Leaving this one named box while editing discards the record id chosen earlier by
        ' resetting CurrentRecordId to 0.
        Select Case txt.Name
            Case StringDecoder.GetString(-943671023)
                CurrentRecordId = 0
        End Select
        _isFormatting = False
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' &H100 and &H104 are WM_KEYDOWN and WM_SYSKEYDOWN. Enter or F3 on one of three named
        ' controls opens that control's selector and returns True so the key is consumed. Any
        ' other key goes to the base handler.
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData
                Case Keys.Enter, Keys.F3
                    If Me.ActiveControl IsNot Nothing Then
                        With Me.ActiveControl

                            Select Case .Name
                                Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943654494), StringDecoder.GetString(-943657172)
                                    OpenSelector(.Name)
                                    Return True
                            End Select
                        End With
                    End If
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region

#Region "Funciones"
    Public Sub LoadActivityData()

        ' Only types 1 and 37 query the stored activity; other types keep the current _queryId for
        ' the status query below.
        If _activityType = 1 Or _activityType = 37 Then

            Using TempDT As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446766) & _clientId2 & _
                  StringDecoder.GetString(-943703643) & _clientId & StringDecoder.GetString(-943644780) & _objectId & _
                  StringDecoder.GetString(-943708889) & _objectType & StringDecoder.GetString(-943446615), True)
                ' A returned row means the activity is already saved, so its user, date, text and
                ' ids are shown and the footer panels become visible.
                If TempDT.Rows.Count > 0 Then
                    With TempDT.Rows(0)
                        GetLabelNinth().Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943714825))))
                        GetLabelNinth().Tag = CLng(.Item(StringDecoder.GetString(-943714825)))
                        GetLabelSeventh().Text = AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943718184)), Estructuras.tvTipoCampo.Fecha_Hora, 0, True, False)
                        GetTextBoxFourth().Text = CStr(.Item(StringDecoder.GetString(-943715989)))
                        _queryId = CLng(.Item(StringDecoder.GetString(-943717056)))
                        ' Type 37 is kept as is; any other type that reached here is normalized to
                        ' 1.
                        If _activityType <> 37 Then
                            _activityType = 1
                        End If

                        _lastUpdated = CDate(.Item(StringDecoder.GetString(-943714582)))
                        ' The second panel is visible only when the stored byte equals 1.
                        GetPanelSecond().Visible = CByte(.Item(StringDecoder.GetString(-943700917))) = 1
                    End With

                    GetPanelFooter().Visible = True
                    GetPanelOuter().Visible = True
                    Select Case _currentObjectType
                        Case Estructuras.dcTipoObjeto.ImpulsoDeclinatoria
                            GetButtonDeclination().Show()
                    End Select
                Else
                    ' With no saved row, type 37 takes its display name from a separate lookup by
                    ' object id with the literal 11.
                    If _activityType = 37 Then
                        Using temptabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446595) & _objectId & StringDecoder.GetString(-943669785) & 11, True)
                            If temptabla.Rows.Count > 0 Then
                                With temptabla.Rows(0)
                                    _activityName = CStr(.Item(StringDecoder.GetString(-943716409)))
                                End With
                            End If
                        End Using
                    End If

                    GetTextBoxFourth().Text = _activityName
                    GetPanelFooter().Visible = False
                    GetPanelOuter().Visible = False
                    ' A _queryId of 0 and a _lastUpdated of Date.MinValue mark that no saved
                    ' record exists.
                    _queryId = 0
                    _lastUpdated = Date.MinValue

                    Select Case _currentObjectType
                        Case Estructuras.dcTipoObjeto.ImpulsoDeclinatoria
                            GetButtonDeclination().Hide()
                    End Select
                    GetPanelSecond().Hide()
                End If
            End Using

        End If

        ' A count above zero in the first row shows the wide panel.
        Using estadoTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943612748) & _queryId, True)
            If CLng(estadoTabla.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                GetPanelWide().Show()
            Else
                GetPanelWide().Hide()
            End If
        End Using

        ' Hides labels by activity type. For example, type 37 hides the fifth, thirteenth and
        ' fourteenth labels and the focus panel and shows the extra panel. Types other than 1, 20
        ' and 37 change nothing here.
        Select Case _activityType
            Case 1
                GetLabelThirteenth().Hide()
                GetLabelFourth().Hide()
                GetLabelEleventh().Hide()
            Case 20
                GetLabelFourteenth().Hide()
                GetLabelFourth().Hide()
                GetLabelEleventh().Hide()
            Case 37
                GetLabelFifth().Hide()
                GetLabelThirteenth().Hide()
                GetLabelFourteenth().Hide()
                GetPanelFocus().Hide()
                GetPanelExtra().Show()
        End Select


        GetTextBoxFourth().ReadOnly = True


    End Sub

    ''' <summary>
    ''' Clears the middle panel, zeroes the click count and record id, and puts the current time
    ''' into both Text and Tag of three date buttons.
    ''' </summary>
    Private Sub ResetForm()
        AppGlobals.Functions.LimpiarVentana(GetPanelMiddle())
        _clickCount = 0
        CurrentRecordId = 0
        _creationDate = Now


        'limpiar controles internos
        GetControlStart().Enabled = True

        GetButtonSecondary().Text = AppGlobals.Functions.Formato(Now(), Estructuras.tvTipoCampo.Fecha_Hora, 0, True, False) : GetButtonSecondary().Tag = Now()
        GetButtonFourth().Text = AppGlobals.Functions.Formato(Now(), Estructuras.tvTipoCampo.Fecha_Hora, 0, True, False) : GetButtonFourth().Tag = Now()
        GetButtonFirst().Text = AppGlobals.Functions.Formato(Now(), Estructuras.tvTipoCampo.Fecha_Hora, 0, True, False) : GetButtonFirst().Tag = Now()

        GetButtonSecondary().Enabled = True
        GetButtonFourth().Enabled = True

        ' Type 20 skips showing a user name; every other type shows the user in _activityId2.
        Select Case _activityType
            Case 20

            Case Else
                ShowUserName(_activityId2)
        End Select

        GetButtonQuaternary().Text = String.Empty : GetButtonQuaternary().Tag = 0
        GetTextBoxFourth().ReadOnly = True

    End Sub

    ''' <summary>
    ''' The display name goes into Text, and the numeric id is kept in Tag for later reading.
    ''' </summary>
    Public Sub ShowUserName(ByVal userId As Long)


        Me.GetButtonTertiary().Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, userId)
        Me.GetButtonTertiary().Tag = userId

    End Sub

    ''' <summary>
    ''' Editing unlocks the window and resets the form with no padding. Leaving edit mode locks it,
    ''' docks the follow-up control, initialized with the same four ids, and adds 10 pixels of
    ''' padding.
    ''' </summary>
    Public Sub SetEditMode(ByVal editing As Boolean)
        AppGlobals.Functions.BloquearVentana(Me, Not editing)

        If editing = True Then
            ResetForm()
            Me.Padding = New Padding(0)
        Else

            GetFollowUpControl().InitializeWindow(_clientId2, _clientId, _objectId, _objectType)
            GetFollowUpControl().Parent = Me
            GetFollowUpControl().Dock = DockStyle.Fill
            Me.Padding = New Padding(10)

        End If

        GetPanelTop().Visible = editing
        GetToolStripMain().Visible = editing

        ' The top panel, toolbar, four named toolbar buttons and _initialized follow the editing
        ' flag, while the follow-up control takes the opposite state.
        GetFollowUpControl().Visible = (Not editing)
        AppGlobals.Functions.BotonVisible(GetToolStripMain(), StringDecoder.GetString(-943681577), editing, False)
        AppGlobals.Functions.BotonVisible(GetToolStripMain(), StringDecoder.GetString(-943441186), editing, False)
        AppGlobals.Functions.BotonVisible(GetToolStripMain(), StringDecoder.GetString(-943441202), editing, False)
        AppGlobals.Functions.BotonVisible(GetToolStripMain(), StringDecoder.GetString(-943441220), editing, False)
        _initialized = editing

        ' The primary button stays hidden in both modes.
        GetButtonPrimary().Visible = False

    End Sub

    ''' <summary>
    ''' The primary button passes its Tag as the selector key, while the handler below passes the
    ''' button's Name.
    ''' </summary>
    Private Sub OnButtonClick(sender As Object, e As EventArgs) Handles buttonPrimary.Click
        OpenSelector(CStr(DirectCast(sender, Button).Tag))
    End Sub

    Private Sub OnNamedButtonClick(sender As Object, e As EventArgs) Handles buttonTertiary.Click, buttonQuaternary.Click, buttonThird.Click
        OpenSelector(DirectCast(sender, Button).Name)
    End Sub
#End Region

End Class
