Partial Public Class ocxConfigFormaPago
    Inherits System.Windows.Forms.UserControl


    Public Function ComprobarDatos(ByVal Nuevo As Boolean) As Windows.Forms.Control
        If Nuevo = True Then
            GetTextBox01().Text = GetLabel17().Text
        End If

        Dim validation As DrataLor.Estructuras.ValidacionCampo = _connection.ValidarCamposVentana(Me, _collectionItems, ResourceStringDecoder.GetString(1885003825), False)

        If validation.Valido = False Then
            MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884981634), validation.MensajeError), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return validation.Objeto
        End If

        If GetRadioButton07().Checked = True Then
            If CreditTypeRadio1.Checked = True Then
                If CInt(GetTextBoxSlot4().Text) = 0 Then
                    MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884981634), 3), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return validation.Objeto
                End If
            End If

            If CreditTypeRadio2.Checked = True Or CreditTypeRadio3.Checked = True Then
                If CInt(GetTextBoxSlot25().Text) = 0 Then
                    MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884981634), 3), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return validation.Objeto
                End If
                If CInt(FieldText6.Text) = 0 Then
                    MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884981634), 3), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return validation.Objeto
                End If
                If CDec(CreditValueBox.Text) > 0 And CreditCodeBox.Text.Length = 0 Then
                    MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884977495), 4, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return CreditCodeBox
                End If
            End If

            If (CreditTypeRadio1.Checked = True And CDec(Val(GetTextBoxSlot9().Text)) > 0 Or CreditTypeRadio2.Checked = True And InterestOptionOne.Checked = False) AndAlso CreditNoteBox.Text.Length = 0 Then
                MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884977495), 6, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return CreditNoteBox
            End If

            If CreditTypeRadio3.Checked = True Then
                If CInt(GetTextBox012().Text) = 0 Or CLng(GetButton03().Tag) = 0 Then
                    MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884977495), 7, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return GetTextBox012()
                End If
            End If

            Dim foundControl As Windows.Forms.Control

            For index = 1 To 7
                If GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & index, True).Length = 0 Then Continue For

                Dim required As Byte = 0
                Select Case index
                    Case 1
                        If Ventas = True Then required = 1
                    Case 2
                        If (Ventas = True Or Presupuesto = True) And (CDec(Val(FieldText5.Text)) > 0 Or (CDec(Val(CreditValueBox.Text)) > 0 And CreditTypeRadio3.Checked = False)) Then required = 1
                    Case 5
                        If Compras = True Then required = 1
                    Case 6
                        If Compras = True And CDec(Val(FieldText5.Text)) > 0 And (CreditTypeRadio2.Checked = True Or CreditTypeRadio3.Checked = True) Then required = 1
                    Case 7
                        If Presupuesto = True And GetCheckBoxSlot22().Checked = True Then required = 1

                End Select
                If required = 1 Then
                    foundControl = GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & index, True)(0)
                    foundControl.BackColor = Color.White
                    foundControl = GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004192) & index, True)(0)
                    foundControl.BackColor = AppUtilities.Colors.FondoVentana(False)
                    If CType(foundControl, DrataLor.ocxConceptoDocumento).IndiceConceptoDocumento = 0 Then
                        MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884977495), 3, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                        Return foundControl
                    End If
                    foundControl = Nothing
                End If
            Next
        End If

        Return Nothing
    End Function

    Public Sub GuardarDatos(ByVal Datos As DataTable)
        MostrarOcultar()
        _connection.GuardarCamposVentana(Me, _collectionItems, Datos, ResourceStringDecoder.GetString(1885003825), False)
        With Datos.Rows(0)
            .Item(ResourceStringDecoder.GetString(1884971594)) = CLng(GetButton03().Tag)
            .Item(ResourceStringDecoder.GetString(1885004034)) = CStr(GetPrimaryLabel().Tag)
        End With
    End Sub

    Public Sub GuardarDatos(ByVal Indice As Long)
        Dim conceptTable As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885003836) & Indice, ResourceStringDecoder.GetString(1884977495), False, True)

        Try
            For number As Integer = 1 To 7
                If GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & number, True).Length > 0 Then
                    Dim conceptRows() As DataRow = conceptTable.Select(ResourceStringDecoder.GetString(1885011710) & number)
                    Dim conceptRow As DataRow

                    If conceptRows.Length = 0 Then
                        conceptRow = conceptTable.NewRow
                        conceptTable.Rows.Add(conceptRow)
                        conceptRow.Item(ResourceStringDecoder.GetString(1884948637)) = Indice
                        conceptRow.Item(ResourceStringDecoder.GetString(1884950365)) = number
                    Else
                        conceptRow = conceptRows(0)
                    End If

                    Dim contentControl As Windows.Forms.Control = GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & number, True)(0)
                    If contentControl.Tag Is Nothing OrElse CStr(contentControl.Tag) = String.Empty Then
                        conceptRow.Item(ResourceStringDecoder.GetString(1884949251)) = 0L
                        conceptRow.Item(ResourceStringDecoder.GetString(1884948583)) = ResourceStringDecoder.GetString(1885011659)
                    Else
                        conceptRow.Item(ResourceStringDecoder.GetString(1884949251)) = CLng(contentControl.Tag)
                        conceptRow.Item(ResourceStringDecoder.GetString(1884948583)) = contentControl.Text
                    End If

                    contentControl = GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004192) & number, True)(0)
                    conceptRow.Item(ResourceStringDecoder.GetString(1884957588)) = CType(contentControl, DrataLor.ocxConceptoDocumento).IndiceConceptoDocumento

                    conceptRow = Nothing
                End If
            Next
            _connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
        Finally
            If conceptTable IsNot Nothing Then conceptTable.Dispose()
        End Try

        _connection.GuardarCamposRequeridos(_companyId, GetListView14(), DrataLor.Estructuras.dcTipoObjeto.FormaPago, Indice)

        Using firstDocumentsTable As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885011677) & Indice & ResourceStringDecoder.GetString(1884952721) & 21 & ResourceStringDecoder.GetString(1884966560) & CByte(32) & ResourceStringDecoder.GetString(1884948619) & 9, ResourceStringDecoder.GetString(1885011609), True, True)
            Dim firstDocumentRow As DataRow
            For Each lvw As ListViewItem In GetDocumentsListView1().Items
                Dim firstMatches() As DataRow = firstDocumentsTable.Select(ResourceStringDecoder.GetString(1884960065) & CStr(lvw.Tag))

                If firstMatches.Length = 0 Then
                    firstDocumentRow = firstDocumentsTable.NewRow()
                    firstDocumentsTable.Rows.Add(firstDocumentRow)
                    _connection.ValoresPredeterminados(firstDocumentsTable, firstDocumentRow)
                    firstDocumentRow.Item(ResourceStringDecoder.GetString(1884948637)) = Indice
                    firstDocumentRow.Item(ResourceStringDecoder.GetString(1884947148)) = lvw.Tag
                    firstDocumentRow.Item(ResourceStringDecoder.GetString(1884948583)) = DrataLor.Estructuras.dcTipoObjeto.FormaPago
                    firstDocumentRow.Item(ResourceStringDecoder.GetString(1884949261)) = DrataLor.Estructuras.dcTipoObjeto.Actividad
                    firstDocumentRow.Item(ResourceStringDecoder.GetString(1884950365)) = DrataLor.Estructuras.tsSeccion.FormaPagoDocumentos1
                Else
                    firstDocumentRow = firstMatches(0)
                End If
                firstDocumentRow.Item(ResourceStringDecoder.GetString(1884948660)) = lvw.Index + 1
                firstDocumentRow.Item(ResourceStringDecoder.GetString(1884972686)) = 1
                firstDocumentRow = Nothing
            Next
            _connection.Guardar(ResourceStringDecoder.GetString(1885011609), True)

            _connection.ProcesarEliminados(GetDocumentsListView1(), firstDocumentsTable, ResourceStringDecoder.GetString(1885011568), ResourceStringDecoder.GetString(1884947148))
        End Using

        Using secondDocumentsTable As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885011677) & Indice & ResourceStringDecoder.GetString(1884952721) & 21 & ResourceStringDecoder.GetString(1884966560) & CByte(41) & ResourceStringDecoder.GetString(1884948619) & 9, ResourceStringDecoder.GetString(1885011609), True, True)
            Dim secondDocumentRow As DataRow
            For Each lvw As ListViewItem In GetDocumentsListView2().Items
                Dim secondMatches() As DataRow = secondDocumentsTable.Select(ResourceStringDecoder.GetString(1884960065) & CStr(lvw.Tag))

                If secondMatches.Length = 0 Then
                    secondDocumentRow = secondDocumentsTable.NewRow()
                    secondDocumentsTable.Rows.Add(secondDocumentRow)
                    _connection.ValoresPredeterminados(secondDocumentsTable, secondDocumentRow)
                    secondDocumentRow.Item(ResourceStringDecoder.GetString(1884948637)) = Indice
                    secondDocumentRow.Item(ResourceStringDecoder.GetString(1884947148)) = lvw.Tag
                    secondDocumentRow.Item(ResourceStringDecoder.GetString(1884948583)) = DrataLor.Estructuras.dcTipoObjeto.FormaPago
                    secondDocumentRow.Item(ResourceStringDecoder.GetString(1884949261)) = DrataLor.Estructuras.dcTipoObjeto.Actividad
                    secondDocumentRow.Item(ResourceStringDecoder.GetString(1884950365)) = DrataLor.Estructuras.tsSeccion.FormaPagoDocumentos2
                Else
                    secondDocumentRow = secondMatches(0)
                End If
                secondDocumentRow.Item(ResourceStringDecoder.GetString(1884948660)) = lvw.Index + 1
                secondDocumentRow.Item(ResourceStringDecoder.GetString(1884972686)) = 1
                secondDocumentRow = Nothing
            Next
            _connection.Guardar(ResourceStringDecoder.GetString(1885011609), True)

            _connection.ProcesarEliminados(GetDocumentsListView2(), secondDocumentsTable, ResourceStringDecoder.GetString(1885011568), ResourceStringDecoder.GetString(1884947148))
        End Using

        SaveListItems(GetDoctorsListView(), 1, Indice)
        SaveListItems(GetListView03(), 2, Indice)
    End Sub

    Private Sub OnValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterestOptionThree.CheckedChanged, InterestOptionTwo.CheckedChanged, InterestOptionOne.CheckedChanged, InterestOptionFour.CheckedChanged, CreditTypeRadio2.CheckedChanged, CreditTypeRadio1.CheckedChanged, CreditTypeRadio3.CheckedChanged
        If _dataLoaded = True And _loadingData = False Then
            MostrarOcultar()
            RaiseEvent Modificado(Me, True)
        End If
    End Sub

    Private Sub RunSelector(ByVal selectorName As String)
        If _editMode = False Then Exit Sub

        Select Case selectorName
            Case ResourceStringDecoder.GetString(1885003875)
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, DrataLor.Estructuras.tsgTipoSeleccion.DefinicionXByte, _companyId, 0, 0, AddressOf OnSelectionChanged, True, 63, ResourceStringDecoder.GetString(1885011546), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case ResourceStringDecoder.GetString(1885003896)
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, DrataLor.Estructuras.tsgTipoSeleccion.DefinicionXByte, _companyId, 0, 0, AddressOf OnSelectionChanged, True, 64, ResourceStringDecoder.GetString(1885011496), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case ResourceStringDecoder.GetString(1884999948)
                _generalService.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, DrataLor.Estructuras.tsgTipoSeleccion.DefinicionXByte, _companyId, 0, 0, AddressOf OnSelectionChanged, True, 67, ResourceStringDecoder.GetString(1885011511), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
        End Select
    End Sub

    Private Sub OnGeneralEnabledChanged(ByVal Habilitar As Boolean)
        RaiseEvent GeneralHabilitado(Habilitar)
    End Sub

    Private Sub OnSelectionChanged(ByVal Indice As Long, ByVal Objeto As Integer, ByVal Resultados As Collection, ByRef Cancelar As Boolean)
        Select Case Objeto
            Case 1, 3
                Dim selected As DrataLor.Estructuras.celValores

                Dim lvw As ListView = Nothing
                Select Case Objeto
                    Case 1 : lvw = GetDocumentsListView1()
                    Case 3 : lvw = GetDocumentsListView2()
                End Select

                For Each selected In Resultados
                    If lvw.Items.ContainsKey(ResourceStringDecoder.GetString(1884950503) & selected.Indice) = True Then Continue For

                    Dim lvwi As New ListViewItem
                    With lvwi
                        .Text = selected(1)
                        .Tag = selected.Indice
                        .Name = ResourceStringDecoder.GetString(1884950503) & selected.Indice
                    End With
                    lvw.Items.Add(lvwi)
                    lvwi = Nothing
                Next
                AppUtilities.StartFocusTimer(lvw, False)
                RaiseEvent Modificado(Me, True)

            Case 2
                If Resultados.Count = 0 Then Exit Sub

                Dim selection As DrataLor.Estructuras.celValores = Resultados.Item(1)
                GetButton03().Tag = selection.Indice
                GetButton03().Text = selection(1)
                AppUtilities.StartFocusTimer(GetTextBox012(), False)
                RaiseEvent Modificado(Me, True)

            Case 61 To 70
                If Resultados.Count = 0 Then Exit Sub

                Dim selection As DrataLor.Estructuras.celValores = Resultados.Item(1)
                GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & Objeto - 60, True)(0).Text = selection(1)
                CType(GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004192) & Objeto - 60, True)(0), DrataLor.ocxConceptoDocumento).IndiceConceptoDocumento = 0
                selection = Nothing
                RaiseEvent Modificado(Me, True)
                SendKeys.Send(ResourceStringDecoder.GetString(1884988682))
        End Select
    End Sub

    Private Sub OnItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView05.ItemCheck, ListView03.ItemCheck, ListView14.ItemCheck
        If _dataLoaded = False Or _loadingData = True Then Exit Sub

        If _editMode = False Then
            e.NewValue = e.CurrentValue
        Else
            RaiseEvent Modificado(Me, _editMode)
        End If
    End Sub

    Public Function AplicacionTecla(ByVal mControl As Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        If Me.ActiveControl IsNot Nothing Then
            Select Case Me.ActiveControl.Name
                Case ResourceStringDecoder.GetString(1885007841), ResourceStringDecoder.GetString(1885007425), ResourceStringDecoder.GetString(1885003875), ResourceStringDecoder.GetString(1885003896), ResourceStringDecoder.GetString(1885000104), ResourceStringDecoder.GetString(1884999728), ResourceStringDecoder.GetString(1884999948)
                    Select Case keydata
                        Case Keys.Enter, Keys.F3
                            RunSelector(Me.ActiveControl.Name)
                            Return True
                    End Select
            End Select
        End If

        Return False
    End Function

    Private Sub OnProbar(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSlot14.Click
        RaiseEvent Probar()
    End Sub
End Class
