' Handles the options on the tools form: it works out which container IDs a run covers, keeps the
' two hour selectors and the date panel in step, saves settings on close, and checks that a button
' group has every required choice before it runs. BuildSelectedIds builds a comma-separated ID
' list from either a database query or the grid's selected rows. Two fixed 15-digit numbers mark
' its seed value and its end. ValidateOption first validates both hour selectors. It then runs the
' checks for the chosen group in order, shows the message for the first check that fails, and
' returns False.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.IO.StringReader
Imports objQR.QRCode
Imports System.Math
Imports DrataLor
Imports System.Runtime.InteropServices

Partial Public Class frm_clHerramientas
    Inherits frmDatos

#Region "Variables privadas"
#End Region

#Region "Eventos"

#Region "Eventos de los controles"

    'APERTURA DE BITACORA
    Private Sub CopyMinimumTime(sender As Object)
        ' The secondary selector's hour becomes the lower bound of the primary selector, so the
        ' primary cannot be set earlier than it. The sender argument is not used.
        Me.GetPrimaryHourSelector().HoraMinima = Me.GetSecondaryHourSelector().Hora
    End Sub

    'BITACORAS
    Private Function BuildSelectedIds() As String
        ' The fifteen-nines value is both the seed of the list and the value returned early when
        ' nothing is selected, so the result is never an empty string.
        Dim xRetorno As String = "999999999999999"

        If Me.GetAllItemsRadioButton().Checked = True Then
            Dim oDr As DataRow
            ' Only containers of the current company whose DEPURADO is 0 or NULL are listed.
            Using mTabla As DataTable = AppGlobals.Connection.Consultar("SELECT ID FROM CON_CONTENEDORES WHERE IDENTIDAD=" & Me.Empresa & " AND (DEPURADO=0 OR DEPURADO IS NULL)", True)
                For Each oDr In mTabla.Rows
                    xRetorno = xRetorno & "," & CLng(oDr.Item("ID"))
                Next
                ' Strips the seed once an ID follows it, then appends the fifteen-eights end
                ' marker. For example, IDs 7 and 9 give "999999999999999,7,9", which becomes
                ' "7,9,888888888888888".
                xRetorno = xRetorno.Replace("999999999999999,", "") & ",888888888888888"
                If xRetorno = "888888888888888" Then Return "999999999999999"
            End Using
        End If

        ' This is tested on its own rather than as an Else of the all-items check.
        If Me.GetFirstRadioButton().Checked = True Then
            If Me.ListGrid.SelectedRows.Count = 0 Then Return "999999999999999"
            ' When the list column is "F", IDs come from both the row Tag and the first cell's
            ' Tag, so one row can add two IDs. Otherwise only the Tag of the named column's cell
            ' is used.
            If Me.ListColumnName = "F" Then
                For Each xrow As DataGridViewRow In Me.ListGrid.SelectedRows
                    ' CLng of an empty Tag gives 0, and zero or negative tags are skipped.
                    If CLng(xrow.Tag) > 0 Then
                        xRetorno = xRetorno & "," & CLng(xrow.Tag)
                    End If

                    If CLng(xrow.Cells(0).Tag) > 0 Then
                        xRetorno = xRetorno & "," & CLng(xrow.Cells(0).Tag)
                    End If
                Next
            Else
                For Each xrow As DataGridViewRow In Me.ListGrid.SelectedRows
                    ' The IsNumeric guard skips cells whose Tag is blank or text instead of
                    ' letting CLng fail on them.
                    If IsNumeric(xrow.Cells(Me.ListColumnName).Tag) Then
                        If CLng(xrow.Cells(Me.ListColumnName).Tag) > 0 Then
                            xRetorno = xRetorno & "," & CLng(xrow.Cells(Me.ListColumnName).Tag)
                        End If
                    End If
                Next
            End If
            ' Uses the same seed strip and end marker as the query branch, so rows tagged 12 and
            ' 40 give "12,40,888888888888888". Duplicate IDs are not removed.
            xRetorno = xRetorno.Replace("999999999999999,", "") & ",888888888888888"
            If xRetorno = "888888888888888" Then Return "999999999999999"
        End If
        Return xRetorno
    End Function

    Private Sub TogglePanelVisibility(sender As Object, e As System.EventArgs)
        ' The dates panel is shown only while the manual-date radio is unchecked.
        Me.GetDatesPanel().Visible = Me.GetManualDateRadioButton().Checked = False
    End Sub
