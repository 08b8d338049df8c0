' Prepares the attachment panel's rich-text editor and toolbar for either composing a new item or
' viewing a stored one. The choice rests on the record id. When composing, it may prefill the
' editor from a source document, an HTML browser or a plain-text box. That text and an information
' block both pass through the clipboard and the editor's paste call. When viewing, it either
' starts a refresh timer or adds toolbar buttons straight away. ExtractEntries parses the contacts
' label into keys, PopulateItems hands them to a LookupFetcher on LoadWorker, and DoBackgroundWork
' runs the fetch.
Imports DrataLor

Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Sets IsLoading for the whole load and clears it only at the very end. The top-level test on
    ''' _recordId picks the compose branch or the view branch.
    ''' </summary>
    Public Sub LoadEditor()


        Me.IsLoading = True

        ' A record id of zero or less means nothing is stored yet, so the reply, forward, copy,
        ' print and delete buttons are hidden and the panel enters edit mode.
        If Me._recordId < 1 Then
            Me.GetReplyButton().Hide()
            Me.GetReplyAllButton().Hide()
            Me.GetForwardButton().Hide()
            Me.GetCopyButton().Hide()
            Me.GetPrintButton().Hide()
            Me.GetDeleteButton().Hide()
            SetEditMode(True)
            Dim strFichaInformacion As String = String.Empty
            ' A positive DocumentId means the editor starts from an existing document. Its header
            ' fields are gathered into strFichaInformacion, which is pasted later.
            If Me.DocumentId > 0 Then
                Me.LoadItem(Me.DocumentId)
                Dim sb2 As System.Text.StringBuilder
                sb2 = New System.Text.StringBuilder
                With sb2
                    .AppendLine()
                    .AppendLine()
                    ' StrDup repeats only the first character of the decoded string, so this
                    ' writes a 50-character rule line; the same rule closes the block.
                    .AppendLine(StrDup(50, StringDecoder.GetString(-943718328)))
                    .AppendLine(StringDecoder.GetString(-943436062) & Me.GetContactsLabel().Text)
                    .AppendLine(StringDecoder.GetString(-943436033) & Me.GetClientLabel().Text)
                    Dim strUbicaciones As String = String.Empty
                    ' Joins each location with a decoded separator, wrapping the second column
                    ' between two decoded markers. For example, rows "A" with subitem "x" and "B"
                    ' with no subitem give A, marker, x, marker, separator, B.
                    For Each it As ListViewItem In Me.GetLocationsList().Items
                        If strUbicaciones.Length > 0 Then
                            strUbicaciones &= StringDecoder.GetString(-943678449)
                        End If
                        strUbicaciones &= it.Text
                        If it.SubItems.Count > 1 Then
                            strUbicaciones &= StringDecoder.GetString(-943695562) & it.SubItems.Item(1).Text & StringDecoder.GetString(-943695538)
                        End If
                    Next
                    .AppendLine(StringDecoder.GetString(-943437568) & strUbicaciones)
                    .AppendLine(StringDecoder.GetString(-943437537) & Me.GetDescriptionBox().Text)
                    .AppendLine(StringDecoder.GetString(-943437524) & AppGlobals.Functions.Formato(Me.CreatedDate, DrataLor.Estructuras.tvTipoCampo.vtFecha, 0, True, False))
                    .AppendLine(StrDup(50, StringDecoder.GetString(-943718328)))
                    .AppendLine()
                End With
                strFichaInformacion = sb2.ToString

                ' ActionKind picks how the loaded document is reused. Case 1 keeps its
                ' attachments, cases 2 and 3 clear the attachment list, and any other value leaves
                ' the fields as LoadItem set them.
                Select Case Me.ActionKind
                    Case 1
                        If Me.ParentId = 0 Then
                            ' With no parent, the company comes from a stored key value,
                            ' defaulting to 0. It is converted to Long before OnCompanyChanged
                            ' receives it.
                            Me.GetCompanyCombo().Tag = CLng(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943437516), 0))
                            Me.OnCompanyChanged(Me.GetCompanyCombo().Tag)
                        End If
                        Me.GetLocationsList().Items.Clear()
                        Me.GetDescriptionBox().Text = StringDecoder.GetString(-943437487) & Me.GetDescriptionBox().Text
                        Me.GetSearchBox().Text = String.Empty
                        Me.LoadAttachmentContents()
                    Case 2
                        Me.GetDescriptionBox().Text = StringDecoder.GetString(-943437462) & Me.GetDescriptionBox().Text
                        Me.GetSearchBox().Text = String.Empty
                        Me.GetLocationsList().Items.Clear()
                        ' Builds a single location row from the contacts label. Column 1 starts
                        ' empty so marked parts can be appended to it.
                        Dim it As ListViewItem
                        it = New ListViewItem
                        it.SubItems.Add(String.Empty)
                        Dim strContacto As String = Me.GetContactsLabel().Text.Replace(StringDecoder.GetString(-943704985), String.Empty)
                        Dim tmpContactos As String() = {}
                        If strContacto.Contains(StringDecoder.GetString(-943695554)) Then
                            tmpContactos = Split(strContacto, StringDecoder.GetString(-943695554))
                        End If
                        ' If both decoded separators occur, this second Split replaces the first,
                        ' so the later separator wins.
                        If strContacto.Contains(StringDecoder.GetString(-943717017)) Then
                            tmpContactos = Split(strContacto, StringDecoder.GetString(-943717017))
                        End If
                        ' With no separator the whole string becomes one entry; an empty label
                        ' still yields one empty entry.
                        If tmpContactos.Length = 0 Then
                            ReDim tmpContactos(0)
                            tmpContactos(0) = strContacto
                        End If
                        ' it.Text is reassigned for every contact, so the row keeps the last
                        ' contact's name while column 1 collects every marked part. Each marked
                        ' contact needs the closing marker after the opening one, or the computed
                        ' Substring length goes negative and throws.
                        For Each contacto As String In tmpContactos
                            contacto = contacto.Trim
                            If contacto.Contains(StringDecoder.GetString(-943695562)) Then
                                ' When the opening marker sits past index 2, the text before it
                                ' minus one character is the name. For example, a marker at index
                                ' 6 gives the first 5 characters. Otherwise the name is taken from
                                ' between the markers.
                                If contacto.IndexOf(StringDecoder.GetString(-943695562)) - 1 > 1 Then
                                    it.Text = contacto.Substring(0, contacto.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                                Else
                                    it.Text = contacto.Substring(contacto.IndexOf(StringDecoder.GetString(-943695562)) + 1, contacto.IndexOf(StringDecoder.GetString(-943695538)) - contacto.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                                End If
                                If it.SubItems.Item(1).Text.Length > 0 Then
                                    it.SubItems.Item(1).Text &= StringDecoder.GetString(-943678449)
                                End If
                                it.SubItems.Item(1).Text &= contacto.Substring(contacto.IndexOf(StringDecoder.GetString(-943695562)) + 1, contacto.IndexOf(StringDecoder.GetString(-943695538)) - contacto.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                            Else
                                it.Text = contacto
                            End If
                        Next
                        Me.GetLocationsList().Items.Add(it)
                        Me.GetAttachmentsGroup().Show()
                        Me.GetAttachmentsList().Items.Clear()
                    Case 3
                        Me.GetDescriptionBox().Text = StringDecoder.GetString(-943437462) & Me.GetDescriptionBox().Text
                        Me.GetAttachmentsGroup().Show()
                        Me.GetAttachmentsList().Items.Clear()
                End Select
                Me.GetEditor().DarFoco()
            Else
                ' Without a source document the editor loads as the dcPunteo type and the company
                ' context is set up instead.
                Me.GetEditor().Cargar(DrataLor.Estructuras.dcTipoObjeto.dcPunteo)
                If Me.ParentId = 0 Then
                    Me.GetCompanyCombo().Tag = CLng(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943437516), 0))
                    Me.OnCompanyChanged(Me.GetCompanyCombo().Tag)
                Else
                    ' ClientIndex is saved before OnCompanyChanged and restored after it. Whatever
                    ' that call does to it, the selectors below receive the original value.
                    Dim tmpObjetoOrigen As Long = Me.ClientIndex
                    Me.GetCompanyCombo().Tag = Me.ParentId
                    Me.OnCompanyChanged(Me.GetCompanyCombo().Tag)
                    Me.ClientIndex = tmpObjetoOrigen
                    ' The container type decides which filter radio is checked and which company
                    ' controls stay visible.
                    Select Case ContainerType
                        Case Estructuras.dcTipoObjeto.dcContacto
                            Me.GetContactSelector().IndiceCliente = Me.ClientIndex
                            Me.GetFilterInactiveRadio().Checked = True
                            Me.GetCompanyLabel().Hide()
                            Me.GetCompanyButton().Hide()
                            Me.GetFilterActiveRadio().Hide()
                        Case Estructuras.dcTipoObjeto.dcEmpresa
                            Me.GetCompanySelector().IndiceCliente = Me.ClientIndex
                            Me.GetFilterActiveRadio().Checked = True
                            Me.GetFilterInactiveRadio().Hide()
                    End Select
                    ' Raises the IdChanged callback by hand with the new company id, only when a
                    ' handler is attached.
                    If IdChangedCallbackEvent IsNot Nothing Then
                        IdChangedCallbackEvent(Me.GetCompanyCombo().Tag)
                    End If
                    Me.GetContactSelector().MostrarGuardar(False, False)
                    Me.GetCompanySelector().MostrarGuardar(False, False)
                End If
                AppGlobals.Functions.DarFoco(Me.GetTitleBox(), False)
            End If
            ' Text is carried into the editor through the clipboard. A browser document whose Tag
            ' is 1 gets two decoded editing commands before the paste; otherwise non-empty plain
            ' text is put on the clipboard. Clipboard failures are swallowed, leaving the editor
            ' without that text.
            If Me.GetBrowser().Document IsNot Nothing AndAlso CByte(Me.GetBrowser().Tag) = 1 Then
                Me.GetBrowser().Document.ExecCommand(StringDecoder.GetString(-943437465), False, Nothing)
                Me.GetBrowser().Document.ExecCommand(StringDecoder.GetString(-943437449), False, Nothing)
                Me.GetEditor().PegarContenido(1)
            ElseIf Me.GetPlainTextBox().Text.Length > 0 Then
                Try
                    Clipboard.SetText(Me.GetPlainTextBox().Text)
                    Me.GetEditor().PegarContenido(1)
                Catch
                End Try
            End If
            ' Collapses the selection to the start and resets alignment, bullets, offset, colour,
            ' font style and indents. The block pasted afterwards then starts from plain
            ' formatting.
            With Me.GetEditor().ObjetoTexto
                .Select(0, 0)
                .SelectionAlignment = HorizontalAlignment.Left
                .SelectionBullet = False
                .SelectionCharOffset = 0
                .SelectionColor = Color.Black
                .SelectionFont = New Font(Me.GetEditor().ObjetoTexto.Font, FontStyle.Regular)
                .SelectionHangingIndent = 0
                .SelectionIndent = 0
                .SelectionRightIndent = 0
            End With

            ' Sends a window message to the rich text box with a zeroed MessageData. Only Size,
            ' taken from Marshal.SizeOf, and Flags, taken from SmallFlag, are non-zero.
            Dim pf As MessageData
            pf = Nothing
            pf.Offset = 0
            pf.Size = System.Runtime.InteropServices.Marshal.SizeOf(pf)
            pf.Flags = Me.SmallFlag
            pf.Width = 0
            pf.Quality = 0
            pf.Height = 0
            pf.Color = 0
            pf.Pitch = 0
            Dim hr As New System.Runtime.InteropServices.HandleRef(Me.GetEditor().ObjetoTexto, Me.GetEditor().ObjetoTexto.Handle)

            SendMessage(hr, Me.MessageId, Me.WParam, pf)

            ' The information block is pasted only when a source document was loaded, after the
            ' formatting reset above.
            If strFichaInformacion.Length > 0 Then
                Try
                    Clipboard.SetText(strFichaInformacion)
                    Me.GetEditor().PegarContenido(1)
                Catch : End Try
            End If

            Me.GetEditor().MostrarGuardar(True)
            ' Copies the finished document to the clipboard, moves the caret to the start, then
            ' clears the clipboard. Any failure while clearing is ignored.
            Me.CopyDocumentToClipboard()
            Me.GetEditor().ObjetoTexto.Select(0, 0)
            Try
                Clipboard.Clear()
            Catch : End Try
            CType(Me.GetEditor(), Control).Show()
            Me.GetPlainTextBox().Hide()
            Me.GetContentPanel().Hide()
        Else
            ' The view branch hides the rich editor and loads the stored record into the read-only
            ' controls.
            CType(Me.GetEditor(), Control).Hide()
            Me.LoadItem(Me._recordId)
            ' A status of -2 reopens the record in edit mode, hides the same buttons as the
            ' compose branch and reloads its attachment contents.
            If Me.ItemStatus = -2 Then
                Me.SetEditMode(True)
                Me.GetReplyButton().Hide()
                Me.GetReplyAllButton().Hide()
                Me.GetForwardButton().Hide()
                Me.GetCopyButton().Hide()
                Me.GetPrintButton().Hide()
                Me.GetDeleteButton().Hide()
                AppGlobals.Functions.DarFoco(Me.GetTitleBox(), False)
                LoadAttachmentContents()
            Else
                AppGlobals.Functions.DarFoco(Me.GetPlainTextBox(), False)
                AppGlobals.Functions.DarFoco(Me.GetBrowser(), False)
                ' Other statuses are read-only, so the save, cancel, attach and formatting
                ' controls are hidden.
                Me.GetSaveButton().Hide()
                Me.GetCancelButton().Hide()
                Me.GetAttachButton().Hide()
                Me.GetFormatToolStrip().Hide()
                Me.SetEditMode(False)
            End If
            ' Both conditions are evaluated because And does not short-circuit. When either fails,
            ' the refresh timer starts instead.
            If Me.ClientIndex > 0 And Me.GetFilterInactiveRadio().Checked Then
                Dim tsOpcion As ToolStrip
                tsOpcion = Me.GetOptionsToolStrip()
                ' Each toolbar addition fetches the strip, adds to it and stores it back through
                ' SetOptionsToolStrip; the same pattern is used throughout.
                AppGlobals.AddToolStripSeparator(tsOpcion, StringDecoder.GetString(-943671815), String.Empty)
                Me.SetOptionsToolStrip(tsOpcion)
                tsOpcion = Me.GetOptionsToolStrip()
                AppGlobals.AddToolStripButton(String.Empty, tsOpcion, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf Me.OnToolbarClick, String.Empty, 1)
                Me.SetOptionsToolStrip(tsOpcion)
                Select Case Me.ObjectType
                    Case DrataLor.Estructuras.dcTipoObjeto.dcOportunidad
                        Dim tbExpediente As DataTable
                        ' Reads the first row of the item's file record to get OwnerId and an
                        ' object type. Only a project type adds a second separator and a button
                        ' labelled with Nombre.
                        tbExpediente = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437440) & Me.ItemNumber, True)
                        Try
                            If tbExpediente.Rows.Count > 0 Then
                                With tbExpediente.Rows.Item(0)
                                    Me.OwnerId = .Item(StringDecoder.GetString(-943700982))
                                    Dim dcTipoObjeto As DrataLor.Estructuras.dcTipoObjeto
                                    dcTipoObjeto = CType(.Item(StringDecoder.GetString(-943717850)), DrataLor.Estructuras.dcTipoObjeto)
                                    If dcTipoObjeto = DrataLor.Estructuras.dcTipoObjeto.dcProyecto Then
                                        tsOpcion = Me.GetOptionsToolStrip()
                                        AppGlobals.AddToolStripSeparator(tsOpcion, StringDecoder.GetString(-943663200), String.Empty)
                                        Me.SetOptionsToolStrip(tsOpcion)
                                        tsOpcion = Me.GetOptionsToolStrip()
                                        AppGlobals.AddToolStripButton(Me.Nombre, tsOpcion, StringDecoder.GetString(-943663267), 6, String.Empty, String.Empty, 0, AddressOf Me.OnToolbarClick, String.Empty, 1)
                                        Me.SetOptionsToolStrip(tsOpcion)
                                    End If
                                End With
                            End If
                        Finally
                            ' The Finally block disposes the table even when reading a column
                            ' throws; the Nothing check covers a query that returned no table.
                            If tbExpediente IsNot Nothing Then
                                tbExpediente.Dispose()
                            End If
                        End Try
                End Select
            Else
                ' Contact extraction is left to the timer rather than done during loading.
                Me.GetRefreshTimer().Start()
            End If
            ' Both selectors have their save options turned off in either view outcome before the
            ' control visibility is refreshed.
            Me.GetContactSelector().MostrarGuardar(False, False)
            Me.GetCompanySelector().MostrarGuardar(False, False)
            Me.UpdateControlVisibility()
        End If

        IsLoading = False

    End Sub


    ''' <summary>
    ''' Has an event-handler signature. It returns at once if the control is already disposed.
    ''' </summary>
    Private Sub ExtractEntries(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsDisposed Then Exit Sub
        ' Stopping the refresh timer first keeps the lookup from repeating if this runs as that
        ' timer's tick.
        Me.GetRefreshTimer().Stop()
        ' Splits the contacts label the same way as case 2 of LoadEditor. Each marked entry is
        ' replaced by the text between its markers, and those keys go to PopulateItems.
        Dim tmpContactos As String() = {}
        Dim strContacto As String = Me.GetContactsLabel().Text.Replace(StringDecoder.GetString(-943704985), String.Empty)
        If strContacto.Contains(StringDecoder.GetString(-943695554)) Then
            tmpContactos = Split(strContacto, StringDecoder.GetString(-943695554))
        End If
        If strContacto.Contains(StringDecoder.GetString(-943717017)) Then
            tmpContactos = Split(strContacto, StringDecoder.GetString(-943717017))
        End If
        If tmpContactos.Length = 0 Then
            ReDim tmpContactos(0)
            tmpContactos(0) = strContacto
        End If
        For i As Integer = 0 To tmpContactos.Length - 1
            Dim contacto As String = tmpContactos(i).Trim
            If contacto.Contains(StringDecoder.GetString(-943695562)) Then
                tmpContactos(i) = contacto.Substring(contacto.IndexOf(StringDecoder.GetString(-943695562)) + 1, contacto.IndexOf(StringDecoder.GetString(-943695538)) - contacto.IndexOf(StringDecoder.GetString(-943695562)) - 1)
            End If
        Next
        If tmpContactos.Length > 0 Then
            Me.PopulateItems(tmpContactos)
        End If
    End Sub


    ''' <summary>
    ''' Starts the lookup on LoadWorker and blocks here until it finishes. Then it adds a header
    ''' button plus one child button per returned entry.
    ''' </summary>
    Private Sub PopulateItems(ByVal claves As String())
        Me.FetchTask = New LookupFetcher(claves)
        Me.GetLoadWorker().RunWorkerAsync(Me.FetchTask)
        ' Pumps UI messages while _status stays 0, so the form stays responsive. The wait stops
        ' early if the control is disposed.
        While Me.FetchTask._status = 0 And Not Me.IsDisposed
            Application.DoEvents()
        End While
        If Not Me.IsDisposed Then
            ' Buttons are added only when the fetch returned at least one entry.
            If Me.FetchTask._items IsNot Nothing AndAlso Me.FetchTask._items.Count > 0 Then
                Dim tsOpcion As ToolStrip
                tsOpcion = Me.GetOptionsToolStrip()
                AppGlobals.AddToolStripSeparator(tsOpcion, StringDecoder.GetString(-943671815), String.Empty)
                Me.SetOptionsToolStrip(tsOpcion)
                tsOpcion = Me.GetOptionsToolStrip()
                AppGlobals.AddToolStripButton(String.Empty, tsOpcion, StringDecoder.GetString(-943437380), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf Me.OnToolbarClick, String.Empty, 2)
                Me.SetOptionsToolStrip(tsOpcion)
                ' Each child button is keyed by a decoded prefix plus the entry's _parentId and
                ' passes the head button's decoded name as a later argument. It is found again by
                ' that key, searching nested items, and its Tag takes the entry's _objectId.
                For Each rc As Object In Me.FetchTask._items
                    Dim entrada As LookupEntry = rc
                    tsOpcion = Me.GetOptionsToolStrip()
                    AppGlobals.AddToolStripButton(String.Empty, tsOpcion, StringDecoder.GetString(-943663214) & entrada._parentId, 0, String.Empty, entrada._objectName, 0, AddressOf Me.OnToolbarClick, StringDecoder.GetString(-943437380), 3)
                    Me.SetOptionsToolStrip(tsOpcion)
                    Me.GetOptionsToolStrip().Items.Find(StringDecoder.GetString(-943663214) & entrada._parentId, True)(0).Tag = entrada._objectId
                Next
            End If
        End If
        ' The fetch task is disposed whether or not buttons were added or the control was
        ' disposed.
        Me.FetchTask.Dispose()
    End Sub


    ''' <summary>
    ''' Runs on the worker thread and reads Me.FetchTask, not the argument RunWorkerAsync received.
    ''' PopulateItems reads _items directly rather than e.Result.
    ''' </summary>
    Private Sub DoBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles LoadWorker.DoWork
        e.Result = Me.FetchTask.FetchItems()
    End Sub


End Class
