' The partial form class saves its settings, clamps and formats input boxes, runs toolbar commands
' over the data grid, and lets an opened detail form move through the grid rows. OpenSelectedItem
' and MoveGridSelection work as a pair: the detail form is given MoveGridSelection as a callback,
' and that callback reopens the item through OpenSelectedItem. The group content grid holds rows
' in pairs. HandleCellClick writes a column choice into the second row of a pair, and
' FindRowValueByTag reads that choice back later. Both OpenSelectedItem and ToggleOptionsPanel act
' only when ObtenerFichas reports one particular selected button.
Imports System.Windows.Forms
Imports objFichas.Fichas
Imports System.Drawing.Color
Imports DrataLor.Estructuras
Imports Fenleza.StringTable
Imports Fenleza.AppGlobals
Imports objFichas
Imports DrataLor

Partial Public Class frm_clHerramientas
    Inherits frmDatos

    ''' <summary>
    ''' Clears the modifying flag on every button in the fichas. It then writes three kinds of keys
    ''' prefixed with Nombre: the numeric box as a byte, the entity code text, and one byte per
    ''' protection list item. For example, a checked item at index 3 writes 1 under the protection
    ''' key with "3" appended.
    ''' </summary>
    Private Sub SaveSettings()
        Dim mBoton As objFichas.Fichas.celBotonFicha
        For Each mBoton In ObtenerFichas().Botones
            ObtenerFichas().BotonModificando(mBoton.Nombre) = False
        Next

        Dim li As System.Windows.Forms.ListViewItem

        ' The box may still hold an unclamped value when the window closes without leaving it.
        Call NormalizeTextInput(GetInputTextBox(), EventArgs.Empty)
        ' CByte succeeds here because the call above has already bounded the text to 1–60, which
        ' is inside the byte range.
        WriteKeyValue(Nombre & GetString(-943611968), CByte(GetInputTextBox().Text))
        WriteKeyValue(Nombre & GetString(-943649889), GetEntityCodeTextBox().Text)

        For Each li In GetProtectionListView().Items
            WriteKeyValue(Nombre & GetString(-943619158) & CStr(li.Index), CByte(IIf(li.Checked, 1, 0)))
        Next
    End Sub

    ''' <summary>
    ''' Formats the box as numeric through FormatoTexto first, so CDbl reads a numeric text. A value
    ''' below 1 is replaced by the lower bound string, and a value above 60 by the upper bound
    ''' string.
    ''' </summary>
    Private Sub NormalizeTextInput(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Functions.FormatoTexto(GetInputTextBox(), tvTipoCampo.Numerico, 0, False)
        ' The value is read as a number and clamped to the range 1 to 60.
        If CDbl(GetInputTextBox().Text) < 1 Then GetInputTextBox().Text = GetString(-943702969)
        If CDbl(GetInputTextBox().Text) > 60 Then GetInputTextBox().Text = GetString(-943617484)
    End Sub

    Private Sub FormatTextBoxInput(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Functions.FormatoTexto(GetEntityCodeTextBox(), tvTipoCampo.Mayusculas, 255, False)
    End Sub

    ''' <summary>
    ''' The empty override does not call MyBase, so the base form's text-changed handling never runs
    ''' for this form.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Fills three named cells of the given row. The third cell gets a localized message looked up
    ''' by Nombre and Control. The row's Tag keeps Indice.
    ''' </summary>
    Private Sub FillGridRow(ByVal Fila As Integer, ByVal Indice As Long, ByVal Proteccion As String, ByVal Tipo As String, ByVal Control As Integer)
        With GetDataGrid().Rows(Fila)
            .Cells(GetString(-943673070)).Value = Proteccion
            .Cells(GetString(-943671572)).Value = Tipo
            .Cells(GetString(-943617457)).Value = Languages.MensajePantallaReferencia(Nombre, GetString(-943671930), Control, String.Empty)

            .Tag = Indice
        End With
    End Sub

    ''' <summary>
    ''' Returns before the base call once the form is disposed. Otherwise the base handler runs
    ''' first, and then the button name picks a command.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then
            Exit Sub
        End If
        Call MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case GetString(-943663910)
                OpenSelectedItem()
            Case GetString(-943617441)
                Functions.CopiarListado(GetDataGrid(), True, True)
            Case GetString(-943617426)
                Functions.CopiarListado(GetDataGrid(), False, False)
            Case GetString(-943617411)
                Functions.CopiarListado(GetDataGrid(), False, True)
            Case GetString(-943654962)
                Functions.PegarListado(GetPrimaryGrid())
        End Select
    End Sub

    ''' <summary>
    ''' ItemID 0 means no item is selected, so nothing opens. MoveGridSelection is passed as the
    ''' navigation handler so the opened form can step through the grid.
    ''' </summary>
    Private Sub OpenSelectedItem()
        If CStr(ObtenerFichas().BotonSeleccionado(False, False)) <> GetString(-943618414) Then
            Exit Sub
        End If

        Dim ItemID As Long = Functions.ItemID(GetDataGrid())

        If ItemID = 0 Then Exit Sub

        Call OpenFormByName(GetString(-943669383), Empresa, ItemID, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf MoveGridSelection), False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Direccion 1 moves up and 2 moves down. Cancelar stays True when nothing is selected or at an
    ''' edge; for example, row 0 with Direccion 1 exits cancelled. Any other value keeps the same
    ''' row and reopens it.
    ''' </summary>
    Private Sub MoveGridSelection(ByVal Direccion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If GetDataGrid().SelectedRows.Count = 0 Then Exit Sub

        Dim Fila As Integer = GetDataGrid().SelectedRows(0).Index

        Select Case Direccion
            Case 1
                If Fila - 1 < 0 Then Exit Sub
                Fila = Fila - 1
            Case 2
                If Fila + 1 > GetDataGrid().RowCount - 1 Then Exit Sub
                Fila = Fila + 1
        End Select

        ' Deselects the current row before selecting the target, so SelectedRows(0) then points at
        ' the new row.
        GetDataGrid().SelectedRows(0).Selected = False
        GetDataGrid().Rows(Fila).Selected = True
        OpenSelectedItem()
        Cancelar = False
    End Sub

    ''' <summary>
    ''' The base result, not the argument, is passed on to both hour selectors and returned.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)

        GetSecondaryHourSelector().MostrarGuardar(Valor)
        GetPrimaryHourSelector().MostrarGuardar(Valor)

        Return Valor

    End Function

    ''' <summary>
    ''' Runs validation, then a Yes/No prompt whose default button is No, and only then the workflow
    ''' action.
    ''' </summary>
    Private Sub ConfirmAction(ByVal sender As Object, ByVal e As EventArgs)

        If Not ValidateOption(100) Then Exit Sub

        LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, GetString(-943717423), 11, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, GetString(-943712925))
        If LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        If Not ProcessWorkflowAction(100) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Keeps this picker from going before the value of its paired picker.
    ''' </summary>
    Private Sub UpdateFromDatePickerMinimum(ByVal sender As Object, ByVal e As System.EventArgs)
        GetFifthDatePicker().MinDate = GetSixthDatePicker().Value
    End Sub

    Private Sub UpdateToDatePickerMinimum(ByVal sender As Object, ByVal e As System.EventArgs)
        GetThirdDatePicker().MinDate = GetFourthDatePicker().Value
    End Sub

    ''' <summary>
    ''' Bringing the button panel to front after the options panel keeps the buttons drawn above it.
    ''' </summary>
    Private Sub ToggleOptionsPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsCheckBox.CheckedChanged
        If CStr(ObtenerFichas().BotonSeleccionado(False, False)) <> GetString(-943619770) Then
            Exit Sub
        End If

        GetOptionsPanel().Visible = GetOptionsCheckBox().Checked
        GetOptionsPanel().BringToFront()
        GetButtonPanel().BringToFront()
    End Sub

    Private Sub ResizePanelToClient(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        ' The panel height follows the client height, less 100 pixels.
        GetButtonPanel().Height = Me.ClientRectangle.Height - 100
    End Sub

    ''' <summary>
    ''' Handles only odd rows, the second row of each pair. The chosen column's header text goes
    ''' into the visible value, and its Name goes into the Tag, which FindRowValueByTag reads.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        If Not GetPrimaryGrid().Visible Then Exit Sub
        If GetPrimaryGrid().Rows.Count = 0 Then Exit Sub
        If GetPrimaryGrid().Columns.Count < 2 Then Exit Sub
        If GetPrimaryGrid().SelectedColumns.Count = 0 Then Exit Sub

        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 OrElse e.RowIndex Mod 2 = 0 Then Exit Sub

        If TypeOf dgv.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewDisableButtonCell Then
            If Not CType(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewDisableButtonCell).Mostrado Then Exit Sub

            Select Case dgv.Columns(e.ColumnIndex).Name
                Case GetString(-943654917)
                    dgv.Rows(e.RowIndex).Cells(GetString(-943654950)).Value = GetPrimaryGrid().SelectedColumns(0).HeaderText
                    dgv.Rows(e.RowIndex).Cells(GetString(-943654950)).Tag = GetPrimaryGrid().SelectedColumns(0).Name

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Scans even rows for a matching Tag, then reads the column name from the next row's cell Tag.
    ''' For example, a match at row 4 takes the column name from row 5 and returns that column's
    ''' trimmed value from FilaDatos. An empty Tag returns empty, and a failed lookup also gives
    ''' empty.
    ''' </summary>
    Private Function FindRowValueByTag(ByVal Etiqueta As String, ByVal FilaDatos As DataGridViewRow) As String
        Dim ilc As Integer
        Dim IndiceFinal As Integer = GetGroupContentGrid().RowCount - 1
        Dim sValorCelda As String

        For ilc = 0 To IndiceFinal Step 2

            If CStr(GetGroupContentGrid().Rows(ilc).Tag) = Etiqueta Then
                If CStr(GetGroupContentGrid().Rows(ilc + 1).Cells(GetString(-943654950)).Tag).Length = 0 Then
                    Return String.Empty
                Else
                    Try
                        If CStr(GetGroupContentGrid().Rows(ilc + 1).Cells(GetString(-943654950)).Tag).Length > 0 Then
                            sValorCelda = CStr(FilaDatos.Cells(CStr(GetGroupContentGrid().Rows(ilc + 1).Cells(GetString(-943654950)).Tag)).Value).Trim
                        End If
                    Catch
                        sValorCelda = String.Empty
                    End Try
                    Return sValorCelda

                End If
            End If

        Next

        ' The message is reached only when no even row's Tag matches Etiqueta.
        MsgBox(GetString(-943617394), MsgBoxStyle.Information, GetString(-943712925))

        Return String.Empty

    End Function

End Class
