' Sets up the payment-method settings control. MostrarOcultar reads the checked radio buttons, the
' credit text boxes and the Ventas, Compras and Presupuesto flags, then shows, hides or moves
' panels and sets label texts and tags to match. Button handlers open selection pickers or remove
' the focused entry from list views numbered 1 and 3, taking the list number from the last two
' characters of the button name. SaveListItems and LoadListItems copy list view items to and from
' a table through _connection, keyed by payment-method index and list number, and each item's Tag
' holds its record id. Edits to the lists or to the embedded concept controls raise Modificado.
Partial Public Class ocxConfigFormaPago
    Inherits UserControl

    Public Delegate Sub ProbarEventHandler()
    Public Delegate Sub GeneralHabilitadoEventHandler(ByVal Valor As Boolean)
    ''' <summary>
    ''' Signature for the Modificado event raised below, carrying the sender and a changed flag.
    ''' </summary>
    Public Delegate Sub ModificadoEventHandler(ByVal sender As Object, ByVal Valor As Boolean)

    Public Sub MostrarOcultar()
        ' With RadioButton08 checked, Panel09 is hidden and the primary label gets a fixed catalog
        ' text. Its Tag keeps the same key that was passed to MostrarCatalogoFiscal.
        If GetRadioButton08().Checked Then
            GetPanel09().Hide()
            GetLabel17().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885011461), 1)
            GetPrimaryLabel().Text = clsIdiomas.MostrarCatalogoFiscal(_connection, ResourceStringDecoder.GetString(1885011477), ResourceStringDecoder.GetString(1884949238), String.Empty, False)
            GetPrimaryLabel().Tag = ResourceStringDecoder.GetString(1884949238)
        Else
            ' Val returns 0 for empty or non-numeric text, so a blank CreditDaysBox takes this
            ' branch. CInt then rounds, so 0.4 also counts as zero.
            If CreditTypeRadio3.Checked And CInt(Val(CreditDaysBox.Text)) = 0 Then
                GetPrimaryLabel().Text = clsIdiomas.MostrarCatalogoFiscal(_connection, ResourceStringDecoder.GetString(1885011477), ResourceStringDecoder.GetString(1884949238), String.Empty, False)
                GetPrimaryLabel().Tag = ResourceStringDecoder.GetString(1884949238)
            ElseIf CreditTypeRadio2.Checked Then
                If CDec(Val(FieldText5.Text)) > 0 Or CDec(Val(CreditValueBox.Text)) > 0 Then
                    GetPrimaryLabel().Text = clsIdiomas.MostrarCatalogoFiscal(_connection, ResourceStringDecoder.GetString(1885011477), ResourceStringDecoder.GetString(1885011944), String.Empty, False)
                    GetPrimaryLabel().Tag = ResourceStringDecoder.GetString(1885011944)
                Else
                    GetPrimaryLabel().Text = clsIdiomas.MostrarCatalogoFiscal(_connection, ResourceStringDecoder.GetString(1885011477), ResourceStringDecoder.GetString(1885011944), String.Empty, False)
                    GetPrimaryLabel().Tag = ResourceStringDecoder.GetString(1885011944)
                End If
            Else
                GetPrimaryLabel().Text = clsIdiomas.MostrarCatalogoFiscal(_connection, ResourceStringDecoder.GetString(1885011477), ResourceStringDecoder.GetString(1885011944), String.Empty, False)
                GetPrimaryLabel().Tag = ResourceStringDecoder.GetString(1885011944)
            End If

            ' Label17 receives the same resource string in both cases; only the length argument
            ' differs, 2 for CreditTypeRadio2 and 1 otherwise.
            GetPanel09().Show()
            If CreditTypeRadio2.Checked Then
                GetLabel17().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885011461), 2)
            Else
                GetLabel17().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885011461), 1)
            End If

            ' Panel46 and PanelSlot13 swap: exactly one of the two is shown, depending on
            ' CreditTypeRadio1.
            If CreditTypeRadio1.Checked Then
                GetPanel46().Show()
                GetPanelSlot13().Hide()
            Else
                GetPanel46().Hide()
                GetPanelSlot13().Show()
            End If

            ' The interest panel is placed one pixel above whichever interest radio is checked,
            ' and its label is cut after a marker string. It is hidden when neither radio is
            ' checked.
            If GetRadioButtonSlot29().Checked Then
                GetInterestPanel().Top = GetRadioButtonSlot29().Top - 1
                GetInterestLabel().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885011954), 11)
                ' InStr is 1-based and returns 0 when the marker is absent. A match at position 5
                ' keeps the text from index 14, dropping the marker and what follows it up to
                ' there. No match keeps the text from index 9.
                GetInterestLabel().Text = GetInterestLabel().Text.Substring(InStr(GetInterestLabel().Text, ResourceStringDecoder.GetString(1884949069)) + 9)
                GetInterestPanel().Visible = True
            ElseIf GetInterestRadio().Checked Then
                GetInterestPanel().Top = GetInterestRadio().Top - 1
                GetInterestPanel().Visible = True
                GetInterestLabel().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885011954), 14)
                GetInterestLabel().Text = GetInterestLabel().Text.Substring(InStr(GetInterestLabel().Text, ResourceStringDecoder.GetString(1884949069)) + 9)
            Else
                GetInterestPanel().Visible = False
            End If

            ' At most one of the three detail panels is visible, chosen in order by
            ' InterestOptionTwo, Three and Four. None is visible when no option is checked.
            If InterestOptionTwo.Checked Then
                GetPanelSlot19().Visible = True
                GetInterestThreePanel().Visible = False
                GetPanelSlot38().Visible = False
            ElseIf InterestOptionThree.Checked Then
                GetPanelSlot19().Visible = False
                GetInterestThreePanel().Visible = True
                GetPanelSlot38().Visible = False
            ElseIf InterestOptionFour.Checked Then
                GetPanelSlot19().Visible = False
                GetInterestThreePanel().Visible = False
                GetPanelSlot38().Visible = True
            Else
                GetPanelSlot19().Visible = False
                GetInterestThreePanel().Visible = False
                GetPanelSlot38().Visible = False
            End If

            ' PanelSlot2 follows the first checked radio in this order and falls back to
            ' RadioButtonSlot5 when none of the others is checked.
            If GetDocInterestRadio().Checked Then
                GetPanelSlot2().Top = (GetDocInterestRadio().Top - 1)
            ElseIf GetRadioButtonSlot7().Checked Then
                GetPanelSlot2().Top = (GetRadioButtonSlot7().Top - 1)
            ElseIf GetRadioButtonSlot6().Checked Then
                GetPanelSlot2().Top = (GetRadioButtonSlot6().Top - 1)
            Else
                GetPanelSlot2().Top = GetRadioButtonSlot5().Top - 1
            End If

            If Compras Then
                GetPanel18().Show()
                ' In VB, And binds tighter than Or, so this reads FieldText5 > 0 Or
                ' (CreditValueBox > 0 And Not CreditTypeRadio3). A positive FieldText5 alone shows
                ' Panel23.
                If CDec(Val(FieldText5.Text)) > 0 Or CDec(Val(CreditValueBox.Text)) > 0 And Not CreditTypeRadio3.Checked Then
                    GetPanel23().Show()
                Else
                    GetPanel23().Hide()
                End If
            Else
                GetPanel18().Hide()
            End If

            ' CreditTypeRadio3 and its panels exist only in budget mode without sales or
            ' purchases, and only when _creditAllowed is set.
            If Presupuesto And Not Ventas And Not Compras Then
                If _creditAllowed Then
                    CreditTypeRadio3.Show()
                End If
                If CreditTypeRadio3.Checked And _creditAllowed Then
                    GetPanel01().Show()
                    If GetCheckBoxSlot22().Checked Then
                        GetPanel31().Show()
                    Else
                        GetPanel31().Hide()
                    End If
                Else
                    GetPanel01().Hide()
                    GetPanel31().Hide()
                End If
            Else
                GetPanel01().Hide()
                GetPanel31().Hide()
                CreditTypeRadio3.Hide()
                ' Hiding the radio is not enough: a hidden CreditTypeRadio3 that is still checked
                ' is moved to CreditTypeRadio1 so the selection stays visible.
                If CreditTypeRadio3.Checked Then CreditTypeRadio1.Checked = True
            End If

            ' The same precedence as the Panel23 test applies here, but this test runs whatever
            ' the value of Compras.
            If CDec(Val(FieldText5.Text)) > 0 Or CDec(Val(CreditValueBox.Text)) > 0 And Not CreditTypeRadio3.Checked Then
                GetPanel40().Show()
            Else
                GetPanel40().Hide()
            End If
        End If

        ' Runs after either branch, so these panels depend only on the mode flags and not on the
        ' payment type.
        If Ventas Or Presupuesto Then
            GetPanel28().Show()
            GetPanelSlot36().Show()
        Else
            GetPanel28().Hide()
            GetPanelSlot36().Hide()
        End If

        ' BringToFront keeps Panel032 above sibling panels that share its area.
        If GetRadioButton07().Checked Then
            GetPanel032().Show()
            GetPanel032().BringToFront()
        Else
            GetPanel032().Hide()
        End If
    End Sub


    ''' <summary>
    ''' The sender and event arguments are ignored, so any EventHandler source can hide the search
    ''' panel.
    ''' </summary>
    Private Sub HideExtraPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.GetSearchPanel().Hide()
    End Sub

    Private Sub OnButtonTagClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSlot37.Click
        ' The clicked button's Tag, read as a string, is the key passed to RunSelector.
        Me.RunSelector(CStr(CType(sender, Button).Tag))
    End Sub

    Private Sub RaiseModified(ByVal sender As Object, ByVal Valor As Boolean) Handles Document37.Modificado, Document41.Modificado, Document20.Modificado, Document24.Modificado, Document34.Modificado
        ' The sender must be an ocxConceptoDocumento, otherwise CType throws InvalidCastException.
        ' Its background is reset before the change is reported.
        CType(sender, ocxConceptoDocumento).BackColor = AppUtilities.Colors.FondoVentana(False)
        RaiseEvent Modificado(Me, True)
        ' Sends a keystroke sequence to whichever control has focus after the change.
        SendKeys.Send(ResourceStringDecoder.GetString(1884988682))
    End Sub

    Private Sub AddRecordFromButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button02.Click, Button05.Click
        Dim xsNombre As String = CType(sender, Button).Name
        ' The last two characters of the button name give the list number. For example, Button02
        ' gives 2; a number with no matching Case opens nothing.
        ShowSelectionDialog(CInt(xsNombre.Substring(xsNombre.Length - 2)), True)
    End Sub

    Private Sub RemoveRecordFromButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button01.Click, Button04.Click
        Dim xsNombre As String = CType(sender, Button).Name
        ' For example, Button01 gives 1 and Button04 gives 4. Only 1 and 3 remove anything, but
        ' every call still raises Modificado.
        RemoveSelectedItem(CInt(xsNombre.Substring(xsNombre.Length - 2)))
    End Sub

    Private Sub ShowSelectionDialog(ByVal NumeroLista As Integer, ByVal x As Boolean)
        Dim xbCancel As Boolean

        Dim xcValoresSeleccionados As New Collection   'Lista de clases con los registros seleccionados
        Dim xlClavesBuscar(-1) As Long           'Array con las claves a buscar

        ' Lists 1 and 3 first gather the ids already in their list view and pass them as keys.
        ' List 2 passes Button03's Tag as a Long and no key array, so that Tag must hold a number
        ' or CLng throws. Picks come back through OnSelectionChanged.
        Select Case NumeroLista
            Case 1
                AppUtilities.GetListViewIds(xlClavesBuscar, GetFirstListView())
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, Estructuras.tsgTipoSeleccion.tsgListadoDrataLor, _companyId, 0, 0, AddressOf OnSelectionChanged, False, NumeroLista, ResourceStringDecoder.GetString(1885011908), Nothing, 0, xbCancel, String.Empty, String.Empty, FindForm(), xlClavesBuscar, False)
            Case 2
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, Estructuras.tsgTipoSeleccion.tsgListadoNumeroGeneral, _companyId, 0, CLng(GetButton03().Tag), AddressOf OnSelectionChanged, True, 2, String.Empty, Nothing, 0, xbCancel, String.Empty, DataQueries.FormatLongMessage(58), FindForm(), Nothing, False)
            Case 3
                AppUtilities.GetListViewIds(xlClavesBuscar, GetThirdListView())
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, Estructuras.tsgTipoSeleccion.tsgListadoDrataLor, _companyId, 0, 0, AddressOf OnSelectionChanged, False, NumeroLista, ResourceStringDecoder.GetString(1885011908), Nothing, 0, xbCancel, String.Empty, String.Empty, FindForm(), xlClavesBuscar, False)
        End Select

        ' Disposes and removes from the last item down, so the 1-based Count index stays valid on
        ' each pass.
        While xcValoresSeleccionados.Count > 0
            CType(xcValoresSeleccionados.Item(xcValoresSeleccionados.Count), Estructuras.celValores).Dispose()
            xcValoresSeleccionados.Remove(xcValoresSeleccionados.Count)
        End While


    End Sub

    Private Sub RemoveSelectedItem(ByVal NumeroLista As Integer)
        Select Case NumeroLista
            Case 1
                With GetFirstListView()
                    ' With no focused item the method exits before raising Modificado, so nothing
                    ' is reported as changed.
                    If .FocusedItem Is Nothing Then Exit Sub
                    .Items.Remove(.FocusedItem)
                End With
            Case 3
                With GetThirdListView()
                    If .FocusedItem Is Nothing Then Exit Sub
                    .Items.Remove(.FocusedItem)
                End With
        End Select
        RaiseEvent Modificado(Me, True)
    End Sub

    Public Sub LimpiarVentana()
        ' Clearing is done entirely by ClearControls over this control and its children.
        AppUtilities.ClearControls(Me)
    End Sub

    Private Sub HandleSecondSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button03.Click
        ' The second picker opens only while _editMode is set.
        If Me._editMode Then
            Me.ShowSelectionDialog(2, True)
        End If
    End Sub

    Public ReadOnly Property TipoFormaPago() As Byte
        Get
            ' RadioButton08 is tested first, so it wins if both are checked. The result is 1, 2
            ' for RadioButton07, and 0 when neither is checked.
            If Me.GetRadioButton08().Checked Then Return 1
            If Me.GetRadioButton07().Checked Then Return 2
            Return 0
        End Get
    End Property

    Private Sub ApplyFrameColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSlot14.MouseEnter
        ' Hover colours come from the shared frame palette.
        Me.GetButtonSlot14().BackColor = AppUtilities.Colors.FondoMarco
        Me.GetButtonSlot14().ForeColor = AppUtilities.Colors.TextoMarco
    End Sub

    Private Sub ResetFrameColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSlot14.MouseLeave
        ' MouseLeave restores fixed white and black, not whatever colours the button had before
        ' hovering.
        Me.GetButtonSlot14().BackColor = System.Drawing.Color.White
        Me.GetButtonSlot14().ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub SaveListItems(ByVal lvLista As ListView, ByVal NumeroLista As Byte, ByVal IndiceFormaPago As Long)
        ' Loads the rows already stored for this payment-method index and list number. Each list
        ' item is matched by its Tag id and either updated or added, and all changes are saved in
        ' one Guardar call. Rows whose id is no longer in the list are not touched.
        Using xdtTemporal As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885011925) & IndiceFormaPago & ResourceStringDecoder.GetString(1884952721) & NumeroLista, ResourceStringDecoder.GetString(1885011857), True, True)
            Dim xrwTemporal As DataRow
            For Each xltItem As ListViewItem In lvLista.Items
                Dim xrwDatos() As DataRow = xdtTemporal.Select(ResourceStringDecoder.GetString(1884960065) & CLng(xltItem.Tag))
                xrwTemporal = Nothing
                If xrwDatos.Length = 0 Then
                    ' The new row is added before ValoresPredeterminados runs, then receives the
                    ' index, the item id and the list number.
                    xrwTemporal = xdtTemporal.NewRow
                    xdtTemporal.Rows.Add(xrwTemporal)
                    _connection.ValoresPredeterminados(xdtTemporal, xrwTemporal)
                    xrwTemporal.Item(ResourceStringDecoder.GetString(1884948637)) = IndiceFormaPago
                    xrwTemporal.Item(ResourceStringDecoder.GetString(1884947148)) = CLng(xltItem.Tag)
                    xrwTemporal.Item(ResourceStringDecoder.GetString(1884948583)) = NumeroLista
                Else
                    xrwTemporal = xrwDatos(0)
                End If
                ' The checked state is stored as a byte, 1 or 0, whether the row is new or already
                ' existed.
                xrwTemporal.Item(ResourceStringDecoder.GetString(1884949261)) = CByte(IIf(xltItem.Checked, 1, 0))
            Next
            _connection.Guardar(ResourceStringDecoder.GetString(1885011857), True)
        End Using
    End Sub

    Private Sub LoadListItems(ByVal lvLista As ListView, ByVal NumeroLista As Byte, ByVal IndiceFormaPago As Long)
        ' The query also filters by _companyId and a fixed 19. Each row becomes a list item whose
        ' Tag is the Long id that SaveListItems later matches on.
        Dim xdt As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885011818) & IndiceFormaPago & ResourceStringDecoder.GetString(1885011173) & NumeroLista & ResourceStringDecoder.GetString(1885011193) & _companyId & ResourceStringDecoder.GetString(1884952355) & 19 & ResourceStringDecoder.GetString(1884952375), True)
        Using xdt
            Dim xrw As DataRow
            Dim xlvi As ListViewItem
            With lvLista
                .BeginUpdate()
                ' BeginUpdate and EndUpdate stop repainting while the list is cleared and
                ' refilled, so the old items never mix with the new ones.
                .Items.Clear()
                For Each xrw In xdt.Rows
                    xlvi = New ListViewItem
                    xlvi.Tag = CLng(xrw.Item(ResourceStringDecoder.GetString(1884948574)))
                    ' A null flag column loads as unchecked. Otherwise only a stored 1 counts as
                    ' checked.
                    If Not xrw.IsNull(ResourceStringDecoder.GetString(1884949261)) Then
                        xlvi.Checked = CByte(xrw.Item(ResourceStringDecoder.GetString(1884949261))) = 1
                    Else
                        xlvi.Checked = False
                    End If
                    xlvi.Text = CStr(xrw.Item(ResourceStringDecoder.GetString(1884949251)))
                    .Items.Add(xlvi)
                Next
                .EndUpdate()
            End With
        End Using
    End Sub

    Public Sub DarFoco()
        ' Focus is moved through a timer started on Panel06 rather than set directly.
        AppUtilities.StartFocusTimer(GetPanel06(), False)
    End Sub

End Class
