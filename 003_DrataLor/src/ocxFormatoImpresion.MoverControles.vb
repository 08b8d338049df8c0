' Lets the user place and size print-format elements on the page panel with the mouse, then writes
' the new bounds to the database. A press selects an element and shows the status panel over it.
' Left-button moves reshape only that status panel, snapping edges to 4-pixel steps and clamping
' to pnlPagina. The release copies the panel's bounds back to the element and saves them. Moves
' without a button only choose a move or resize cursor, selection is kept in each control's Tag (1
' selected, 0 not), and _lastMouseX, _lastMouseY and _dragStepped carry drag state between events.
Option Explicit On
Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region " Manejo de Controles de Dibujo "

#Region " Tecnica de Dragging "

    Private Sub HandleControlClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Casts sender to Control, so this handler can only be attached to controls; it starts an
        ' edit through ShowSelection.
        ShowSelection(CType(sender, Control))
    End Sub

    ''' <summary>
    ''' Does nothing while IsEditing is true; otherwise selects the element, swaps the selection
    ''' frame for the status panel that later moves will reshape, and sets _isEditing, which
    ''' HandleMouseUp checks before committing.
    ''' </summary>
    Private Sub ShowSelection(ByVal ctlElemento As Control)
        If IsEditing Then Exit Sub
        SelectControl(ctlElemento)

        GetSummaryBar().Visible = False
        GetStatusPanel().Visible = True
        _isEditing = True
    End Sub

    Private Sub HandleMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' e.X and e.Y are relative to the element, not the page, so the offsets in DragOrResize
        ' are measured inside the element.
        DragOrResize(CType(sender, Control), e.X, e.Y, e.Button)
    End Sub

    ''' <summary>
    ''' Pointer position inside the element, recorded only on moves without the left button; during
    ''' a drag it keeps the press point, and since the element itself does not move until the
    ''' commit, current position minus this value is the whole drag offset.
    ''' </summary>
    Private _lastMouseX As Integer
    Private _lastMouseY As Integer
    ''' <summary>
    ''' Set to 1 once a drag has taken a step inside the page, which lifts the 2 px dead zone so
    ''' later small offsets still snap; cleared on each move without the left button.
    ''' </summary>
    Private _dragStepped As Byte

    Private Sub DragOrResize(ByVal ctlElemento As Control, ByVal iPosX As Integer, ByVal iPosY As Integer, ByVal Boton As Windows.Forms.MouseButtons)
        If IsEditing Then Exit Sub
        If Boton = Windows.Forms.MouseButtons.Left Then

            If ctlElemento.Cursor = Cursors.SizeAll Then

                Dim ctModificar As Control = ctlElemento
                Dim iDifX As Integer = iPosX - _lastMouseX
                Dim iDifY As Integer = iPosY - _lastMouseY

                ' Justificado 0 snaps the left edge; any other value snaps the right edge.
                Select Case GetFormat(ctlElemento).Justificado
                    Case 0
                        ' The candidate left must lie more than 2 px from the current one, unless
                        ' a step already happened, and be a multiple of 4. Example: Left 40,
                        ' pressed at x 10; at x 17 the candidate 47 clears the dead zone but 47
                        ' Mod 4 = 3, so nothing moves; at x 18 the candidate 48 is taken and
                        ' _dragStepped becomes 1.
                        If (ctModificar.Left + iDifX) > ctModificar.Left + 2 Or (ctModificar.Left + iDifX) < ctModificar.Left - 2 Or _dragStepped = 1 Then
                            If ((ctModificar.Left + iDifX) Mod 4 = 0) Then
                                ' A step past the page edge clamps to the edge and does not set
                                ' _dragStepped.
                                If (ctModificar.Left + iDifX) < 0 Then
                                    GetStatusPanel().Left = 0
                                ElseIf (ctModificar.Left + iDifX + ctModificar.Width) > Me.pnlPagina.Width Then
                                    GetStatusPanel().Left = Me.pnlPagina.Width - ctModificar.Width
                                Else
                                    GetStatusPanel().Left = ctModificar.Left + iDifX
                                    _dragStepped = 1
                                End If
                            End If
                        End If
                    Case Else
                        ' Right-justified elements snap the right edge instead: with Left 40 and
                        ' Width 30, an offset of 6 gives a right edge of 76, a multiple of 4, so
                        ' Left becomes 46; an offset of 2 gives 72 but stays inside the dead zone
                        ' unless a step already happened.
                        If ((ctModificar.Left + iDifX) > ctModificar.Left + 2 Or (ctModificar.Left + iDifX) < ctModificar.Left - 2 Or _dragStepped = 1) AndAlso (ctModificar.Left + ctModificar.Width + iDifX) Mod 4 = 0 Then
                            If (ctModificar.Left + iDifX) < 0 Then
                                GetStatusPanel().Left = 0
                            ElseIf (ctModificar.Left + iDifX + ctModificar.Width) > Me.pnlPagina.Width Then
                                GetStatusPanel().Left = Me.pnlPagina.Width - ctModificar.Width
                            Else
                                GetStatusPanel().Left = ctModificar.Left + iDifX
                                _dragStepped = 1
                            End If
                        End If
                End Select

                ' The top edge follows the same dead-zone and 4 px rules for every justification,
                ' and shares _dragStepped with the horizontal axis, so a step on either axis lifts
                ' the dead zone on both.
                If ((ctModificar.Top + iDifY) > ctModificar.Top + 2 Or (ctModificar.Top + iDifY) < ctModificar.Top - 2 Or _dragStepped = 1) AndAlso (ctModificar.Top + iDifY) Mod 4 = 0 Then
                    If (ctModificar.Top + iDifY) < 0 Then
                        GetStatusPanel().Top = 0
                    ElseIf (ctModificar.Top + iDifY + ctModificar.Height) > Me.pnlPagina.Height Then
                        GetStatusPanel().Top = Me.pnlPagina.Height - ctModificar.Height
                    Else
                        GetStatusPanel().Top = ctModificar.Top + iDifY
                        _dragStepped = 1
                    End If
                End If
            End If


            ' Redimensionar-------------------------------------------------------------------------------
            If ctlElemento.Cursor = Cursors.SizeWE Then
                Dim c As Control = ctlElemento
                ' The new width is kept so the right edge stays on the page and is never below 20
                ' px. Example: Left 100, Width 50, page 400 wide; an offset of -40 gives 10, so 20
                ' is used; an offset of 300 would reach 450, so the width becomes 300.
                Dim iDifX As Integer = iPosX - _lastMouseX
                If (c.Left + c.Width + iDifX) > Me.pnlPagina.Width Then
                    GetStatusPanel().Width = (Me.pnlPagina.Width - c.Left)
                ElseIf (c.Width + iDifX) < 20 Then
                    GetStatusPanel().Width = 20
                Else
                    GetStatusPanel().Width = c.Width + iDifX
                End If
                c = Nothing
            End If

            If ctlElemento.Cursor = Cursors.SizeNS Then
                Dim c As Control = ctlElemento
                ' Height mirrors the width rule against the bottom edge of the page, with the same
                ' 20 px minimum.
                Dim iDifY As Integer = iPosY - _lastMouseY
                If (c.Top + c.Height + iDifY) > Me.pnlPagina.Height Then
                    GetStatusPanel().Height = (Me.pnlPagina.Height - c.Top)
                ElseIf (c.Height + iDifY) < 20 Then
                    GetStatusPanel().Height = 20
                Else
                    GetStatusPanel().Height = c.Height + iDifY
                End If
                c = Nothing
            End If

            ' Elements of one name prefix stay square with a side of at least 30 mm after
            ' rounding: the resized side is raised to the pixel value of 30 mm when smaller, then
            ' copied to the other side. The name needs at least four characters or Substring
            ' throws.
            If ctlElemento.Name.ToString.Substring(0, 4) = ResourceStringDecoder.GetString(1885016750) Then
                If ctlElemento.Cursor = Cursors.SizeWE Then
                    If Math.Round(AppUtilities.PixelsToMillimeters(GetStatusPanel().Width)) < 30 Then GetStatusPanel().Width = CInt(CDec(AppUtilities.MillimetersToPixels(30)))
                    GetStatusPanel().Height = GetStatusPanel().Width
                End If
                If ctlElemento.Cursor = Cursors.SizeNS Then
                    If Math.Round(AppUtilities.PixelsToMillimeters(GetStatusPanel().Height)) < 30 Then GetStatusPanel().Height = CInt(CDec(AppUtilities.MillimetersToPixels(30)))
                    GetStatusPanel().Width = GetStatusPanel().Height
                End If
            End If

            ' The labels follow the status panel, so they show the bounds the release will commit.
            UpdatePositionLabels(GetStatusPanel())

        Else
            If Not IsEditing Then

                ' With no left button only the cursor is chosen. Within 5 px of the right edge
                ' width resizing wins over the bottom edge; for a width of 80 that is any x of 75
                ' or more. The test reads the position stored by the previous move, since the new
                ' one is recorded afterward.
                Select Case ctlElemento.Name.ToString.Substring(0, 4)
                    Case ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885017678), ResourceStringDecoder.GetString(1885016750), ResourceStringDecoder.GetString(1885012694)
                        Dim ctModificar As Control = ctlElemento
                        If _lastMouseX >= ctModificar.Width - 5 Then
                            ctModificar.Cursor = Cursors.SizeWE
                        ElseIf _lastMouseY >= ctModificar.Height - 5 Then
                            ctModificar.Cursor = Cursors.SizeNS
                        Else
                            ctModificar.Cursor = Cursors.SizeAll
                        End If

                    ' Elements of these types can only have their width resized, and only when
                    ' AnchoFijo = 1. Otherwise the cursor is left as it is. Cells(ctlElemento.Name) throws
                    ' here if the name has no entry.
                    Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                        Dim cfEstructura As Estructuras.celFormatoImpresion = CType(Cells(ctlElemento.Name), Estructuras.celFormatoImpresion)
                        If cfEstructura.AnchoFijo = 1 Then
                            Dim ctModificar As Control = ctlElemento
                            If _lastMouseX >= ctModificar.Width - 5 Then
                                ctModificar.Cursor = Cursors.SizeWE
                            Else
                                ctModificar.Cursor = Cursors.SizeAll
                            End If
                        End If
                End Select
            End If
            ' Recording the position and clearing _dragStepped on every buttonless move means the
            ' next drag starts from here with the dead zone back in force.
            _lastMouseX = iPosX
            _lastMouseY = iPosY
            _dragStepped = 0
        End If
    End Sub

    ''' <summary>
    ''' This applies a given offset, then commits it at once. With neither flag set, iDifX and iDifY move
    ''' the element. With CambiarAncho set, iDifX changes the width; with CambiarAlto set, iDifY changes the height. The minimum
    ''' size here is 10 px, not the 20 px used for mouse resizing.
    ''' </summary>
    Private Sub ApplyBoundsChange(ByVal ctlElemento As Control, ByVal iDifX As Integer, ByVal iDifY As Integer, ByVal CambiarAlto As Boolean, ByVal CambiarAncho As Boolean)
        If IsEditing Then Exit Sub
        Dim iInicio As Byte = GetFormat(ctlElemento).Justificado

        ' With no size flag the offsets move the element. There is no _dragStepped here, so
        ' offsets from -2 to 2 never move it, and the candidate edge must be a multiple of 4: from
        ' Left 40 an offset of 4 moves to 44, while from Left 41 it does nothing.
        If Not CambiarAlto And Not CambiarAncho Then
            With ctlElemento
                If iInicio = 0 Then
                    If (.Left + iDifX) > .Left + 2 Or (.Left + iDifX) < .Left - 2 Then
                        If ((.Left + iDifX) Mod 4) = 0 Then
                            If (.Left + iDifX) < 0 Then
                                GetStatusPanel().Left = 0
                            ElseIf (.Left + iDifX + .Width) > Me.pnlPagina.Width Then
                                GetStatusPanel().Left = Me.pnlPagina.Width - .Width
                            Else
                                GetStatusPanel().Left = .Left + iDifX
                            End If
                        End If
                    End If
                Else
                    If ((.Left + iDifX) > .Left + 2 Or (.Left + iDifX) < .Left - 2) AndAlso (.Left + .Width + iDifX) Mod 4 = 0 Then
                        If (.Left + iDifX) < 0 Then
                            GetStatusPanel().Left = 0
                        ElseIf (.Left + iDifX + .Width) > Me.pnlPagina.Width Then
                            GetStatusPanel().Left = Me.pnlPagina.Width - .Width
                        Else
                            GetStatusPanel().Left = .Left + iDifX
                        End If
                    End If
                End If

                If ((.Top + iDifY) > .Top + 2 Or (.Top + iDifY) < .Top - 2) AndAlso (.Top + iDifY) Mod 4 = 0 Then
                    If (.Top + iDifY) < 0 Then
                        GetStatusPanel().Top = 0
                    ElseIf (.Top + iDifY + .Height) > Me.pnlPagina.Height Then
                        GetStatusPanel().Top = Me.pnlPagina.Height - .Height
                    Else
                        GetStatusPanel().Top = .Top + iDifY
                    End If
                End If
            End With
        End If

        ' Sizes change only for the listed prefixes; for the second group only the width can
        ' change and only with AnchoFijo 1, so CambiarAlto has no effect there.
        Select Case ctlElemento.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885017678), ResourceStringDecoder.GetString(1885016750), ResourceStringDecoder.GetString(1885012694)
                If CambiarAncho Then
                    With ctlElemento
                        If (.Left + .Width + iDifX) > Me.pnlPagina.Width Then
                            GetStatusPanel().Width = (Me.pnlPagina.Width - .Left)
                        ElseIf (.Width + iDifX) < 10 Then
                            GetStatusPanel().Width = 10
                        Else
                            GetStatusPanel().Width = .Width + iDifX
                        End If
                    End With
                End If

                If CambiarAlto Then
                    With ctlElemento
                        If (.Top + .Height + iDifY) > Me.pnlPagina.Height Then
                            GetStatusPanel().Height = (Me.pnlPagina.Height - .Top)
                        ElseIf (.Height + iDifY) < 10 Then
                            GetStatusPanel().Height = 10
                        Else
                            GetStatusPanel().Height = .Height + iDifY
                        End If
                    End With
                End If

            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                Dim cfEstructura As Estructuras.celFormatoImpresion = CType(Cells(ctlElemento.Name), Estructuras.celFormatoImpresion)
                If cfEstructura.AnchoFijo = 1 Then
                    If CambiarAncho Then
                        With ctlElemento
                            If (.Left + .Width + iDifX) > Me.pnlPagina.Width Then
                                GetStatusPanel().Width = (Me.pnlPagina.Width - .Left)
                            ElseIf (.Width + iDifX) < 10 Then
                                GetStatusPanel().Width = 10
                            Else
                                GetStatusPanel().Width = .Width + iDifX
                            End If
                        End With
                    End If
                End If

        End Select


        UpdatePositionLabels(GetStatusPanel())
        ' Committing here means the element and its stored row change within this call rather than
        ' on a release.
        CommitEdit(ctlElemento)
    End Sub

    Private Sub HandleMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Determina el fin del dragging
        If _isEditing = False Then Exit Sub
        ' CommitEdit applies its own IsEditing check before copying any bounds.
        CommitEdit(CType(sender, Control))
    End Sub

    Private Sub CommitEdit(ByVal ctlElemento As Control)
        If IsEditing Then Exit Sub

        Dim Label As Control = ctlElemento
        ' Bounds are copied and saved only when one of the four differs, so a click without
        ' movement writes nothing; they are set on the element first because SaveControlFormat
        ' reads them from it.
        If Label.Left <> GetStatusPanel().Left Or Label.Top <> GetStatusPanel().Top Or Label.Height <> GetStatusPanel().Height Or Label.Width <> GetStatusPanel().Width Then
            Label.Left = GetStatusPanel().Left
            Label.Top = GetStatusPanel().Top
            Label.Width = GetStatusPanel().Width
            Label.Height = GetStatusPanel().Height
            SaveControlFormat(ctlElemento)
        End If
        Label = Nothing

        ' After the frame is restored, SelectControl places it around the new bounds and resets
        ' the status panel to match; _isEditing is cleared last so a new press can start another
        ' edit.
        GetStatusPanel().Visible = False
        GetSummaryBar().Visible = True

        SelectControl(ctlElemento)
        _isEditing = False
    End Sub


#End Region

    Private Sub SelectControl(ByVal ctlElemento As Control)
        ' A Nothing element only hides the selection frame and leaves every Tag as it was.
        If ctlElemento Is Nothing Then GetSummaryBar().Visible = False : Exit Sub

        ' Every page control's Tag is reset to 0 before this element gets 1, so only it carries
        ' the mark that GetSelectedControl looks for.
        For Each ctlUnTag In pnlPagina.Controls
            Dim ctlTag As Control
            ctlTag = ctlUnTag
            ' Control como no seleccionado
            ctlTag.Tag = 0
        Next

        ' Marco de seleccion
        With GetSummaryBar()
            ' The frame sits 3 px outside the element on each side: an element at 10,20 sized 100
            ' by 30 gives a frame at 7,17 sized 106 by 36.
            .Left = ctlElemento.Left - 3 : .Top = ctlElemento.Top - 3 : .Width = ctlElemento.Width + 6 : .Height = ctlElemento.Height + 6
            .BringToFront()
            .Visible = ctlElemento.Visible
        End With

        ' Marca el control como seleccionado
        ctlElemento.Tag = 1 : ctlElemento.BringToFront()


        ' Traslada los valores del control dibujado al panel de redimension
        With GetStatusPanel()
            .Left = ctlElemento.Left : .Top = ctlElemento.Top : .Width = ctlElemento.Width : .Height = ctlElemento.Height
            .BringToFront()
        End With
        ' IsLocked stays true while the option controls below are filled from the element's format
        ' and is set false once they are done.
        IsLocked = True

        ' Selecciona tipo de controles de estilo
        Select Case ctlElemento.Name.ToString.Substring(0, 4)
            ' Which option panel shows and which values load depends on the first four name
            ' characters; a name with no matching prefix leaves both panels as they were.
            Case ResourceStringDecoder.GetString(1885017678)
                GetBodyPanel().Visible = True : GetDetailPanel().Visible = False
                GetCopiesSpinBox().Value = GetFormat(ctlElemento).TamañoLetra

            Case ResourceStringDecoder.GetString(1885015353)
                GetBodyPanel().Visible = False : GetDetailPanel().Visible = True
                GetDataFontSizeSpinBox().Value = GetFormat(ctlElemento).TamañoLetra
                GetOptionSix().Checked = GetFormat(ctlElemento).Repetir = 1

            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967)

                GetBodyPanel().Visible = True : GetDetailPanel().Visible = False

                GetOptionFour().Checked = GetFormat(ctlElemento).Negrita = 1
                GetItalicOption().Checked = GetFormat(ctlElemento).Cursiva = 1
                GetOptionTwo().Checked = GetFormat(ctlElemento).Subrayado = 1
                GetOptionOne().Checked = GetFormat(ctlElemento).Justificado = 1

                GetFixedWidthOption().Checked = GetFormat(ctlElemento).AnchoFijo = 1
                GetOptionSix().Checked = GetFormat(ctlElemento).Repetir = 1

                ' Font size loads only when Guardado is 1; otherwise the spin box keeps its
                ' previous value.
                If GetFormat(ctlElemento).Guardado = 1 Then GetCopiesSpinBox().Value = GetFormat(ctlElemento).TamañoLetra
        End Select

        Select Case ctlElemento.Name.ToString.Substring(0, 4)
            ' The fixed-width option appears only for the four prefixes whose width DragOrResize
            ' and ApplyBoundsChange tie to AnchoFijo.
            Case ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023996) : GetFixedWidthOption().Show()
            Case Else : GetFixedWidthOption().Hide()
        End Select

        Select Case ctlElemento.Name.ToString.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885015353), ResourceStringDecoder.GetString(1885023884) : GetButtonPanel().Show()
            Case Else : GetButtonPanel().Hide()
        End Select

        ' One element, matched by its full name, gets a disabled button panel with OptionSix
        ' forced on.
        If ctlElemento.Name = ResourceStringDecoder.GetString(1885018890) Then
            GetButtonPanel().Enabled = False
            GetOptionSix().Checked = True
        Else
            GetButtonPanel().Enabled = True
        End If

        IsLocked = False
        ' Focus moves to the element, and the labels show its own bounds rather than the status
        ' panel's.
        Me.ActiveControl = ctlElemento
        UpdatePositionLabels(ctlElemento)
    End Sub

    ''' <summary>
    ''' Returns the first page control whose Tag converts to 1, or Nothing; a Tag left as Nothing
    ''' converts to 0 under CLng.
    ''' </summary>
    Private Function GetSelectedControl() As Control
        For Each ctlPagina In pnlPagina.Controls
            If CLng(CType(ctlPagina, Control).Tag) = 1 Then Return CType(ctlPagina, Control)
        Next
        Return Nothing
    End Function

#End Region

#Region " Controles de Dibujo y sus Controles de Comando "

    ''' <summary>
    ''' Writes the element's bounds and format to its stored row, found by FormatId and the
    ''' element's name, and adds the row when the query returns none.
    ''' </summary>
    Private Sub SaveControlFormat(ByVal ctlElemento As Control)
        Dim iLeft As Integer
        With GetFormat(ctlElemento)
            ' The stored X is the left edge for Justificado 0 and the right edge otherwise,
            ' floored at 0: Left 40 and Width 30 store 40 or 70.
            If .Justificado = 0 Then iLeft = ctlElemento.Left Else iLeft = ctlElemento.Left + ctlElemento.Width
        End With
        If iLeft < 0 Then iLeft = 0
        Dim tbControles As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885022637) & FormatId & ResourceStringDecoder.GetString(1884953421) & ctlElemento.Name & ResourceStringDecoder.GetString(1884954306), ResourceStringDecoder.GetString(1885011609), False, True)
        ' Using disposes the queried table once the row has been saved.
        Using tbControles
            Dim rwDetalle As DataRow
            ' A new row also takes its font size from the spin box; the font built from it is read
            ' back, so the stored size is that font's size through CInt. With AnchoFijo 1 the
            ' element's height is copied from LabelFifteen after it takes the same font and
            ' refreshes. Only a new row calls HidePageControls.
            If tbControles.Rows.Count = 0 Then
                rwDetalle = tbControles.NewRow
                tbControles.Rows.Add(rwDetalle)

                rwDetalle.Item(ResourceStringDecoder.GetString(1884948637)) = FormatId

                Dim tipo As String = ctlElemento.Name.ToString.Substring(0, 4)
                Select Case tipo
                    Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967), ResourceStringDecoder.GetString(1885017678)
                        GetFormat(ctlElemento).TamañoLetra = CInt(GetCopiesSpinBox().Value)
                        ctlElemento.Font = CreateControlFont(ctlElemento)
                        GetFormat(ctlElemento).TamañoLetra = CInt(ctlElemento.Font.Size)

                        If GetFormat(ctlElemento).AnchoFijo = 1 Then
                            GetLabelFifteen().Font = ctlElemento.Font
                            GetLabelFifteen().Refresh()
                            ctlElemento.Height = GetLabelFifteen().Height
                        End If
                End Select
                HidePageControls(True)

            Else
                rwDetalle = tbControles.Rows(0)
            End If

            ' Every field is rewritten whether the row is new or existing, then Guardar is passed
            ' the same resource string that was given to Consultar.
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949251)) = ctlElemento.Name
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948583)) = iLeft
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949261)) = ctlElemento.Top
            rwDetalle.Item(ResourceStringDecoder.GetString(1884950365)) = ctlElemento.Width
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948660)) = ctlElemento.Height
            rwDetalle.Item(ResourceStringDecoder.GetString(1884948593)) = GetFormat(ctlElemento).Visible

            ' Datos propios de la estructura
            rwDetalle.Item(ResourceStringDecoder.GetString(1884952821)) = GetFormat(ctlElemento).Orientacion
            rwDetalle.Item(ResourceStringDecoder.GetString(1884952096)) = GetFormat(ctlElemento).TamañoLetra
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949425)) = GetFormat(ctlElemento).Negrita
            rwDetalle.Item(ResourceStringDecoder.GetString(1884950311)) = GetFormat(ctlElemento).Cursiva
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949403)) = GetFormat(ctlElemento).Subrayado
            rwDetalle.Item(ResourceStringDecoder.GetString(1884949393)) = GetFormat(ctlElemento).Justificado
            rwDetalle.Item(ResourceStringDecoder.GetString(1884957554)) = GetFormat(ctlElemento).AnchoFijo
            rwDetalle.Item(ResourceStringDecoder.GetString(1884957648)) = GetFormat(ctlElemento).Repetir

            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885011609), True)

        End Using
    End Sub

    Private Function GetFormat(ByVal ctlElemento As Control) As Estructuras.celFormatoImpresion
        ' Returns Nothing for a Nothing element, and also when the Cells lookup or the cast
        ' throws.
        If ctlElemento Is Nothing Then Return Nothing
        Try
            Return CType(Cells(ctlElemento.Name), Estructuras.celFormatoImpresion)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The position labels show millimetres, rounded with Math.Round's default round-half-to-even.
    ''' The bounds come from ctlMedidas, usually the status panel, while the X edge follows the justification
    ''' of the selected element.
    ''' </summary>
    Private Sub UpdatePositionLabels(ByVal ctlMedidas As Control)
        Dim ctlSelect As Control = GetSelectedControl()
        If Not ctlSelect Is Nothing Then
            ' The justification comes from the selected control, not from ctlMedidas; when it is
            ' not 0 the X label shows the right edge, so Left 40 and Width 30 show the millimetre
            ' value of 70 px.
            If GetFormat(ctlSelect).Justificado = 0 Then
                GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Left)) & ResourceStringDecoder.GetString(1885022568)
            Else
                GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Left + ctlMedidas.Width)) & ResourceStringDecoder.GetString(1885022568)
            End If
        Else
            GetLabelSeven().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Left)) & ResourceStringDecoder.GetString(1885022568)
        End If

        ' Top, width and height are converted the same way, with no justification rule.
        GetLabelTen().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Top)) & ResourceStringDecoder.GetString(1885022568)
        GetLabelEleven().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Width)) & ResourceStringDecoder.GetString(1885022568)
        GetLabelSix().Text = Math.Round(AppUtilities.PixelsToMillimeters(ctlMedidas.Height)) & ResourceStringDecoder.GetString(1885022568)
    End Sub

#End Region

End Class