#End Region

#End Region

#Region "Métodos"

#Region "Métodos de los eventos"
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' If an earlier FormClosing handler cancelled the close, the form stays open and settings
        ' are not saved.
        If e.Cancel = True Then Exit Sub
        Me.SaveSettings()
    End Sub

#End Region

#Region "Métodos adicionales"
    ''' <summary>
    ''' Returns True when the group given by xIDGrupoBotones has all its prerequisites. Each failing
    ''' check shows one numbered message from the MSGSELOPCIONES set and stops.
    ''' </summary>
    Private Function ValidateOption(ByVal xIDGrupoBotones As Long) As Boolean
        Dim Encontrado As Byte
        ' Both hour selectors are validated before any group-specific check, and this happens for
        ' every group, including group 1.
        Me.GetSecondaryHourSelector().ValidarHora() : Me.GetPrimaryHourSelector().ValidarHora()

        Select Case xIDGrupoBotones
            Case 1 ' herramientas
                ' The tools group never passes.
                Return False
            Case 2 'PDF 
                ' Checks run in a fixed order: log button Tag set, log type Tag nonzero, report
                ' list not empty, page size Tag nonzero, then at least one checked report. The
                ' first failure wins.
                If Me.GetLogButton().Tag Is Nothing Then  'Captura de Bitácora
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 3), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetLogTypeButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 2), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If Me.GetReportListView().Items.Count = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 1), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If
                If CLng(Me.GetPageSizeControl().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 5), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If
                ' Encontrado is a found flag, set to 1 as soon as any item in the checked reports list is
                ' ticked.
                Encontrado = 0
                For Each xItems As System.Windows.Forms.ListViewItem In Me.GetCheckedReportsListView().Items
                    If xItems.Checked Then
                        Encontrado = 1
                        Exit For
                    End If
                Next
                If Encontrado = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 8), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                ' If neither output radio is selected, the group fails with no message.
                If Me.GetNinthRadioButton().Checked = False And Not Me.GetTenthRadioButton().Checked Then
                    Return False
                End If

                If Me.GetNinthRadioButton().Checked Then
                    ' The ninth radio needs an explicit Yes. DefaultButton2 makes No the default
                    ' answer.
                    If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 7), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, pMensajeCaption) = MsgBoxResult.No Then
                        Return False
                    End If
                End If

                Dim xTexto As TextBox = Me.GetSecondTextBox()
                Dim xNumero As TextBox = Me.GetSecondTextBox()
                ' The second text box goes through FormatoValor as a numeric-text field of up to
                ' 255 characters. The result is written back into its Text, and an empty result
                ' fails with message 9.
                Dim xFormato As Object = AppGlobals.Functions.FormatoValor(xNumero, Estructuras.tvTipoCampo.tNumeroTexto, 255)
                Me.SetSecondTextBox(xNumero)
                xTexto.Text = CStr(xFormato)
                If Me.GetSecondTextBox().Text.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 9), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

            Case 3 'Traslados
                ' Transfer checks, in order: transfer button Tag set, second button Tag nonzero,
                ' transfer report list not empty, area Tag nonzero, then at least one checked
                ' report.
                If Me.GetTransferButton().Tag Is Nothing Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 3), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetSecondButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 5), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If Me.GetTransferReportsListView().Items.Count = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 1), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetAreaButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 4), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                Encontrado = 0
                For Each xItems As System.Windows.Forms.ListViewItem In Me.GetCheckedReportsListView().Items
                    If xItems.Checked Then
                        Encontrado = 1
                        Exit For
                    End If
                Next
                If Encontrado = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 8), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If
            Case 4 'INVENTARIOS
                ' Inventory checks, in order: inventory button Tag set, first button Tag nonzero,
                ' inventory file Tag nonzero, then the same text box formatting step as the PDF
                ' group.
                If Me.GetInventoryButton().Tag Is Nothing Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 3), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetFirstButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 2), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetInventoryFileControl().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 6), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                Dim xTexto As TextBox = Me.GetSecondTextBox()
                Dim xNumero As TextBox = Me.GetSecondTextBox()
                Dim xFormato As Object = AppGlobals.Functions.FormatoValor(xNumero, Estructuras.tvTipoCampo.tNumeroTexto, 255)
                Me.SetSecondTextBox(xNumero)
                xTexto.Text = CStr(xFormato)
                If Me.GetSecondTextBox().Text.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 9), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If
            Case 5 ' borradores
                ' Either a null SelectedItem or an index of -1 counts as no selection.
                If Me.GetItemListBox().SelectedItem Is Nothing Or Me.GetItemListBox().SelectedIndex = -1 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 12), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If
            Case 6 'captura
                ' When the capture cells fail validation, the selected button of ObtenerFichas is
                ' set to 3 before the method returns False.
                If Not Me.ValidarCeldasCaptura(Me.GetCaptureControl(), xIDGrupoBotones, True) Then
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = 3
                    Return False
                End If
                ' When the draft radio is checked, the capture group repeats the transfer checks
                ' in the same order.
                If Me.GetDraftRadioButton().Checked Then
                    If Me.GetTransferButton().Tag Is Nothing Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 3), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End If

                    If CLng(Me.GetSecondButton().Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 5), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End If

                    If Me.GetTransferReportsListView().Items.Count = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 1), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End If

                    If CLng(Me.GetAreaButton().Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 4), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End If

                    Encontrado = 0
                    For Each xItems As System.Windows.Forms.ListViewItem In Me.GetCheckedReportsListView().Items
                        If xItems.Checked Then
                            Encontrado = 1
                            Exit For
                        End If
                    Next
                    If Encontrado = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 8), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End If
                End If


                ' Odd rows of the mapping grid hold a column name in the Tag of their "nombre"
                ' cell, and the even row above each one holds its label. With RowCount 6, rows 1,
                ' 3 and 5 are checked and their labels come from rows 0, 2 and 4.
                For xRow As Integer = 1 To Me.GetCaptureMappingGrid().RowCount - 1 Step 2
                    If CStr(Me.GetCaptureMappingGrid().Rows(xRow).Cells("nombre").Tag).Length = 0 Then
                        ' Only row 1, the container mapping, must be filled in; other empty
                        ' mappings are allowed.
                        Select Case xRow
                            Case 1 'Contenedor
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 13), MsgBoxStyle.Information, pMensajeCaption)
                                Return False
                        End Select
                    End If
                    Try
                        If CStr(Me.GetCaptureMappingGrid().Rows(xRow).Cells("nombre").Tag).Length > 0 Then
                            ' Reading the first row of the primary grid by the mapped name throws
                            ' if no such column exists. The Catch turns that into message 14, with
                            ' the label replacing "$$$". The value read is discarded.
                            Dim xokok As String = CStr(Me.GetPrimaryGrid().Rows(0).Cells(CStr(Me.GetCaptureMappingGrid().Rows(xRow).Cells("nombre").Tag)).Value)
                        End If
                    Catch ex As Exception
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 14).Replace("$$$", CStr(Me.GetCaptureMappingGrid().Rows(xRow - 1).Cells(0).Value)), MsgBoxStyle.Information, pMensajeCaption)
                        Return False
                    End Try
                Next

            Case 100 'BITACORAS
                ' The log group needs only the log button Tag and a nonzero log type Tag.
                If Me.GetLogButton().Tag Is Nothing Then  'Captura de Bitácora
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 3), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

                If CLng(Me.GetLogTypeButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MSGSELOPCIONES", 2), MsgBoxStyle.Information, pMensajeCaption)
                    Return False
                End If

        End Select
        ' Reached when all checks of the chosen group pass, or when the ID matches no case and so
        ' gets no checks.
        Return True
    End Function

#End Region

#End Region

End Class
