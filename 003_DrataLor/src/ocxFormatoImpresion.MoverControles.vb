Option Explicit On
Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region " Manejo de Controles de Dibujo "

#Region " Tecnica de Dragging "

    Private Sub HandleControlClick(ByVal e As Object, ByVal x As System.Windows.Forms.MouseEventArgs)
        ShowSelection(CType(e, Control))
    End Sub

    Private Sub ShowSelection(ByVal e As Control)
        If IsEditing Then Exit Sub
        SelectControl(e)

        ' The selection frame is hidden and the status panel shown. The drag and resize code below
        ' moves only this panel; the element itself keeps its bounds until CommitEdit.
        GetSummaryBar().Visible = False
        GetStatusPanel().Visible = True
        _isEditing = True
    End Sub

    Private Sub HandleMouseDown(ByVal e As Object, ByVal x As System.Windows.Forms.MouseEventArgs)
        DragOrResize(CType(e, Control), x.X, x.Y, x.Button)
    End Sub

    Private _lastMouseX As Integer
    Private _lastMouseY As Integer
    ''' <summary>
    ''' 1 once the preview has taken an unclamped step in the current drag, so later steps skip the
    ''' 2 px dead zone. Reset to 0 on every mouse event without the left button.
    ''' </summary>
    Private _pageStateValue As Byte

    ''' <summary>
    ''' With the left button held, this moves or resizes the preview panel. Otherwise it picks the
    ''' cursor from where the pointer sits and records that position. _lastMouseX and _lastMouseY
    ''' stay fixed while the button is down, so each offset is measured from the grab point and
    ''' added to the element's own bounds, which have not moved yet.
    ''' </summary>
    Private Sub DragOrResize(ByVal e As Control, ByVal x As Integer, ByVal y As Integer, ByVal s As Windows.Forms.MouseButtons)
        If IsEditing Then Exit Sub
        If s = Windows.Forms.MouseButtons.Left Then

            If e.Cursor = Cursors.SizeAll Then

                Dim ctModificar As Control = e
                Dim iDifX As Integer = x - _lastMouseX
                Dim iDifY As Integer = y - _lastMouseY

                ' Left-justified elements (0) snap their left edge to multiples of 4 px. Any other
                ' value snaps the right edge. For example, Left 100, Width 50 and offset 6 give a
                ' right edge of 156, which divides by 4, so the preview moves to 106; an offset of
                ' 7 moves nothing.
                Select Case GetFormat(e).Justificado
                    Case 0
                        ' An offset of more than 2 px either way is needed before the first step,
                        ' unless this drag has already stepped.
                        If (ctModificar.Left + iDifX) > ctModificar.Left + 2 Or (ctModificar.Left + iDifX) < ctModificar.Left - 2 Or _pageStateValue = 1 Then
                            If ((ctModificar.Left + iDifX) Mod 4 = 0) Then
                                ' A step past the page edge clamps to the edge and does not set
                                ' _pageStateValue.
                                If (ctModificar.Left + iDifX) < 0 Then
                                    GetStatusPanel().Left = 0
                                ElseIf (ctModificar.Left + iDifX + ctModificar.Width) > Me.pnlPagina.Width Then
                                    GetStatusPanel().Left = Me.pnlPagina.Width - ctModificar.Width
                                Else
                                    GetStatusPanel().Left = ctModificar.Left + iDifX
                                    _pageStateValue = 1
                                End If
                            End If
                        End If
                    Case Else
                        If ((ctModificar.Left + iDifX) > ctModificar.Left + 2 Or (ctModificar.Left + iDifX) < ctModificar.Left - 2 Or _pageStateValue = 1) AndAlso (ctModificar.Left + ctModificar.Width + iDifX) Mod 4 = 0 Then
                            If (ctModificar.Left + iDifX) < 0 Then
                                GetStatusPanel().Left = 0
                            ElseIf (ctModificar.Left + iDifX + ctModificar.Width) > Me.pnlPagina.Width Then
                                GetStatusPanel().Left = Me.pnlPagina.Width - ctModificar.Width
                            Else
                                GetStatusPanel().Left = ctModificar.Left + iDifX
                                _pageStateValue = 1
                            End If
                        End If
                End Select

                ' Vertical movement always snaps the top edge, whatever the justification.
                If ((ctModificar.Top + iDifY) > ctModificar.Top + 2 Or (ctModificar.Top + iDifY) < ctModificar.Top - 2 Or _pageStateValue = 1) AndAlso (ctModificar.Top + iDifY) Mod 4 = 0 Then
                    If (ctModificar.Top + iDifY) < 0 Then
                        GetStatusPanel().Top = 0
                    ElseIf (ctModificar.Top + iDifY + ctModificar.Height) > Me.pnlPagina.Height Then
                        GetStatusPanel().Top = Me.pnlPagina.Height - ctModificar.Height
                    Else
                        GetStatusPanel().Top = ctModificar.Top + iDifY
                        _pageStateValue = 1
                    End If
                End If
            End If


            ' Redimensionar-------------------------------------------------------------------------------
            If e.Cursor = Cursors.SizeWE Then
                Dim c As Control = e
                Dim iDifX As Integer = x - _lastMouseX
                ' The width is capped at the page's right edge and kept to at least 20 px.
                If (c.Left + c.Width + iDifX) > Me.pnlPagina.Width Then
                    GetStatusPanel().Width = (Me.pnlPagina.Width - c.Left)
                ElseIf (c.Width + iDifX) < 20 Then
                    GetStatusPanel().Width = 20
                Else
                    GetStatusPanel().Width = c.Width + iDifX
                End If
                c = Nothing
            End If

            If e.Cursor = Cursors.SizeNS Then
                Dim c As Control = e
                Dim iDifY As Integer = y - _lastMouseY
                If (c.Top + c.Height + iDifY) > Me.pnlPagina.Height Then
                    GetStatusPanel().Height = (Me.pnlPagina.Height - c.Top)
                ElseIf (c.Height + iDifY) < 20 Then
                    GetStatusPanel().Height = 20
                Else
                    GetStatusPanel().Height = c.Height + iDifY
                End If
                c = Nothing
            End If

            ' Elements of this type stay square with a side of at least 30 mm. After a width drag
            ' the height follows the width.
            If e.Name.ToString.Substring(0, 4) = ResourceStringDecoder.GetString(1885016750) Then
                If e.Cursor = Cursors.SizeWE Then
                    If Math.Round(AppUtilities.PixelsToMillimeters(GetStatusPanel().Width)) < 30 Then GetStatusPanel().Width = CInt(CDec(AppUtilities.MillimetersToPixels(30)))
                    GetStatusPanel().Height = GetStatusPanel().Width
                End If
                If e.Cursor = Cursors.SizeNS Then
                    If Math.Round(AppUtilities.PixelsToMillimeters(GetStatusPanel().Height)) < 30 Then GetStatusPanel().Height = CInt(CDec(AppUtilities.MillimetersToPixels(30)))
                    GetStatusPanel().Width = GetStatusPanel().Height
                End If
            End If

            UpdatePositionLabels(GetStatusPanel())

        Else
            If Not IsEditing Then

                ' The element type is taken from the first four characters of its Name, so every
                ' name must be at least four characters long.
                Select Case e.Name.ToString.Substring(0, 4)
                    Case ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885017678), ResourceStringDecoder.GetString(1885016750), ResourceStringDecoder.GetString(1885012694)
                        Dim ctModificar As Control = e
                        ' A pointer within 5 px of the right edge resizes the width, and within 5
                        ' px of the bottom edge resizes the height. The right edge wins at the
                        ' corner.
                        If _lastMouseX >= ctModificar.Width - 5 Then
                            ctModificar.Cursor = Cursors.SizeWE
                        ElseIf _lastMouseY >= ctModificar.Height - 5 Then
                            ctModificar.Cursor = Cursors.SizeNS
                        Else
                            ctModificar.Cursor = Cursors.SizeAll
                        End If

                    ' Elements of these types can only have their width resized, and only when
                    ' AnchoFijo = 1. Otherwise the cursor is left as it is. Cells(e.Name) throws
                    ' here if the name has no entry.
                    Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                        Dim cfEstructura As Estructuras.celFormatoImpresion = CType(Cells(e.Name), Estructuras.celFormatoImpresion)
                        If cfEstructura.AnchoFijo = 1 Then
                            Dim ctModificar As Control = e
                            If _lastMouseX >= ctModificar.Width - 5 Then
                                ctModificar.Cursor = Cursors.SizeWE
                            Else
                                ctModificar.Cursor = Cursors.SizeAll
                            End If
                        End If
                End Select
            End If
            _lastMouseX = x
            _lastMouseY = y
            _pageStateValue = 0
        End If
    End Sub

    ''' <summary>
    ''' This applies a given offset, then commits it at once. With neither flag set, x and y move
    ''' the element. With d set, x changes the width; with i set, y changes the height. The minimum
    ''' size here is 10 px, not the 20 px used for mouse resizing.
    ''' </summary>
    Private Sub ApplyBoundsChange(ByVal e As Control, ByVal x As Integer, ByVal y As Integer, ByVal i As Boolean, ByVal d As Boolean)
        If IsEditing Then Exit Sub
        Dim iInicio As Byte = GetFormat(e).Justificado

        If Not i And Not d Then
            With CType(e, Control)
                If iInicio = 0 Then
                    ' There is no drag state here, so offsets of 2 px or less never move the
                    ' element.
                    If (.Left + x) > .Left + 2 Or (.Left + x) < .Left - 2 Then
                        If ((.Left + x) Mod 4) = 0 Then
                            If (.Left + x) < 0 Then
                                GetStatusPanel().Left = 0
                            ElseIf (.Left + x + .Width) > Me.pnlPagina.Width Then
                                GetStatusPanel().Left = Me.pnlPagina.Width - .Width
                            Else
                                GetStatusPanel().Left = .Left + x
                            End If
                        End If
                    End If
                Else
                    If ((.Left + x) > .Left + 2 Or (.Left + x) < .Left - 2) AndAlso (.Left + .Width + x) Mod 4 = 0 Then
                        If (.Left + x) < 0 Then
                            GetStatusPanel().Left = 0
                        ElseIf (.Left + x + .Width) > Me.pnlPagina.Width Then
                            GetStatusPanel().Left = Me.pnlPagina.Width - .Width
                        Else
                            GetStatusPanel().Left = .Left + x
                        End If
                    End If
                End If

                If ((.Top + y) > .Top + 2 Or (.Top + y) < .Top - 2) AndAlso (.Top + y) Mod 4 = 0 Then
                    If (.Top + y) < 0 Then
                        GetStatusPanel().Top = 0
                    ElseIf (.Top + y + .Height) > Me.pnlPagina.Height Then
                        GetStatusPanel().Top = Me.pnlPagina.Height - .Height
                    Else
                        GetStatusPanel().Top = .Top + y
                    End If
                End If
            End With
        End If

        Select Case e.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885017678), ResourceStringDecoder.GetString(1885016750), ResourceStringDecoder.GetString(1885012694)
                If d Then
                    With CType(e, Control)
                        If (.Left + .Width + x) > Me.pnlPagina.Width Then
                            GetStatusPanel().Width = (Me.pnlPagina.Width - .Left)
                        ElseIf (.Width + x) < 10 Then
                            GetStatusPanel().Width = 10
                        Else
                            GetStatusPanel().Width = .Width + x
                        End If
                    End With
                End If

                If i Then
                    With CType(e, Control)
                        If (.Top + .Height + y) > Me.pnlPagina.Height Then
                            GetStatusPanel().Height = (Me.pnlPagina.Height - .Top)
                        ElseIf (.Height + y) < 10 Then
                            GetStatusPanel().Height = 10
                        Else
                            GetStatusPanel().Height = .Height + y
                        End If
                    End With
                End If

            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                Dim cfEstructura As Estructuras.celFormatoImpresion = CType(Cells(e.Name), Estructuras.celFormatoImpresion)
                ' These types change width only when AnchoFijo = 1. They never change height.
                If cfEstructura.AnchoFijo = 1 Then
                    If d Then
                        With CType(e, Control)
                            If (.Left + .Width + x) > Me.pnlPagina.Width Then
                                GetStatusPanel().Width = (Me.pnlPagina.Width - .Left)
                            ElseIf (.Width + x) < 10 Then
                                GetStatusPanel().Width = 10
                            Else
                                GetStatusPanel().Width = .Width + x
                            End If
                        End With
                    End If
                End If

        End Select


        UpdatePositionLabels(GetStatusPanel())
        CommitEdit(e)
    End Sub

    Private Sub HandleMouseUp(ByVal e As Object, ByVal x As System.Windows.Forms.MouseEventArgs)
        ' Determina el fin del dragging
        If _isEditing = False Then Exit Sub
        CommitEdit(CType(e, Control))
    End Sub

    Private Sub CommitEdit(ByVal e As Control)
        If IsEditing Then Exit Sub

        Dim Label As Control = e
        ' The database is written only when the bounds changed, so a click with no movement saves
        ' nothing.
        If Label.Left <> GetStatusPanel().Left Or Label.Top <> GetStatusPanel().Top Or Label.Height <> GetStatusPanel().Height Or Label.Width <> GetStatusPanel().Width Then
            Label.Left = GetStatusPanel().Left
            Label.Top = GetStatusPanel().Top
            Label.Width = GetStatusPanel().Width
            Label.Height = GetStatusPanel().Height
            SaveControlFormat(e)
        End If
        Label = Nothing

        GetStatusPanel().Visible = False
        GetSummaryBar().Visible = True

        ' This lays the selection frame out again around the element's new bounds.
        SelectControl(e)
        _isEditing = False
    End Sub


#End Region

    Private Sub SelectControl(ByVal e As Control)
        If e Is Nothing Then GetSummaryBar().Visible = False : Exit Sub

        ' Only one element is marked with Tag = 1 at a time. GetSelectedControl reads that mark,
        ' so every control on the page must hold a numeric Tag.
        For Each ctlUnTag In pnlPagina.Controls
            Dim ctlTag As Control
            ctlTag = ctlUnTag
            ' Control como no seleccionado
            ctlTag.Tag = 0
        Next

        ' Marco de seleccion
        With GetSummaryBar()
            ' The frame sits 3 px outside each side of the element, so it is 6 px wider and 6 px
            ' taller.
            .Left = e.Left - 3 : .Top = e.Top - 3 : .Width = e.Width + 6 : .Height = e.Height + 6
            .BringToFront()
            .Visible = e.Visible
        End With

        ' Marca el control como seleccionado
        e.Tag = 1 : e.BringToFront()


        ' Traslada los valores del control dibujado al panel de redimension
        With GetStatusPanel()
            .Left = e.Left : .Top = e.Top : .Width = e.Width : .Height = e.Height
            .BringToFront()
        End With
        ' IsLocked stays True only while the style controls are filled in from the stored format.
        IsLocked = True

        ' Selecciona tipo de controles de estilo
        Select Case e.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885017678)
                GetBodyPanel().Visible = True : GetDetailPanel().Visible = False
                GetCopiesSpinBox().Value = GetFormat(e).TamañoLetra

            Case ResourceStringDecoder.GetString(1885015353)
                GetBodyPanel().Visible = False : GetDetailPanel().Visible = True
                GetDataFontSizeSpinBox().Value = GetFormat(e).TamañoLetra
                GetOptionSix().Checked = GetFormat(e).Repetir = 1

            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967)

                GetBodyPanel().Visible = True : GetDetailPanel().Visible = False

                GetOptionFour().Checked = GetFormat(e).Negrita = 1
                GetItalicOption().Checked = GetFormat(e).Cursiva = 1
                GetOptionTwo().Checked = GetFormat(e).Subrayado = 1
                GetOptionOne().Checked = GetFormat(e).Justificado = 1

                GetFixedWidthOption().Checked = GetFormat(e).AnchoFijo = 1
                GetOptionSix().Checked = GetFormat(e).Repetir = 1

                ' The font size is copied to the spin box only for saved formats (Guardado = 1).
                ' Otherwise the spin box keeps its previous value.
                If GetFormat(e).Guardado = 1 Then GetCopiesSpinBox().Value = GetFormat(e).TamañoLetra
        End Select

        Select Case e.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023996) : GetFixedWidthOption().Show()
            Case Else : GetFixedWidthOption().Hide()
        End Select

        Select Case e.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885015353), ResourceStringDecoder.GetString(1885023884) : GetButtonPanel().Show()
            Case Else : GetButtonPanel().Hide()
        End Select

        ' For this one element the button panel is disabled and OptionSix is forced on.
        If e.Name = ResourceStringDecoder.GetString(1885018890) Then
            GetButtonPanel().Enabled = False
            GetOptionSix().Checked = True
        Else
            GetButtonPanel().Enabled = True
        End If

        IsLocked = False
        Me.ActiveControl = e
        UpdatePositionLabels(e)
    End Sub

    Private Function GetSelectedControl() As Control
        For Each e In pnlPagina.Controls
            ' This returns the first control marked with Tag = 1, or Nothing if no control is
            ' marked.
            If CLng(CType(e, Control).Tag) = 1 Then Return CType(e, Control)
        Next
        Return Nothing
    End Function

#End Region

#Region " Controles de Dibujo y sus Controles de Comando "

    Private Sub SaveControlFormat(ByVal e As Control)
        Dim iLeft As Integer
        With GetFormat(e)
            ' For justified elements the stored X is the right edge: Left 40 and Width 60 store
            ' 100. Negative values are stored as 0.
            If .Justificado = 0 Then iLeft = e.Left Else iLeft = e.Left + e.Width
        End With
        If iLeft < 0 Then iLeft = 0
        Dim tbControles As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885022637) & FormatId & ResourceStringDecoder.GetString(1884953421) & e.Name & ResourceStringDecoder.GetString(1884954306), ResourceStringDecoder.GetString(1885011609), False, True)
        Using tbControles
            Dim rwDetalle As DataRow
            ' When no row exists yet for this element, the font size is set and the page controls
            ' are hidden. An existing row only has the fields below overwritten.
            If tbControles.Rows.Count = 0 Then
                rwDetalle = tbControles.NewRow
                tbControles.Rows.Add(rwDetalle)

                rwDetalle.Item(ResourceStringDecoder.GetString(1884948637)) = FormatId

                Dim tipo As String = e.Name.ToString.Substring(0, 4)
                Select Case tipo
                    Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967), ResourceStringDecoder.GetString(1885017678)
                        ' The spin-box size goes through the created font and back, so the stored
                        ' size is the size the font actually took.
                        GetFormat(e).TamañoLetra = CInt(GetCopiesSpinBox().Value)
                        e.Font = CreateControlFont(e)
                        GetFormat(e).TamañoLetra = CInt(e.Font.Size)

                        If GetFormat(e).AnchoFijo = 1 Then
                            ' A fixed-width element takes the height of a label drawn in the same
                            ' font, which fits one line of its text.
                            GetLabelFifteen().Font = e.Font
                            GetLabelFifteen().Refresh()
                            e.Height = GetLabelFifteen().Height
                        End If
                End Select
                HidePageControls(True)

            Else
                rwDetalle = tbControles.Rows(0)
            End If

            rwDetalle.Item(ResourceStringDecoder.GetString(1884949251)) = e.Name
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948583)) = iLeft
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949261)) = e.Top
            rwDetalle.Item(ResourceStringDecoder.GetString(1884950365)) = e.Width
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948660)) = e.Height
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948593)) = GetFormat(e).Visible

            ' Datos propios de la estructura
            rwDetalle.Item(ResourceStringDecoder.GetString(1884952821)) = GetFormat(e).Orientacion
            rwDetalle.Item(ResourceStringDecoder.GetString(1884952096)) = GetFormat(e).TamañoLetra
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949425)) = GetFormat(e).Negrita
            rwDetalle.Item(ResourceStringDecoder.GetString(1884950311)) = GetFormat(e).Cursiva
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949403)) = GetFormat(e).Subrayado
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949393)) = GetFormat(e).Justificado
            rwDetalle.Item(ResourceStringDecoder.GetString(1884957554)) = GetFormat(e).AnchoFijo
            rwDetalle.Item(ResourceStringDecoder.GetString(1884957648)) = GetFormat(e).Repetir

            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885011609), True)

        End Using
    End Sub

    Private Function GetFormat(ByVal e As Control) As Estructuras.celFormatoImpresion
        ' A missing key or an item of another type also gives Nothing. Callers use the result
        ' without checking, so every element needs an entry in Cells.
        If e Is Nothing Then Return Nothing
        Try
            Dim cfEstructura As Estructuras.celFormatoImpresion = CType(Cells(e.Name), Estructuras.celFormatoImpresion)
            Return cfEstructura
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The position labels show millimetres, rounded with Math.Round's default round-half-to-even.
    ''' The bounds come from e, usually the status panel, while the X edge follows the justification
    ''' of the selected element.
    ''' </summary>
    Private Sub UpdatePositionLabels(ByVal e As Control)
        Dim ctlSelect As Control = GetSelectedControl()
        If Not ctlSelect Is Nothing Then
            If GetFormat(ctlSelect).Justificado = 0 Then
                GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Left)) & ResourceStringDecoder.GetString(1885022568)
            Else
                GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Left + e.Width)) & ResourceStringDecoder.GetString(1885022568)
            End If
        Else
            GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Left)) & ResourceStringDecoder.GetString(1885022568)
        End If

        GetLabelTen().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Top)) & ResourceStringDecoder.GetString(1885022568)
        GetLabelEleven().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Width)) & ResourceStringDecoder.GetString(1885022568)
        GetLabelSix().Text = Math.Round(AppUtilities.PixelsToMillimeters(e.Height)) & ResourceStringDecoder.GetString(1885022568)
    End Sub

#End Region

End Class
