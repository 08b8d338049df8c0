' Handles the panel's toolbar and menu clicks, checks its phone and name fields before a save,
' shows or hides sections based on three filter radio buttons, and opens selection dialogs.
' Toolbar buttons mostly raise events for the host to act on, while menu items either change
' SelectedFolderId or open a data form. ValidateInput splits each phone text on two separators,
' trims and validates each piece, then rejoins with the first separator. It stops at the first
' failure, shows a message and focuses the offending control. Several handlers read the same
' state: _recordId, ClientIndex, IsLocked, _companyAlwaysHidden and the Long kept in
' TipoDireccion.Tag.
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A ToolStripMenuItem is not a ToolStripButton, so only one of the two TypeOf branches runs
    ''' for a given sender. Buttons are dispatched by Name, and a button with any other name does
    ''' nothing.
    ''' </summary>
    Private Sub OnToolbarClick(sender As Object, e As System.EventArgs)
        If TypeOf (sender) Is System.Windows.Forms.ToolStripButton Then
            Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
                Case "BotonNuevo"
                    ' ResultViewState(True) is raised before ItemSaved, so handlers of ItemSaved
                    ' see the view state already set.
                    If Not ResultViewStateEvent Is Nothing Then
                        ResultViewStateEvent(True)
                    End If
                    If Not ItemSavedEvent Is Nothing Then
                        ItemSavedEvent()
                    End If
                Case "BotonMapas"
                    ' The three buttons raise Closed with codes 1, 2 and 3, each paired with the
                    ' current _recordId.
                    If Not ClosedEvent Is Nothing Then
                        ClosedEvent(1, _recordId)
                    End If
                Case "BotonDirecciones"
                    If Not ClosedEvent Is Nothing Then
                        ClosedEvent(2, _recordId)
                    End If
                Case "BotonRutas"
                    If Not ClosedEvent Is Nothing Then
                        ClosedEvent(3, _recordId)
                    End If
                Case "BotonFacturar"
                    If Not ProgressChangedEvent Is Nothing Then
                        ProgressChangedEvent()
                    End If
                Case "BotonDatosFiscales"
                    OpenDataForm(ParentId, ClientIndex)
                Case "BotonDatosGestor"
                    OpenLinkedDataForm()
                Case "BotonSeguimiento"
                    PrintDocument()
            End Select
        End If
        If TypeOf (sender) Is System.Windows.Forms.ToolStripMenuItem Then
            With CType(sender, System.Windows.Forms.ToolStripMenuItem)
                ' Menu items whose Name contains "Guid" carry two ids: the Tag is the record id
                ' and the Name minus "Guid" is the sub-id. For example, Name "Guid15" with Tag 7
                ' calls OpenDataForm(7, 15).
                If Not .Name.Contains("Guid") Then
                    ' SelectedFolderId is assigned even when the Tag gives 0, and ValidateInput
                    ' then returns False. The title is only rewritten for positive ids.
                    SelectedFolderId = CLng(.Tag)
                    If SelectedFolderId > 0 Then
                        CType(Me.tls_titulo.Items.Item("Titulo"), System.Windows.Forms.ToolStripItem).Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ContactoTitulo", 4, String.Empty) & " " & .Text
                    End If
                Else
                    OpenDataForm(CType(.Tag, Long), CLng(.Name.Replace("Guid", String.Empty)))
                End If
            End With
        End If
    End Sub
    Private Sub OpenDataForm(idRegistro As Long, idSubRegistro As Long)
        ' The returned form is not kept. OpenLinkedDataForm differs only in the decoded name, the
        ' ids ParentId and OwnerId, and the mode argument.
        Dim c As Fenleza.frmDatos = AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), idRegistro, idSubRegistro, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub OpenLinkedDataForm()
        Dim c As Fenleza.frmDatos = AppGlobals.OpenFormByName(StringDecoder.GetString(-943663171), ParentId, OwnerId, 30, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub OnBrowserNavigating(sender As System.Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' A navigation is allowed only while IsRenderingHtml is True, and the flag is cleared at
        ' once. Each time the flag is set, one navigation is permitted and any later one, such as
        ' a link click, is cancelled.
        If IsRenderingHtml = False Then e.Cancel = True
        IsRenderingHtml = False
    End Sub
    Private Sub OnAutoSaveTick(sender As System.Object, e As System.EventArgs) Handles tmr_aviso_pdf_correo.Tick
        ' Nothing is saved while the application reports itself stopped. The timer keeps ticking,
        ' so the save runs once that state clears.
        If AppGlobals.Connection.GeneralAplicacionDetenida = True Then Exit Sub
        Try
            ' Single quotes in ItemTableName are doubled so they stay inside the SQL literal.
            ' _recordId is numeric and is concatenated as is.
            AppGlobals.Connection.Ejecutar("Update Sistema set Referencia = '" & Replace(ItemTableName, "'", "''") & "' where TipoMapa = 'TheHTML' AND Sistema = " & _recordId, False)
            ' The timer stops and Cancelled is raised only after the update returns. If Ejecutar throws,
            ' the catch leaves the timer running, so the next tick retries the save.
            Me.TimerMapa.Stop()
            If Not Me.CancelledEvent Is Nothing Then Me.CancelledEvent()
        Catch ex As Exception

        End Try
    End Sub
    Public Function ValidateInput() As Boolean
        ' A missing folder fails silently, with no message shown.
        If SelectedFolderId = 0 Then Return False
        Dim telefonos() As String
        ' And binds tighter than Or, so an empty list is accepted only when the All filter is
        ' checked and the search box holds text.
        If Me.ListaContactos.Items.Count = 0 And (Me.GetFilterAllRadio().Checked = True And Me.GetSearchBox().Text.Length = 0 Or Me.GetFilterAllRadio().Checked = False) Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ValidarTelefonos", 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If
        ' This instance is replaced by the first ValidarCampo result, and it is only read after
        ' that replacement.
        Dim validacion As ValidacionCampo = New ValidacionCampo
        Dim i As Integer, ItemLista As ListViewItem
        For Each Item As ListViewItem In Me.ListaContactos.Items
            ItemLista = Item
            Dim arrLista() As String = New String() {}
            ' If the text contains the second separator, that split overwrites the first one. Text
            ' with neither separator becomes a single-element array.
            If ItemLista.SubItems(1).Text.Contains(StringDecoder.GetString(-943695554)) = True Then arrLista = Split(ItemLista.SubItems(1).Text, StringDecoder.GetString(-943695554))
            If ItemLista.SubItems(1).Text.Contains(StringDecoder.GetString(-943717017)) = True Then arrLista = Split(ItemLista.SubItems(1).Text, StringDecoder.GetString(-943717017))
            If arrLista.Length = 0 Then arrLista = New String() {ItemLista.SubItems(1).Text}
            For lvTel As Integer = 0 To arrLista.Length - 1
                arrLista(lvTel) = arrLista(lvTel).Trim
                validacion = AppGlobals.Connection.ValidarCampo(arrLista(lvTel), tvTipoCampo.Telefono_999_999_99_99)
                If Not validacion.Valido Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), validacion.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(Me.ListaContactos, False)
                    Return False
                End If
            Next
            ' The row is rewritten with the trimmed pieces joined by the first separator, so
            ' entries are normalized in place even when the method later returns False for another
            ' row.
            ItemLista.SubItems(1).Text = Join(arrLista, StringDecoder.GetString(-943695554))
        Next
        If Me.GetFilterAllRadio().Checked = True Then
            ' Commas are turned into semicolons before the separator checks, so comma-separated
            ' input is split like the other forms.
            Me.GetSearchBox().Text = Me.GetSearchBox().Text.Replace(Chr(44), ";"c)
            telefonos = New String() {}
            If Me.GetSearchBox().Text.Contains(StringDecoder.GetString(-943695554)) = True Then telefonos = Split(Me.GetSearchBox().Text, StringDecoder.GetString(-943695554))
            If Me.GetSearchBox().Text.Contains(StringDecoder.GetString(-943717017)) = True Then telefonos = Split(Me.GetSearchBox().Text, StringDecoder.GetString(-943717017))
            If telefonos.Length = 0 Then telefonos = New String() {Me.GetSearchBox().Text}
            For i = 0 To telefonos.Length - 1
                telefonos(i) = telefonos(i).Trim
                validacion = AppGlobals.Connection.ValidarCampo(telefonos(i), tvTipoCampo.Telefono_999_999_99_99)
                If Not validacion.Valido Then
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), validacion.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(Me.GetSearchBox(), False)
                    Return False
                End If
            Next
            ' Like the list rows, the search text is stored back trimmed and joined with the first
            ' separator.
            Me.GetSearchBox().Text = Join(telefonos, StringDecoder.GetString(-943695554))
        End If


        If ValidateTextBox(Me.TextoNite, tvTipoCampo.Vacio_255) = False Then Return False
        ' A new record (_recordId below 1) takes its ID text from TextoNombreCapturado and must
        ' pass the same non-empty check as TextoNite.
        If _recordId < 1 Then
            Me.TextoID.Text = Me.TextoNombreCapturado.MensajeTexto
            If ValidateTextBox(Me.TextoID, tvTipoCampo.Vacio_255) = False Then Return False
        End If
        Return True
    End Function
    Private Function ValidateTextBox(caja As System.Windows.Forms.TextBox, tipoCampo As tvTipoCampo) As Boolean
        ' Validation runs on the untrimmed text, and the box is trimmed afterwards. The length
        ' test below then catches text that was only whitespace. It reports message 2 and puts the
        ' caret in the box.
        Dim validacion As ValidacionCampo = AppGlobals.Connection.ValidarCampo((caja.Text), tipoCampo)
        caja.Text = caja.Text.Trim
        If Not validacion.Valido Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), validacion.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(caja, True)
            Return False
        End If
        If caja.Text.Length = 0 Then
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), 2), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(caja, True)
            Return False

        End If
        Return True
    End Function

    Private Sub OnRadioCheckedChanged(sender As Object, e As System.EventArgs) Handles FilterAllRadio.CheckedChanged, FilterActiveRadio.CheckedChanged, FilterInactiveRadio.CheckedChanged
        ' CheckedChanged fires for both the radio being unchecked and the one being checked, so
        ' one click recolors both. The coloring runs even when client selection is disabled.
        With CType(sender, System.Windows.Forms.RadioButton)
            If .Checked = True Then
                .ForeColor = Color.White
            Else
                .ForeColor = Color.Black
            End If
        End With
        If _clientSelectionEnabled = False Then Exit Sub
        If Not Me.ResultViewStateEvent Is Nothing Then Me.ResultViewStateEvent(True)
        UpdateControlVisibility()
        If Me.GetFilterAllRadio().Checked = True Then
            ' Switching to All drops the chosen client by resetting ClientIndex to 0.
            ClientIndex = 0
        End If
        If Not Me.IdChangedCallbackEvent Is Nothing Then Me.IdChangedCallbackEvent(CLng(Me.TipoDireccion.Tag))
    End Sub
    Private Sub OnActivated(sender As System.Object, e As System.EventArgs)
        If Not Me.ResultViewStateEvent Is Nothing Then Me.ResultViewStateEvent(True)
    End Sub
    Private Sub UpdateControlVisibility()
        ' The flags are combined with the non-short-circuit And and Or. For example, with Tag 5,
        ' Inactive checked and _companyAlwaysHidden False, PanelDatosFiscales shows and
        ' DireccionesConGrupo hides. GuidEmpresa hides only when the company is always hidden and
        ' the Tag is nonzero.
        Me.PanelDatosFiscales.Visible = Me.GetFilterInactiveRadio().Checked And CType(Me.TipoDireccion.Tag, Long) > 0 And _companyAlwaysHidden = False
        Me.DireccionesConGrupo.Visible = Me.GetFilterActiveRadio().Checked And CType(Me.TipoDireccion.Tag, Long) > 0 And _companyAlwaysHidden = False
        Me.GuidEmpresa.Visible = _companyAlwaysHidden = False Or CType(Me.TipoDireccion.Tag, Long) = 0
        Me.GetFooterPanel().Visible = Me.GetFilterAllRadio().Checked And IsLocked
        Me.DatosGestorClienteEtiqueta.Visible = ParentId > 0
    End Sub
    Private Sub OpenSelector(nombreControl As String)
        ' Selectors open only while IsLocked is True.
        If IsLocked = False Then Exit Sub
        Dim valores As New Collection
        Dim excluidos() As Long = New Long() {}
        Select Case nombreControl
            Case "CampánaContacto"
                ' The campaign selector is offered only for a record not yet saved.
                If _recordId > 0 Then Exit Sub
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.CampanaVendedor, 0, 0, CType(Me.TipoDireccion.Tag, Long), AddressOf ProcessCommand, True, 1, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm, Nothing, False)
            Case "NuevoContacto"
                If Me.GetFilterAllRadio().Checked Then
                    ' The selection form is shown modelessly and polled with DoEvents until
                    ' Abierto turns False. Meanwhile UpdaterEvent(False) disables the host, and
                    ' Seleccionados feeds FillSelectedItems. The handler is removed before Using
                    ' disposes the form.
                    Using frmSeleccion As New Fenleza.frm_crContactoSeleccion
                        With frmSeleccion
                            .Cargar(ParentId, ContainerType, _includeInactive)
                            AppGlobals.Functions.CentrarForma(Me.FindForm, frmSeleccion)
                            .Show(Me.FindForm)
                            AddHandler .Seleccionados, AddressOf FillSelectedItems
                            If Not UpdaterEvent Is Nothing Then UpdaterEvent(False)
                            While .Abierto = True
                                Application.DoEvents()
                                Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                            End While
                            If Not UpdaterEvent Is Nothing Then UpdaterEvent(True)
                            RemoveHandler .Seleccionados, AddressOf FillSelectedItems
                        End With
                    End Using
                    Exit Sub
                End If
                ' Comparing a Long with Nothing compares it with 0, so this exits when there is no
                ' address type or no client index.
                If CType(Me.TipoDireccion.Tag, Long) = Nothing Or Me.GetFilterAllRadio().Checked = True Or ClientIndex = Nothing Then Exit Sub
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, valores, ClientIndex, Me.SeleccionTipoCliente)
                Dim i As Integer, j As Integer, excluido As Long
                For i = 1 To valores.Count
                    For j = LBound(excluidos) To UBound(excluidos)
                        excluido = excluidos(j)
                        If excluido = CType(valores.Item(i), celValores).Indice Then
                            valores.Remove(i)
                            i = i - 1
                            Exit For
                        End If
                    Next
                Next
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.DireccionesContacto, ParentId, 0, 0, AddressOf ProcessCommand, True, 2, String.Empty, valores, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ContactoNuevoAgregar", 1, String.Empty), Me.FindForm, excluidos, False)
            Case "Contacto"
                ' Five phone-type entries, numbered 1 to 5, are built as the choices for the
                ' "Contacto" selector.
                For lvItem As Integer = 1 To 5
                    valores.Add(New celValores(lvItem, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ContactoTelefono", lvItem, String.Empty), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.DireccionesContacto, ParentId, 0, 0, AddressOf ProcessCommand, True, 3, String.Empty, valores, 0, False, String.Empty, Me.FindForm.Text, Me.FindForm, Nothing, False)
        End Select
        ' Each celValores is disposed, removing from the last index so the 1-based Collection
        ' never shifts the items still to be visited. The early Exit Sub paths skip this step.
        Do While valores.Count > 0
            CType(valores.Item(valores.Count), celValores).Dispose()
            valores.Remove(valores.Count)
        Loop
    End Sub
    Private Sub OnGeneralEnabledChanged(habilitado As Boolean)
        ' Forwards the selector's enable or disable request to the host unchanged.
        If Not UpdaterEvent Is Nothing Then UpdaterEvent(habilitado)
    End Sub
    Private Sub FillSelectedItems(seleccionados As Collection)
        ' Each selected contact always adds one row for ColN(2), and one more for each of ColN(3)
        ' and ColN(4) that is non-empty. All rows share the contact's Indice as Tag and ColN(1) as
        ' text. For example, ColN(3) "x" with ColN(4) empty adds two rows.
        For Each ItemContacto As celValores In seleccionados
            Dim lvContacto As New ListViewItem With {.Tag = ItemContacto.Indice, .Text = ItemContacto.ColN(1)}
            lvContacto.SubItems.Add(ItemContacto.ColN(2))
            lvContacto.ToolTipText = ItemContacto.ColN(2)
            Me.ListaContactos.Items.Add(lvContacto)
            If ItemContacto.ColN(3).Length > 0 Then
                lvContacto = New ListViewItem With {.Tag = ItemContacto.Indice, .Text = ItemContacto.ColN(1)}
                lvContacto.SubItems.Add(ItemContacto.ColN(3))
                lvContacto.ToolTipText = ItemContacto.ColN(3)
                Me.ListaContactos.Items.Add(lvContacto)
            End If
            If ItemContacto.ColN(4).Length > 0 Then
                lvContacto = New ListViewItem With {.Tag = ItemContacto.Indice, .Text = ItemContacto.ColN(1)}
                lvContacto.SubItems.Add(ItemContacto.ColN(4))
                lvContacto.ToolTipText = ItemContacto.ColN(4)
                Me.ListaContactos.Items.Add(lvContacto)
            End If
            lvContacto = Nothing
        Next
    End Sub
End Class
