' Validates and saves the tabs of a product form, and reacts to edits in its text boxes, check
' boxes and capture grids. Tabs are numbered one to five, and ObtenerFichas tracks which are being
' modified, which are loaded, and which is selected. ValidateSection and SaveSection act only on
' tabs flagged as modifying. When validation fails, it selects the tab that holds the problem.
' SaveSection for tab 1 writes the main row, refreshes the shared Indice and then stores the unit
' and alternate-code grids. OnControlChanged sets the modifying flags, and Cancelar clears them by
' reloading each flagged tab.
Imports DrataLor
Imports DrataLor.Estructuras
Imports DrataLor.clsConexion
Imports DrataLor.clsFunciones
Imports objCaptura
Imports objCaptura.Captura
Imports objCaptura.Captura.capLinea

Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Returns True for any tab not being edited. Tab 2 has no Case, so it always passes here. Each
    ''' failure selects the tab to show before returning False, so the user lands where the problem
    ''' is.
    ''' </summary>
    Private Function ValidateSection(ByVal section As Long) As Boolean

        If Not ObtenerFichas().BotonModificando(section) Then Return True

        Select Case section
            Case 1
                ' A value that begins with the table prefix is emptied before any check runs.
                If GetTextBox10().Text.StartsWith(StringTable.GetString(-943695562)) Then GetTextBox10().Text = String.Empty
                ' Runs only when the default box is unchecked. FormatoValor formats box 08 as a
                ' percentage, passing 6. A negative result replaces the text with a fixed table
                ' string, so the later checks never see a negative entry.
                If Not GetDefaultCheckBox().Checked Then
                    Dim discountBox As TextBox = GetTextBox08()
                    Dim formatted As Object = AppGlobals.Functions.FormatoValor(discountBox, tvTipoCampo.Porcentaje, 6)
                    SetTextBox08(discountBox)
                    If CDec(formatted) < 0 Then GetTextBox08().Text = StringTable.GetString(-943711661)
                End If

                If Not ComprobarGeneral(GetTextBox03(), GetMoneyDisplay()) Then Return False
                ' Grid errors in the first grid send the user to tab 1.
                If Not ValidarCeldasCaptura(GetCaptura(), section, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If

                If Not ComprobarCodigoAlterno(GetCaptura()) Then Return False

                ' Tags hold the index chosen in each lookup box, and 0 means nothing was chosen.
                ' Or evaluates every operand, so each Tag must convert to Long even when an
                ' earlier test already failed. Any missing choice, or an empty secondary grid,
                ' selects tab 2 with message 2.
                If CLng(GetAmountTextBox().Tag) = 0L Or CLng(GetCodeTextBox().Tag) = 0L Or CLng(GetNameTextBox2().Tag) = 0L Or GetSecondaryCaptureControl().TotalLineas() = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetAmountTextBox(), True)

                    Return False
                End If

                If Not ValidarCeldasCaptura(GetSecondaryCaptureControl(), section, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    Return False
                End If

                If Not ComprobarTipoUnidad(GetSecondaryCaptureControl()) Then Return False

                ' Both Byte flags start at 0, and the loop sets a flag to 1 when some grid line's
                ' Adicional value matches that box's Tag. Example: code Tag 7, name Tag 9, lines
                ' holding 7 and 12. Then foundSecond stays 0 and focus goes to the name box. If
                ' both are missing, focus is set twice and ends on the name box.
                Dim foundFirst, foundSecond As Byte
                For Each line As objCaptura.Captura.capLinea In GetSecondaryCaptureControl().Lineas
                    If line.Adicional(StringTable.GetString(-943707689)) = CLng(GetCodeTextBox().Tag) Then foundFirst = 1

                    If line.Adicional(StringTable.GetString(-943707689)) = CLng(GetNameTextBox2().Tag) Then foundSecond = 1
                Next

                If foundFirst = 0 Or foundSecond = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    If foundFirst = 0 Then AppGlobals.Functions.DarFoco(GetCodeTextBox(), True)
                    If foundSecond = 0 Then AppGlobals.Functions.DarFoco(GetNameTextBox2(), True)
                    Return False
                End If

                ' With both boxes checked, both Button01 and TextBox11 need a chosen index, and a
                ' missing one gives message 6. With only the return box checked, just Button01 is
                ' required, and a missing one gives message 5. Both cases select tab 1.
                If GetCheckBox03().Checked And GetReturnAllowedCheckBox().Checked And (CLng(GetButton01().Tag) = 0 Or CLng(GetTextBox11().Tag) = 0) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 6, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetCheckBox03(), True)

                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                ElseIf Not GetCheckBox03().Checked And GetReturnAllowedCheckBox().Checked And CLng(GetButton01().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 5, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(GetReturnAllowedCheckBox(), True)

                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If

                ' The TextBox04 choice is mandatory whatever the check boxes hold, and a missing
                ' one gives message 7.
                If CLng(GetTextBox04().Tag) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(GetTextBox04(), False)

                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 7, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
            ' Tabs 3 to 5 only validate their own grid. Tab 3 passes True as the third argument,
            ' while tabs 4 and 5 pass False.
            Case 3
                If Not ValidarCeldasCaptura(GetThirdCaptureControl(), section, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 3
                    Return False
                End If
            Case 4
                If Not ValidarCeldasCaptura(GetProductCaptureControl(), section, False) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 4
                    Return False
                End If
            Case 5
                If Not ValidarCeldasCaptura(GetCaptureControl(), section, False) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 5
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Every path that completes returns True, so a caller learns of failures only through
    ''' exceptions. Tabs not being edited are skipped.
    ''' </summary>
    Private Function SaveSection(ByVal section As Long) As Boolean

        If Not ObtenerFichas().BotonModificando(section) Then Return True
        Dim unitIndex As Long

        If section = 1 Then
            ' The unit index is looked up from the amount box's Tag, and only for tab 1. It stays
            ' 0 when the query returns no rows.
            Using unitTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656060) & CStr(CLng(GetAmountTextBox().Tag)) & StringTable.GetString(-943655997), True)
                If unitTable.Rows.Count > 0 Then unitIndex = CLng(unitTable.Rows(0)(StringTable.GetString(-943717056)))
            End Using
        End If

        Select Case section
            Case 1
                If Nuevo Then
                    ' For new products, each chosen index is stored under a key made of
                    ' TipoProducto, a table string and Empresa.
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943658239) & Empresa, CLng(GetAmountTextBox().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943648149) & Empresa, CLng(GetCodeTextBox().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943648139) & Empresa, CLng(GetNameTextBox2().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943658181) & Empresa, CLng(GetTextBox04().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943658170) & Empresa, CLng(GetTextBox07().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943658139) & Empresa, CLng(GetTextBox06().Tag))
                End If

                ' Server time fills both timestamp columns, but only on new rows, so edited rows
                ' keep their original values.
                Dim serverTime As Date = AppGlobals.Connection.HoraServidor()

                ' The query is filtered by the current Indice. A new row is added to the table
                ' before ValoresPredeterminados fills its defaults. Company, type and timestamps
                ' are then set on top of those defaults.
                Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943666821) & Indice, StringTable.GetString(-943681577), True, True)
                    Dim row As DataRow
                    If Nuevo Then
                        row = dt.NewRow
                        dt.Rows.Add(row)
                        AppGlobals.Connection.ValoresPredeterminados(dt, row)

                        row.Item(StringTable.GetString(-943717296)) = Empresa
                        row.Item(StringTable.GetString(-943717840)) = TipoProducto
                        row.Item(StringTable.GetString(-943714845)) = serverTime
                        row.Item(StringTable.GetString(-943716869)) = serverTime
                    Else
                        ' Editing expects the query to return a row, because Rows(0) throws on an
                        ' empty table.
                        row = dt.Rows(0)
                    End If

                    row.Item(StringTable.GetString(-943656604)) = CLng(GetAmountTextBox().Tag)
                    row.Item(StringTable.GetString(-943698694)) = CLng(GetCodeTextBox().Tag)
                    row.Item(StringTable.GetString(-943656578)) = CLng(GetNameTextBox2().Tag)
                    row.Item(StringTable.GetString(-943693849)) = unitIndex
                    row.Item(StringTable.GetString(-943666773)) = GetMoneyDisplay().IndiceMoneda(0D)
                    row.Item(StringTable.GetString(-943656568)) = CLng(GetTextBox04().Tag)
                    row.Item(StringTable.GetString(-943656574)) = CLng(GetTextBox07().Tag)
                    row.Item(StringTable.GetString(-943656548)) = CLng(GetTextBox06().Tag)
                    row.Item(StringTable.GetString(-943699144)) = CLng(GetButton01().Tag)
                    row.Item(StringTable.GetString(-943648100)) = CLng(GetTextBox11().Tag)
                    row.Item(StringTable.GetString(-943699405)) = CLng(GetNameTextBox().Tag)
                    row.Item(StringTable.GetString(-943696601)) = 1

                    ' GuardarCamposVentana copies the form's Campos into the table first. The next
                    ' line then overrides one of those columns with 0 whenever CheckBox03 is
                    ' unchecked.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dt, StringTable.GetString(-943666786), False)

                    If Not GetCheckBox03().Checked Then row.Item(StringTable.GetString(-943715876)) = 0

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    ' After Guardar, Indice is read back from the saved row, so a new product's
                    ' index is known to the grid saves below.
                    Indice = CLng(row.Item(StringTable.GetString(-943717056)))
                    If Nuevo Then AppGlobals.WriteKeyValue(TipoProducto & StringTable.GetString(-943648186) & Empresa, CInt(row.Item(StringTable.GetString(-943715327))))

                    row = Nothing
                End Using

                ' The grids are saved only after Indice has been refreshed, and both receive the
                ' same description, text and default flag.
                GuardarCodigoAlterno(GetCaptura(), GetAdditionalDescriptionTextBox().Text, GetTextBox01().Text, GetAdditionalDefaultCheckBox().Checked)
                GuardarTipoUnidad(GetSecondaryCaptureControl(), GetAdditionalDescriptionTextBox().Text, GetTextBox01().Text, GetAdditionalDefaultCheckBox().Checked)
            ' Tabs 2 and 3 have no save step here, even when flagged as modified.
            Case 4
                GuardarImpuestos(GetProductCaptureControl())
            Case 5
                GuardarInventario(GetCaptureControl())
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Puts focus on the first control of the content being edited and shows the save button.
    ''' Content 1 also selects its text so typing replaces it.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(GetTextBox03(), False)
                GetTextBox03().SelectAll()
            Case 2
                AppGlobals.Functions.DarFoco(GetAmountTextBox(), False)
            Case 3
                AppGlobals.Functions.DarFoco(GetOptionsGroup(), False)
            Case 4
                AppGlobals.Functions.DarFoco(GetActiveCheckBox(), False)
        End Select

        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Each tab flagged as modifying is marked unloaded and reloaded, which discards its
        ' unsaved edits. Tabs not flagged keep their state.
        For i As Long = 1 To 5
            If ObtenerFichas().BotonModificando(i) Then
                ObtenerFichas().BotonCargado(i) = False
                LoadTabSection(i)
            End If
        Next

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)

        ' Programmatic changes during loading, or before the form is loaded and active, do not
        ' propagate.
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        Dim changedBox As TextBox = CType(sender, TextBox), capture As Captura, line As capLinea
        CambiarTitulo(changedBox)

        ' Edits in one named box are copied into a value column of every secondary-grid line whose
        ' Adicional matches IndiceFactorUnidadBasica. This happens only if that grid is loaded and
        ' has lines.
        Select Case changedBox.Name
            Case StringTable.GetString(-943669537)
                capture = GetSecondaryCaptureControl()
                If capture.Cargado AndAlso capture.TotalLineas() > 0 Then
                    For Each line In capture.Lineas
                        If line.Adicional(StringTable.GetString(-943707689)) = IndiceFactorUnidadBasica Then line.Valor(StringTable.GetString(-943692747)) = changedBox.Text
                    Next
                End If
                capture = Nothing
        End Select
    End Sub

    Private Sub OnControlChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' This runs before the loaded check, so it also happens while loading. The homolog box
        ' mirrors the control's text. _inventoryIndex takes the last character of the name, which
        ' CByte must be able to convert to a number.
        If CType(sender, Control).Name.Contains(StringTable.GetString(-943645520)) Then
            GetHomologTextBox().Text = CType(sender, Control).Text
            _inventoryIndex = CByte(CType(sender, Control).Name.Substring(CType(sender, Control).Name.Length - 1))
        End If

        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        ' Only while the save button is visible: any change marks tab 1 as modifying. Select Case
        ' takes the first matching Case, so a name listed in an earlier Case never reaches a later
        ' one.
        If GuardarVisible Then
            ObtenerFichas().BotonModificando(1) = True
            Select Case CType(sender, Control).Name

                Case StringTable.GetString(-943657267)
                    ObtenerFichas().BotonModificando(4) = True
                Case StringTable.GetString(-943655085)
                    ' Panel09 follows CheckBox03. The stock box can be used only in edit mode with
                    ' CheckBox03 checked. Either CheckBox03 or ActiveCheckBox2 forces the service
                    ' box on and locks it.
                    CaracteristicasModificado = True

                    GetPanel09().Visible = GetCheckBox03().Checked
                    GetStockCheckBox().Enabled = GuardarVisible And GetCheckBox03().Checked
                    If GetCheckBox03().Checked Or GetActiveCheckBox2().Checked Then GetServiceCheckBox().Checked = True
                    GetServiceCheckBox().Enabled = Not (GetCheckBox03().Checked Or GetActiveCheckBox2().Checked) And GuardarVisible
                Case StringTable.GetString(-943647088), StringTable.GetString(-943655085)
                    If GetCheckBox03().Checked Or GetActiveCheckBox2().Checked Then GetServiceCheckBox().Checked = True
                    GetServiceCheckBox().Enabled = Not (GetCheckBox03().Checked Or GetActiveCheckBox2().Checked) And GuardarVisible
                Case StringTable.GetString(-943647465)
                    ' This control clears both check boxes. Their own change events then run the
                    ' service-box logic.
                    GetCheckBox03().Checked = False
                    GetActiveCheckBox2().Checked = False
                Case StringTable.GetString(-943648483), StringTable.GetString(-943647017), StringTable.GetString(-943647088), StringTable.GetString(-943647182)
                    CaracteristicasModificado = True

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Routes a grid cell by grid name and column to SeleccionGeneral. Picked items return through
    ''' ApplySelectedItems, and cancel is written back ByRef to the caller.
    ''' </summary>
    Private Sub ApplySelection(ByVal capture As objCaptura.Captura, ByVal column As String, ByVal rowIndex As Integer, ByVal value As Object, ByRef cancel As Boolean, ByRef handled As Boolean, ByVal flag As Boolean)

        Select Case capture.Name
            Case StringTable.GetString(-943648351)
                Select Case column

                    Case StringTable.GetString(-943645498)
                        AppGlobals.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), tsgTipoSeleccion.SecundariasCliente, Empresa, rowIndex, capture.Adicional(StringTable.GetString(-943645498), rowIndex), New clsGeneral.SeleccionadosEventHandler(AddressOf ApplySelectedItems), True, 1, String.Empty, Nothing, 0, cancel, CStr(value), String.Empty, Me, Nothing, False)
                End Select
            Case StringTable.GetString(-943657764)
                Select Case column
                    Case StringTable.GetString(-943707689)
                        ' The unit picker is filtered with a table string followed by the amount
                        ' box's Tag.
                        AppGlobals.General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), tsgTipoSeleccion.Unidades, Empresa, rowIndex, capture.Adicional(StringTable.GetString(-943707689), rowIndex), New clsGeneral.SeleccionadosEventHandler(AddressOf ApplySelectedItems), True, 5, StringTable.GetString(-943645482) & CStr(CLng(GetAmountTextBox().Tag)), Nothing, 0, cancel, CStr(value), String.Empty, Me, Nothing, False)

                        If cancel Then Exit Sub
                        Dim target As objCaptura.Captura = capture
                        ' When UnidadFija is 1, the chosen unit's row fills one cell, which is
                        ' then locked. Rows(0) needs the query to return at least one row.
                        If UnidadFija = 1 Then
                            Using unitTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943645467) & CStr(capture.Adicional(StringTable.GetString(-943707689), rowIndex)), True)
                                target.CeldaEditable(StringTable.GetString(-943707827), rowIndex) = celEditable.No

                                target.Valor(StringTable.GetString(-943707827), rowIndex) = unitTable.Rows(0)(StringTable.GetString(-943717850))
                            End Using
                        End If

                        target = Nothing
                End Select
        End Select
    End Sub

    Private Sub ResetLines(ByVal capture As objCaptura.Captura, ByVal column As String, ByVal rowIndex As Integer, ByVal value As Object)

        Select Case capture.Name
            Case StringTable.GetString(-943658334)
                Select Case column
                    Case StringTable.GetString(-943644902)
                        For Each line As objCaptura.Captura.capLinea In capture.Lineas
                            If line.Index <> rowIndex Then line.Valor(StringTable.GetString(-943644902)) = 0
                        Next
                End Select
        End Select
    End Sub

End Class
