' Holds the private helper classes of the workflow panel. Text is ciphered and deciphered against
' a key and a character table, and the operations service address is resolved. Pending items hold
' the shared progress indicator open while they exist. Print jobs and record loads each open their
' own connection, which must return 3 from Conectar before any query runs. Navigation entries
' build the clickable rows in the owner's main panel and format their captions from object types
' and a schedule date.
Partial Public NotInheritable Class WorkflowControl
    Inherits UserControl

#Region "Clases privadas"

    Partial Private NotInheritable Class FilterCache
        Implements IDisposable

        '''<summary>
        '''Determina la dirección del servicio web de operaciones.
        '''</summary>
        Private Function LoadServiceUrl() As Boolean

            ' url stays empty until one of the two sources fills it; an exception in either branch
            ' leaves _operations untouched and returns False.
            Dim url As String = String.Empty

            Try
                ' A local file, when present, overrides the web service lookup and only its first
                ' line is used.
                If System.IO.File.Exists(AppGlobals.UserMessageText & StringDecoder.GetString(-943452386)) Then
                    Dim lines As String() = System.IO.File.ReadAllLines(AppGlobals.UserMessageText & StringDecoder.GetString(-943452386))
                    ' An empty file makes lines(0) throw, which lands in the Catch and returns
                    ' False.
                    url = lines(0) & StringDecoder.GetString(-943452315)
                Else
                    ' Without the file, the address comes from the current-server web service, and
                    ' the same fixed suffix is appended as in the file branch.
                    Dim service As New Fenleza.ServidorActual.Service()
                    service.Url = StringDecoder.GetString(-943452382)
                    url = service.ServidorActual(StringDecoder.GetString(-943452937)) & StringDecoder.GetString(-943452315)
                    service.Dispose()
                End If

                ' The proxy is created once and reused, so a later call only changes its Url.
                If _operations Is Nothing Then
                    _operations = New DrataLor.operaciones.Operaciones()
                End If
                _operations.Url = url

            Catch ex As Exception
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Reverses EncodeText: it walks the cipher text from its last character, so the key cycles
        ''' over the characters in their original order. Each code has its marker undone, is XORed
        ''' with the key character, and the result picks a 1-based position in the character table.
        ''' Example: key code 65 and stored code 66 give 65 Xor 66 = 3, so the third table character
        ''' is appended.
        ''' </summary>
        Friend Function DecodeText(ByVal text As String) As String

            Dim charCode, keyIndex As Integer
            keyIndex = 0
            Dim position As Integer
            Dim result As String = String.Empty

            For index As Integer = text.Length - 1 To 0 Step -1
                charCode = Asc(text(index))
                ' These five markers are the substitutes EncodeText writes in place of XOR results
                ' of 32, 0, 92, 39 and 180, and they are mapped back before the XOR.
                If charCode = 255 Then
                    charCode = 32
                End If
                If charCode = 254 Then
                    charCode = 0
                End If
                If charCode = 253 Then
                    charCode = 92
                End If
                If charCode = 252 Then
                    charCode = 39
                End If
                If charCode = 251 Then
                    charCode = 180
                End If

                Dim keyCode As Integer = Asc(_cipherKey(keyIndex))
                position = keyCode Xor charCode
                ' Positions outside 1 to 113 give no table character and are skipped, so the
                ' output can be shorter than the input.
                If position > 0 And position <= 113 Then
                    result &= CStr(StringDecoder.GetString(-943490370)(position - 1))
                End If

                keyIndex += 1
                ' The key repeats cyclically, so text longer than the key reuses it from index 0.
                If keyIndex > _cipherKey.Length - 1 Then
                    keyIndex = 0
                End If
            Next

            Return result

        End Function

        ''' <summary>
        ''' Each plain character is looked up in the character table. Its 1-based position is XORed
        ''' with the current key character, and the result is prepended, so the output comes out
        ''' reversed. Example: a character at position 3 with key code 65 gives 3 Xor 65 = 66,
        ''' stored as Chr(66).
        ''' </summary>
        Friend Function EncodeText(ByVal text As String) As String

            Dim charCode As Integer
            Dim index As Integer = 0
            Dim keyIndex As Integer = 0
            Dim position As Integer
            Dim result As String = String.Empty

            Do While index < text.Length

                position = 0
                ' Characters missing from the table are cut out of text and the same index is
                ' tried again, so unknown characters are dropped instead of ciphered.
                Do While position = 0
                    position = InStr(StringDecoder.GetString(-943490370), CStr(text(index)), CompareMethod.Binary)
                    If position = 0 Then
                        text = text.Substring(0, index) & Mid(text, index + 2)
                    End If
                    ' If dropping characters empties the string or leaves no character at index,
                    ' what was ciphered so far is returned.
                    If text.Length = 0 Or index >= text.Length Then
                        Return result
                    End If
                Loop

                Dim keyCode As Integer = Asc(_cipherKey(keyIndex))
                ' The key only advances for characters that were kept, which matches DecodeText,
                ' since dropped characters leave nothing to decode.
                charCode = position Xor keyCode

                ' XOR results of 254, 253 and 252 would clash with the markers used below, so they
                ' show a message and break into the debugger before the remapping.
                If charCode = 254 Then
                    MsgBox(StringDecoder.GetString(-943452278), MsgBoxStyle.OkOnly)
                    Debugger.Break()
                End If
                If charCode = 253 Then
                    MsgBox(StringDecoder.GetString(-943452278), MsgBoxStyle.OkOnly)
                    Debugger.Break()
                End If
                If charCode = 252 Then
                    MsgBox(StringDecoder.GetString(-943452278), MsgBoxStyle.OkOnly)
                    Debugger.Break()
                End If

                ' These codes are replaced with the 251 to 255 markers, and DecodeText reverses
                ' exactly this mapping.
                If charCode = 32 Then
                    charCode = 255
                End If
                If charCode = 0 Then
                    charCode = 254
                End If
                If charCode = 92 Then
                    charCode = 253
                End If
                If charCode = 39 Then
                    charCode = 252
                End If
                If charCode = 180 Then
                    charCode = 251
                End If

                ' Prepending reverses the output, which is why DecodeText reads from the end.
                result = Chr(charCode) & result

                index += 1
                keyIndex += 1
                ' The key wraps the same way as in DecodeText, so both sides stay aligned
                ' character for character.
                If keyIndex > _cipherKey.Length - 1 Then
                    keyIndex = 0
                End If

            Loop

            Return result

        End Function

        ''' <summary>
        ''' Pairs a status value with the time it was taken, so a reader can judge how old the value
        ''' is.
        ''' </summary>
        Friend Structure CachedStatus

            Friend Value As String
            Friend Timestamp As Date

            Friend Sub New(ByVal statusValue As String, ByVal statusTime As Date)
                Value = statusValue
                Timestamp = statusTime
            End Sub

        End Structure

    End Class

    ''' <summary>
    ''' Marks one object as pending: building it starts the shared progress indicator and disposing
    ''' it ends it, so each instance should be disposed once to keep starts and ends balanced.
    ''' </summary>
    Private NotInheritable Class PendingItem
        Implements IDisposable

        Public ObjectId As Long
        Public ObjectKind As Byte
        Public IsLocked As Boolean
        Public ParentId As Long
        Public ObjectType As DrataLor.Estructuras.dcTipoObjeto
        Private _isDisposed As Boolean = False

        Public Sub New(ByVal itemId As Long, ByVal itemKind As Byte, ByVal itemParentId As Long, ByVal itemType As DrataLor.Estructuras.dcTipoObjeto)
            ObjectId = itemId
            ObjectKind = itemKind
            ParentId = itemParentId
            ObjectType = itemType
            ' Progress starts as a side effect of construction, so creating an item without
            ' disposing it leaves the indicator running.
            AppGlobals.StartProgress()
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            ' The flag makes a second Dispose call harmless, because EndProgress runs only on the
            ' first.
            If Not _isDisposed Then
                AppGlobals.EndProgress()
            End If
            _isDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Keeps per-item keys in a VB Collection keyed by a fixed prefix plus the order number, next
    ''' to counters, flags and a status code.
    ''' </summary>
    Private NotInheritable Class ItemRegistry

        Public _keyedItems As Collection
        Public _firstCount As Integer
        Public _secondCount As Integer
        Public _hasFirstFlag As Boolean
        Public _hasSecondFlag As Boolean
        Public _hasThirdFlag As Boolean
        Public _statusCode As Byte

        Public Sub New()
            _keyedItems = New Collection()
        End Sub

        Public Sub AddIfAbsent(ByVal itemLineIndex As Long, ByVal itemOrder As Integer)

            ' The key uses only itemOrder, so a second call with the same order and another line
            ' index is ignored and the first entry wins.
            If _keyedItems.Contains(StringDecoder.GetString(-943694192) & CStr(itemOrder)) Then
                Return
            End If

            Dim key As New ItemKey()
            key.LineIndex = itemLineIndex
            key.Order = itemOrder
            _keyedItems.Add(key, StringDecoder.GetString(-943694192) & CStr(itemOrder))

        End Sub

    End Class

    ''' <summary>
    ''' Prints the model document of a workflow line to a named printer with a copy count, using its
    ''' own connection instead of the shared one.
    ''' </summary>
    Private NotInheritable Class PrintJob
        Implements IDisposable

        Private _isDisposed As Boolean = False
        Private _copies As Integer
        Private _printerName As String
        Private _workflowLine As DrataLor.clsLineaFlujoTrabajo

        Public Sub New(ByVal workflowLine As DrataLor.clsLineaFlujoTrabajo, ByVal printerName As String, ByVal copies As Integer)
            _printerName = printerName
            _copies = copies
            _workflowLine = workflowLine
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            _isDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        '''<summary>
        '''Imprime el documento de la línea de flujo de trabajo.
        '''</summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
        Public Function PrintDocument() As Boolean

            ' The Using blocks close the connection and the renderer on every path, including the
            ' early Return False.
            Using connection As New DrataLor.clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)

                connection.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                ' Nothing is printed unless Conectar returns 3; otherwise the method leaves the
                ' connection block without printing.
                If connection.Conectar(False, False) = 3 Then

                    connection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    ' The line is reloaded from its process index through the new connection, so
                    ' later calls such as GenerarActividadImprimir run on this connection.
                    Me._workflowLine = New DrataLor.clsLineaFlujoTrabajo(_workflowLine.IndiceProcesoLineaFlujoTrabajo, connection)

                    Try
                        Using renderer As New InvoiceRenderer(_workflowLine.IndiceDocumentoModelo, _workflowLine.TipoDocumentoModelo, connection, False, False, _printerName, _copies, 0L)
                            ' The renderer can be cancelled during construction, and then nothing
                            ' is added or printed.
                            If renderer._cancelled Then
                                Return False
                            End If
                            renderer.AddItem(_workflowLine.IndiceDocumentoModelo, _workflowLine.TipoDocumentoModelo, Nothing)
                            renderer.Print(Nothing, Nothing)
                            ' The print activity is recorded only when printing was not cancelled,
                            ' and it uses the printer the renderer actually used.
                            If Not renderer._cancelled Then
                                _workflowLine.GenerarActividadImprimir(renderer.NombreImpresora)
                            End If
                        End Using
                    Catch ex As Exception
                        Return False
                    End Try

                End If

            End Using

            ' False is returned when the renderer is cancelled before printing or when creating
            ' the renderer or printing fails; every other path returns True.
            Return True

        End Function

    End Class

    Partial Private NotInheritable Class NavigationEntry
        Implements IDisposable

        Public Position As Integer
        Public Title As String
        Public IsSelected As Boolean = False
        Public ObjectId As Long = 0L
        Public ObjectType As DrataLor.Estructuras.dcTipoObjeto
        Public ContentPanel As Panel
        Public RecordId As Long
        Public WorkflowId As Long
        Public _priorityLevel As Byte
        Public IsMarked As Boolean = False
        Private _isDisposed As Boolean = False
        Private _headerPanel As Panel
        Private _captionLabel As Label
        Private _iconBox As PictureBox
        Private _owner As WorkflowControl
        Private _displayText As String
        Private _shownObjectType As DrataLor.Estructuras.dcTipoObjeto
        Private _linkedObjectType As DrataLor.Estructuras.dcTipoObjeto
        Private _scheduleValue As Date
        Private _userNote As String
        Private _baseText As String

        ''' <summary>
        ''' Stores the identifiers and types, adjusts the linked type, loads the base description,
        ''' then builds the controls last, because CreateControls reads the shown type and the
        ''' owner.
        ''' </summary>
        Public Sub New(ByVal itemRecordId As Long, _
                       ByVal itemTitle As String, _
                       ByRef owner As WorkflowControl, _
                       ByVal itemObjectId As Long, _
                       ByVal itemObjectType As DrataLor.Estructuras.dcTipoObjeto, _
                       ByVal linkedType As DrataLor.Estructuras.dcTipoObjeto, _
                       ByVal shownType As DrataLor.Estructuras.dcTipoObjeto, _
                       ByVal userNote As String, _
                       ByVal itemWorkflowId As Long, _
                       ByVal descriptionId As Long)

            Title = itemTitle
            WorkflowId = itemWorkflowId
            RecordId = itemRecordId
            _userNote = userNote
            _owner = owner
            ObjectId = itemObjectId
            ObjectType = itemObjectType
            _linkedObjectType = linkedType
            _shownObjectType = shownType

            ' A linked type 2 shown as type 30 is treated as linked type 30, which sends
            ' MostrarFechaProgramacion into its workflow-name branch.
            If _linkedObjectType = 2 And _shownObjectType = 30 Then
                _linkedObjectType = CType(30, DrataLor.Estructuras.dcTipoObjeto)
            End If

            _baseText = LoadDescription(descriptionId)
            ' The separator is appended only when the shown and linked types match and a
            ' description exists. The TipoObjetoMostrado setter removes it again once the types
            ' differ.
            If _shownObjectType = _linkedObjectType AndAlso _baseText.Length > 0 Then
                _baseText &= StringDecoder.GetString(-943712813)
            End If

            ' The caption stays empty until MostrarFechaProgramacion is set, because only that
            ' setter writes the label text.
            CreateControls()

        End Sub

        Public Property TipoObjetoMostrado As DrataLor.Estructuras.dcTipoObjeto
            Get
                Return _shownObjectType
            End Get
            Set(ByVal value As DrataLor.Estructuras.dcTipoObjeto)
                _shownObjectType = value
                _iconBox.Image = AppGlobals.Functions.ImagenTipoObjeto48(CInt(_shownObjectType))
                If _shownObjectType <> _linkedObjectType Then
                    ' Replace removes every occurrence of the separator, including any inside the
                    ' description text itself.
                    _baseText = _baseText.Replace(StringDecoder.GetString(-943712813), String.Empty)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting the schedule date rebuilds the whole caption from _baseText and the types, then
        ''' adds a date suffix. The setter is also the only place where the label text changes.
        ''' </summary>
        Public Property MostrarFechaProgramacion As Date
            Get
                Return _scheduleValue
            End Get
            Set(ByVal value As Date)

                _scheduleValue = value

                ' Same shown and linked types: base text, the linked type name, a separator and
                ' the user note.
                If _shownObjectType = _linkedObjectType Then
                    _displayText = _baseText & AppGlobals.Variables.MostrarTipoObjeto(_linkedObjectType) & StringDecoder.GetString(-943718069) & _userNote
                ElseIf _linkedObjectType = 30 Then
                    If _baseText.Length = 0 Then
                        _baseText = AppGlobals.Variables.MostrarTipoObjeto(_shownObjectType)
                    End If
                    _displayText = _baseText & StringDecoder.GetString(-943712813) & AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, WorkflowId, AppGlobals.Variables.TipoObjeto_FlujoTrabajo(_shownObjectType)) & StringDecoder.GetString(-943718069) & _userNote
                Else
                    If _baseText.Length = 0 Then
                        _baseText = AppGlobals.Variables.MostrarTipoObjeto(_shownObjectType)
                    End If
                    Select Case _shownObjectType
                        ' These shown types get only their type name after the base text, with no
                        ' linked type and no user note.
                        Case 201, 211, 212, 217, 202, 204, 210, 214, 208, 209, 601, 604, 602, 603
                            _displayText = _baseText & StringDecoder.GetString(-943684346) & AppGlobals.Variables.MostrarTipoObjeto(_shownObjectType)
                        Case Else
                            _displayText = _baseText & StringDecoder.GetString(-943712813) & AppGlobals.Variables.MostrarTipoObjeto(_linkedObjectType) & StringDecoder.GetString(-943718069) & _userNote
                    End Select
                End If

                ' Today, yesterday and tomorrow use language message 1, 2 or 3. A time at exact
                ' midnight adds only that word; any other time also appends the formatted time.
                ' Example: yesterday at 14:30 gets message 2 followed by the time, while yesterday
                ' at 00:00 gets only message 2.
                If _scheduleValue.Date = Now.Date Then
                    If _scheduleValue = _scheduleValue.Date Then
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 1, String.Empty)
                    Else
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 1, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(_scheduleValue, CType(12, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
                    End If
                ElseIf _scheduleValue.Date = DateAdd(DateInterval.Day, -1, Now).Date Then
                    If _scheduleValue = _scheduleValue.Date Then
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 2, String.Empty)
                    Else
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 2, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(_scheduleValue, CType(12, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
                    End If
                ElseIf _scheduleValue.Date = DateAdd(DateInterval.Day, 1, Now).Date Then
                    If _scheduleValue = _scheduleValue.Date Then
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 3, String.Empty)
                    Else
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 3, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(_scheduleValue, CType(12, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
                    End If
                ElseIf _scheduleValue.Date <> Date.MinValue Then
                    If _scheduleValue = _scheduleValue.Date Then
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Functions.Formato(_scheduleValue, CType(7, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
                    Else
                        _displayText = _displayText & StringDecoder.GetString(-943712813) & AppGlobals.Functions.Formato(_scheduleValue, CType(13, DrataLor.Estructuras.tvTipoCampo), 0, True, False)
                    End If
                End If

                ' RefreshVisibility runs after the text changes so that the tooltip, at alert
                ' level 2, picks up the new caption.
                _captionLabel.Text = _displayText
                RefreshVisibility()

            End Set
        End Property

        ''' <summary>
        ''' Returns the deciphered description of the record with the given id from the shared
        ''' connection, or an empty string when no row matches.
        ''' </summary>
        Private Function LoadDescription(ByVal descriptionId As Long) As String

            Using table As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943684303) & CStr(descriptionId), True)
                If table.Rows.Count > 0 Then
                    ' Only the first row is read, and its text is deciphered before use.
                    Return LicenseManager.DecodeCipherText(CStr(table.Rows(0)(StringDecoder.GetString(-943717029))))
                End If
                Return String.Empty
            End Using

        End Function

        ''' <summary>
        ''' Builds the entry's panel at the top of the owner's list: the type icon and the caption. The
        ''' controls carry the entry's key, so a click marks the entry and a double click opens it.
        ''' </summary>
        Private Sub CreateControls()
            ContentPanel = New Panel With {.Dock = DockStyle.Top, .Height = 52, .Tag = Title}
            _headerPanel = New Panel With {.Dock = DockStyle.Left, .Width = 52, .Tag = Title}
            _iconBox = New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.CenterImage, .Tag = Title}
            _iconBox.Image = AppGlobals.Functions.ImagenTipoObjeto48(CInt(_shownObjectType))
            _captionLabel = New Label With {.Dock = DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft, .Tag = Title}
            _headerPanel.Controls.Add(_iconBox)
            ContentPanel.Controls.Add(_captionLabel)
            ' The Fill label is added before the Left-docked header, so the header is laid out
            ' first and the label takes the remaining width.
            ContentPanel.Controls.Add(_headerPanel)
            For Each ctl As Control In New Control() {ContentPanel, _iconBox, _captionLabel}
                AddHandler ctl.Click, AddressOf _owner.HandleActionButtonClick
                AddHandler ctl.DoubleClick, AddressOf _owner.OnNotificationClick
            Next
            ' Adding to the owner's main panel makes the row visible at once. Dispose removes it
            ' again by disposing ContentPanel.
            _owner._mainPanel.Controls.Add(ContentPanel)
            RefreshVisibility()
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            ' Disposing ContentPanel also disposes its child panel, picture box and label.
            If Not _isDisposed AndAlso disposing AndAlso ContentPanel IsNot Nothing Then
                ContentPanel.Dispose()
                ContentPanel = Nothing
            End If
            _isDisposed = True
        End Sub

        Public Sub RefreshVisibility()

            ' The caption shows only at alert level 1. At level 2 it is hidden and its text moves
            ' into the icon's tooltip. At any other level it is hidden and no tooltip is set.
            _captionLabel.Visible = (_owner._alertLevel = 1)
            If _owner._alertLevel = 2 Then
                _owner.GetToolTip().SetToolTip(_iconBox, _captionLabel.Text)
            End If

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Loads the current user's pending documents into _recordItems, keyed by document id, and
    ''' marks the load as done through _loadState.
    ''' </summary>
    Private NotInheritable Class AlertWorker
        Implements IDisposable

        ''' <summary>
        ''' Set to 1 at the end of every LoadRecords call, whether or not the connection or the
        ''' queries worked.
        ''' </summary>
        Friend _loadState As Byte = 0
        Friend _recordItems As Collection
        Friend _isDisposed As Boolean = False

        Public Sub New()
            _recordItems = New Collection()
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not _isDisposed AndAlso _recordItems IsNot Nothing Then
                _recordItems.Clear()
                _recordItems = Nothing
            End If
            _isDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        '''<summary>
        '''Carga los documentos pendientes del usuario.
        '''</summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
        Friend Function LoadRecords() As Boolean

            ' A separate connection is opened here, so the load does not use the shared
            ' AppGlobals.Connection.
            Using connection As New DrataLor.clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)

                connection.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                ' When Conectar does not return 3, no records are read, but the method still sets
                ' _loadState and returns True.
                If connection.Conectar(False, False) = 3 Then

                    connection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)

                    Try
                        Using records As DataTable = connection.Consultar(StringDecoder.GetString(-943452262) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943709721) & CStr(4) & StringDecoder.GetString(-943709555) & CStr(12) & StringDecoder.GetString(-943630674) & CStr(CByte(52)) & StringDecoder.GetString(-943630650), True)

                            For Each row As DataRow In records.Rows

                                ' The document id is the key, so a document already held, whether
                                ' from an earlier row or an earlier call, is not added twice.
                                If Not _recordItems.Contains(CStr(row(StringDecoder.GetString(-943717296)))) Then

                                    Dim item As New ItemRecord()
                                    item.DocumentId = CLng(row(StringDecoder.GetString(-943717296)))
                                    item.DocumentTitle = LicenseManager.DecodeCipherText(CStr(row(StringDecoder.GetString(-943717029))))

                                    ' A second query per document looks for matching workflow
                                    ' steps using a value from another column of the row. Only
                                    ' documents with at least one step are stored, with StepStatus
                                    ' 1.
                                    Using steps As DataTable = connection.Consultar(StringDecoder.GetString(-943452588) & CStr(301) & StringDecoder.GetString(-943453845) & CStr(CByte(2)) & StringDecoder.GetString(-943717017) & CStr(CByte(3)) & StringDecoder.GetString(-943453821) & CStr(CByte(0)) & StringDecoder.GetString(-943453784) & CStr(CLng(row(StringDecoder.GetString(-943717056)))) & StringDecoder.GetString(-943454079), True)
                                        If steps.Rows.Count > 0 Then
                                            item.StepStatus = 1
                                            _recordItems.Add(item, CStr(row(StringDecoder.GetString(-943717296))))
                                        Else
                                            item.StepStatus = 0
                                        End If
                                    End Using

                                End If

                            Next

                        End Using
                    Catch ex As Exception
                    End Try

                End If

            End Using

            ' Exceptions inside the queries are swallowed, so the True result and _loadState 1
            ' report that the attempt finished, not that rows were loaded.
            _loadState = 1
            Return True

        End Function

    End Class

    Partial Private NotInheritable Class BackgroundJob
        Implements IDisposable

        Private _form As WorkflowControl
        Private _cancelRequested As Boolean = False
        Public Completed As Boolean = False

        Public Sub New(ByVal owner As WorkflowControl)
            _form = owner
        End Sub

        ''' <summary>
        ''' Dispose only sets the cancel flag. Nothing is released here and the owner reference is
        ''' kept.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _cancelRequested = True
        End Sub

    End Class

#End Region

End Class
