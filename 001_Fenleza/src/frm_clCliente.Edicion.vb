' Handles the edit-mode behaviour of the client form: entering and cancelling edits, tracking
' which tab buttons hold unsaved changes, and reacting to text boxes, check lists, option buttons
' and the grid-like capture controls. Capture callbacks pick their behaviour from the capture's
' Name and the field name, flag the owning tab as modifying, and open SeleccionGeneral dialogs
' whose results come back through HandleSelectionResult, which writes them into capture rows or
' the client list. The text, check-list and option handlers return early while the form is not
' loaded, not active or still loading, so filling the form from code is not taken as a user edit.
' BorrarPrincipal unhooks handlers, disposes child controls and clears every capture before the
' base class teardown runs.
Imports DrataLor
Imports objCaptura
Imports DrataLor.Estructuras

Partial Public Class frm_clCliente
    Inherits frmDatos

    ''' <summary>
    ''' Entering edit mode ignores the index and only shows the save controls.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' For each of tabs 1, 4, 5 and 9 that is still flagged as modifying, clears its loaded flag
    ''' before running its button action again, so the action sees the tab as not loaded. Tabs
    ''' without the flag are left alone, and the save controls are hidden last.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            HandleButtonAction(1)
        End If

        If ObtenerFichas().BotonModificando(4) Then
            ObtenerFichas().BotonCargado(4) = False
            HandleButtonAction(4)
        End If

        If ObtenerFichas().BotonModificando(5) Then
            ObtenerFichas().BotonCargado(5) = False
            HandleButtonAction(5)
        End If

        If ObtenerFichas().BotonModificando(9) Then
            ObtenerFichas().BotonCargado(9) = False
            HandleButtonAction(9)
        End If

        MostrarGuardar(False)
    End Sub

    ''' <summary>
    ''' The base handler always runs first. Only user edits made after loading are copied to the
    ''' header panel.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(sender As Object, e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        SaveTextBoxValue(CType(sender, TextBox))
    End Sub

    ''' <summary>
    ''' Maps a text box, by its Name, to a header panel field and value. Both surname boxes feed one
    ''' field: paternal text, a separator string, then maternal text. The separator is dropped when
    ''' the paternal box is empty, so paternal "" and maternal "B" give "B". Boxes that match no
    ''' case leave sCampo empty, and nothing is written. The value is stored under _currentIndex.
    ''' </summary>
    Private Sub SaveTextBoxValue(ByVal txtCampo As TextBox)
        Dim sCampo, sValor As String
        sCampo = String.Empty
        sValor = String.Empty
        Select Case txtCampo.Name
            Case StringTable.GetString(-943669537), StringTable.GetString(-943665597)
                sCampo = StringTable.GetString(-943628425)
                sValor = If(GetPaternalSurnameBox().Text.Length = 0, String.Empty, GetPaternalSurnameBox().Text & StringTable.GetString(-943711179)) & GetMaternalSurnameBox().Text
            Case StringTable.GetString(-943654494)
                sCampo = StringTable.GetString(-943628414)
                sValor = txtCampo.Text
            Case StringTable.GetString(-943657172)
                sCampo = StringTable.GetString(-943624757)
                sValor = txtCampo.Text
        End Select
        If sCampo.Length > 0 Then AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), sCampo, sValor, _currentIndex)
    End Sub

    ''' <summary>
    ''' Outside edit mode the check is undone by assigning e.CurrentValue back to e.NewValue, which
    ''' keeps the list read-only. In edit mode it flags tab 1 as modifying.
    ''' </summary>
    Private Sub OnItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        If Not GuardarVisible Then
            e.NewValue = e.CurrentValue
        Else
            ObtenerFichas().BotonModificando(1) = True
        End If
    End Sub

    ''' <summary>
    ''' Tab 1 is flagged only in edit mode. The origin region group follows the second option's
    ''' Checked state on every user change, in either mode.
    ''' </summary>
    Private Sub OnOptionCheckedChanged(sender As Object, e As System.EventArgs)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub
        If GuardarVisible Then ObtenerFichas().BotonModificando(1) = True

        GetOriginRegionGroup().Visible = GetRadioOptionTwo().Checked
    End Sub

    ''' <summary>
    ''' Selection callback for the capture grids. Each branch opens SeleccionGeneral with a result
    ''' type of 6, 8 or 9, so the matching branch of HandleSelectionResult receives the chosen
    ''' values.
    ''' </summary>
    Private Sub OpenSelection(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByVal SeleccionMultiple As Object, ByRef Actualizar As Boolean, ByRef CapturaForzada As Boolean, ByVal Modificando As Boolean)
        Select Case objPantallaCaptura.Name
            Case StringTable.GetString(-943623335)
                Select Case Campo
                    Case StringTable.GetString(-943692747)
                        ' Starts from an empty array and grows it by one slot per existing line,
                        ' storing each line's key. The dialog receives the keys already in use.
                        Dim arrIndices(-1) As Long
                        For Each pdf As objCaptura.Captura.capLinea In GetCaptureControl2().Lineas
                            ReDim Preserve arrIndices(arrIndices.Length)
                            arrIndices(arrIndices.Length - 1) = pdf.Adicional(StringTable.GetString(-943692747))
                        Next
                        ' The selection kind depends on whether the record is a client or a
                        ' supplier. Any other object type opens no dialog.
                        Select Case _objectType
                            Case dcTipoObjeto.Cliente
                                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ClasificacionClientes, Empresa, Fila, objPantallaCaptura.Adicional(StringTable.GetString(-943692747), Fila), AddressOf HandleSelectionResult, True, 6, String.Empty, Nothing, 0, Actualizar, CStr(SeleccionMultiple), String.Empty, Me, arrIndices, False)
                            Case dcTipoObjeto.Proveedor
                                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ClasificacionProveedores, Empresa, Fila, objPantallaCaptura.Adicional(StringTable.GetString(-943692747), Fila), AddressOf HandleSelectionResult, True, 6, String.Empty, Nothing, 0, Actualizar, CStr(SeleccionMultiple), String.Empty, Me, arrIndices, False)
                        End Select
                End Select
            Case StringTable.GetString(-943635990)
                Select Case Campo
                    Case StringTable.GetString(-943692518)
                        ' And binds tighter than Or here. Outside edit mode the dialog always
                        ' opens. In edit mode it opens only while the row's additional value for
                        ' the field is still 0. Result type 8 sets that value to 1.
                        If Not Modificando Or Modificando And objPantallaCaptura.Adicional(StringTable.GetString(-943692518), Fila) = 0 Then
                            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.RFCBancos, Empresa, Fila, 0, AddressOf HandleSelectionResult, True, 8, String.Empty, Nothing, 0, Actualizar, CStr(SeleccionMultiple), String.Empty, Me, Nothing, False)
                        End If
                    Case StringTable.GetString(-943692747)
                        ' Uses the same edit-mode rule as above. Result type 9 sets the additional
                        ' value to 1, which blocks reopening during an edit.
                        If Not Modificando Or Modificando And objPantallaCaptura.Adicional(StringTable.GetString(-943692747), Fila) = 0 Then
                            Dim Entradas As New Collection
                            ' Builds the list from the fiscal catalogue, keeping only keys for
                            ' which RequierePagoCliente returns true. It is passed as explicit
                            ' entries with selection kind Ninguno.
                            Dim catFiscal As clsIdiomas.Catalogo = clsIdiomas.ObtenerCatalogoFiscal(AppGlobals.Connection, StringTable.GetString(-943693368))
                            For Each cv As celValores In catFiscal.Coleccion.Values
                                If clsComplementoFiscal.RequierePagoCliente(cv.ColN(1)) Then
                                    AddFiscalEntry(Entradas, cv.ColN(1), cv.ColN(2))
                                End If
                            Next
                            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Ninguno, Empresa, Fila, 0, AddressOf HandleSelectionResult, True, 9, String.Empty, Entradas, 0, Actualizar, CStr(SeleccionMultiple), String.Empty, Me, Nothing, False)
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Wraps a key and a description in a celValores with index 0 and the remaining columns empty.
    ''' </summary>
    Private Sub AddFiscalEntry(ByRef Entradas As Collection, ByVal Clave As String, ByVal Descripcion As String)
        Entradas.Add(New celValores(0, Clave, Descripcion, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
    End Sub

    ''' <summary>
    ''' In one capture only, a percentage field above 100 is replaced by 100, so 120 becomes 100.
    ''' Values of 100 or less, negatives included, are kept.
    ''' </summary>
    Private Sub ClampPercentage(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByVal Valor As Object)
        Select Case objPantallaCaptura.Name
            Case StringTable.GetString(-943624037)
                Select Case Campo
                    Case StringTable.GetString(-943706536)
                        If CDec(Valor) > 100 Then objPantallaCaptura.Valor(Campo, Fila) = 100D
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Flags the tab that owns the edited capture. Four captures flag tab 1 and three flag tab 5.
    ''' Any other capture flags nothing.
    ''' </summary>
    Private Sub MarkModifiedControl(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer)
        Select Case objPantallaCaptura.Name
            Case StringTable.GetString(-943623335), StringTable.GetString(-943658721), StringTable.GetString(-943633036), StringTable.GetString(-943635990)
                ObtenerFichas().BotonModificando(1) = True
            Case StringTable.GetString(-943633979), StringTable.GetString(-943634388), StringTable.GetString(-943624037)
                ObtenerFichas().BotonModificando(5) = True
        End Select
    End Sub

    ''' <summary>
    ''' Checks the account number against the key in the same row of GetCaptureControl, not of
    ''' objPantallaCaptura. A false result and any exception, such as a failed conversion, show the
    ''' same message and set Cancelado.
    ''' </summary>
    Private Sub ValidateAccountNumber(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByRef Valor As Object, ByRef Cancelado As Boolean)
        Select Case objPantallaCaptura.Name
            Case StringTable.GetString(-943635990)
                Select Case Campo
                    Case StringTable.GetString(-943693776)
                        Try
                            If Not clsComplementoFiscal.NumeroCuentaValido(CStr(GetCaptureControl().Valor(StringTable.GetString(-943692747), Fila)), CStr(Valor)) Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943628228), StringTable.GetString(-943710376), 68, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                Cancelado = True
                            End If
                        Catch ex As Exception
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943628228), StringTable.GetString(-943710376), 68, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Cancelado = True
                        End Try
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows the system text for the error code.
    ''' </summary>
    Private Sub ShowCaptureError(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Campo As String, ByVal Fila As Integer, ByRef Valor As Object, ByVal CodigoError As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), CodigoError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
    End Sub

    Private Sub ProcessLastLine(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Fila As Integer, ByRef CapturaForzada As Boolean)
        With objPantallaCaptura
            ' A line that validates with state 1 adds a new empty line only when it is the last
            ' one, so a spare row is always kept at the end. Any other state sets CapturaForzada.
            If .ValidarLinea(Fila, True) = CType(1, objCaptura.Captura.celEstadoLinea) Then
                If Fila = .TotalLineas Then .AgregarLinea(0, True, Nothing, False, 0)
            Else
                CapturaForzada = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' For four captures a line change sets HuboCambios and flags tab 1 or tab 5. Three other
    ''' captures set CapturaForzada instead and flag no tab.
    ''' </summary>
    Private Sub MarkLineChanged(ByVal objPantallaCaptura As objCaptura.Captura, ByVal Fila As Integer, ByRef CapturaForzada As Boolean, ByRef HuboCambios As Boolean, ByRef Valor As Object)
        Select Case objPantallaCaptura.Name
            Case StringTable.GetString(-943623335), StringTable.GetString(-943635990)
                HuboCambios = True
                ObtenerFichas().BotonModificando(1) = True
            Case StringTable.GetString(-943633979), StringTable.GetString(-943634388)
                HuboCambios = True
                ObtenerFichas().BotonModificando(5) = True
            Case StringTable.GetString(-943633036), StringTable.GetString(-943658721), StringTable.GetString(-943624037)
                CapturaForzada = True
        End Select
    End Sub

    ''' <summary>
    ''' Disposing a WinForms control removes it from its parent's Controls. The loop always disposes
    ''' the current last child and ends when the collection is empty.
    ''' </summary>
    Private Sub DisposeChildControls(ByVal objControl As Control)
        While objControl.Controls.Count > 0
            objControl.Controls(objControl.Controls.Count - 1).Dispose()
        End While
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' Unhooks the report handler before disposal. The failure is swallowed when the first
        ' child is not a MonthlySummaryControl.
        If GetFilterPanel().Controls.Count > 0 Then
            Try
                CType(GetFilterPanel().Controls(0), MonthlySummaryControl).RemoveReportHandler(AddressOf ShowFilteredClients)
            Catch
            End Try
        End If
        ' Child panels are emptied before the capture objects are cleared.
        DisposeChildControls(GetSearchPanel2())
        DisposeChildControls(GetFooterPanel2())
        DisposeChildControls(GetOtherDataPanel())
        DisposeChildControls(GetFooterPanel())
        DisposeChildControls(GetContentPanel())
        DisposeChildControls(GetSection26())
        DisposeChildControls(GetToolbarPanel())
        DisposeChildControls(GetSidePanel())
        DisposeChildControls(GetHistoryPanel())
        DisposeChildControls(GetNotesPanel())
        DisposeChildControls(GetReportPanel())
        ReleaseFiscalSections()
        ReleaseSummaryPanels()
        GetSource().ClearButtons()
        GetGeneralSource().ReleaseResources()
        GetNavigator().ClearButtons()
        GetAddressEditor().ClearButtons()
        GetFaxEditor().ClearButtons()
        GetMobileEditor().ClearButtons()

        'Borramos todos los objetos de captura
        GetVisitsCapture().BorrarTodo(True)
        GetHistoryCapture().BorrarTodo(True)
        GetCaptureControl2().BorrarTodo(True)
        GetTypesCapture().BorrarTodo(True)
        GetCaptureControl().BorrarTodo(True)
        GetCaptureSource().BorrarTodo(True)
        GetSecondaryCapture().BorrarTodo(True)
        ' The base teardown runs only after this form's own controls and captures are released.
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Walks the fields panel, unhooking and disposing each ActionButton. Disposal removes it from
    ''' the collection, so i is decremented and the control that moves into that index is not
    ''' skipped. Other controls are stepped over. Memory cleanup runs after the walk.
    ''' </summary>
    Private Sub ReleaseFiscalSections()
        Dim i As Integer = 0
        While i < GetFieldsPanel().Controls.Count
            Dim ctl As Control = GetFieldsPanel().Controls(i)
            If TypeOf (ctl) Is ActionButton Then
                With CType(ctl, ActionButton)
                    .RemoveRowChanged(AddressOf UpdateFieldGridName)
                    .RemoveSectionChanged(AddressOf SelectFieldPanel)
                    .RemoveSectionCheck(AddressOf DeleteFieldPanel)
                    .ReleaseFields()
                End With
                ctl.Dispose()
                i -= 1
            End If
            i += 1
        End While
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Uses the same walk-and-dispose pattern as ReleaseFiscalSections, this time for ContactEditor
    ''' controls in section 29.
    ''' </summary>
    Private Sub ReleaseSummaryPanels()
        Dim i As Integer = 0
        While i < GetSection29().Controls.Count
            Dim ctl As Control = GetSection29().Controls(i)
            If TypeOf (ctl) Is ContactEditor Then
                With CType(ctl, ContactEditor)
                    .RemoveContactChanged(AddressOf UpdateContactGridName)
                    .RemoveValidationFailed(AddressOf SelectContactPanel)
                    .RemoveDeleteRequested(AddressOf DeleteContactPanel)
                    .ReleaseFields()
                End With
                ctl.Dispose()
                i -= 1
            End If
            i += 1
        End While
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Receives SeleccionGeneral results. TipoSeleccion is the number the opening call passed.
    ''' Every path ends by flagging tab 1, except the duplicate rejection in type 6, which returns
    ''' early.
    ''' </summary>
    Private Sub HandleSelectionResult(ByVal IndiceGeneral As Long, ByVal TipoSeleccion As Integer, ByVal Generales As Collection, ByRef HuboCambios As Boolean)
        Select Case TipoSeleccion
            Case 6
                Dim gnr As celValores
                ' Collection indexing starts at 1, so this is the first selected entry.
                gnr = Generales(1)

                With GetCaptureControl2()
                    For Each lin As objCaptura.Captura.capLinea In .Lineas
                        ' Rejects a classification that another line already uses. The line being
                        ' edited is excluded, so choosing its own value again passes. HuboCambios
                        ' is set before the early exit.
                        If lin.Adicional(StringTable.GetString(-943692747)) = gnr.Indice And Not IndiceGeneral = lin.Index Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 7, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            HuboCambios = True
                            Exit Sub
                        End If
                    Next

                    Dim TablaContactos As DataTable
                    ' Looks up the selected key and reads the first row, so an empty result throws
                    ' at Rows(0). When the flag column is 1, the selection also sets _currentIndex
                    ' and RecordOwner. It then redirects the target row to the line whose
                    ' additional value matches ColN(3), and refreshes the header field through
                    ' SaveTextBoxValue.
                    TablaContactos = AppGlobals.Connection.Consultar(StringTable.GetString(-943624762) & CStr(gnr.Indice), True)
                    Using TablaContactos
                        With TablaContactos.Rows(0)
                            If CByte(.Item(StringTable.GetString(-943714839))) = 1 Then
                                _currentIndex = CInt(.Item(StringTable.GetString(-943714845)))
                                RecordOwner = gnr.Indice
                                For Each pdf As objCaptura.Captura.capLinea In GetCaptureControl2().Lineas
                                    If pdf.Adicional(StringTable.GetString(-943706398)) = CLng(gnr.ColN(3)) Then
                                        IndiceGeneral = pdf.Index
                                        Exit For
                                    End If
                                Next
                                SaveTextBoxValue(GetMaternalSurnameBox())
                            End If
                        End With
                    End Using

                    ' The row comes from IndiceGeneral, which may have been redirected above.
                    ' Visible columns take ColN 1, 2 and 5. The additional values store the key,
                    ' ColN(3) as Long, and -1.
                    Dim Fila As Integer = CInt(IndiceGeneral)
                    .Valor(StringTable.GetString(-943692747), Fila) = gnr.ColN(1)
                    .Valor(StringTable.GetString(-943706398), Fila) = gnr.ColN(2)
                    .Valor(StringTable.GetString(-943655415), Fila) = gnr.ColN(5)

                    .Adicional(StringTable.GetString(-943692747), Fila) = gnr.Indice
                    .Adicional(StringTable.GetString(-943706398), Fila) = CLng(gnr.ColN(3))
                    .Adicional(StringTable.GetString(-943655415), Fila) = -1
                End With
                gnr = Nothing
            ' Adds each selected entry to the client list, keyed by a prefix plus its index.
            ' Entries already present are skipped, so selecting the same client twice adds it
            ' once. Focus then moves to the list.
            Case 7
                Dim lstClientes As ListView = Nothing
                Select Case TipoSeleccion
                    Case 7
                        lstClientes = GetClientList()
                End Select

                For Each gnr As celValores In Generales
                    If Not lstClientes.Items.ContainsKey(StringTable.GetString(-943694192) & CStr(gnr.Indice)) Then
                        Dim itm As New ListViewItem
                        With itm
                            .Text = gnr.ColN(1)
                            .Tag = gnr.Indice
                            .Name = StringTable.GetString(-943694192) & CStr(gnr.Indice)
                        End With
                        lstClientes.Items.Add(itm)
                        itm = Nothing
                    End If
                Next
                AppGlobals.Functions.DarFoco(lstClientes, False)
            ' Writes two columns into line IndiceGeneral of GetCaptureControl. Setting the
            ' additional value to 1 stops the dialog from reopening for this row during an edit.
            Case 8
                Dim gnr As celValores = Generales(1)
                With CType(GetCaptureControl().Lineas(IndiceGeneral), objCaptura.Captura.capLinea)
                    .Valor(StringTable.GetString(-943620316)) = gnr.ColN(1)
                    .Valor(StringTable.GetString(-943692518)) = gnr.ColN(2)
                    .Adicional(StringTable.GetString(-943692518)) = 1
                End With
            ' Writes the chosen key into line IndiceGeneral. The additional value of 1 has the
            ' same reopening effect as in type 8.
            Case 9
                Dim gnr As celValores = Generales(1)
                With CType(GetCaptureControl().Lineas(IndiceGeneral), objCaptura.Captura.capLinea)
                    .Valor(StringTable.GetString(-943692747)) = gnr.ColN(1)
                    .Adicional(StringTable.GetString(-943692747)) = 1
                End With
        End Select
        ' Any accepted selection leaves tab 1 marked as modifying.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

End Class
