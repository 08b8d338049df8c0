' Handles the user actions of a mail-composing panel. Clicks are routed by the sender control's
' name to removing recipients or attachments, adding a file as an attachment, downloading or
' opening a stored attachment, and opening a selector. Stored attachment content is read back as
' byte blocks from a content table and joined in row order in a MemoryStream before it is written
' to disk. SaveDocument builds the sender, recipient string and subject from the controls and
' inserts or updates the mail row. It then deletes every stored attachment and rewrites them from
' the list, with content in blocks of at most 1,000,000 bytes. The client properties and the saved
' row both depend on which filter radio button is checked and on ClientIndex.
Imports DrataLor.Estructuras
Imports DrataLor
Imports System.IO


Partial Friend NotInheritable Class AttachmentPanel
    Inherits UserControl

    ''' <summary>
    ''' Session carries the subject text on each change, ResultViewState is raised with True after a
    ''' removal or a successful attachment read, IdChangedCallback carries the reference control's
    ''' Tag after a client change, Selection reports the saved record, and Updater is raised only
    ''' through RaiseToggle.
    ''' </summary>
    Public Event Session As SelectionChangedEventHandler
    Public Event ResultViewState As CompanyLoadedEventHandler
    Public Event IdChangedCallback As ClientChangedHandler
    Public Event Selection As DocumentSavedHandler
    Public Event Updater As EnabledChangedHandler

    ''' <summary>
    ''' Opens the selector named after the sender control; once the panel is initialized it also
    ''' shows message entry 6 for this screen from the language table.
    ''' </summary>
    Private Sub HandleScreenMessage(sender As Object, e As System.EventArgs)
        OpenSelector(CType(sender, Control).Name)

        If _isInitialized Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 6, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End If
    End Sub

    Private Sub HandleButtonClick(sender As Object, e As System.EventArgs)
        Me.RunButtonAction(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Only two button names are handled and any other name does nothing; after either removal
    ''' ResultViewState(True) is raised whether or not QuitarElemento removed anything.
    ''' </summary>
    Private Sub RunButtonAction(Accion As String)
        Select Case Accion
            Case StringDecoder.GetString(-943622468)
                'quitar el elemento seleccionado de la lista de destinatarios
                AppGlobals.Functions.QuitarElemento(GetRecipientList(), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, String.Empty))
                RaiseEvent ResultViewState(True)

            Case StringDecoder.GetString(-943436030)
                'quitar el elemento seleccionado de la lista de adjuntos
                AppGlobals.Functions.QuitarElemento(GetAttachmentList(), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, String.Empty))
                RaiseEvent ResultViewState(True)
        End Select
    End Sub

    ''' <summary>
    ''' Reading this property has a side effect: it resets ClientIndex and sets it from the code box
    ''' matching the checked radio, e.g. inactive radio checked and a code box index of 42 stores
    ''' and returns 42. When client selection is disabled it returns 0 and leaves ClientIndex
    ''' untouched.
    ''' </summary>
    Public ReadOnly Property SeleccionIndiceCliente As Long
        Get
            If Not _clientSelectionEnabled Then Return 0

            'suponer que no se ha seleccionado un cliente válido
            ClientIndex = 0

            If GetFilterInactiveRadio().Checked Then
                ClientIndex = GetClientCodeBox().IndiceCliente
            End If

            If GetFilterActiveRadio().Checked Then
                ClientIndex = GetOpportunityCodeBox().IndiceCliente
            End If

            Return ClientIndex
        End Get
    End Property

    ''' <summary>
    ''' Uses the same radio mapping as SeleccionIndiceCliente, but only reports the object type and
    ''' never changes ClientIndex.
    ''' </summary>
    Public ReadOnly Property SeleccionTipoCliente _
    As dcTipoObjeto
        Get
            If Not _clientSelectionEnabled Then Return dcTipoObjeto.Ninguno

            If GetFilterInactiveRadio().Checked Then Return dcTipoObjeto.Cliente
            If GetFilterActiveRadio().Checked Then Return dcTipoObjeto.Oportunidad
            Return dcTipoObjeto.Ninguno

        End Get
    End Property

    ''' <summary>
    ''' Shared handler that puts the sender's background back to white, whatever control raised it.
    ''' </summary>
    Private Sub ResetBackColor(sender As Object, e As System.EventArgs)
        CType(sender, Control).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The _isHandlingText flag stops a nested TextChanged, for example from a Session handler that
    ''' edits text, from running this handler again; changes made while loading are ignored as well.
    ''' </summary>
    Private Sub HandleTextChanged(sender As Object, e As System.EventArgs)
        If IsLoading Or _isHandlingText Then Exit Sub

        'marcar la bandera de validación
        _isHandlingText = True

        Dim txtControl As TextBox = CType(sender, TextBox)

        Select Case txtControl.Name
            Case StringDecoder.GetString(-943657172)

                RaiseEvent Session(GetSubjectBox().Text)
        End Select

        'liberar la referencia al control
        txtControl = Nothing
        'liberar la bandera de validación
        _isHandlingText = False

    End Sub

    Private Sub RaiseToggle(EsCancelado As Boolean)

        RaiseEvent Updater(EsCancelado)
    End Sub

    ''' <summary>
    ''' Recipients are cleared only when the sender's client index differs from ClientIndex, because
    ''' they belong to the previous client; CLng turns a Tag of Nothing into 0. The SendKeys call
    ''' below runs in every case.
    ''' </summary>
    Private Sub HandleClientChanged(sender As Object, Seleccionado As Boolean)

        If ClientIndex <> CType(sender, ocxCodigoCliente).IndiceCliente Then
            'quitar los elementos de la lista de destinatarios
            GetRecipientList().Items.Clear()

            'informar el identificador del nuevo cliente seleccionado
            RaiseEvent IdChangedCallback(CLng(GetReferenceControl().Tag))
        End If

        SendKeys.Send(StringDecoder.GetString(-943681823))

    End Sub

    ''' <summary>
    ''' Dispatches on the sender's name to download, add, select or export an attachment.
    ''' </summary>
    Private Sub HandleAttachmentAction(sender As Object, e As System.EventArgs)
        Select Case CType(sender, Control).Name
            Case StringDecoder.GetString(-943436580)
                'descargar el adjunto seleccionado
                If GetAttachmentList().SelectedItems.Count = 0 Then Exit Sub

                Dim NombreArchivo As String = GetAttachmentList().SelectedItems(0).Text
                Dim Extension As String = StringDecoder.GetString(-943624781)
                ' The extension runs from the last match to the end of the name. With no match,
                ' it is the search string itself.
                If NombreArchivo.Contains(StringDecoder.GetString(-943624781)) Then
                    ' Example: if the search string occurs at indexes 3 and 9 of the file name,
                    ' Extension becomes the text from index 9 to the end.
                    Extension = NombreArchivo.Substring(NombreArchivo.LastIndexOf(StringDecoder.GetString(-943624781)))
                End If

                ' For stored items the item's Tag holds the attachment id used to look up its
                ' content rows.
                Dim IndiceAdjunto As Long = CLng(GetAttachmentList().SelectedItems(0).Tag)
                ' The save dialog's filter and default name are built around the extension; an
                ' empty result means the user cancelled.
                Dim RutaDestino As String = AppGlobals.Functions.GuardarArchivo(StringDecoder.GetString(-943436862), StringDecoder.GetString(-943436817) & Extension & StringDecoder.GetString(-943436801) & Extension, Extension, NombreArchivo)
                If RutaDestino = String.Empty Then Exit Sub

                Dim Flujo As New MemoryStream
                Dim Escritor As New BinaryWriter(Flujo)

                ' Blocks are appended in the order the rows come back, so the file is rebuilt by
                ' concatenating them.
                Using TablaContenido As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695675) & CStr(IndiceAdjunto) & StringDecoder.GetString(-943708855), True)
                    For Each FilaContenido As DataRow In TablaContenido.Rows
                        Dim Bloque() As Byte = CType(FilaContenido(StringDecoder.GetString(-943717029)), Byte())
                        Escritor.Write(Bloque)
                    Next
                End Using

                Try
                    ' Any earlier file at the path is deleted before writing; errors are shown as
                    ' a message and not rethrown.
                    File.Delete(RutaDestino)
                    File.WriteAllBytes(RutaDestino, Flujo.ToArray())
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                End Try

                Escritor.Close()
                Flujo.Close()
                Flujo.Dispose()

            Case StringDecoder.GetString(-943436560)
                'agregar un archivo como adjunto
                Dim RutaOrigen As String
                Dim Info As FileInfo
                Dim NombreAdjunto As String

                ' The dialog repeats until the chosen file's name matches no listed attachment
                ' after trimming and lowercasing, so "Report.PDF " and "report.pdf" count as the
                ' same; cancelling leaves the handler with nothing added.
                Do
                    RutaOrigen = AppGlobals.Functions.AbrirArchivo(StringDecoder.GetString(-943436862), StringDecoder.GetString(-943436810), StringDecoder.GetString(-943531336), String.Empty)
                    If RutaOrigen = String.Empty Then Exit Sub

                    Info = New FileInfo(RutaOrigen)
                    NombreAdjunto = Info.Name

                    'no permitir adjuntar dos veces el mismo archivo
                    For Each Existente As ListViewItem In GetAttachmentList().Items
                        If Existente.Text.Trim().ToLower() = NombreAdjunto.Trim().ToLower() Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Continue Do
                        End If
                    Next

                    Exit Do
                Loop

                Dim Adjunto As celArchivoAdjunto = Nothing
                Try
                    ' The whole file is read into memory here. If the read fails a message is
                    ' shown and no list item is added, and ResultViewState is raised only on
                    ' success.
                    Adjunto = New celArchivoAdjunto(NombreAdjunto, File.ReadAllBytes(RutaOrigen), grTipoContenido.Binario, String.Empty)
                    RaiseEvent ResultViewState(True)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
                End Try

                Dim Nuevo As New ListViewItem
                Nuevo.Text = NombreAdjunto
                ' Size column in kilobytes, e.g. a 2,560-byte file gives 2.5 before formatting.
                Nuevo.SubItems.Add(Format(Info.Length / 1024, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943437798))
                ' SaveDocument reads the attachment back from this subitem's Tag, so every list
                ' item must carry one.
                Nuevo.SubItems(1).Tag = Adjunto
                GetAttachmentList().Items.Add(Nuevo)

            Case StringDecoder.GetString(-943436012)
                OpenSelector(StringDecoder.GetString(-943436012))

            Case StringDecoder.GetString(-943436562)
                ExportAttachment()
        End Select
    End Sub

    ''' <summary>
    ''' Writes the selected stored attachment into the temporary folder and opens it with a shell
    ''' command, without waiting for it.
    ''' </summary>
    Private Sub ExportAttachment()
        If GetAttachmentList().SelectedItems.Count = 0 Then Exit Sub

        ' Commas become underscores and the non-breaking space Chr(160) and several other strings
        ' are removed, then each invalid file-name character is stripped.
        Dim NombreArchivo As String = GetAttachmentList().SelectedItems(0).Text.Replace(","c, "_"c).Replace(StringDecoder.GetString(-943700697), String.Empty).Replace(Chr(160), String.Empty).Replace(StringDecoder.GetString(-943437269), String.Empty).Replace(StringDecoder.GetString(-943684236), String.Empty).Replace(StringDecoder.GetString(-943717017), String.Empty)
        For Each Invalido As Char In Path.GetInvalidFileNameChars()
            NombreArchivo = NombreArchivo.Replace(Invalido.ToString(), String.Empty)
        Next
        Dim IndiceAdjunto As Long = CLng(GetAttachmentList().SelectedItems(0).Tag)
        Dim RutaTemporal As String = Path.GetTempPath() & NombreArchivo
        ' The export goes ahead only if the full path's directory is exactly the temporary folder,
        ' compared without case; otherwise it returns silently.
        If Not String.Equals(Path.GetDirectoryName(Path.GetFullPath(RutaTemporal)), Path.GetFullPath(Path.GetTempPath()).TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) Then Exit Sub

        Dim Flujo As New MemoryStream
        Dim Escritor As New BinaryWriter(Flujo)

        Using TablaContenido As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695675) & CStr(IndiceAdjunto) & StringDecoder.GetString(-943708855), True)
            For Each FilaContenido As DataRow In TablaContenido.Rows
                Dim Bloque() As Byte = CType(FilaContenido(StringDecoder.GetString(-943717029)), Byte())
                Escritor.Write(Bloque)
            Next
        End Using

        Try
            File.Delete(RutaTemporal)
            File.WriteAllBytes(RutaTemporal, Flujo.ToArray())
            ' The path is wrapped in quotes so names with spaces reach the command as one
            ' argument.
            Shell(StringDecoder.GetString(-943586174) & Chr(34) & RutaTemporal & Chr(34), AppWinStyle.NormalFocus, False, -1)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End Try

        Escritor.Close()
        Flujo.Close()
        Flujo.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the mail and its attachments and returns True whenever it reaches the end.
    ''' IndiceGuardado receives the record id, which also becomes _recordId so the next save updates
    ''' this row instead of inserting.
    ''' </summary>
    Public Function SaveDocument(ByRef IndiceGuardado As Long) As Boolean
        ' Server time is read once and used for both the timestamp and the date-only column.
        Dim FechaServidor As Date = AppGlobals.Connection.HoraServidor()
        Dim Destinatarios As String = String.Empty
        Dim Nombres() As String = New String() {}
        Dim Direcciones() As String = New String() {}
        Dim Remitente As String
        Dim Cuenta As String

        'obtener los datos de la cuenta de correo
        Using TablaCuenta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437277) & CStr(SelectedFolderId), True)
            With TablaCuenta.Rows(0)
                Remitente = LicenseManager.CurrentUser.Nombre & StringDecoder.GetString(-943437217) & LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943716409)))) & StringDecoder.GetString(-943695538)
                Cuenta = LicenseManager.DecodeCipherText(CStr(.Item(StringDecoder.GetString(-943716409))))
            End With
        End Using

        ' With the all filter checked, the free text of the search box starts the recipient
        ' string.
        If GetFilterAllRadio().Checked Then
            Destinatarios = GetSearchBox().Text
        End If

        'armar la lista de destinatarios
        For Each Elemento As ListViewItem In GetRecipientList().Items
            Dim Correos() As String = New String() {}

            If Elemento.SubItems(1).Text.Contains(StringDecoder.GetString(-943695554)) Then
                Correos = Split(Elemento.SubItems(1).Text, StringDecoder.GetString(-943695554))
            End If
            If Elemento.SubItems(1).Text.Contains(StringDecoder.GetString(-943717017)) Then
                Correos = Split(Elemento.SubItems(1).Text, StringDecoder.GetString(-943717017))
            End If
            If Correos.Length = 0 Then
                Correos = New String() {Elemento.SubItems(1).Text}
            End If

            For Each Correo As String In Correos
                If Destinatarios.Length > 0 Then
                    Destinatarios &= StringDecoder.GetString(-943678449)
                End If
                Destinatarios = Destinatarios & Elemento.Text & StringDecoder.GetString(-943437217) & Correo.Trim() & StringDecoder.GetString(-943695538)
            Next

            ' For the client or opportunity filters, the item's Tag is appended after that item's
            ' entries.
            If GetFilterInactiveRadio().Checked Or GetFilterActiveRadio().Checked Then
                Destinatarios = Destinatarios & StringDecoder.GetString(-943715399) & CStr(Elemento.Tag)
            End If

            ' Both arrays grow by one per list item and keep the unsplit address text, in list
            ' order, for the workflow call at the end.
            ReDim Preserve Nombres(Nombres.Length)
            Nombres(Nombres.Length - 1) = Elemento.Text
            ReDim Preserve Direcciones(Direcciones.Length)
            Direcciones(Direcciones.Length - 1) = Elemento.SubItems(1).Text
        Next

        Dim Asunto As String = String.Empty
        ' _fileName must not be Nothing, or Length throws. When it has text that the subject box
        ' does not already contain, the subject gets the path and file name in front of it.
        If _fileName.Length > 0 AndAlso Not GetSubjectBox().Text.Contains(_fileName) Then
            Asunto = _filePath & StringDecoder.GetString(-943437226) & _fileName & StringDecoder.GetString(-943437215) & GetSubjectBox().Text
        End If
        ' Falls back to the plain subject when no prefix was built.
        If Asunto.Length = 0 Then
            Asunto = GetSubjectBox().Text
        End If

        'guardar el correo
        Using TablaCorreo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ItemTableName & StringDecoder.GetString(-943703865) & CStr(_recordId), StringDecoder.GetString(-943700710), True, True)
            Dim FilaCorreo As DataRow

            ' No existing row means a new mail: defaults are applied and the link columns are
            ' filled from the checked radio. An existing row keeps its links.
            If TablaCorreo.Rows.Count = 0 Then
                FilaCorreo = TablaCorreo.NewRow()
                TablaCorreo.Rows.Add(FilaCorreo)
                AppGlobals.Connection.ValoresPredeterminados(TablaCorreo, FilaCorreo)

                If GetFilterInactiveRadio().Checked Then
                    FilaCorreo(StringDecoder.GetString(-943612742)) = dcTipoObjeto.Cliente
                    FilaCorreo(StringDecoder.GetString(-943717296)) = CLng(GetReferenceControl().Tag)
                    FilaCorreo(StringDecoder.GetString(-943665329)) = ClientIndex
                ElseIf GetFilterActiveRadio().Checked Then
                    FilaCorreo(StringDecoder.GetString(-943612742)) = dcTipoObjeto.Oportunidad
                    FilaCorreo(StringDecoder.GetString(-943717296)) = CLng(GetReferenceControl().Tag)
                    FilaCorreo(StringDecoder.GetString(-943665329)) = ClientIndex
                ElseIf GetFilterAllRadio().Checked Then
                    FilaCorreo(StringDecoder.GetString(-943665329)) = 0
                    FilaCorreo(StringDecoder.GetString(-943717296)) = 0
                    FilaCorreo(StringDecoder.GetString(-943612742)) = 0
                Else
                    FilaCorreo(StringDecoder.GetString(-943612742)) = 0
                    FilaCorreo(StringDecoder.GetString(-943717296)) = 0
                End If
            Else
                FilaCorreo = TablaCorreo.Rows(0)
            End If

            ' The body fields are written only for new records or ones whose status is -2. Because
            ' the status is set to -2 just below on every save, later saves of this record rewrite
            ' the body too.
            If ItemStatus = -2 Or _recordId < 1 Then
                FilaCorreo(StringDecoder.GetString(-943714825)) = GetMessageEditor().MensajeTexto
                FilaCorreo(StringDecoder.GetString(-943715327)) = GetMessageEditor().MensajeHTML
                FilaCorreo(StringDecoder.GetString(-943693839)) = GetMessageEditor().ContenidoBin(1)
            End If

            FilaCorreo(StringDecoder.GetString(-943716875)) = -2
            ' Recipients and sender overwrite stored values only when non-empty.
            If Destinatarios <> String.Empty Then
                FilaCorreo(StringDecoder.GetString(-943717850)) = Destinatarios
            End If
            If Remitente <> String.Empty Then
                FilaCorreo(StringDecoder.GetString(-943716409)) = Remitente
            End If
            FilaCorreo(StringDecoder.GetString(-943715989)) = FechaServidor
            FilaCorreo(StringDecoder.GetString(-943718184)) = CDate(FilaCorreo(StringDecoder.GetString(-943715989))).Date
            FilaCorreo(StringDecoder.GetString(-943714839)) = Asunto
            ' Records machine and user name, with backslashes turned into slashes.
            FilaCorreo(StringDecoder.GetString(-943714819)) = (My.Computer.Name & StringDecoder.GetString(-943718328) & My.User.Name).Replace("\"c, "/"c)
            FilaCorreo(StringDecoder.GetString(-943706937)) = 0
            FilaCorreo(StringDecoder.GetString(-943700673)) = SelectedFolderId
            FilaCorreo(StringDecoder.GetString(-943703066)) = ItemNumber
            FilaCorreo(StringDecoder.GetString(-943716869)) = ObjectType
            FilaCorreo(StringDecoder.GetString(-943666773)) = DocumentId

            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700710), True)

            ' The id column is read after Guardar so a new row's id is available to the attachment
            ' rows below.
            _recordId = CLng(FilaCorreo(StringDecoder.GetString(-943717056)))
            IndiceGuardado = _recordId

            RaiseEvent Selection(_recordId, CDate(FilaCorreo(StringDecoder.GetString(-943715989))), CStr(FilaCorreo(StringDecoder.GetString(-943716409))), CStr(FilaCorreo(StringDecoder.GetString(-943714839))), Cuenta)
        End Using

        'eliminar los adjuntos anteriores y su contenido
        Using TablaAnteriores As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943695022) & AttachmentTableName & StringDecoder.GetString(-943695675) & CStr(_recordId), True)
            For Each FilaAnterior As DataRow In TablaAnteriores.Rows
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943694963) & ContentTableName & StringDecoder.GetString(-943694946) & CStr(CLng(FilaAnterior(StringDecoder.GetString(-943717056)))), False)
            Next
        End Using

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943694963) & AttachmentTableName & StringDecoder.GetString(-943694946) & CStr(_recordId), False)

        'guardar los adjuntos en bloques
        Using TablaAdjuntos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & AttachmentTableName & StringDecoder.GetString(-943695114), StringDecoder.GetString(-943700710), True, True)
            For Each ElementoAdjunto As ListViewItem In GetAttachmentList().Items
                Dim Adjunto As celArchivoAdjunto = CType(ElementoAdjunto.SubItems(1).Tag, celArchivoAdjunto)
                Dim FilaAdjunto As DataRow = TablaAdjuntos.NewRow()
                TablaAdjuntos.Rows.Add(FilaAdjunto)
                AppGlobals.Connection.ValoresPredeterminados(TablaAdjuntos, FilaAdjunto)

                FilaAdjunto(StringDecoder.GetString(-943717296)) = _recordId
                FilaAdjunto(StringDecoder.GetString(-943717029)) = Adjunto.Nombre
                FilaAdjunto(StringDecoder.GetString(-943716409)) = Adjunto.TipoMIME
                FilaAdjunto(StringDecoder.GetString(-943717850)) = Adjunto.Contenido.Length

                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700710), False)

                Dim IndiceAdjunto As Long = CLng(FilaAdjunto(StringDecoder.GetString(-943717056)))

                Using TablaContenido As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695114), StringDecoder.GetString(-943700663), False, True)
                    Dim Lector As New BinaryReader(Adjunto.Contenido, System.Text.Encoding.UTF8)

                    ' Example: 2,500,000 bytes gives blocks at 0, 1,000,000 and 2,000,000 of sizes
                    ' 1,000,000, 1,000,000 and 500,000. Empty content writes no content rows.
                    For Posicion As Long = 0 To Adjunto.Contenido.Length - 1 Step 1000000
                        Dim Tamano As Integer
                        If Posicion + 1000000 - 1 <= Adjunto.Contenido.Length - 1 Then
                            Tamano = 1000000
                        Else
                            Tamano = CInt(Adjunto.Contenido.Length - Posicion)
                        End If

                        Dim Bloque(Tamano - 1) As Byte
                        ' The stream position is set before each block so every read starts at its
                        ' block boundary.
                        Lector.BaseStream.Position = Posicion
                        Bloque = Lector.ReadBytes(Tamano)

                        Dim FilaContenido As DataRow = TablaContenido.NewRow()
                        TablaContenido.Rows.Add(FilaContenido)
                        AppGlobals.Connection.ValoresPredeterminados(TablaContenido, FilaContenido)

                        FilaContenido(StringDecoder.GetString(-943717296)) = IndiceAdjunto
                        FilaContenido(StringDecoder.GetString(-943717029)) = Bloque

                        ' Each block row is saved with False as it is added, and the content table
                        ' is saved once more with True after the last block.
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700663), False)
                    Next

                    Lector.Close()
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700663), True)
                End Using
            Next

            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700710), True)
        End Using

        'generar la actividad del flujo de trabajo
        If _workflowLine IsNot Nothing AndAlso Not _workflowLine.SinProceso Then
            _workflowLine.GenerarActividadCorreoManual(Nombres, Direcciones, _recordId, GetTitleBox().Text)
        End If

        Return True
    End Function

End Class
