' Lists the binary attachments of a content item in a Windows Forms control, opens selection
' dialogs chosen by a pending numeric code, and prints or fills the message area of the control.
' LoadAttachments reads binary items through a renderer in a Using block and adds one ListView row
' per item. The attachment object is stored in the Tag of that row's size subitem.
' RunSelectedAction first stops the tmrSeleccionGeneral timer, then builds any list or query the
' chosen dialog needs and hands ProcessCommand to the general selection routine as its callback. A
' nested fetcher turns search keys into a customer condition and reads the matching rows into
' lookup entries.
Imports DrataLor
Imports DrataLor.Estructuras
Imports System.Runtime.InteropServices

Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

#Region "Administración de archivos"

    ''' <summary>
    ''' Appends rows to lstArchivos without clearing it first, so calling it twice lists the items
    ''' twice. Each row is named "[type: name]", and an index is added when the renderer returns
    ''' more than one item: the second of three items for "Contract" becomes "[type: Contract, 2]".
    ''' </summary>
    Public Sub LoadAttachments(ByVal lContenidoID As Long, ByVal tTipoContenido As dcTipoObjeto, ByVal sNombreContenido As String, ByVal lUsuarioContenidoID As Long, ByVal tTipoUsuarioContenido As dcTipoObjeto)
        Dim objArchivo As Collection
        Dim objContenido As Byte()
        Dim lIndiceArchivo As Integer
        Dim celArchivo As celArchivoAdjunto
        Dim sNombreArchivoContenido As String 'Esta variable se utiliza para nombrar el archivo dentro del ListView y en el objeto celArchivoAdjunto
        Dim lvlArchivo As ListViewItem

        ' The Using block disposes the renderer on every exit, including the early Exit Sub when
        ' no content comes back.
        Using oAcceso As New InvoiceRenderer(AppGlobals.Connection, lUsuarioContenidoID)

            ' Only workflow content passes _workflowLine to AddItem, and every other content type
            ' passes Nothing.
            If tTipoContenido = dcTipoObjeto.celFlujoTrabajo Then
                'Obtiene los archivos adjuntos
                oAcceso.AddItem(lContenidoID, tTipoContenido, _workflowLine)
            Else
                'Obtiene los archivos adjuntos
                oAcceso.AddItem(lContenidoID, tTipoContenido, Nothing)
            End If

            ' Only binary content is requested. When the result is Nothing, the method leaves
            ' without changing the radio visibility or _includeInactive.
            objArchivo = oAcceso.RenderContent(grTipoContenido.celBinario)
            lIndiceArchivo = 1

            If objArchivo Is Nothing Then
                Exit Sub
            End If

            ' Each element of the collection is read as a byte array that holds one attachment's
            ' data.
            For Each objContenido In objArchivo

                ' Items seen after the renderer is cancelled are skipped, but the index still
                ' advances, so later numbers keep their position in the collection.
                If Not oAcceso._cancelled Then

                    sNombreArchivoContenido = "[" & AppGlobals.Variables.MostrarTipoObjeto(tTipoContenido) & ": " & sNombreContenido
                    ' The index suffix depends on the total count, not on the number of rows
                    ' actually added.
                    If objArchivo.Count > 1 Then
                        sNombreArchivoContenido &= ", " & CStr(lIndiceArchivo)
                    End If
                    sNombreArchivoContenido &= "]"

                    celArchivo = New celArchivoAdjunto(sNombreArchivoContenido, objContenido, grTipoContenido.celBinario, String.Empty)

                    lvlArchivo = New ListViewItem
                    lvlArchivo.Text = celArchivo.Nombre
                    ' Size is shown in kilobytes with thousands separators and no decimals, e.g.
                    ' 3072 bytes gives 3072/1024 = 3, shown as "3 Kb".
                    lvlArchivo.SubItems.Add(Format(celArchivo.Contenido.Length / 1024, "###,###,##0") & " Kb")
                    ' The attachment is stored on subitem 1, not on the ListViewItem itself, so
                    ' any code that reads it must look there.
                    lvlArchivo.SubItems(1).Tag = celArchivo
                    lstArchivos.Items.Add(lvlArchivo)
                End If

                lIndiceArchivo += 1

            Next objContenido

            ' The radio is visible when there is no parent or when the user holds either of two
            ' permissions on ParentId. Because Or is used rather than OrElse, both permission
            ' checks always run.
            GetFilterAllRadio().Visible = (ParentId = 0) Or LicenseManager.HasPermission(StringDecoder.GetString(-943608727), ParentId) Or LicenseManager.HasPermission(StringDecoder.GetString(-943608695), ParentId)
            _includeInactive = True

        End Using

    End Sub

#End Region

    ''' <summary>
    ''' The delegate is copied to a local before the null test, so an unsubscribe between the test
    ''' and the call cannot leave a null delegate to invoke.
    ''' </summary>
    Private Sub NotifyReady(ByVal listo As Boolean)
        Dim handler As CompanyLoadedEventHandler = ResultViewStateEvent
        If handler IsNot Nothing Then
            handler.Invoke(listo)
        End If
    End Sub

    ''' <summary>
    ''' If the application is flagged as stopped, the method returns before the timer is stopped, so
    ''' nothing else in it runs.
    ''' </summary>
    Private Sub RunSelectedAction(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        ' Stopping the timer first means each tick that gets past the check opens at most one
        ' dialog.
        Me.tmrSeleccionGeneral.Stop()

        Dim objSeleccionados As New Collection

        ' Only the codes listed below open a dialog. Any other value just stops the timer and
        ' falls through to the cleanup loop.
        Select Case _pendingCount

            Case 101
                Dim resultado As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdGaleriaPropia, ParentId, 0, 0,
                    AddressOf ProcessCommand, True, 5, StringDecoder.GetString(-943662922) & CStr(5) & StringDecoder.GetString(-943717017) & CStr(6) & StringDecoder.GetString(-943662886), Nothing, 0, resultado, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

            Case 102
                ' Each returned row becomes a celValores holding an id and a text, and the whole
                ' list is passed to the dialog as its preselected values.
                Using oTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437195) & CStr(ParentId) & StringDecoder.GetString(-943703643) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943469812) & CStr(CByte(2)) & StringDecoder.GetString(-943619090) & AppGlobals.Functions.FechaMySQL(Now, True), True)
                    For Each oFila As DataRow In oTabla.Rows
                        objSeleccionados.Add(New celValores(CLng(oFila(StringDecoder.GetString(-943717056))), CStr(oFila(StringDecoder.GetString(-943714849))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                    Next
                End Using

                Dim resultado As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdListaValores, ParentId, 0, 0,
                    AddressOf ProcessCommand, True, 7, String.Empty, objSeleccionados, 0, resultado, String.Empty, Me.FindForm().Text, Me.FindForm(), Nothing, False)

            Case 103
                ' The query text is built as a prefix, then a separator and an id for each
                ' permitted record type, then a closing suffix.
                Dim SQL As String = StringDecoder.GetString(-943437129)
                Using oTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437114) & CStr(15) & StringDecoder.GetString(-943649697) & CStr(ParentId) & StringDecoder.GetString(-943426299), True)
                    For Each oFila As DataRow In oTabla.Rows
                        ' A record type is added only if the current user's work groups pass the
                        ' view-permission check for it.
                        If AppGlobals.Connection.VerificarPermiso(LicenseManager.CurrentUser.IndicesGrupoTrabajo, CLng(oFila(StringDecoder.GetString(-943717056))), dcTipoObjeto.celFichaTipo, tsSeccion.tsConsulta) Then
                            SQL = SQL & StringDecoder.GetString(-943717017) & CStr(oFila(StringDecoder.GetString(-943717056)))
                        End If
                    Next
                End Using
                SQL &= StringDecoder.GetString(-943695351)

                Dim blnValor As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdFichaTipoNotificacion, ParentId, 0, 0, AddressOf ProcessCommand, True, 6, SQL, Nothing, 0, blnValor, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

            Case 104
                Dim SQL As String = StringDecoder.GetString(-943437129)
                ' Builds the query the same way as code 103, but with 1 in place of 15 and a
                ' different selection type for the dialog.
                Using oTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437114) & CStr(1) & StringDecoder.GetString(-943649697) & CStr(ParentId) & StringDecoder.GetString(-943426299), True)
                    For Each oFila As DataRow In oTabla.Rows
                        If AppGlobals.Connection.VerificarPermiso(LicenseManager.CurrentUser.IndicesGrupoTrabajo, CLng(oFila(StringDecoder.GetString(-943717056))), dcTipoObjeto.celFichaTipo, tsSeccion.tsConsulta) Then
                            SQL = SQL & StringDecoder.GetString(-943717017) & CStr(oFila(StringDecoder.GetString(-943717056)))
                        End If
                    Next
                End Using
                SQL &= StringDecoder.GetString(-943695351)

                Dim blnValor As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdFichaTipoGrupo, ParentId, 0, 0, AddressOf ProcessCommand, True, 8, SQL, Nothing, 0, blnValor, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

            Case 105
                Dim resultado As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdUsuariosPerfil, ParentId, 0, 0,
                    AddressOf ProcessCommand, True, 11, String.Empty, Nothing, 0, resultado, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

            Case 10
                Dim resultado As Boolean = False
                AppGlobals.General.SeleccionGeneral(AddressOf OnGeneralEnabledChanged, tsgTipoSeleccion.gsdUsuarios, ParentId, 0, 0,
                    AddressOf ProcessCommand, False, 9, StringDecoder.GetString(-943426266), Nothing, 0, resultado, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

        End Select

        ' Collection indexes start at 1, so index Count is the last element. Disposing and
        ' removing from the end avoids shifting the remaining items.
        While objSeleccionados.Count > 0

            CType(objSeleccionados(objSeleccionados.Count), celValores).Dispose()
            objSeleccionados.Remove(objSeleccionados.Count)

        End While

    End Sub

#Region "Manejo de archivos adjuntos"

    ''' <summary>
    ''' Errors anywhere in setting the title, rewriting the page or opening the print dialog are
    ''' swallowed silently.
    ''' </summary>
    Private Sub PrintDocument()

        Try

            With WebBrowser1

                .Document.Title = txtFichaAsunto.Text

                ' With a Tag of 1, the page already in the browser is printed as it stands. Any
                ' other value replaces it with a blank white page and writes the editor text into
                ' it.
                If CByte(WebBrowser1.Tag) <> 1 Then

                    .DocumentText = "<html><head></head><body bgcolor='#FFFFFF'></body></html>"

                    ' Open the current document for writing
                    .Document.OpenNew(True)

                    .Document.Write(GetMessageEditor().Text)
                End If

                Me.WebBrowser1.ShowPrintDialog()

            End With

        Catch
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Exports only when a positive record id is set, so ticks that happen before a record exists
    ''' do nothing.
    ''' </summary>
    Private Sub OnRetryTick(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me._recordId > 0 Then
            Me.ExportAttachment()
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole tag list with a single row of item and value, and selects the show-all
    ''' filter before loading the text and subject.
    ''' </summary>
    Public Sub ShowContent(ByVal Contenido As String, ByVal Titulo As String, ByVal Item As String, ByVal Valor As String)

        GetFilterAllRadio().Checked = True
        GetMessageEditor().ContenidoTexto = Contenido
        txtFichaAsunto.Text = Titulo
        lvwTags.Items.Clear()

        Dim lvlItem As New ListViewItem
        lvlItem.Text = Item
        lvlItem.SubItems.Add(Valor)
        lvwTags.Items.Add(lvlItem)
        lvlItem = Nothing

    End Sub

    ''' <summary>
    ''' Reads rows for the current user and uses only the first row's CONB_BINARIO bytes. If the
    ''' query returns no rows, the editor is left unchanged.
    ''' </summary>
    Private Sub CopyDocumentToClipboard()

        Using oTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943426199) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943469812) & CStr(CByte(1)), True)

            If oTabla.Rows.Count > 0 Then

                Using oHTML As New ocxHTML()

                    Try
                        'Borrar el porta papeles para preparlo para el cortar y pegar
                        Clipboard.Clear()
                    Catch
                    End Try

                    ' The HTML helper is loaded for binary content before its first binary slot is
                    ' filled, and that content is then copied to the clipboard.
                    oHTML.Cargar(dcTipoObjeto.celContenidoBin)
                    oHTML.ContenidoBin(1) = CType(oTabla.Rows(0)("CONB_BINARIO"), Byte())

                    Try
                        oHTML.CopiarContenido()
                        ' The stored content is pasted first, then the literal marker "%punto%" is
                        ' placed on the clipboard and pasted after it.
                        GetMessageEditor().PegarContenido(1)

                        Clipboard.SetText("%punto%")

                        GetMessageEditor().PegarContenido(1)
                    Catch
                    End Try

                    ' Runs even when the copy or paste failed, because that block swallows its
                    ' errors.
                    GetMessageEditor().SeleccionarInicio()

                End Using

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Setting the flag immediately reapplies visibility, so the change takes effect without any
    ''' further call.
    ''' </summary>
    Public WriteOnly Property EmpresaSiempreOculta() As Boolean
        Set(ByVal value As Boolean)
            _companyAlwaysHidden = value
            UpdateControlVisibility()
        End Set
    End Property

    Private Sub HandleNoopClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HandleNoopLoad(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' _status is 0 after construction, 1 when the keys or the derived condition are empty, and 2
    ''' after a completed query. _items stays Nothing until a query runs.
    ''' </summary>
    Private NotInheritable Class LookupFetcher
        Implements IDisposable

        Private _disposed As Boolean
        Private _keys As String()
        Friend _status As Byte
        Friend _items As Collection

        Friend Sub New(ByVal keys As String())
            _disposed = False
            _status = 0
            _keys = keys
        End Sub

        ''' <summary>
        ''' Clears the collection only on the first call made with disposing set to True, but marks
        ''' the object disposed on every call.
        ''' </summary>
        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not _disposed Then
                If disposing AndAlso _items IsNot Nothing Then
                    _items.Clear()
                End If
            End If
            _disposed = True
        End Sub

        Friend Function FetchItems() As Boolean
            Dim oFila As DataRow
            Dim sClaves As String = String.Empty
            Dim sCondicion As String
            Dim sConsulta As String

            ' Each key is followed by a separator, so an empty key array leaves sClaves empty and
            ' ends in status 1.
            For Each sClave As String In _keys
                sClaves = sClaves & sClave & StringDecoder.GetString(-943718069)
            Next

            sCondicion = AppGlobals.Functions.CadenaBuscarCliente(sClaves, False, True, False, StringDecoder.GetString(-943625007))

            ' Or evaluates both lengths, so sCondicion must not be Nothing here.
            If sClaves.Length = 0 Or sCondicion.Length = 0 Then
                _status = 1
                Return False
            End If

            ' The query embeds the main form's current path and the generated customer condition.
            sConsulta = StringDecoder.GetString(-943436397) & AppGlobals.MainForm._currentPath & StringDecoder.GetString(-943486012) & sCondicion & StringDecoder.GetString(-943436736)

            _items = New Collection

            Using oTabla As DataTable = AppGlobals.Connection.Consultar(sConsulta, True)
                For Each oFila In oTabla.Rows
                    Dim oEntrada As New LookupEntry
                    oEntrada._objectId = CLng(oFila(StringDecoder.GetString(-943717296)))
                    oEntrada._parentId = CLng(oFila(StringDecoder.GetString(-943716875)))
                    ' Two flag columns set the type: company first, then person. If both are 1,
                    ' person wins. If neither is 1, the enum's default value stays.
                    If CByte(oFila(StringDecoder.GetString(-943714845))) = 1 Then
                        oEntrada._objectType = dcTipoObjeto.celEmpresa
                    End If
                    If CByte(oFila(StringDecoder.GetString(-943714839))) = 1 Then
                        oEntrada._objectType = dcTipoObjeto.celPersona
                    End If
                    ' The stored name is passed through LicenseManager.DecodeCipherText before it
                    ' is kept.
                    oEntrada._objectName = LicenseManager.DecodeCipherText(CStr(oFila(StringDecoder.GetString(-943673070))))
                    _items.Add(oEntrada)
                Next
            End Using

            _status = 2
            Return True
        End Function

        ''' <summary>
        ''' Suppressing finalization after releasing resources follows the standard IDisposable
        ''' pattern, although the class declares no finalizer.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public Delegate Sub SelectionChangedEventHandler(ByVal valor As String)

    Public Delegate Sub ClientChangedHandler(ByVal clienteID As Long)

    Public Delegate Sub ConfirmHandler()

    Public Delegate Sub ActionCallback()

    Private Structure LookupEntry
        Friend _objectId As Long
        Friend _parentId As Long
        Friend _objectType As dcTipoObjeto
        Friend _objectName As String
    End Structure

    Public Delegate Sub CompletedCallback()

    Public Delegate Sub ByteIdCallback(ByVal tipo As Byte, ByVal id As Long)

    ''' <summary>
    ''' A VB Structure has sequential layout by default, so field order here fixes the order of the
    ''' unmanaged memory layout.
    ''' </summary>
    Public Structure MessageData
        Public Size As Integer
        Public Flags As UInteger
        Public Left As Short
        Public Top As Short
        Public Right As Integer
        Public Bottom As Integer
        Public Style As Integer
        Public Weight As Short
        Public Charset As Short
        ''' <summary>
        ''' Name is marshalled inline as a fixed array of 32 Integers, so the array assigned to it
        ''' must hold at least 32 elements to marshal.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)>
        Public Name As Integer()
        Public Color As Integer
        Public Height As Integer
        Public Width As Integer
        Public Align As Short
        Public Quality As Byte
        Public Pitch As Byte
        Public Index As Short
        Public Offset As Short
        Public Count As Short
        Public Mode As Short
        Public Kind As Short
        Public Level As Short
        Public Order As Short
        Public Extra As Short
    End Structure

    Public Delegate Sub DocumentSavedHandler(ByVal documentoID As Long, ByVal fecha As Date, ByVal nombre As String, ByVal usuario As String, ByVal descripcion As String)

    Public Delegate Sub EnabledChangedHandler(ByVal habilitado As Boolean)

    ''' <summary>
    ''' NotifyReady raises ResultViewStateEvent with this signature, passing whether loading
    ''' finished.
    ''' </summary>
    Public Delegate Sub CompanyLoadedEventHandler(ByVal cargada As Boolean)

End Class
