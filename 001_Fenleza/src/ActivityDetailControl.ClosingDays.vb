' A WinForms user control part that maps the checked radio button in panelCompact to an integer
' day count through each button's Tag, colours the buttons by selection, toggles a details panel,
' opens a follow-up form from a record lookup and fills its fields from a queried row. Nearly
' every public property first checks IsEditing and, when it is false, returns a neutral value (0
' or DateTime.MinValue) or ignores the assignment.
Partial Public NotInheritable Class ActivityDetailControl
    Inherits UserControl

    ''' <summary>
    ''' Cancelar is passed ByRef, so a handler can set it to True and the raiser sees the change
    ''' after the call.
    ''' </summary>
    Public Delegate Sub SaveValidatingHandler(ByRef Cancelar As Boolean)
    Public Delegate Sub BoolValueHandler(MostrarVistaPrevia As Boolean)
    Public Delegate Sub BoolStateHandler(estado As Boolean)
    Public Delegate Sub IdAssignedCallback(ByRef id As Long, valor As Long)
    Public Delegate Sub OptionSource()
    Public Delegate Sub ActivitySource(indice As Byte, ByRef nuevoEstatus As DrataLor.Estructuras.flEstadoPaso, fecha As DateTime, cancelar As Boolean)
    Public Delegate Sub DateHandler(fecha As DateTime)

    Public Property DiasCierre() As Integer
        Get
            If Not IsEditing Then Return 0
            For Each elControl As Control In panelCompact.Controls
                If TypeOf elControl Is RadioButton Then
                    Dim rdb As RadioButton = elControl
                    If rdb.Checked Then Return CInt(rdb.Tag)
                End If
            Next
        End Get
        Set(value As Integer)
            If Not IsEditing Then Exit Property
            ' Only the first button whose Tag equals the value is checked; if no Tag matches, the
            ' current selection stays as it is.
            For Each elControl As Control In panelCompact.Controls
                If TypeOf elControl Is RadioButton Then
                    Dim rdb As RadioButton = elControl
                    If CInt(rdb.Tag) = value Then
                        rdb.Checked = True
                        Exit Property
                    End If
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Repaints every RadioButton in panelCompact, so the checked one takes the palette frame
    ''' colours and every other one goes back to white with black text.
    ''' </summary>
    Private Sub ApplyRadioButtonColors()
        For Each elControl As Control In panelCompact.Controls
            If TypeOf elControl Is RadioButton Then
                Dim rdb As RadioButton = elControl
                If rdb.Checked Then
                    rdb.BackColor = AppGlobals.ColorPalette.FondoMarco
                    rdb.ForeColor = AppGlobals.ColorPalette.TextoMarco
                Else
                    rdb.BackColor = Color.White
                    rdb.ForeColor = Color.Black
                End If
            End If
        Next
    End Sub

    Private Sub ToggleDetailsPanel()
        ' Flipping the field and then copying it to both the panel and the toolbar button keeps
        ' the two in step on every toggle.
        _detailsVisible = Not _detailsVisible
        panelTop.Visible = _detailsVisible
        CType(toolStripMain.Items(StringDecoder.GetString(-943441186)), ToolStripButton).Checked = _detailsVisible
    End Sub

    Private Sub ShowSeguimientoMessage(sender As Object, e As EventArgs) Handles labelNinth.Click
        ' The record ID comes from labelNinth.Tag and is filtered by _queryId; the form opens only
        ' when a matching row is found.
        Using dtFichas As DataTable = AppGlobals.Connection.Consultar(" SELECT ID_ficha, cFichaI_FechaRegistro " &
                                                    " FROM tbFicha " &
                                                    " WHERE     (ID_ficha = " & Format(CLng(labelNinth.Tag), StringDecoder.GetString(-943716692)) & ") " &
                                                    "       AND ID_canal = " & CStr(_queryId), True)
            If dtFichas.Rows.Count > 0 Then
                Dim drFicha As DataRow = dtFichas.Rows(0)
                Dim frmCorreo As Fenleza.frm_crMensaje = AppGlobals.OpenFormByName("Fechas de Asistente", _clientId2, CLng(drFicha.Item("ID_ficha")), CLng(drFicha.Item("cFichaI_FechaRegistro")), CLng(drFicha(StringDecoder.GetString(-943665329))), 0, 0, Nothing, Nothing, Me.FindForm(), Nothing, Nothing, True, CLng(labelNinth.Tag), 0, 0)
            End If
        End Using
    End Sub

    Public Sub ResetSeguimiento()
        session.Reset()
    End Sub

    Public WriteOnly Property IndiceSeguimientoTip() As Long
        Set(value As Long)
            ' The assigned value is stored as _agendaId and used as the key of the lookup query.
            If Not IsEditing Then Exit Property
            _agendaId = value
            Using dtTip As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446455) & CStr(value), True)
                ' Rows(0) expects at least one row, so an empty result raises an exception here,
                ' before any field is filled.
                Dim drTip As DataRow = dtTip.Rows(0)
                buttonTertiary.Tag = CLng(drTip(StringDecoder.GetString(-943615385)))
                _assistantId = CLng(drTip(StringDecoder.GetString(-943654200)))
                textBoxThird.Text = CStr(drTip(StringDecoder.GetString(-943704649)))
                textBoxFifth.Text = CStr(drTip(StringDecoder.GetString(-943612742)))
                textBoxSecond.Text = CStr(drTip(StringDecoder.GetString(-943703114)))
                CurrentRecordId = CLng(drTip(StringDecoder.GetString(-943665061)))
                AppGlobals.Functions.BotonVisible(toolStripMain, StringDecoder.GetString(-943668161), False, True)
                ' After loading, both side panels are hidden and a toolbar button is set through
                ' BotonVisible.
                panelRight2.Hide()
                panelLeft2.Hide()
            End Using
        End Set
    End Property

    Public ReadOnly Property FechaProgramacionSeguimiento() As DateTime
        Get
            If Not IsEditing Then Return DateTime.MinValue
            ' The button's Tag must hold a value CDate can convert; otherwise this raises an
            ' InvalidCastException.
            Return CDate(buttonSecondary.Tag)
        End Get
    End Property

    Public ReadOnly Property FechaProgramacionAsistente() As DateTime
        Get
            If Not IsEditing Then Return DateTime.MinValue
            Return CDate(buttonQuaternary.Tag)
        End Get
    End Property

    Public WriteOnly Property MostrarFechaAsistente() As Boolean
        Set(value As Boolean)
            If Not IsEditing Then Exit Property
            ' Only changes panelSide visibility; outside editing the assignment is ignored.
            panelSide.Visible = value
        End Set
    End Property
End Class
