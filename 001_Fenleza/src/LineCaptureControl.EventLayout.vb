' Sets up the capture grid, its side panels and its option controls from three inputs: the current
' event type, the checked periodicity radio button and whether the control is in query mode.
' ApplyEventLayout runs in stages. It hides columns by event type and, in query mode, drops some
' rows. It then shows the panel, columns, rows and cell editability for the checked radio button.
' Last, it lets the event type override earlier column and option choices. The click handler and
' the date-range setter pass user actions and date changes on to the control's other methods.
Imports VB = Microsoft.VisualBasic
Imports DrataLor.Estructuras

Partial Public Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Call this again whenever _eventType, the radio selection, GetCheckBox02 or IsQueryMode
    ''' changes; each stage sets visibility explicitly, but rows removed in query mode are not
    ''' brought back by a later call.
    ''' </summary>
    Public Sub ApplyEventLayout()
        ' Cierre and Cancelacion hide one column, Apertura and Ajuste_Comercio hide the other, and
        ' every other event type hides both; for Corte and Caja the last Select Case sets these
        ' same two columns again, so this choice only lasts for the other types.
        Select Case _eventType
            Case srTipoEvento.Cierre, srTipoEvento.Cancelacion
                GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = False
            Case srTipoEvento.Apertura, srTipoEvento.Ajuste_Comercio
                GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = False
            Case Else
                GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = False
        End Select

        If IsQueryMode Then
            Dim i As Integer
            ' The loop runs from the last row down to 0 because removing a row shifts the indexes
            ' of the rows after it; counting up would skip the row that moves into the freed slot.
            For i = GetDataGridView01().Rows.Count - 1 To 0 Step -1
                ' In query mode, rows whose tag in this cell is 2 are removed from the grid, not
                ' just hidden.
                If CByte(GetDataGridView01().Rows(i).Cells(StringDecoder.GetString(-943422469)).Tag) = 2 Then
                    GetDataGridView01().Rows.Remove(GetDataGridView01().Rows(i))
                End If
            Next
        End If


        ' Drawing on capPartidas stays off until it is set back to True and MostrarBloque is
        ' called near the end, so all the column and row changes in between happen first.
        capPartidas.Dibujar = False

        ' Ocultar las tabs; se van mostrar según la periodicidad seleccionada
        GetPanel06().Hide()
        GetDetailPanel().Hide()
        GetHeaderPanel().Hide()

        ' The button starts disabled; only the first three radio branches enable it again and move
        ' it into the panel they show.
        GetButton06().Enabled = False

        ' Only the first checked radio button is handled. The first four branches show the option
        ' controls, show rows whose tag is 0, mark one column as Error and two as text capture. Of
        ' those four, only the first three also show a panel.
        If GetRadioButton01().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = True
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = IsQueryMode
            ' The panel is placed one pixel above its radio button, and button 06 is moved into
            ' it, so the button moves with that panel.
            GetPanel06().Top = GetRadioButton01().Top - 1
            GetPanel06().Show()
            GetLabel03().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 14)
            ' InStr is 1-based and Substring is 0-based: if the marker starts at position 5, the
            ' text from 0-based index 14 on is kept. If the marker is absent, InStr gives 0 and
            ' only the first 9 characters are dropped; text shorter than the computed start makes
            ' Substring throw.
            GetLabel03().Text = GetLabel03().Text.Substring(InStr(GetLabel03().Text, StringDecoder.GetString(-943717017)) + 9)

            GetButton06().Enabled = True
            GetButton06().Parent = GetPanel06()
            GetAllOption().Show()
            GetMergeOption().Show()
            GetBreakdownOption().Show()

            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                ' Only rows tagged 0 are changed; rows with any other tag keep their current
                ' visibility.
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = True
            Next

            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.Error
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.CapturaTexto

        ElseIf GetSecondaryRadio().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = True
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = IsQueryMode
            GetHeaderPanel().Top = GetSecondaryRadio().Top - 1
            GetHeaderPanel().Show()
            GetButton06().Enabled = True
            GetButton06().Parent = GetHeaderPanel()
            GetAllOption().Show()
            GetMergeOption().Show()
            GetBreakdownOption().Show()

            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = True
            Next

            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.Error
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.CapturaTexto

        ElseIf GetTertiaryRadio().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = True
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = IsQueryMode
            GetDetailPanel().Top = GetTertiaryRadio().Top - 1
            GetDetailPanel().Show()

            GetButton06().Enabled = True
            GetButton06().Parent = GetDetailPanel()
            GetAllOption().Show()
            GetMergeOption().Show()
            GetBreakdownOption().Show()

            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = True
            Next
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.Error
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.CapturaTexto

        ElseIf GetFreeRadio().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = True
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = IsQueryMode
            GetAllOption().Show()
            GetMergeOption().Show()
            GetBreakdownOption().Show()
            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = True
            Next
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.Error
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.CapturaTexto

        ElseIf GetRadioButton04().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = False
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = False
            GetAllOption().Hide()
            GetMergeOption().Hide()
            GetBreakdownOption().Hide()
            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = False
            Next
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.NoEditable
            If IsQueryMode = False Then AddNewRow()
        ElseIf GetRadioButton03().Checked Then
            GetDataGridView01().Columns(StringDecoder.GetString(-943597260)).Visible = False
            GetDataGridView01().Columns(StringDecoder.GetString(-943422697)).Visible = False
            GetAllOption().Hide()
            GetMergeOption().Hide()
            GetBreakdownOption().Hide()
            Dim row As DataGridViewRow
            For Each row In GetDataGridView01().Rows
                If CByte(row.Cells(StringDecoder.GetString(-943422783)).Tag) = 0 Then row.Visible = False
            Next
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.CapturaTexto
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943524481)) = objCaptura.Captura.celEditable.NoEditable
            capPartidas.ColumnaEditable(StringDecoder.GetString(-943520216)) = objCaptura.Captura.celEditable.NoEditable
            If IsQueryMode = False Then AddNewRow()
        Else
            ' Reached only when none of the six radio buttons is checked; Stop suspends execution
            ' the way a breakpoint does.
            Stop
        End If

        ' This runs after the radio branches, so for these event types the breakdown option stays
        ' hidden even when a branch has just shown it.
        Select Case _eventType
            Case srTipoEvento.Apertura, srTipoEvento.Ajuste_Comercio, srTipoEvento.Corte, srTipoEvento.Ajuste_Horas_Extra, srTipoEvento.Caja
                GetBreakdownOption().Hide()
        End Select

        ' The review-notes button is shown only for Corte and Caja.
        If (_eventType = srTipoEvento.Corte Or _eventType = srTipoEvento.Caja) Then
            GetReviewNotesButton().Show()
        Else
            GetReviewNotesButton().Hide()
        End If

        capPartidas.Dibujar = True
        capPartidas.MostrarBloque()

        Select Case _eventType
            Case srTipoEvento.Corte
                GetProductivityGroup().Show()
                ' For Corte, GetCheckBox02 decides: when checked, Panel08 and the extra column
                ' appear and the two event columns show outside query mode; when unchecked, only
                ' the second event column can show.
                If GetCheckBox02().Checked Then
                    GetPanel08().Show()
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = Not IsQueryMode
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = Not IsQueryMode
                    GetDataGridView01().Columns(StringDecoder.GetString(-943578082)).Visible = True
                Else
                    GetPanel08().Hide()
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = False
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = Not IsQueryMode
                    GetDataGridView01().Columns(StringDecoder.GetString(-943578082)).Visible = False
                End If
                GetDataGridView01().Columns(StringDecoder.GetString(-943422637)).Visible = IsQueryMode
                ' This column shows only in query mode and only when GetCheckBox02 is checked.
                GetDataGridView01().Columns(StringDecoder.GetString(-943422645)).Visible = IsQueryMode And GetCheckBox02().Checked


            ' Caja always shows Panel08 and the extra column, with no checkbox test, and hides
            ' both query-only columns.
            Case srTipoEvento.Caja
                GetProductivityGroup().Show()
                GetPanel08().Show()
                GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = Not IsQueryMode
                GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943578082)).Visible = True

                GetDataGridView01().Columns(StringDecoder.GetString(-943422637)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943422645)).Visible = False
            Case Else
                GetProductivityGroup().Hide()
                GetDataGridView01().Columns(StringDecoder.GetString(-943422637)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943422645)).Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Read-only view of the event type that ApplyEventLayout bases its choices on.
    ''' </summary>
    Public ReadOnly Property TipoEventoAplicado() As srTipoEvento
        Get

            Return _eventType
        End Get
    End Property


    ''' <summary>
    ''' Shared by Button03 and Button04. Outside query mode the click is ignored; otherwise the
    ''' button's Name goes to ExecuteAction, so that method has to recognise both names.
    ''' </summary>
    Private Sub HandleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button03.Click, Button04.Click
        If IsQueryMode = False Then Exit Sub
        ExecuteAction(DirectCast(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Both dates are stored before RefreshGrid runs, so the refresh sees the new range; the order
    ''' of the two dates is not checked here.
    ''' </summary>
    Public Sub SetDateRange(ByVal startDate As Date, ByVal endDate As Date)
        _dateFrom = startDate
        _closedAt = endDate
        RefreshGrid(False, IsQueryMode)
    End Sub

End Class
