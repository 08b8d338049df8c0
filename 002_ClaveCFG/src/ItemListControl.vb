' Runs a two-pane editor: CategoryList holds numbered entries for the catalog ID given to Load,
' and DetailList shows the items linked to whichever entry is selected. Load must run first,
' because it stores that ID in llngCatalogoID and, on the first call or a forced reload, builds
' the toolbars, applies colors and fills CategoryList. Selecting an entry then drives
' CargarDetalle. Toolbar buttons, double-click and keys lead to CrearElemento, AnadirSeleccionado
' (whose selection callback AccionarSeleccionados saves new links) and DesligarObjeto. All data
' access goes through FormManager.Connection, with query text joined from StringResolver.Decode
' fragments and IDs.
Partial Public NotInheritable Class ItemListControl

    ''' <summary>
    ''' Set to True after the first full load; it keeps Load from rebuilding the lists, and it
    ''' blocks the splitter handler until loading is done.
    ''' </summary>
    Dim bAbierto As Boolean = False

    ''' <summary>
    ''' Catalog ID passed to Load, read by CargarSeleccionados and CrearElemento; CargarDetalle,
    ''' AnadirSeleccionado and AccionarSeleccionados each declare a local or parameter of the same
    ''' name that hides this field.
    ''' </summary>
    Private llngCatalogoID As Long
    ''' <summary>
    ''' Shadows hides the base Load member, so a call through a base-type reference does not reach
    ''' this method. The catalog ID is stored on every call, even when nothing is reloaded.
    ''' </summary>
    Public Shadows Sub Load(ByVal blnRecargar As Boolean, ByVal lngCatalogoID As Long)

        Me.llngCatalogoID = lngCatalogoID

        ' Or evaluates both sides; the body runs when a reload is requested or the control has
        ' never been loaded.
        If blnRecargar = True Or bAbierto = False Then
            FormManager.Languages.CargarOpcionesVentana(Me, 2, Me.GetFormKey(), False, True, Nothing, True, Nothing)

            CargarModulos()
            CargarSeleccionados()

            bAbierto = True
        End If


    End Sub

    Public Function GetFormKey() As String
        Return "MUN"
    End Function
    Private Sub CargarModulos()

        ' The Count checks keep a reload from adding the separator and buttons a second time,
        ' while the colors below are reapplied on every call.
        If Me.CategoryToolbar.Items.Count = 0 Then

            Call FormManager.AddSeparator(Me.CategoryToolbar, StringResolver.Decode(-2072617850))

            Dim strSlct As String = String.Empty

            Call FormManager.AddToolStripButton(strSlct, Me.CategoryToolbar, "ADD", 1, _
                "ADD", "", 0, AddressOf ToolstripAccion, 1)
        End If

        If Me.DetailToolbar.Items.Count = 0 Then

            Call FormManager.AddSeparator(Me.DetailToolbar, StringResolver.Decode(-2072617850))

            Call FormManager.AddToolStripButton(Me.GetFormKey(), Me.DetailToolbar, "ADD", 1, _
                "ADD", "", 0, AddressOf ToolstripAccion2, 1)

            Call FormManager.AddToolStripButton(Me.GetFormKey(), Me.DetailToolbar, "DEL", 2, _
                "DEL", "", 0, AddressOf ToolstripAccion2, 1)


        End If


        Me.CategoryTitle.BackColor = FormManager.Colors.FondoMarco
        Me.CategoryTitle.ForeColor = FormManager.Colors.TextoMarco


        Me.DetailTitle.BackColor = FormManager.Colors.FondoMarco
        Me.DetailTitle.ForeColor = FormManager.Colors.TextoMarco

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name, which must match the keys passed when CargarModulos
    ''' created the buttons.
    ''' </summary>
    Private Sub ToolstripAccion(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Key As String = CType(Sender, ToolStripItem).Name

        If Key = "ADD" Then
            Call CrearElemento(True)
        End If
    End Sub
    Private Sub ToolstripAccion2(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Key As String = CType(Sender, ToolStripItem).Name
        If Key = "ADD" Then
            Call AnadirSeleccionado()
        ElseIf Key = "DEL" Then
            Call DesligarObjeto()
        End If

    End Sub

    ''' <summary>
    ''' Each row becomes a celValores whose caption is the localized reference text, a separator and
    ''' the row's number column.
    ''' </summary>
    Private Sub CargarSeleccionados()

        Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072558214) & llngCatalogoID, True)

            Me.CategoryList.BeginUpdate()
            Me.CategoryList.Items.Clear()

            For Each r As DataRow In d.Rows
                Me.CategoryList.Items.Add(New DrataLor.Estructuras.celValores(CLng(r(StringResolver.Decode(-2072614484))), _
                    FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072616734), 1, "") & _
                    StringResolver.Decode(-2072637500) & CStr(r(StringResolver.Decode(-2072614497)))))
            Next

            ' Turning Sorted on sorts the items already loaded, and turning it off again makes
            ' later Add calls, such as the one in CrearElemento, append at the end instead of
            ' re-sorting.
            Me.CategoryList.Sorted = True
            Me.CategoryList.Sorted = False
            Me.CategoryList.EndUpdate()

        End Using

    End Sub

    ''' <summary>
    ''' Double-click takes the CrearElemento path that skips the confirmation but requires a
    ''' selected entry.
    ''' </summary>
    Private Sub CategoryList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryList.DoubleClick
        Call CrearElemento(False)
    End Sub

    Private Sub CategoryList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryList.SelectedIndexChanged
        Call CargarDetalle()
    End Sub

    Private Sub MainSplit_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplit.SplitterMoved
        ' Moving the splitter gives focus back to CategoryList, but only once loading is done and
        ' the list is visible.
        If Me.CategoryList.Visible = False Or bAbierto = False Then Exit Sub

        Me.ActiveControl = Me.CategoryList

    End Sub

    Private Sub CargarDetalle()

        ' ItemID returns 0 when nothing is selected; in that case the panel is disabled and
        ' DetailList keeps whatever it last showed.
        Dim llngCatalogoID As Long = FormManager.Functions.ItemID(Me.CategoryList)

        If llngCatalogoID = 0 Then
            Me.DetailPanel.Enabled = False
            Exit Sub
        Else
            Me.DetailPanel.Enabled = True
        End If

        Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072558148) & llngCatalogoID & _
                                              StringResolver.Decode(-2072622810) & 126 & _
                                              StringResolver.Decode(-2072558130) & 16, True)

            Me.DetailList.BeginUpdate()
            Me.DetailList.Items.Clear()

            For Each r As DataRow In d.Rows
                Me.DetailList.Items.Add(New DrataLor.Estructuras.celValores(CLng(r(StringResolver.Decode(-2072614484))), CStr(r(StringResolver.Decode(-2072614497)))))
            Next

            Me.DetailList.EndUpdate()

        End Using

    End Sub

    Private Sub AnadirSeleccionado()

        Dim llngCatalogoID As Long = FormManager.Functions.ItemID(Me.CategoryList)

        'Si no hay ninguno salimos
        If llngCatalogoID = 0 Then Exit Sub

        ' Starts empty and grows by one slot per row with ReDim Preserve. For example, if two
        ' entries have 2 and 1 linked rows, i ends at 3 and the array holds three IDs; with no
        ' rows it stays zero-length.
        Dim lngIndicesSeleccionados As Long() = {}
        Dim i As Integer = 0
        'Bucle para comprobar los ya seleccionados
        For Each r As DrataLor.Estructuras.celValores In Me.CategoryList.Items
            Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072558578) & r.Indice & _
                                                  StringResolver.Decode(-2072622810) & 126 & _
                                                  StringResolver.Decode(-2072558130) & 16, True)


                For Each cr As DataRow In d.Rows

                    ReDim Preserve lngIndicesSeleccionados(i)
                    lngIndicesSeleccionados(i) = CLng(cr(StringResolver.Decode(-2072622661)))
                    i += 1

                Next

            End Using
        Next

        ' The callback receives the catalog ID the dialog hands back, and the array from above
        ' goes in as the last argument. The long string is joined from decoded fragments, and each
        ' CByte value is rendered as its digits.
        FormManager.General.SeleccionGeneral(Nothing, DrataLor.Estructuras.tsgTipoSeleccion.FlujosTrabajo, Me.llngCatalogoID, llngCatalogoID, 0, _
                                 AddressOf AccionarSeleccionados, False, 0, _
                                 StringResolver.Decode(-2072558521) & CByte(2) & _
                                 StringResolver.Decode(-2072597274) & CByte(8) & _
                                 StringResolver.Decode(-2072597274) & CByte(10) & _
                                 StringResolver.Decode(-2072597274) & CByte(11) & _
                                 StringResolver.Decode(-2072597274) & CByte(3) & _
                                 StringResolver.Decode(-2072597274) & CByte(12) & _
                                 StringResolver.Decode(-2072597274) & CByte(4) & _
                                 StringResolver.Decode(-2072597274) & CByte(13) & _
                                 StringResolver.Decode(-2072597274) & CByte(5) & _
                                 StringResolver.Decode(-2072597274) & CByte(14) & _
                                 StringResolver.Decode(-2072597274) & CByte(6) & _
                                 StringResolver.Decode(-2072597274) & CByte(15) & _
                                 StringResolver.Decode(-2072558412) & CByte(1) & _
                                 StringResolver.Decode(-2072622648) & CByte(1), _
                                 Nothing, 0, False, "", "", Me.FindForm(), lngIndicesSeleccionados, False)

    End Sub

    ''' <summary>
    ''' Called back by the selection dialog with the chosen values. The same value is only linked
    ''' once: the DetailList scan below skips values already shown.
    ''' </summary>
    Private Sub AccionarSeleccionados(ByVal llngCatalogoID As Long, ByVal intTipo As Integer, ByVal Valores As Microsoft.VisualBasic.Collection, ByRef bComprobar As Boolean)

        For Each celValor As DrataLor.Estructuras.celValores In Valores
            ' Stays 1 when no item in DetailList has the same Indice; 0 means the value is already
            ' listed and is skipped.
            Dim bExiste As Byte = 1
            For Each celValorComp As DrataLor.Estructuras.celValores In DetailList.Items
                If celValorComp.Indice = celValor.Indice Then
                    bExiste = 0
                End If
            Next

            If bExiste = 1 Then
                DetailList.Items.Add(New DrataLor.Estructuras.celValores(celValor.Indice, celValor.ColN(1), , , , , , ))

                Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072558439) & celValor.Indice & _
                                                         StringResolver.Decode(-2072623350) & 126 & _
                                                         StringResolver.Decode(-2072623250) & 16 & _
                                                         StringResolver.Decode(-2072558337), "SDAT", True, True)
                    Dim r As DataRow = Nothing
                    ' An existing row is reused as it is, and only an empty result creates a row
                    ' with defaults and the five link columns. Guardar runs in both cases.
                    If d.Rows.Count = 0 Then
                        r = d.NewRow()
                        d.Rows.Add(r)
                        FormManager.Connection.ValoresPredeterminados(d, r)

                        ' Uses the callback's llngCatalogoID parameter, not the control's field.
                        r.Item(StringResolver.Decode(-2072623281)) = llngCatalogoID
                        r.Item(StringResolver.Decode(-2072622661)) = celValor.Indice
                        r.Item(StringResolver.Decode(-2072616119)) = DrataLor.Estructuras.dcTipoObjeto.ReglaFlujoTrabajo
                        r.Item(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.FlujoTrabajo
                        r.Item(StringResolver.Decode(-2072623977)) = 1
                    Else
                        r = d.Rows(0)
                    End If

                    FormManager.Connection.Guardar("SDAT", True)

                End Using

            End If
        Next

    End Sub

    Private Sub CrearElemento(ByVal blnConfirmar As Boolean)

        Dim lngSeleccionado As Long

        If Not blnConfirmar Then
            lngSeleccionado = FormManager.Functions.ItemID(Me.CategoryList)

            'Si no hay ninguno salimos
            If lngSeleccionado = 0 Then
                Exit Sub
            End If
        Else
            ' DefaultButton2 makes No the default, so pressing Enter does not confirm. The answer
            ' is kept in the shared FormManager.LastMessageResult.
            FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 2, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "MUN - Cambio")

            If FormManager.LastMessageResult = MsgBoxResult.No Then
                Exit Sub
            End If

            lngSeleccionado = 0
        End If

        Dim lngNumero As Long = 0

        ' Expects at least one row, because d.Rows(0) throws on an empty result. The new number is
        ' the stored value plus one, or 1 when the checked column is null: a stored 4 gives 5.
        Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072558368) & llngCatalogoID, True)
            Dim r As DataRow = d.Rows(0)
            If Not r.IsNull(StringResolver.Decode(-2072557783)) Then
                lngNumero = CLng(r(StringResolver.Decode(-2072604359))) + 1
            Else
                lngNumero = 1
            End If
            r = Nothing
        End Using

        ' The new row takes defaults first, then the catalog ID, the number and an empty string,
        ' and is saved through the same "SDAT" key used in AccionarSeleccionados.
        Using d As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072557788), "SDAT", True, True)
            Dim r As DataRow = d.NewRow()
            FormManager.Connection.ValoresPredeterminados(d, r)
            d.Rows.Add(r)

            r.Item(StringResolver.Decode(-2072623281)) = llngCatalogoID
            r.Item(StringResolver.Decode(-2072614497)) = lngNumero
            r.Item(StringResolver.Decode(-2072616119)) = String.Empty

            FormManager.Connection.Guardar("SDAT", True)

            ' The ID is read from the row only after Guardar, so the new item carries whatever
            ' value the row holds once saved. It is appended at the end because Sorted was turned
            ' off.
            Me.CategoryList.Items.Add(New DrataLor.Estructuras.celValores(CLng(r(StringResolver.Decode(-2072614484))), _
                FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072616734), 1, "") & _
                StringResolver.Decode(-2072637500) & CStr(lngNumero)))
        End Using

    End Sub

    ''' <summary>
    ''' Needs a selection in both lists and a Yes answer. It then runs the delete command and
    ''' removes the item from DetailList without reloading it.
    ''' </summary>
    Private Sub DesligarObjeto()

        Dim llngSeleccionado As Long = FormManager.Functions.ItemID(Me.DetailList)

        Dim lngCatalogoID As Long = FormManager.Functions.ItemID(Me.CategoryList)

        'Si no hay ninguno salimos
        If llngSeleccionado = 0 Then
            Exit Sub
        End If

        'Si no hay ninguno salimos
        If lngCatalogoID = 0 Then
            Exit Sub
        End If


        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 1, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "MUN - Cambio")

        If FormManager.LastMessageResult = MsgBoxResult.No Then
            Exit Sub
        End If

        Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072623558) & lngCatalogoID & _
                             StringResolver.Decode(-2072623350) & 126 & _
                             StringResolver.Decode(-2072558560) & 16 & _
                             StringResolver.Decode(-2072638213) & llngSeleccionado, False)

        ' Only the list item is removed here; the link itself was already deleted by Ejecutar
        ' above.
        Me.DetailList.Items.Remove(Me.DetailList.SelectedItem)

    End Sub

    Private Sub DetailList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailList.KeyDown
        ' KeyData includes modifier keys, so Shift+Delete or Ctrl+F3 do not match. Keys.Add is the
        ' keypad plus key.
        Select Case e.KeyData
            Case Keys.Add, Keys.F3
                Call AnadirSeleccionado()
            Case Keys.Delete
                Call DesligarObjeto()
        End Select
    End Sub

End Class
