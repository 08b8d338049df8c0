' Handles the product form's capture-grid events, key handling and the floating action button.
' Each grid handler branches on the capture's Name and often on the column key. Most handlers set
' a tab index in ObtenerFichas().BotonModificando so the form knows which sheet was edited.
' Texto_GotFocus places accBoton beside a chosen text box and stores that box's name in its Tag,
' which OnActionButtonClicked then passes to RunSelectionAction, as AplicacionTecla does for
' Return, Tab and F3. BorrarPrincipal detaches the movement-detail handler, disposes the panel's
' controls and clears the five capture controls before the base reset runs.
Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Rejects a value in one column that already appears in the first or second capture grid,
    ''' comparing case-insensitively. In a third capture it raises a numeric column to at least -1.
    ''' Results go back through the ByRef ObjetoValor and AbandonarCaptura.
    ''' </summary>
    Private Sub ValidateLineEntries(ByVal cpa As objCaptura.Captura, _
                    ByVal mida As String, _
                    ByVal mind As Integer, _
                    ByRef ObjetoValor As Object, _
                    ByRef AbandonarCaptura As Boolean)
        Select Case cpa.Name
            Case StringDecoder.GetString(-943648351), StringDecoder.GetString(-943657764)
                Select Case mida
                    Case StringDecoder.GetString(-943692747)
                        For Each lin As objCaptura.Captura.capLinea In GetCaptura().Lineas
                            ' And binds tighter than Or, so a line is excluded only when it is the
                            ' edited line (mind) of the first capture. When the second capture is
                            ' edited, every matching line of the first grid counts.
                            If lin.Valor(mida) IsNot Nothing AndAlso _
                                CStr(lin.Valor(mida)).ToUpper = CStr(ObjetoValor).ToUpper And _
                                (mind <> lin.Index And cpa.Name = StringDecoder.GetString(-943648351) Or cpa.Name = StringDecoder.GetString(-943657764)) _
                            Then
                                With AppGlobals.Languages
                                    MsgBox(.MensajePantallaReferencia(CType(Me, frm_bsProductoServicio).Nombre, _
                                                                      StringDecoder.GetString(-943717423), _
                                                                      5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    ' The loop keeps running after a match, so each matching line
                                    ' shows its own message and sets the flag again.
                                    AbandonarCaptura = True
                                End With
                            End If
                        Next
                        ' In the second capture an empty value skips the check against its own
                        ' grid, so blank entries can repeat there.
                        If cpa.Name = StringDecoder.GetString(-943657764) And CStr(ObjetoValor).Length = 0 Then
                            Exit Sub
                        End If

                        ' This mirrors the first check: the edited line is skipped only when the
                        ' edited capture is the second one, and every matching line of this grid
                        ' counts when the first capture is edited.
                        For Each lin As objCaptura.Captura.capLinea In GetSecondaryCaptureControl().Lineas
                            If lin.Valor(mida) IsNot Nothing AndAlso CStr(lin.Valor(mida)).ToUpper = CStr(ObjetoValor).ToUpper And _
                                (mind <> lin.Index And cpa.Name = StringDecoder.GetString(-943657764) Or cpa.Name = StringDecoder.GetString(-943648351)) _
                            Then
                                With AppGlobals.Languages
                                    MsgBox(.MensajePantallaReferencia(CType(Me, frm_bsProductoServicio).Nombre, _
                                                                      StringDecoder.GetString(-943717423), _
                                                                      5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    AbandonarCaptura = True
                                End With
                            End If
                        Next
                End Select
            Case StringDecoder.GetString(-943658334)
                Select Case mida
                    Case StringDecoder.GetString(-943644882), StringDecoder.GetString(-943644867)
                        ' Values below -1 become -1. For example, -5 becomes -1, while -0.5 and 0
                        ' are kept. CDbl throws if the value is not numeric.
                        If CDbl(ObjetoValor) < -1 Then
                            ObjetoValor = -1
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Maps the capture name to the tab flagged as modified: three names flag tab 1 and the others
    ''' flag tabs 3, 4 and 5. A name that matches no case flags nothing.
    ''' </summary>
    Private Sub UpdateModifyingButtonState(ByVal cpa As objCaptura.Captura, _
                    ByVal mida As String, _
                    ByVal mind As Integer)
        Select Case cpa.Name
            Case StringDecoder.GetString(-943648351)
                ObtenerFichas().BotonModificando(1) = True
            Case StringDecoder.GetString(-943657764)
                ObtenerFichas().BotonModificando(1) = True
            Case StringDecoder.GetString(-943646891)
                ObtenerFichas().BotonModificando(3) = True
            Case StringDecoder.GetString(-943658721)
                ObtenerFichas().BotonModificando(4) = True
            Case StringDecoder.GetString(-943658334)
                ObtenerFichas().BotonModificando(5) = True
            Case StringDecoder.GetString(-943644856)
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    Private Sub ShowErrorMessage(ByVal cpa As objCaptura.Captura, _
                    ByVal mida As String, _
                    ByVal mind As Integer, _
                    ByRef ObjetoValor As Object, _
                    ByVal mice As objCaptura.Captura.celError)
        ' Only the cell error in mice shapes the text, which AppGlobals.Variables.MostrarSistema
        ' formats.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), mice), MsgBoxStyle.Information, _
               StringDecoder.GetString(-943712925))

    End Sub

    ''' <summary>
    ''' For the two line captures, ValidarLinea(mind, True) decides whether validation goes on.
    ''' Other captures leave SeguirValidacion unchanged.
    ''' </summary>
    Private Sub ValidateCurrentLine(ByVal cpa As objCaptura.Captura, _
                    ByVal mind As Integer, _
                    ByRef SeguirValidacion As Boolean)
        Select Case cpa.Name
            Case StringDecoder.GetString(-943648351), StringDecoder.GetString(-943657764)
                With cpa
                    Select Case .ValidarLinea(mind, True)
                        Case objCaptura.Captura.celEstadoLinea.IncompletaEliminar
                            ' When the incomplete line being removed is the last one and check box
                            ' 03 is unchecked, a new empty line is added so the grid still has an
                            ' entry row. SeguirValidacion stays as the caller passed it.
                            If mind = .TotalLineas() And GetCheckBox03().Checked = False Then
                                .AgregarLinea(0, True, Nothing, False, 0)
                            End If
                            '' Else se sale normal
                        Case Else
                            ' Any other line state, including a complete line, lets the caller
                            ' continue validating.
                            SeguirValidacion = True
                    End Select
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Reacts to a changed field. It sets Posterior for the captures that need a follow-up step and
    ''' NoContinuar for those that stop. It also flags the matching tab, as
    ''' UpdateModifyingButtonState does.
    ''' </summary>
    Private Sub HandleFieldChanged(ByVal cpa As objCaptura.Captura, _
                    ByVal mind As Integer, _
                    ByRef NoContinuar As Boolean, _
                    ByRef Posterior As Boolean, _
                    ByRef NextIndex As Object)
        Select Case cpa.Name
            Case StringDecoder.GetString(-943648351)
                Posterior = True
                ObtenerFichas().BotonModificando(1) = True
            Case StringDecoder.GetString(-943657764)
                ' A line whose Adicional value equals IndiceFactorUnidadBasica cannot be changed.
                ' Exit Select leaves Posterior false and flags no tab.
                If cpa.Adicional(StringDecoder.GetString(-943707689), mind) = Me.IndiceFactorUnidadBasica Then
                    NoContinuar = True
                    Exit Select
                End If
                ' Only lines already saved (LineaID > 0) are checked against the database. The
                ' query is built from Me.Indice and the line id, and Rows(0) needs it to return at
                ' least one row.
                If cpa.LineaID(mind) > 0 Then
                    Using dtbResultadoa As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943644837) & Me.Indice & StringDecoder.GetString(-943644780) & cpa.LineaID(mind), True)
                        If CLng(dtbResultadoa.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                            With AppGlobals.Languages
                                MsgBox(.MensajePantallaReferencia(CType(Me, frm_bsProductoServicio).Nombre, _
                                                                  StringDecoder.GetString(-943717423), _
                                                                  13, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                NoContinuar = True
                            End With
                            ' The change is blocked, so Exit Sub leaves Posterior unset and the
                            ' tab unflagged.
                            Exit Sub
                        End If
                    End Using
                End If
                Posterior = True
                ObtenerFichas().BotonModificando(1) = True
            Case StringDecoder.GetString(-943646891)
                Posterior = True
                ObtenerFichas().BotonModificando(3) = True
            Case StringDecoder.GetString(-943658721)
                NoContinuar = True
                ObtenerFichas().BotonModificando(4) = True
            Case StringDecoder.GetString(-943658334)
                NoContinuar = True
                ObtenerFichas().BotonModificando(5) = True
            Case StringDecoder.GetString(-943644856)
                NoContinuar = True
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    ''' <summary>
    ''' The handler is removed before anything is disposed, so closing child forms no longer calls
    ''' GeneralHabilitado.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If GetPanel06().Controls.ContainsKey(StringDecoder.GetString(-943669237)) Then
            CType(GetPanel06().Controls(StringDecoder.GetString(-943669237)), MovementDetailControl).RemoveChildClosedHandler(New MovementDetailControl.ChildFormClosedHandler(AddressOf GeneralHabilitado))
        End If

        ' Disposing a control removes it from its parent's Controls, so Count falls by one each
        ' pass. The loop ends once the panel is empty, and on an empty panel it does nothing.
        While GetPanel03().Controls.Count > 0
            GetPanel03().Controls(GetPanel03().Controls.Count - 1).Dispose()
        End While

        GetCaptura().BorrarTodo(True)
        GetThirdCaptureControl().BorrarTodo(True)
        GetSecondaryCaptureControl().BorrarTodo(True)
        GetProductCaptureControl().BorrarTodo(True)
        GetCaptureControl().BorrarTodo(True)

        GetLineGrid().ClearButtons()
        ' The base reset runs only after this form's grids and buttons are cleared.
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub HideActionButton(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs)
        Me.accBoton.Hide()

    End Sub

    Private Sub ApplyEnabledState(ByVal Valor As Boolean)
        GeneralHabilitado(Valor)
    End Sub

    ''' <summary>
    ''' Flags tab 1 as modified and moves focus to check box 05.
    ''' </summary>
    Private Sub FocusEditControl(ByVal sender As Object, ByVal e As Boolean)
        ObtenerFichas().BotonModificando(1) = True
        AppGlobals.Functions.DarFoco(Me.GetCheckBox05(), False)
    End Sub

    ''' <summary>
    ''' The base handler runs first. For nine named text boxes the action button then moves 6 pixels
    ''' to the right of the box, under the same parent. Any other box hides the button.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim txt As TextBox = CType(sender, TextBox)
        Select Case txt.Name
            Case StringDecoder.GetString(-943657172), StringDecoder.GetString(-943647682), StringDecoder.GetString(-943647730), StringDecoder.GetString(-943657424), _
                    StringDecoder.GetString(-943657426), StringDecoder.GetString(-943657444), StringDecoder.GetString(-943658513), StringDecoder.GetString(-943648721), _
                    StringDecoder.GetString(-943658665)
                ' The first field gets no button while BloqueoPorUso is set.
                If txt.Name = StringDecoder.GetString(-943657172) And Me.BloqueoPorUso Then
                    Me.accBoton.Hide()
                    Exit Sub
                End If
                With txt
                    ' Visibility follows GuardarVisible, so the button can be repositioned yet
                    ' stay hidden.
                    Me.accBoton.Visible = GuardarVisible
                    Me.accBoton.Tag = .Name
                    Me.accBoton.Parent = .Parent
                    Me.accBoton.Location = New Point(.Left + .Width + 6, .Top)
                End With
            Case Else
                Me.accBoton.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' Returning True marks the key as handled and skips the base handler. Only seven of the nine
    ''' text boxes served by the button are listed here.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, _
                                                 ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case mControl.Name
            Case StringDecoder.GetString(-943657172), StringDecoder.GetString(-943647682), StringDecoder.GetString(-943647730), StringDecoder.GetString(-943657424), _
                    StringDecoder.GetString(-943657426), StringDecoder.GetString(-943657444), StringDecoder.GetString(-943658513)
                Select Case keydata
                    Case Keys.Return
                        Me.RunSelectionAction(mControl.Name, mControl.Text)
                        Return True
                    Case Keys.Tab
                        Select Case mControl.Name
                            Case StringDecoder.GetString(-943657172), StringDecoder.GetString(-943647682), StringDecoder.GetString(-943647730), StringDecoder.GetString(-943657424)
                                ' Tab starts a selection only in the first four boxes, and only
                                ' while the active control's Tag is 0; a Tag of Nothing also
                                ' converts to 0.
                                If CLng(Me.ActiveControl.Tag) = 0 Then
                                    Me.RunSelectionAction(mControl.Name, mControl.Text)
                                    Return True
                                End If
                        End Select
                    Case Keys.F3
                        Me.RunSelectionAction(mControl.Name, String.Empty)
                        Return True
                    ' Backspace clears the stored selection and the text and flags tab 1. It
                    ' returns nothing here, so the key still reaches the base handler.
                    Case Keys.Back
                        mControl.Tag = 0
                        mControl.Text = String.Empty
                        ObtenerFichas().BotonModificando(1) = True
                End Select
        End Select

        ' On the tab whose name matches, Ctrl+Tab and Ctrl+Shift+Tab move through the line grid.
        ' If no move happens, the key falls through to the base handler.
        Select Case CStr(ObtenerFichas().BotonSeleccionado)
            Case StringDecoder.GetString(-943658789)
                Select Case keydata
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If GetLineGrid().SelectPrevious(True) Then
                            Return True
                        End If
                    Case Keys.Control Or Keys.Tab
                        If GetLineGrid().SelectNext(True) Then
                            Return True
                        End If
                End Select
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Clicking the button runs the same action as F3, with an empty filter, for the box whose name
    ''' Texto_GotFocus stored in the Tag.
    ''' </summary>
    Private Sub OnActionButtonClicked(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles accBoton.Click
        Select Case CStr(Me.accBoton.Tag)
            Case StringDecoder.GetString(-943657172), StringDecoder.GetString(-943647682), StringDecoder.GetString(-943647730), StringDecoder.GetString(-943657424), _
                    StringDecoder.GetString(-943657426), StringDecoder.GetString(-943657444), StringDecoder.GetString(-943658513), StringDecoder.GetString(-943648721), _
                    StringDecoder.GetString(-943658665)
                RunSelectionAction(accBoton.Tag, String.Empty)
        End Select
    End Sub
End Class
