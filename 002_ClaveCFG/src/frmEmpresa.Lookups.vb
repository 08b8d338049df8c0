Partial Public Class frmEmpresa
    Inherits frmDatos


    'Evento producido cuando se obtiene el foco
    Protected Overrides Sub Texto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MyBase.Texto_GotFocus(sender, e)

        Dim vTexto As TextBox = DirectCast(sender, TextBox)

        If Not (Me.Cargado) Then
            Return
        End If

        Me.accBoton.Hide()

        Select Case vTexto.Name
            Case StringResolver.Decode(-2072626355), StringResolver.Decode(-2072609712), StringResolver.Decode(-2072611288), StringResolver.Decode(-2072626303)
                If vTexto.Text.Length > 0 Then
                    With Me.accBoton
                        .Parent = vTexto.Parent
                        .Left = vTexto.Left + vTexto.Width + 3
                        .Top = vTexto.Top
                        .Tag = vTexto.Name
                        .Visible = True
                    End With
                End If
            Case Else
                Me.GetHeaderPanel().Hide()
        End Select

    End Sub

    Private Sub HandleLookupKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown, TextBox13.KeyDown, TextBox12.KeyDown, TextBox10.KeyDown
        If Not (Me.GuardarVisible) Then
            Return
        End If

        Select Case e.KeyData
            Case Keys.Back
                With DirectCast(sender, TextBox)
                    Select Case .Name
                        Case StringResolver.Decode(-2072626303), StringResolver.Decode(-2072626355)
                            Me._code = 0
                            Me._secondaryId = 0
                            Me._tertiaryId = 0

                            Me.GetTextBox10().Text = String.Empty
                        Case StringResolver.Decode(-2072609712)
                            Me._secondaryId = 0
                            Me._tertiaryId = 0

                            Me.GetTextBox8().Text = String.Empty
                        Case StringResolver.Decode(-2072611288)
                            Me._secondaryId = 0

                            Me.GetTextBox7().Text = String.Empty
                    End Select
                End With
            Case Keys.Down
                FormManager.Functions.DarFoco(Me.GetResultList(), False)
        End Select

    End Sub

    Private Sub OnFieldTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged, TextBox13.TextChanged, TextBox12.TextChanged, TextBox10.TextChanged
        If Not (Me.GuardarVisible) Then
            Return
        End If
        If Me.ModificandoCampo Then
            Return
        End If

        Dim vNumero As Integer

        Select Case DirectCast(sender, TextBox).Name
            Case StringResolver.Decode(-2072626303)
                vNumero = Me.GetCityTextBox().SelectionStart
                Me.GetCityTextBox().Text = Me.GetCityTextBox().Text.Trim
                Me.GetCityTextBox().SelectionStart = vNumero

                Me._fieldKind = 1
            Case StringResolver.Decode(-2072626355)
                Me._fieldKind = 2
            Case StringResolver.Decode(-2072609712)
                Me._fieldKind = 3
            Case StringResolver.Decode(-2072611288)
                Me._fieldKind = 4
        End Select

        Me.GetRefreshTimer2().Stop()
        Me.GetRefreshTimer2().Start()
        Me._searchText = DirectCast(sender, TextBox).Text


    End Sub

    Private Sub SearchLookup(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer2.Tick
        Dim vExpresion As String
        Dim vArray() As String
        Dim vSQL As String
        Dim vTop As Integer

        If FormManager.Connection.GeneralAplicacionDetenida Then
            Return
        End If

        Me.GetRefreshTimer2().Stop()
        Me.GetResultList().Items.Clear()

        If Me._searchText = String.Empty Then
            Return
        End If

        vTop = 0
        vSQL = String.Empty

        vExpresion = Me._searchText
        FormManager.Functions.CadenaBuscar(vExpresion, StringResolver.Decode(-2072637492), vArray)

        If vExpresion.Length = 0 Then
            Return
        End If

        vExpresion = vExpresion.Trim
        Me._searchText = Me._searchText.Replace(StringResolver.Decode(-2072616111), String.Empty).Replace(StringResolver.Decode(-2072637492), String.Empty).Replace(StringResolver.Decode(-2072620040), String.Empty) _
                         .Replace(StringResolver.Decode(-2072613486), String.Empty).Replace(StringResolver.Decode(-2072637500), StringResolver.Decode(-2072637892)).Replace(StringResolver.Decode(-2072637897), String.Empty) _
                         .Replace(StringResolver.Decode(-2072637905), String.Empty)

        Select Case Me._fieldKind
            Case 1
                If Me._searchText.Length >= 5 Then
                    vSQL = StringResolver.Decode(-2072637913) & Me._searchText & StringResolver.Decode(-2072637871)
                    vTop = Me.GetCityTextBox().Top + Me.GetCityTextBox().Height + 5
                Else
                    Return
                End If
            Case 2
                vSQL = StringResolver.Decode(-2072637776) & CStr(69) & StringResolver.Decode(-2072637818) & vExpresion & StringResolver.Decode(-2072637732)
                vTop = Me.GetRegionTextBox().Top + Me.GetRegionTextBox().Height + 5
            Case 3
                vSQL = StringResolver.Decode(-2072637776) & CStr(70) & StringResolver.Decode(-2072637746) & Me._code.ToString & StringResolver.Decode(-2072637818) & vExpresion & StringResolver.Decode(-2072637732)
                vTop = Me.GetTextBox12().Top + Me.GetTextBox12().Height + 5
            Case 4
                vSQL = StringResolver.Decode(-2072637776) & CStr(71) & StringResolver.Decode(-2072638447) & Me._tertiaryId.ToString & StringResolver.Decode(-2072637818) & vExpresion & StringResolver.Decode(-2072637732)
                vTop = Me.GetTextBox10().Top + Me.GetTextBox10().Height + 5
        End Select

        Using vDatos As DataTable = FormManager.Connection.Consultar(vSQL, True)
            For Each vOrden As DataRow In vDatos.Rows
                Me.GetResultList().Items.Add(New DrataLor.Estructuras.celValores(CLng(vOrden.Item(StringResolver.Decode(-2072614484))), CStr(vOrden.Item(StringResolver.Decode(-2072639184))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        End Using

        Me.GetHeaderPanel().Top = vTop
        Me.GetHeaderPanel().BringToFront()
        Me.GetHeaderPanel().Show()
        Me.GetResultList().Refresh()

    End Sub

    Private Sub ApplySelectedItem()
        Dim vIndice As Long
        Dim vDatos As DataTable
        Dim vSQL As String
        Dim vOrden As DataRow

        If Me.GetResultList().SelectedItem Is Nothing Then
            Return
        End If

        Me.ModificandoCampo = True

        Me.GetHeaderPanel().Hide()
        vIndice = DirectCast(Me.GetResultList().SelectedItem, DrataLor.Estructuras.celValores).Indice

        Select Case Me._fieldKind
            Case 1
                vSQL = StringResolver.Decode(-2072639185) & vIndice.ToString
                vDatos = FormManager.Connection.Consultar(vSQL, True)
                Try
                    If vDatos.Rows.Count > 0 Then
                        vOrden = vDatos.Rows(0)

                        Me._secondaryId = 0
                        Me._tertiaryId = 0
                        Me._code = 0

                        Me.GetCityTextBox().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639028)))
                        Me.GetRegionTextBox().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639033)))
                        Me.GetTextBox12().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639438)))
                        Me.GetTextBox10().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639455)))
                        Me._code = CLng(vOrden.Item(StringResolver.Decode(-2072639457)))
                        Me._tertiaryId = CLng(vOrden.Item(StringResolver.Decode(-2072639488)))
                        Me._secondaryId = CLng(vOrden.Item(StringResolver.Decode(-2072639371)))
                    End If
                Finally
                    If Not (vDatos Is Nothing) Then
                        DirectCast(vDatos, IDisposable).Dispose()
                    End If
                End Try

                FormManager.Functions.DarFoco(Me.GetTextBox11(), False)
            Case 2
                'Provincia
                Using vTabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639399) & vIndice.ToString, True)
                    If vTabla.Rows.Count > 0 Then
                        vOrden = vTabla.Rows(0)

                        Me._secondaryId = 0
                        Me._tertiaryId = 0

                        Me.GetRegionTextBox().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639033)))
                        Me._code = CLng(vOrden.Item(StringResolver.Decode(-2072639457)))
                    End If
                End Using

                FormManager.Functions.DarFoco(Me.GetTextBox12(), False)
            Case 3
                'Pais
                Dim vDatos2 As DataTable
                vDatos2 = FormManager.Connection.Consultar(StringResolver.Decode(-2072639233) & vIndice.ToString, True)
                Try
                    If vDatos2.Rows.Count > 0 Then
                        vOrden = vDatos2.Rows(0)

                        Me._secondaryId = 0

                        Me.GetTextBox12().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639438)))
                        Me._tertiaryId = CLng(vOrden.Item(StringResolver.Decode(-2072639488)))
                    End If
                Finally
                    If Not (vDatos2 Is Nothing) Then
                        DirectCast(vDatos2, IDisposable).Dispose()
                    End If
                End Try

                FormManager.Functions.DarFoco(Me.GetTextBox10(), False)
            Case 4
                'Codigo Postal

                Using vTabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072638699) & vIndice.ToString, True)
                    If vTabla.Rows.Count > 0 Then
                        vOrden = vTabla.Rows(0)

                        Me.GetTextBox10().Text = CStr(vOrden.Item(StringResolver.Decode(-2072639455)))
                        Me._secondaryId = CLng(vOrden.Item(StringResolver.Decode(-2072639371)))
                    End If
                End Using

                FormManager.Functions.DarFoco(Me.GetTextBox11(), False)
        End Select

        Me.ModificandoCampo = False

    End Sub

    Private Sub OnApplyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultList.DoubleClick
        Me.ApplySelectedItem()

    End Sub

    Private Sub OnSelectionKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultList.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                Me.ApplySelectedItem()
                e.SuppressKeyPress = True
        End Select

    End Sub

    Private Sub SetGeneralEnabled(ByVal Valor As Boolean) Handles FiscalCatalog.GeneralHabilitado, Documentation47.GeneralHabilitado

        Me.GeneralHabilitado(Valor)

    End Sub

    Private Sub SetRowFlagState(ByVal Valor As Boolean) Handles HtmlViewer.Modificado

        Me.GetRecordList().SetFlaggedById(1, Valor)

    End Sub

    'Indica si la opción Guardar debe mostrarse
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)

        Me.GetHtmlViewer().MostrarGuardar(Valor)
        Me.GetButtonPanel().Visible = Valor
        Me.GetFiscalCatalog().MostrarGuardar(Valor)

        MyBase.MostrarGuardar(Valor)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData
                Case Keys.Escape
                    If Me.GetHeaderPanel().Visible Then
                        Me.GetHeaderPanel().Hide()
                        Return True
                    End If
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    Private Sub LoadRows()
        Using vDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072638547) & Me.Indice.ToString & StringResolver.Decode(-2072637615), True)
            Me.GetResultGrid().SuspendLayout()

            'Limpiamos la tabla por si acaso
            Me.GetResultGrid().RowCount = vDatos.Rows.Count

            Me.ClearDynamicControls()

            Dim vContador As Integer = 0
            Dim vColecciones As DataGridViewCellCollection
            For Each vOrden As DataRow In vDatos.Rows
                vColecciones = Me.GetResultGrid().Rows(vContador).Cells

                vColecciones.Item(StringResolver.Decode(-2072638481)).Value = SessionManager.DecodeText(CStr(vOrden.Item(StringResolver.Decode(-2072614497))))

                Me.GetResultGrid().Rows(vContador).Tag = CLng(vOrden.Item(StringResolver.Decode(-2072614484)))

                vContador += 1
            Next

            If Me.GetResultGrid().RowCount > 0 Then
                Me.GetResultGrid().Sort(Me.GetResultGrid().Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            End If

            Me.GetResultGrid().ResumeLayout()

            If Me.GetResultGrid().RowCount > 0 Then
                Me.SelectRowById(CLng(Me.GetResultGrid().Rows(0).Tag))
            End If
        End Using

    End Sub

    Private Sub ClearDynamicControls()
        'Limpiamos la tabla por si acaso
        Dim eControl As Control
        Dim vLupa As Integer = 0

        Do While vLupa < Me.GetGridPanel().Controls.Count
            eControl = Me.GetGridPanel().Controls.Item(vLupa)
            If TypeOf eControl Is RecordEditorControl2 Then
                With DirectCast(eControl, RecordEditorControl2)
                    .RemoveSearchTextChangedListener(New RecordEditorControl2.SearchTextChangedHandler(AddressOf OnRowValueChanged))
                    .RemoveValidationFailedListener(New RecordEditorControl2.ValidationFailedHandler(AddressOf RefreshSelection))
                    .RemoveActionRequestedListener(New RecordEditorControl2.ActionRequestedHandler(AddressOf DeleteRow))

                    .UnbindEvents()
                End With

                eControl.Dispose()
                vLupa -= 1
            End If
            vLupa += 1
        Loop

        FormManager.Functions.LimpiarMemoria()

    End Sub

    Private Sub OnRowValueChanged(ByVal sender As RecordEditorControl2, ByVal Texto As String)
        Dim vFila As DataGridViewCellCollection

        If Me.GetResultGrid().SelectedRows.Count > 0 Then
            vFila = Me.GetResultGrid().SelectedRows(0).Cells
            If Texto.Length > 0 Then
                vFila.Item(StringResolver.Decode(-2072638481)).Value = Texto
            Else
                vFila.Item(StringResolver.Decode(-2072638481)).Value = FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072638500), 2, String.Empty)
            End If
        End If

        Me.GetRecordList().SetFlaggedById(4, True)
    End Sub

    Private Sub DeleteRow(ByVal sender As RecordEditorControl2)
        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
        If FormManager.LastMessageResult = MsgBoxResult.No Then
            Return
        End If

        Dim vControl As RecordEditorControl2
        Dim vNombre As String

        'Obtenemos el nombre del control que vamos a eliminar
        vNombre = sender.Name
        vControl = DirectCast(Me.GetGridPanel().Controls.Item(vNombre), RecordEditorControl2)

        Me.SelectRowById(sender._currentId)

        'Eliminamos la fila que corresponde al control
        Me.GetResultGrid().Rows.Remove(Me.GetResultGrid().SelectedRows(0))

        'Eliminamos el control
        With vControl
            .RemoveSearchTextChangedListener(New RecordEditorControl2.SearchTextChangedHandler(AddressOf OnRowValueChanged))
            .RemoveValidationFailedListener(New RecordEditorControl2.ValidationFailedHandler(AddressOf RefreshSelection))
            .RemoveActionRequestedListener(New RecordEditorControl2.ActionRequestedHandler(AddressOf DeleteRow))

            Me.GetGridPanel().Controls.Remove(vControl)

            .Dispose()
        End With

        vControl = Nothing
        Me.GetRecordList().SetFlaggedById(4, True)

        'SeleccionarNuevo
        If Me.GetResultGrid().RowCount > 0 Then
            Me.SelectRowById(CLng(Me.GetResultGrid().Rows(0).Tag))
        End If
    End Sub

    Private Sub RefreshSelection(ByVal sender As RecordEditorControl2)
        Me.GetRecordList().SelectByNumber(4)
        Me.SelectRowById(sender._currentId)
    End Sub

    Private Function AddRowControl(ByVal Nombre As String, ByVal Lugar As Long, ByVal TipoDirectorio As Byte) As RecordEditorControl2
        Dim vControl As RecordEditorControl2
        Dim vFila As DataGridViewRow


        If Lugar = 0 Then
            Rnd(-1)
            Randomize(Me.GetResultGrid().RowCount)
            Do
                Lugar = -CLng(Int(Rnd() * 5000000) + 1)

                For Each vFila In Me.GetResultGrid().Rows
                    If CLng(vFila.Tag) = Lugar Then
                        Continue Do
                    End If
                Next

                Exit Do
            Loop

            'Creamos una nueva fila
            Me.GetResultGrid().RowCount += 1
            With Me.GetResultGrid().Rows(Me.GetResultGrid().RowCount - 1).Cells
                .Item(StringResolver.Decode(-2072638481)).Value = Nombre
            End With
            Me.GetResultGrid().Rows(Me.GetResultGrid().RowCount - 1).Tag = Lugar
        End If

        vControl = New RecordEditorControl2
        With vControl
            .LoadEditor(Nothing)
            .Left = 300
            .Dock = DockStyle.Fill
            .Visible = False
            .Name = StringResolver.Decode(-2072622682) & Lugar.ToString
            .LoadRecord(Lugar)
            .SetLocked(Me.GuardarVisible)
        End With

        vControl.AddSearchTextChangedListener(New RecordEditorControl2.SearchTextChangedHandler(AddressOf OnRowValueChanged))
        vControl.AddValidationFailedListener(New RecordEditorControl2.ValidationFailedHandler(AddressOf RefreshSelection))
        vControl.AddActionRequestedListener(New RecordEditorControl2.ActionRequestedHandler(AddressOf DeleteRow))

        Me.GetGridPanel().Controls.Add(vControl)
        vControl.BringToFront()

        Return vControl
    End Function

    Private Sub MarkFieldChanged(ByVal sender As RecordEditorControl2, ByVal Texto As String)
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultGrid.CellClick
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Return

        Me.SelectRowById(CLng(Me.GetResultGrid().Rows(e.RowIndex).Tag))
    End Sub

    Private Sub SelectRowById(ByVal vCodigo As Long)
        Dim eFila As DataGridViewRow

        'Entramos en la tabla y buscamos el índice
        For Each eFila In Me.GetResultGrid().Rows
            If CLng(eFila.Tag) = vCodigo Then
                eFila.Selected = True

                'scroll si hace falta
                If Me.GetResultGrid().FirstDisplayedScrollingRowIndex > eFila.Index Then
                    Me.GetResultGrid().FirstDisplayedCell = eFila.Cells(0)
                ElseIf Me.GetResultGrid().FirstDisplayedScrollingRowIndex + Me.GetResultGrid().DisplayedRowCount(False) <= eFila.Index Then
                    Me.GetResultGrid().FirstDisplayedCell = eFila.Cells(0)
                End If

                'buscamos si existe el control
                If Not (Me.GetGridPanel().Controls.ContainsKey(StringResolver.Decode(-2072622682) & vCodigo.ToString)) Then
                    Me.AddRowControl(CType(eFila.Cells(StringResolver.Decode(-2072638481)).Value, String), CLng(eFila.Tag), 0)
                End If
            End If
        Next

        Me.GetGridPanel().SuspendLayout()
        For Each eControl As RecordEditorControl2 In Me.GetGridPanel().Controls
            With eControl
                If ._currentId <> vCodigo Then
                    .Hide()
                Else
                    .Show()
                    .FocusPrimaryField()
                End If
            End With
        Next
        Me.GetGridPanel().ResumeLayout()
    End Sub

    Private Sub OnAddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim vControl As RecordEditorControl2

        vControl = Me.AddRowControl(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072638500), 2, String.Empty), 0, 0)
        Me.SelectRowById(vControl._currentId)
        vControl.FocusPrimaryField()

        Me.GetRecordList().SetFlaggedById(4, True)

    End Sub

End Class
