' Manages the rows of the capture grid: adding one pending row, purging rows on save, removing a
' selected line and renumbering the rest, and sending clicks on the grid's button columns to event
' and document processing. Rows share state through tags. The "colTipoRegistro" cell Tag 2 marks
' the pending row, and Tag 0 marks rows that saving removes and that removal renumbers. The row
' Tag holds a document id, with 0 meaning none yet. After a change, the owner is notified through
' RecordChangedEvent with the text of the third text box.
Imports DrataLor

Partial Public NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

#Region " Miembros de la clase LineCaptureControl "

    ''' <summary>
    ''' Nothing is added in query mode, when the owner lacks the permission for the current event
    ''' type, or when a pending row already exists. Event types not listed in the first Select skip
    ''' the permission check.
    ''' </summary>
    Private Sub AddNewRow()
        If Me.IsQueryMode Then Exit Sub
        Dim cells As DataGridViewCellCollection, row As DataGridViewRow, ticketText, visitText As String
        Dim column As DataGridViewColumn
        Dim grid As DataGridView
        ' The server clock is read here, but only its date part is used, for the new row's date.
        Dim serverTime As DateTime = AppGlobals.Connection.HoraServidor()
        Select Case Me._eventType
            Case Estructuras.srTipoEvento.Entrada, Estructuras.srTipoEvento.Salida
                If Not LicenseManager.HasPermission("entrada,salida", Me._ownerId) Then Exit Sub
            Case Estructuras.srTipoEvento.Llegada, Estructuras.srTipoEvento.Extra, Estructuras.srTipoEvento.Horas
                If Not LicenseManager.HasPermission("llegada,extra,hextras", Me._ownerId) Then Exit Sub
            Case Estructuras.srTipoEvento.Licencia
                If Not LicenseManager.HasPermission("licencia", Me._ownerId) Then Exit Sub
        End Select
        ' Any row whose type tag is 2 is already pending, so this returns without adding a second
        ' one.
        For Each row In Me.GetDataGridView01().Rows
            If CByte(row.Cells("colTipoRegistro").Tag) = 2 Then Exit Sub
        Next
        ' Licencia, Extra and Horas use messages 11 and 12 for the two button captions; every
        ' other event type uses 7 and 8.
        Select Case Me._eventType
            Case Estructuras.srTipoEvento.Licencia, Estructuras.srTipoEvento.Extra, Estructuras.srTipoEvento.Horas
                ticketText = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 11, String.Empty)
                visitText = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 12, String.Empty)
            Case Else
                ticketText = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 7, String.Empty)
                visitText = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 8, String.Empty)
        End Select
        grid = Me.GetDataGridView01()
        ' Raising RowCount by one appends exactly one row at the end, which the next line reaches
        ' as Count - 1.
        grid.RowCount += 1
        cells = Me.GetDataGridView01().Rows.Item(Me.GetDataGridView01().Rows.Count - 1).Cells
        cells.Item(StringDecoder.GetString(-943422788)).Value = String.Empty
        cells.Item("colFecha").Value = serverTime.Date
        ' Tag 2 marks this as the pending row that the check above looks for.
        cells.Item("colTipoRegistro").Tag = 2
        cells.Item(StringDecoder.GetString(-943422485)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 5, String.Empty)
        cells.Item("colReferencia").Value = ticketText
        cells.Item("colVisita").Value = visitText
        cells.Item("colImportePos").Value = Nothing
        cells.Item("colTipoRegistro").Value = Nothing
        ' The reference formula flag starts True and the visit flag starts False; OnCellClick
        ' flips them.
        cells.Item("colReferenciaFormulaPos").Value = True
        cells.Item("colVisitaFormulaPos").Value = False
        ' Mostrado must be True on these three button cells, or OnCellClick ignores clicks on
        ' them.
        DirectCast(cells.Item(StringDecoder.GetString(-943422485)), Estructuras.DataGridViewDisableButtonCell).Mostrado = True
        DirectCast(cells.Item("colReferencia"), Estructuras.DataGridViewDisableButtonCell).Mostrado = True
        DirectCast(cells.Item("colVisita"), Estructuras.DataGridViewDisableButtonCell).Mostrado = True
        ' The match is a substring test, so it also takes in colReferencia and
        ' colReferenciaFormulaPos. Their values set above therefore end as Nothing after this
        ' loop.
        For Each column In Me.GetDataGridView01().Columns
            If column.Name.Contains("colR") Then cells.Item(column.Name).Value = Nothing
        Next
        cells = Nothing
        ' A row Tag of 0 means the row has no document yet, which OnCellClick handles separately.
        Me.GetDataGridView01().Rows.Item(Me.GetDataGridView01().Rows.Count - 1).Tag = 0
    End Sub

    ''' <summary>
    ''' Nothing happens while the primary radio is checked. For Entrada and Salida on an existing
    ''' record (RecordId &gt; 0), the user must confirm first. With the tertiary radio checked, a
    ''' type must be selected, and focus moves to the combo box if it is not.
    ''' </summary>
    Private Sub SaveChanges(ByVal sender As Object, ByVal e As EventArgs)
        If Me.GetPrimaryRadio().Checked Then Exit Sub
        Select Case Me._eventType
            Case Estructuras.srTipoEvento.Entrada, Estructuras.srTipoEvento.Salida
                If Me.RecordId > 0 Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 15, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
        End Select
        If Me.GetTertiaryRadio().Checked AndAlso Me.GetTypeComboBox().SelectedItem Is Nothing Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 31, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(Me.GetTypeComboBox(), False)
            Exit Sub
        End If
        Dim index As Integer, row As DataGridViewRow
        index = 0
        ' The index is moved by hand because Remove shifts later rows up. For example, with rows 0
        ' to 2 and row 1 tagged 0, the index goes 1, then 0 after the removal, then 1 again, so
        ' the former row 2 is still checked.
        While index < Me.GetDataGridView01().Rows.Count
            row = Me.GetDataGridView01().Rows.Item(index)
            If CByte(row.Cells("colTipoRegistro").Tag) = 0 Then
                Me.GetDataGridView01().Rows.Remove(row)
                index -= 1
            End If
            index += 1
        End While
        ' Once the purge is done, the grid is refreshed. The name box then takes the first cell of
        ' the last row, if any row remains.
        Me.RefreshGrid(True, True)
        If Me.GetDataGridView01().RowCount > 0 Then Me.GetNameTextBox().Text = CStr(Me.GetDataGridView01().Rows.Item(Me.GetDataGridView01().RowCount - 1).Cells.Item(0).Value)
        If Me.RecordChangedEvent IsNot Nothing Then Me.RecordChangedEvent.Invoke(Me, Me.GetTextBox03().Text)
    End Sub

    ''' <summary>
    ''' The clicked button's Name selects the action, so renaming a button breaks the dispatch.
    ''' </summary>
    Private Sub OnButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.RunButtonAction(DirectCast(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Only "btRemovePartida" does work. Any action, including an unknown name, still raises
    ''' RecordChangedEvent at the end.
    ''' </summary>
    Private Sub RunButtonAction(ByVal action As String)
        Select Case action
            Case "btRemovePartida"
                If Me.GetDataGridView01().SelectedRows.Count = 0 Then Exit Sub
                ' A row whose tag in this column is 1 cannot be removed.
                If CByte(Me.GetDataGridView01().SelectedRows.Item(0).Cells.Item(StringDecoder.GetString(-943422783)).Tag) = 1 Then Exit Sub

                Me.GetDataGridView01().Rows.Remove(Me.GetDataGridView01().SelectedRows.Item(0))
                Me.GetPrimaryRadio().Checked = True

                Dim line As objCaptura.Captura.capLinea
                ' Each line's quantity becomes the remaining row count times its amount. For
                ' example, 3 rows with capImporte 12.5 give capCantidad 37.5.
                For Each line In Me.capPartidas.Lineas
                    line.Valor("capCantidad") = Me.GetDataGridView01().RowCount * CDec(line.Valor("capImporte"))
                Next

                Dim offset As Integer
                Dim codeBox As TextBox = Me.GetCodeTextBox()
                ' The code box is formatted as a whole number, written back, and then used as the
                ' numbering offset.
                Dim formatted As Object = AppGlobals.Functions.FormatoValor(codeBox, Estructuras.tvTipoCampo.Numero, 0)
                Me.SetCodeTextBox(codeBox)
                offset = CInt(formatted)

                Dim row As DataGridViewRow
                ' The number uses the row's position among all rows. With offset 100, rows tagged
                ' 0 at index 0 and 2 become 100 and 102.
                For Each row In Me.GetDataGridView01().Rows
                    If CByte(row.Cells("colTipoRegistro").Tag) = 0 Then row.Cells(StringDecoder.GetString(-943422788)).Value = row.Index + offset
                Next

        End Select
        If Me.RecordChangedEvent IsNot Nothing Then Me.RecordChangedEvent.Invoke(Me, Me.GetTextBox03().Text)
    End Sub

    ''' <summary>
    ''' Clicks are sorted by the clicked column's name. Both the row and the column come from the
    ''' event arguments.
    ''' </summary>
    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView01.CellContentClick
        Select Case Me.GetDataGridView01().Columns.Item(e.ColumnIndex).Name
            Case StringDecoder.GetString(-943422697)
                ' And evaluates both operands. "tsPartidas" runs only when the colTipoPartida tag
                ' is 0 and the button cell is shown.
                If CByte(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colTipoPartida").Tag) = 0 And DirectCast(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item(StringDecoder.GetString(-943422485)), Estructuras.DataGridViewDisableButtonCell).Mostrado Then
                    Me.ExecuteAction("tsPartidas")
                End If

            Case StringDecoder.GetString(-943711011)
                If DirectCast(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colReferencia"), Estructuras.DataGridViewDisableButtonCell).Mostrado Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 27, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    ' A row without a document id first gets an event record inserted with the
                    ' numeric code, and the returned id is used for processing.
                    Dim documentId As Long
                    documentId = CLng(Me.GetDataGridView01().Rows.Item(e.RowIndex).Tag)
                    If documentId = 0 Then
                        Dim newId As Long
                        Dim codeBox As TextBox = Me.GetCodeTextBox()
                        Dim formatted As Object = AppGlobals.Functions.FormatoValor(codeBox, Estructuras.tvTipoCampo.Numero, 0)
                        Me.SetCodeTextBox(codeBox)
                        newId = ServiceEventProcessor.InsertEventRecord(Me._ownerId, Me.RecordId, Me._parentId, Me._eventType, CInt(formatted), AppGlobals.Connection)
                        documentId = newId
                    End If
                    ' ToggleCheckboxGroup is passed as the callback that the processor may invoke.
                    ServiceEventProcessor.ProcessEventDocument(Me._ownerId, documentId, AddressOf Me.ToggleCheckboxGroup, False, Nothing, True, Nothing, 0, Nothing, AppGlobals.Connection, String.Empty, String.Empty, 0, 0, String.Empty)
                End If

            Case StringDecoder.GetString(-943711106)
                If DirectCast(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colVisita"), Estructuras.DataGridViewDisableButtonCell).Mostrado Then
                    ' A visit document is only made when the parent visit's eviTipoReferencia is
                    ' nonzero. Otherwise an information message is shown.
                    Using dt As DataTable = AppGlobals.Connection.Consultar("select eviTipoReferencia from eventosVisitas where eviId=" & CStr(Me._parentId) & StringDecoder.GetString(-943660867), True)
                        If CLng(dt.Rows(0).Item("eviTipoReferencia")) = 0 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 19, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Exit Sub
                        End If
                    End Using

                    Dim documentId As Long
                    Dim rowDate As DateTime = CDate(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colFecha").Value)
                    ' A row dated after today asks with No as the default button. Other dates ask
                    ' a question chosen by event type. For any other type no question is shown,
                    ' and the following check reads whatever LastMsgBoxResult already holds.
                    If rowDate.Date > Now.Date Then
                        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 21, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
                        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    Else
                        Select Case Me._eventType
                            Case Estructuras.srTipoEvento.Licencia, Estructuras.srTipoEvento.Extra, Estructuras.srTipoEvento.Horas
                                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 25, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
                            Case Estructuras.srTipoEvento.Llegada
                                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "SMS", 28, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
                        End Select
                        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    ' Unlike the reference path, a row with no document id is left alone here.
                    documentId = CLng(Me.GetDataGridView01().Rows.Item(e.RowIndex).Tag)
                    If documentId = 0 Then Exit Sub
                    ServiceEventProcessor.CreateWorkflowDocument(Me._ownerId, documentId, Nothing, False, True, AppGlobals.Connection)
                    ' The grid is reloaded so the row reflects the new workflow document.
                    Me.RefreshGrid(False, False)
                End If

            Case StringDecoder.GetString(-943422637)
                ' Each click flips the reference formula flag, notifies the owner and marks the
                ' control as having unsaved changes.
                Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colReferenciaFormulaPos").Value = Not CBool(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colReferenciaFormulaPos").Value)
                If Me.RecordChangedEvent IsNot Nothing Then Me.RecordChangedEvent.Invoke(Me, Me.GetTextBox03().Text)
                Me._isDirty = True

            Case "colVisitaFormula"
                ' This is the same toggle as the reference flag, applied to the visit formula
                ' flag.
                Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colVisitaFormulaPos").Value = Not CBool(Me.GetDataGridView01().Rows.Item(e.RowIndex).Cells.Item("colVisitaFormulaPos").Value)
                If Me.RecordChangedEvent IsNot Nothing Then Me.RecordChangedEvent.Invoke(Me, Me.GetTextBox03().Text)
                Me._isDirty = True

        End Select

    End Sub

#End Region

End Class
