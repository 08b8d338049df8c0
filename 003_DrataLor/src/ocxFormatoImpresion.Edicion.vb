' Handles interactive editing of a print-format layout: font style toggles, justification, size
' and scale, arrow-key nudges, label editing, edit-mode switching, and copying another format's
' objects into the current one. Most handlers skip work while IsLocked or IsBusy is set, take the
' control from GetSelectedControl, write the new value into its format record (through Cells or
' GetFormat), rebuild its font or bounds, and then call SelectControl, UpdatePositionLabels and
' SaveControlFormat in that order, so the selection frame, position readouts and stored format all
' follow the change. Spin-box edits restart a refresh timer, so ApplyZoom does the resize once
' after a burst of changes. Copying runs three statements keyed on the current format, inserts
' copies of the source format's rows pointing at FormatId, then clears and reloads the surface and
' raises ContentUpdatedHandler.
Imports DrataLor.Estructuras
Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised with False when the selection dialog opens in ConfirmSelectGeneral and with True once
    ''' it has closed.
    ''' </summary>
    Public Event GeneralEnabledChanged As GeneralHabilitadoEventHandler
    ''' <summary>
    ''' Raised after CopySelectedObjects has reloaded the format with the copied objects.
    ''' </summary>
    Public Event ContentUpdatedHandler As ActualizarEventHandler

    ''' <summary>
    ''' Builds a font from the control's format record: size TamañoLetra in points and a style made
    ''' by Or-ing Bold, Italic and Underline for each of Negrita, Cursiva and Subrayado that equals
    ''' 1. For example, Negrita=1, Cursiva=0 and Subrayado=1 give Bold Or Underline. The family is
    ''' chosen from the control's current font name.
    ''' </summary>
    Private Function CreateControlFont(ByVal ctlElemento As Control) As Font
        With ctlElemento
            ' A control already using this family keeps it; any other family is replaced by the
            ' one on the fallback return.
            If .Font.Name = ResourceStringDecoder.GetString(1885024001) Then
                Return New Font(ResourceStringDecoder.GetString(1885024001), GetFormat(ctlElemento).TamañoLetra, CType(CInt(IIf(GetFormat(ctlElemento).Negrita = 1, FontStyle.Bold, 0)) Or
                                                                  CInt(IIf(GetFormat(ctlElemento).Cursiva = 1, FontStyle.Italic, 0)) Or
                                                                  CInt(IIf(GetFormat(ctlElemento).Subrayado = 1, FontStyle.Underline, 0)), FontStyle), GraphicsUnit.Point, CType(0, Byte))
            End If
            Return New Font(ResourceStringDecoder.GetString(1884976266), GetFormat(ctlElemento).TamañoLetra, CType(CInt(IIf(GetFormat(ctlElemento).Negrita = 1, FontStyle.Bold, 0)) Or
                                                              CInt(IIf(GetFormat(ctlElemento).Cursiva = 1, FontStyle.Italic, 0)) Or
                                                              CInt(IIf(GetFormat(ctlElemento).Subrayado = 1, FontStyle.Underline, 0)), FontStyle), GraphicsUnit.Point, CType(0, Byte))
        End With
    End Function

    ''' <summary>
    ''' Toggles bold on the selected control; while IsLocked or IsBusy is set, checkbox changes are
    ''' not written to the format.
    ''' </summary>
    Private Sub OnBoldChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionFour.CheckedChanged
        If IsLocked Or IsBusy Then Exit Sub

        Dim Cte As Control = GetSelectedControl()
        If Cte Is Nothing Then Exit Sub

        ' Flags are stored as 1/0 because CreateControlFont tests each one for equality with 1.
        DirectCast(Cells.Item(Cte.Name), celFormatoImpresion).Negrita = IIf(GetOptionFour().Checked, 1, 0)
        ' The font must be rebuilt after the flag is written, since CreateControlFont reads the
        ' flags from the format record.
        Cte.Font = CreateControlFont(Cte)
        SelectControl(Cte)
        UpdatePositionLabels(Cte)
        SaveControlFormat(Cte)
    End Sub

    ''' <summary>
    ''' Same sequence as OnBoldChecked, applied to the Cursiva flag.
    ''' </summary>
    Private Sub OnItalicChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionThree.CheckedChanged
        If IsLocked Or IsBusy Then Exit Sub

        Dim Cte As Control = GetSelectedControl()
        If Cte Is Nothing Then Exit Sub

        DirectCast(Cells.Item(Cte.Name), celFormatoImpresion).Cursiva = IIf(GetOptionThree().Checked, 1, 0)
        Cte.Font = CreateControlFont(Cte)
        SelectControl(Cte)
        UpdatePositionLabels(Cte)
        SaveControlFormat(Cte)
    End Sub

    ''' <summary>
    ''' Same sequence as OnBoldChecked, applied to the Subrayado flag.
    ''' </summary>
    Private Sub OnUnderlineChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionTwo.CheckedChanged
        If IsLocked Or IsBusy Then Exit Sub

        Dim Cte As Control = GetSelectedControl()
        If Cte Is Nothing Then Exit Sub

        DirectCast(Cells.Item(Cte.Name), celFormatoImpresion).Subrayado = IIf(GetOptionTwo().Checked, 1, 0)
        Cte.Font = CreateControlFont(Cte)
        SelectControl(Cte)
        UpdatePositionLabels(Cte)
        SaveControlFormat(Cte)
    End Sub

    ''' <summary>
    ''' Stores the Justificado flag and switches the label between left and right alignment,
    ''' shifting some controls so their text grows from the old left edge.
    ''' </summary>
    Private Sub OnJustifyChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionOne.CheckedChanged
        If IsLocked Or IsBusy Then Exit Sub

        Dim Cte As Control = GetSelectedControl()
        If Cte Is Nothing Then Exit Sub

        DirectCast(Cells.Item(Cte.Name), celFormatoImpresion).Justificado = IIf(GetOptionOne().Checked, 1, 0)

        ' Dispatches on the first four characters of the name, so every selectable control name
        ' needs at least four characters.
        Select Case Cte.Name.Substring(0, 4)
            ' Controls with this prefix change alignment without being moved.
            Case ResourceStringDecoder.GetString(1885012694)
            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885016347),
                 ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023884),
                 ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967)
                ' When checked, the control moves left by its own width, e.g. Left 200 and Width
                ' 80 give Left 120; unchecking leaves Left unchanged.
                Cte.Left = IIf(GetOptionOne().Checked, Cte.Left - Cte.Width, Cte.Left)
        End Select

        ' The selected control must be a Label here, or DirectCast throws.
        DirectCast(Cte, Label).TextAlign = IIf(Not GetOptionOne().Checked,
                                               ContentAlignment.TopLeft, ContentAlignment.TopRight)
        ' Keeps the control on the page, e.g. Left 50 and Width 80 would give -30, which becomes
        ' 0.
        If Cte.Left < 0 Then Cte.Left = 0
        SelectControl(Cte)
        UpdatePositionLabels(Cte)
        SaveControlFormat(Cte)
    End Sub

    ''' <summary>
    ''' Clicking empty page space moves focus to the focus control and clears the selection by
    ''' passing Nothing.
    ''' </summary>
    Private Sub ResetActiveControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPagina.Click
        Me.ActiveControl = GetFocusControl()
        SelectControl(Nothing)
    End Sub

    Private Sub EditLabel(ByVal Todo As Boolean)
        Dim Cte As Control = GetSelectedControl()

        Dim Id As Long
        Dim tbl As DataTable

        If Not Todo Then
            If Cte Is Nothing Then Exit Sub
            Id = GetFormat(Cte).Indice
        End If

        Using Etiqueta As New frmFormatoImpresionEtiqueta
            With Etiqueta
                .Cargar(Id, FormatId)

                ' ShowDialog blocks until the dialog closes, so the reload below sees whatever the
                ' dialog saved.
                .ShowDialog(Me.FindForm)
                Me.FindForm.Focus()

                If Todo Then
                    ' Reloads every object, then selects the control whose name is the prefix plus
                    ' the Indice the dialog reports.
                    CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)
                    SelectControl(pnlPagina.Controls.Item(ResourceStringDecoder.GetString(1885012694) & .Indice))

                Else
                    ' Re-reads the stored text for this control's Indice; the Finally disposes the
                    ' table even if reading the row throws.
                    tbl = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884982056) & GetFormat(Cte).Indice, True)
                    Try
                        If tbl.Rows.Count > 0 Then
                            ' Spaces in the stored text are shown as hyphens on the control.
                            Cte.Text = CType(tbl.Rows(0)(ResourceStringDecoder.GetString(1884949251)), String).Replace(" "c, "-"c) & ResourceStringDecoder.GetString(1884953947)
                            If Cte.Text.EndsWith(ResourceStringDecoder.GetString(1884953947)) Then Cte.Text = Cte.Text.Substring(0, Cte.Text.Length - 1)
                        End If
                    Finally
                        If tbl IsNot Nothing Then tbl.Dispose()
                    End Try
                    If Not Cte Is Nothing Then SelectControl(Cte)
                End If
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Records the mode in IsEditing and sets the UI so the two toolbar items, the panels and the
    ''' command lists are always in opposite states.
    ''' </summary>
    Private Sub SetEditMode(ByVal Habilitar As Boolean)
        IsEditing = Habilitar

        AppUtilities.SetToolItemEnabled(GetToolStripMain(), ResourceStringDecoder.GetString(1885015758), Not Habilitar)
        AppUtilities.SetToolItemEnabled(GetToolStripMain(), ResourceStringDecoder.GetString(1885015799), Habilitar)

        Dim ctlC As Control
        For Each ctlC In pnlPagina.Controls
            ' Controls whose first three name characters match this prefix keep their cursor; the
            ' rest show SizeAll when not editing and Default while editing.
            Select Case ctlC.Name.ToString.Substring(0, 3)
                Case ResourceStringDecoder.GetString(1885022578)
                    'Continuar
                Case Else
                    ctlC.Cursor = IIf(Not Habilitar, Cursors.SizeAll, Cursors.Default)
            End Select
        Next

        GetBodyPanel().Enabled = Not Habilitar
        GetDetailPanel().Enabled = Not Habilitar
        GetFooterPanel().Enabled = Not Habilitar

        ' The print panel is read-only while editing, and the three section panels above are
        ' disabled.
        AppUtilities.SetControlsReadOnly(GetPrintPanel(), Habilitar)

        Me.CommandLists(0).BotonVisible(Not Habilitar)

        Dim i As Integer
        ' Touches CommandLists(0) through (6), so all seven entries must exist; after BorrarTodo
        ' sets them to Nothing this loop would throw.
        For i = 0 To 6
            CommandLists(i).Checador = Not Habilitar
        Next

    End Sub

    ''' <summary>
    ''' Turning the timer off and back on restarts its interval, so several ValueChanged events in a
    ''' row lead to a single Tick; nothing is scheduled while FormatId is 0.
    ''' </summary>
    Private Sub ForceRedraw(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopiesSpinBox.ValueChanged, MarginSpinBox.ValueChanged
        If Me.FormatId = 0 Then Exit Sub
        If IsLocked Or IsBusy Then Exit Sub
        GetRefreshTimer().Enabled = False
        GetRefreshTimer().Enabled = True
    End Sub

    ''' <summary>
    ''' Applies the spin-box values to the selected control when the refresh timer fires.
    ''' </summary>
    Private Sub ApplyZoom(ByVal sender As Object, ByVal e As System.EventArgs) Handles _refreshTimer.Tick
        If AppUtilities.Connection.GeneralAplicacionDetenida Then Exit Sub
        If Me.FormatId = 0 Then Exit Sub
        If IsLocked Or IsBusy Then Exit Sub

        ' Stopped first, so each restart from ForceRedraw produces one pass.
        GetRefreshTimer().Enabled = False

        Dim Cte As Control = GetSelectedControl()
        If Cte Is Nothing Then Exit Sub

        Dim nMC As String = Cte.Name
        Select Case nMC.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885015353)
                ' Images are scaled by percent, e.g. a 200 px wide image at 150 becomes 300 px
                ' wide; TamañoLetra then stores the percent, not a font size.
                Cte.Width = CType(DirectCast(Cte, PictureBox).Image.Width * (GetScaleSpinBox().Value / 100), Integer)
                Cte.Height = CType(DirectCast(Cte, PictureBox).Image.Height * (GetScaleSpinBox().Value / 100), Integer)
                GetFormat(Cte).TamañoLetra = GetScaleSpinBox().Value
            Case ResourceStringDecoder.GetString(1885017678)
                GetFormat(Cte).TamañoLetra = GetCopiesSpinBox().Value
                ' For this prefix the font is built on GetLabelFourteen instead of the control,
                ' and the size it actually got is written back.
                Me.GetLabelFourteen().Font = CreateControlFont(Cte)
                GetFormat(Cte).TamañoLetra = CType(Me.GetLabelFourteen().Font.Size, Integer)
            Case Else
                GetFormat(Cte).TamañoLetra = GetCopiesSpinBox().Value
                Cte.Font = CreateControlFont(Cte)
                ' Writes back the size the font actually received, converted to Integer, so the
                ' stored value matches the displayed font.
                GetFormat(Cte).TamañoLetra = CType(Cte.Font.Size, Integer)
                ' For fixed-width controls, the height is copied from GetLabelFifteen after it
                ' takes the same font and redraws.
                If GetFormat(Cte).AnchoFijo = 1 Then
                    Me.GetLabelFifteen().Font = Cte.Font
                    Me.GetLabelFifteen().Refresh()
                    Cte.Height = Me.GetLabelFifteen().Height
                End If
        End Select
        SelectControl(Cte)
        UpdatePositionLabels(Cte)
        SaveControlFormat(Cte)
    End Sub

    ''' <summary>
    ''' Asks for confirmation (No is the default button), then opens the selection dialog without
    ''' making it modal and waits for it by pumping messages.
    ''' </summary>
    Private Sub ConfirmSelectGeneral()
        If MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Exit Sub

        Dim Ids() As Long = {FormatId}
        ' The Integer from CInt is converted implicitly to a String, e.g. 3 becomes "3", before
        ' being put into the filter text.
        Dim TipoContenido As String = CInt(ObjectType)

        Using Formulario As New frmSeleccionGeneral
            With Formulario
                ' The current FormatId goes in Ids, and the filter text is built from the object
                ' type.
                .Cargar(tsgTipoSeleccion.FormatoImpresion, Me.SelectionKey, 0, 0, True, CheckState.Checked,
                        ResourceStringDecoder.GetString(1885022588) & TipoContenido & ResourceStringDecoder.GetString(1884993814),
                        0, String.Empty, String.Empty, Ids, True, Nothing)

                ' The selection reaches CopySelectedObjects through this handler while the loop
                ' below is waiting.
                AddHandler .Seleccionados, AddressOf CopySelectedObjects
                AppUtilities.CenterFormOver(Me.FindForm, Formulario)

                .Show(Me.FindForm)

                RaiseEvent GeneralEnabledChanged(False)

                ' DoEvents with 10 ms sleeps keeps the UI responsive until the dialog reports it
                ' is no longer open, so the code below runs only after it closes.
                While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                End While

                RaiseEvent GeneralEnabledChanged(True)

                ' The handler is detached before Using disposes the form, so a later dialog does
                ' not call CopySelectedObjects twice.
                RemoveHandler .Seleccionados, AddressOf CopySelectedObjects
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Replaces this format's objects with copies from one source format. Only the first item of
    ''' IdContenidos (a 1-based Collection) is used; an empty collection changes nothing.
    ''' </summary>
    Private Sub CopySelectedObjects(ByVal Indice As Long, ByVal Referencia As Integer, ByVal IdContenidos As Collection, ByRef Carga As Boolean)
        If IdContenidos.Count = 0 Then Exit Sub

        BorrarObjetos(True)
        Dim ParaInsertar As String
        Dim IdOrigen As Long = DirectCast(IdContenidos(1), celValores).Indice

        Me.FindForm.Cursor = Cursors.WaitCursor

        ' These three statements keyed on FormatId (the first also on ObjectType) run before any
        ' copy is inserted.
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022541) & Me.FormatId & ResourceStringDecoder.GetString(1884953144) & ObjectType, False)
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022513) & Me.FormatId, False)
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022485) & Me.FormatId, False)
        Dim tbl As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021945) & IdOrigen & ResourceStringDecoder.GetString(1884953144) & ObjectType & ResourceStringDecoder.GetString(1885021877), True)
        With tbl
            Try
                For Each Rr As DataRow In .Rows
                    ' A fresh editable table is opened for each source row; every column is copied
                    ' by position except the key column, and the owner column is set to FormatId
                    ' before saving.
                    Dim Cn As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1885021835), True, True)
                    With Cn
                        Try
                            Dim Rn As DataRow = .NewRow
                            .Rows.Add(Rn)
                            For i As Integer = 0 To tbl.Columns.Count - 1
                                ' Columns are matched by index, so the source query and the target
                                ' table must list columns in the same order; names are compared in
                                ' lower case.
                                If tbl.Columns.Item(i).ColumnName.ToLower <> ResourceStringDecoder.GetString(1884948574) Then Rn.Item(i) = Rr.Item(i)
                            Next
                            Rn.Item(ResourceStringDecoder.GetString(1884948637)) = Me.FormatId
                            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                        Finally
                            If Cn IsNot Nothing Then .Dispose()
                        End Try
                    End With
                Next
            Finally
                If tbl IsNot Nothing Then .Dispose()
            End Try
        End With

        ' Rows added to tblOr accumulate across the loop and are saved in one Guardar after it.
        Dim tblOr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021853), ResourceStringDecoder.GetString(1884977495), True, True)
        Try
            Dim tbl1 As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015446) & IdOrigen & ResourceStringDecoder.GetString(1885021763), True)
            Try
                For Each R1 As DataRow In tbl1.Rows
                    ParaInsertar = R1.Item(ResourceStringDecoder.GetString(1884949251))

                    ' Picture references carry a number after their fourth character; Val parses
                    ' it (non-numeric text gives 0), and that record is copied to get a new key.
                    If ParaInsertar.StartsWith(ResourceStringDecoder.GetString(1885015353)) Then
                        Dim Imga As Long = Val(CType(R1.Item(ResourceStringDecoder.GetString(1884949251)), String).Substring(4))

                        Dim Cn1 As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1885021835), True, True)
                        With Cn1
                            Try
                                Dim tbl2 As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021782) & Imga, True)
                                Try
                                    If tbl2.Rows.Count > 0 Then
                                        Dim Rr As DataRow = tbl2.Rows(0)

                                        Dim Rn1 As DataRow = .NewRow
                                        .Rows.Add(Rn1)
                                        For i As Integer = 0 To tbl2.Columns.Count - 1
                                            If tbl2.Columns.Item(i).ColumnName.ToLower <> ResourceStringDecoder.GetString(1884948574) Then Rn1.Item(i) = Rr.Item(i)
                                        Next
                                        Rn1.Item(ResourceStringDecoder.GetString(1884948637)) = Me.FormatId
                                        ' Saving with False first lets the new key be read from
                                        ' Rn1, so the copied object's text can point at the new
                                        ' record.
                                        AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), False)
                                        ParaInsertar = ResourceStringDecoder.GetString(1885015353) & CLng(Rn1.Item(ResourceStringDecoder.GetString(1884948574)))
                                    Else
                                        ' An empty value makes the check before the insert skip
                                        ' this object, so no object is inserted pointing at a
                                        ' missing source record.
                                        ParaInsertar = String.Empty
                                    End If
                                    AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                                Finally
                                    If tbl2 IsNot Nothing Then tbl2.Dispose()
                                End Try
                            Finally
                                If Cn1 IsNot Nothing Then .Dispose()
                            End Try
                        End With
                    End If

                    ' Same copy-and-rewrite steps as the picture branch, for references with this
                    ' prefix.
                    If ParaInsertar.StartsWith(ResourceStringDecoder.GetString(1885012694)) Then
                        Dim CamposGrid As Long = Val(CType(R1.Item(ResourceStringDecoder.GetString(1884949251)), String).Substring(4))

                        Dim Cn1 As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021755), ResourceStringDecoder.GetString(1885021835), True, True)
                        With Cn1
                            Try
                                Dim tbl2 As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981487) & CamposGrid, True)
                                Try
                                    If tbl2.Rows.Count > 0 Then
                                        Dim Rr As DataRow = tbl2.Rows(0)

                                        Dim Rn1 As DataRow = .NewRow
                                        .Rows.Add(Rn1)
                                        For i As Integer = 0 To tbl2.Columns.Count - 1
                                            If tbl2.Columns.Item(i).ColumnName.ToLower <> ResourceStringDecoder.GetString(1884948574) Then Rn1.Item(i) = Rr.Item(i)
                                        Next
                                        Rn1.Item(ResourceStringDecoder.GetString(1884948637)) = Me.FormatId
                                        AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), False)
                                        ParaInsertar = ResourceStringDecoder.GetString(1885012694) & CLng(Rn1.Item(ResourceStringDecoder.GetString(1884948574)))
                                    Else
                                        ParaInsertar = String.Empty
                                    End If
                                    AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                                Finally
                                    If tbl2 IsNot Nothing Then tbl2.Dispose()
                                End Try
                            Finally
                                If Cn1 IsNot Nothing Then .Dispose()
                            End Try
                        End With
                    End If

                    ' Text that matches neither prefix is copied unchanged; only an emptied
                    ' reference skips the row.
                    If ParaInsertar.Length > 0 Then
                        Dim Cn2 As DataRow = tblOr.NewRow
                        tblOr.Rows.Add(Cn2)
                        For i As Integer = 0 To tbl1.Columns.Count - 1
                            ' The text column gets the rewritten reference, the key column is left
                            ' for the table, and the other columns come from the source row.
                            If tbl1.Columns.Item(i).ColumnName.ToLower = ResourceStringDecoder.GetString(1884949251) Then
                                Cn2.Item(i) = ParaInsertar
                            Else
                                If tbl1.Columns.Item(i).ColumnName.ToLower <> ResourceStringDecoder.GetString(1884948574) Then Cn2.Item(i) = R1.Item(i)
                            End If
                        Next
                        Cn2.Item(ResourceStringDecoder.GetString(1884948637)) = Me.FormatId
                    End If
                Next

            Finally
                If tbl1 IsNot Nothing Then tbl1.Dispose()
            End Try

            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
        Finally
            If tblOr IsNot Nothing Then tblOr.Dispose()
        End Try

        ' Clears and reloads so the surface shows the newly inserted rows.
        BorrarObjetos(True)
        CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)

        RaiseEvent ContentUpdatedHandler()

        Me.FindForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles key-down and system key-down messages (0x100, 0x104) only when something is
    ''' selected; returning True consumes the key so the focused child does not also get it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Dim Cte As Control = GetSelectedControl()
            If Not Cte Is Nothing Then
                Select Case keyData
                    ' Plain arrow keys move the selection by 4 pixels, e.g. Right adds 4 to the
                    ' horizontal delta.
                    Case Is = Keys.Up : ApplyBoundsChange(Cte, 0, -4, False, False) : Return True
                    Case Is = Keys.Down : ApplyBoundsChange(Cte, 0, 4, False, False) : Return True
                    Case Is = Keys.Left : ApplyBoundsChange(Cte, -4, 0, False, False) : Return True
                    Case Is = Keys.Right : ApplyBoundsChange(Cte, 4, 0, False, False) : Return True

                    ' Shift with Up/Down sets the fourth argument, while Shift with Left/Right
                    ' sets the fifth.
                    Case Is = Keys.Shift Or Keys.Up : ApplyBoundsChange(Cte, 0, -4, True, False) : Return True
                    Case Is = Keys.Shift Or Keys.Down : ApplyBoundsChange(Cte, 0, 4, True, False) : Return True
                    Case Is = Keys.Shift Or Keys.Left : ApplyBoundsChange(Cte, -4, 0, False, True) : Return True
                    Case Is = Keys.Shift Or Keys.Right : ApplyBoundsChange(Cte, 4, 0, False, True) : Return True

                    ' Escape calls HidePageControls with True; ExitEditMode uses False.
                    Case Is = Keys.Escape : HidePageControls(True) : Return True
                End Select
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Detaches every handler from all seven command lists (list 0 also has Agregar, Quitar and
    ''' Modificar), then disposes each list and sets its entry to Nothing.
    ''' </summary>
    Public Sub BorrarTodo()


        Dim i As Integer
        For i = 0 To 6
            If i = 0 Then
                RemoveHandler CommandLists(i).Agregar, AddressOf OnEditCommand
                RemoveHandler CommandLists(i).Quitar, AddressOf DeleteSelectedObject
                RemoveHandler CommandLists(i).Modificar, AddressOf OnCommandSelect
            End If
            RemoveHandler CommandLists(i).UnSeleccionado, AddressOf SetControlVisible
            RemoveHandler CommandLists(i).ElementoSeleccionado, AddressOf SelectControl

            CommandLists(i).Dispose()
            CommandLists(i) = Nothing
        Next

    End Sub

    Private Sub SelectControlByName(ByVal Indice As String)
        ' A control with this name must exist directly on the print panel; indexing the Find
        ' result at 0 throws before the Nothing check if none is found.
        Dim Cte As Control = GetPrintPanel().Controls.Find(ResourceStringDecoder.GetString(1885000872) & Indice, False)(0)
        Cte.Select()
        ' The position comes from the object GetCommands returns, given the index and the
        ' control's width.
        Dim Posicion As Point = GetCommands()(Indice, Cte.Width)
        If Not Cte Is Nothing Then
            Cte.Location = Posicion
            Cte.Show()
            Cte.BringToFront()

            ' The control is shown and brought to the front before the focus timer starts, so it
            ' is visible when focus reaches it.
            AppUtilities.StartFocusTimer(Cte, False)
        End If
    End Sub

    ''' <summary>
    ''' Leaves editing through HidePageControls with False, unlike Escape, which passes True.
    ''' </summary>
    Private Sub ExitEditMode()
        HidePageControls(False)
    End Sub
End Class
