' Lists the recipients of one workflow line in a ListView and sends each pending recipient a text
' message through an HTTP service, recording every outcome in a database batch. LoadLine stores
' the line and object type and, on the first load or a forced reload, calls SetupControls and then
' PopulateItems to build the columns, the hidden RECUPERAR button and the items. A send run starts
' when RefreshTimer ticks, after UnlockAndStartRefresh or the RECUPERAR button has started it, and
' SendPendingMessages then walks the items in order. For each item it hands a nested SmsSender to
' a BackgroundWorker and polls _sendResult, which the worker's completion handler fills, before
' moving to the next item. The run ends by passing the batch to Guardar and raising
' ProcessFinished.
Imports DrataLor.Estructuras

Public NotInheritable Class WorkflowLineControl

    Private _isBusy As Boolean = False
    Private _isLoading As Boolean = False
    Private _isLoaded As Boolean = False
    Private _hasChanges As Boolean = False
    ''' <summary>
    ''' Set to True at the start of every send run and cleared by any failed send. It decides
    ''' whether RECUPERAR is shown again and whether ProcessFinished reports 1 or 0. A run in which
    ''' no item has status 1 leaves it True.
    ''' </summary>
    Private _allSent As Boolean = False
    Private _extraOption As Boolean

    ''' <summary>
    ''' Chooses the branch of PopulateItems. Digital file lines build a header item plus one item
    ''' per recipient, and follow-up lines list stored send results. Any other value adds no items.
    ''' </summary>
    Private _objectType As DrataLor.Estructuras.dcTipoObjeto

    ''' <summary>
    ''' Holds the sender for the item being sent. A new one is created for each item and disposed
    ''' once its result is recorded, which also disposes the connection it opened.
    ''' </summary>
    Private _sender As SmsSender
    ''' <summary>
    ''' Passes the result from the worker to the polling loop in SendPendingMessages. The loop
    ''' clears it and Worker_RunWorkerCompleted fills it with the send result, so an empty value
    ''' means the current send has not finished.
    ''' </summary>
    Private _sendResult As String = String.Empty
    Public _autoRefreshEnabled As Boolean = True

    ''' <summary>
    ''' Workflow line being shown. Its process line index, activity, model document type and index,
    ''' client and company feed the queries and the sender. LoadLine replaces it on every call, even
    ''' when the list is not rebuilt.
    ''' </summary>
    Friend _currentLine As DrataLor.clsLineaFlujoTrabajo

    Public Event StatusChanged As StatusChangedHandler
    Public Event ProcessFinished As ProcessFinishedHandler

    ''' <summary>
    ''' One worker is reused for every item. Each send waits for the previous completion before
    ''' RunWorkerAsync is called again, because a BackgroundWorker runs one job at a time.
    ''' </summary>
    Private WithEvents Worker As New System.ComponentModel.BackgroundWorker

    Public Sub New()

        ' Double-buffered user painting is set before the designer controls are created, which
        ' reduces flicker while the list is redrawn during a send run.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stores the three arguments on every call but rebuilds the window only when _isLoaded is
    ''' still False or forceReload is True. A later call without forceReload therefore switches the
    ''' line used by the next send run and leaves the listed items as they are. After a rebuild
    ''' _isLoaded is True, and from then on the Enter handler moves the focus to the list.
    ''' </summary>
    Public Sub LoadLine(ByVal forceReload As Boolean, ByRef line As DrataLor.clsLineaFlujoTrabajo, ByVal extraOption As Boolean, ByVal objectType As DrataLor.Estructuras.dcTipoObjeto)
        _extraOption = extraOption
        _currentLine = line
        _objectType = objectType

        If Not Me._isLoaded Or forceReload Then

            Me.DoubleBuffered = True

            ' Layout is suspended while the window options, columns and items are applied and
            ' resumed once at the end, so the control lays out one time instead of after each
            ' addition.
            Me.SuspendLayout()

            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)

            ' SetupControls runs before PopulateItems and guards its own additions, so a forced
            ' reload does not add the columns or the RECUPERAR button a second time.
            Me.SetupControls()

            Me.PopulateItems()

            Me.ResumeLayout()

            Me._isLoading = False
            Me._isLoaded = True

        End If


    End Sub

    ''' <summary>
    ''' Adds four list columns and the RECUPERAR toolbar button. Each addition is guarded, so a
    ''' repeat call changes nothing. The button is created hidden. SendPendingMessages hides it
    ''' again at the start of a run and shows it only when some send in that run failed.
    ''' </summary>
    Private Sub SetupControls()

        If Me.ItemListView.Columns.Count = 0 Then

            AppGlobals.AddListViewColumn(Nombre, Me.ItemListView, StringDecoder.GetString(-943449592), 1, 200, HorizontalAlignment.Left, String.Empty)
            AppGlobals.AddListViewColumn(Nombre, Me.ItemListView, "Modelo", 2, 250, HorizontalAlignment.Left, String.Empty)
            AppGlobals.AddListViewColumn(Nombre, Me.ItemListView, "Contacto", 3, 250, HorizontalAlignment.Left, String.Empty)
            AppGlobals.AddListViewColumn(Nombre, Me.ItemListView, "4", 0, 0, HorizontalAlignment.Left, String.Empty)
            ' The ImageKey values set in PopulateItems and SendPendingMessages for the sent,
            ' failed and sending states are looked up in this image list.
            Me.ItemListView.SmallImageList = AppGlobals.Functions.IconosEstado

        End If

        If Not Me.grOpcionesVentana.Items.ContainsKey("RECUPERAR") Then

            AppGlobals.AddToolStripButton(Nombre, Me.grOpcionesVentana, "RECUPERAR", 1, String.Empty, String.Empty, 0, AddressOf Me.OptionButton_Click, String.Empty, 1)

            AppGlobals.Functions.BotonVisible(Me.grOpcionesVentana, "RECUPERAR", False, False)

        End If

    End Sub

    ''' <summary>
    ''' Handles the toolbar buttons registered with AddressOf in SetupControls, so the sender is
    ''' cast to ToolStripItem and dispatched on its Name.
    ''' </summary>
    Private Sub OptionButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim lsN As String = CType(sender, ToolStripItem).Name
        Select Case lsN
            Case "RECUPERAR"
                ' Restarting the timer starts a new send run on its next tick. Items whose earlier
                ' send failed still carry status 1 in SubItems(1).Tag, which is how they get
                ' picked up again.
                Me.RefreshTimer.Start()
        End Select


    End Sub

    ''' <summary>
    ''' Window name passed to the language helper, to the column and button helpers and to
    ''' ProcessFinished handlers through the window. Its text comes from StringDecoder.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943449556)
        End Get
    End Property

    Public Sub OnLoadCompleted()
    End Sub

    ''' <summary>
    ''' Gives the list the focus when the control is entered. Before LoadLine has finished a rebuild
    ''' the handler does nothing.
    ''' </summary>
    Private Sub WorkflowLineControl_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter

        If Not Me._isLoaded Then Return
        AppGlobals.Functions.DarFoco(Me.ItemListView, False)

    End Sub

    ''' <summary>
    ''' Appends items to the list for the current line. Each item keeps its data in fixed places.
    ''' Tag is the recipient key (0 for the header item). SubItems(1) shows the joined contact names
    ''' and keeps the send status in its Tag. SubItems(2) shows the joined phone numbers and keeps
    ''' an eight-slot string array in its Tag. SubItems(3) shows the comment or the last result.
    ''' SendPendingMessages reads all of these back, so their positions must not change.
    ''' </summary>
    Public Sub PopulateItems()

        Dim loItem As ListViewItem
        Dim loRow As DataRow
        Dim loPhones As List(Of String)
        Dim loContacts As List(Of String)
        Dim lsValues As String()
        Dim lsReference As String
        Dim lsComment As String
        Dim llPending As Boolean
        Dim liStatus As Integer
        Dim lsPhone As String

        Select Case Me._objectType

            Case dcTipoObjeto.dcTipoExpedienteDigital

                ' The header query concatenates the process line index, code 11 and the activity
                ' index into the query text. Rows(0) is read without a count check, so this query
                ' has to return a row.
                Using dtHeader As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943449540) & Me._currentLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943461142) & 11 & StringDecoder.GetString(-943461122) & Me._currentLine.IndiceActividad, True)

                    ' The same loRow is read again after the document cases, when the header
                    ' status tag is computed, so it must stay the header row until then.
                    loRow = dtHeader.Rows(0)
                    lsReference = CStr(loRow(StringDecoder.GetString(-943677366)))
                    lsComment = String.Empty
                    If Not loRow.IsNull(StringDecoder.GetString(-943449371)) Then
                        lsComment = CStr(loRow(StringDecoder.GetString(-943449371)))
                    End If

                    ' An empty reference means no header item is added, and only the recipient
                    ' rows from the second query appear.
                    If lsReference.Length > 0 Then

                        loItem = New ListViewItem
                        loPhones = New List(Of String)
                        loContacts = New List(Of String)

                        With loItem
                            .Text = StringDecoder.GetString(-943449355)
                            ' The header item uses key 0 and its reference text as both the phone
                            ' and the contact, so that reference is the number the message goes
                            ' to.
                            .Tag = 0
                            .Name = StringDecoder.GetString(-943694192) & 0
                            ' A null status shows the error icon. Of the stored values, only
                            ' faCorrecto and faError set an icon.
                            If loRow.IsNull(StringDecoder.GetString(-943585024)) Then
                                .ImageKey = StringDecoder.GetString(-943572164)
                            Else
                                Select Case DirectCast(loRow(StringDecoder.GetString(-943585024)), flEstadoPaso)
                                    Case flEstadoPaso.faCorrecto
                                        .ImageKey = StringDecoder.GetString(-943561842)
                                    Case flEstadoPaso.faError
                                        .ImageKey = StringDecoder.GetString(-943572164)
                                End Select
                            End If
                            loPhones.Add(lsReference)
                            loContacts.Add(lsReference)
                        End With

                        Me.ItemListView.Items.Add(loItem)

                        ' Eight slots, index 0 to 7. A filled slot is a text from StringDecoder
                        ' followed by a value. SendPendingMessages splits every slot on "|" and,
                        ' where at least two parts result, replaces the first part with the second
                        ' in the message template. A slot left as Nothing splits into one empty
                        ' part and causes no replacement.
                        lsValues = New String(7) {}

                        ' The slots come from the model document of the line, read by a query
                        ' chosen by its type. When that query returns no row, the array stays all
                        ' Nothing and the message goes out as the plain template.
                        Select Case Me._currentLine.TipoDocumentoModelo

                            ' For service documents, slot 4 takes a type-specific column for
                            ' orders and quotes and just its prefix for appointments. Slot 5 gets
                            ' no amount, and slot 6 takes remarks from a row column.
                            Case dcTipoObjeto.dcTipoOrdenServicio, dcTipoObjeto.dcTipoCotizacionServicio, dcTipoObjeto.dcTipoCitaServicio

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460558) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            ' Slot 0 names the user stored on the document row.
                                            ' Slot 1 names the seller that
                                            ' MostrarIndiceVendedorCreadorDocumento finds. Both
                                            ' indexes are turned into names by
                                            ' MostrarNombreUsuario.
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943665329))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                            lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                            Select Case Me._currentLine.TipoDocumentoModelo
                                                Case dcTipoObjeto.dcTipoOrdenServicio
                                                    lsValues(4) = StringDecoder.GetString(-943460838) & CStr(.Item(StringDecoder.GetString(-943545565)))
                                                Case dcTipoObjeto.dcTipoCotizacionServicio
                                                    lsValues(4) = StringDecoder.GetString(-943460838) & CStr(.Item(StringDecoder.GetString(-943545550)))
                                                Case Else
                                                    lsValues(4) = StringDecoder.GetString(-943460838)
                                            End Select
                                            lsValues(5) = StringDecoder.GetString(-943693967)
                                            lsValues(6) = StringDecoder.GetString(-943460827) & CStr(.Item(StringDecoder.GetString(-943714839)))
                                            lsValues(7) = StringDecoder.GetString(-943454951)
                                        End With
                                    End If
                                End Using

                            ' Sales and purchase documents add an amount formatted as currency
                            ' with two decimals in slot 5, the remarks from LeerObservaciones in
                            ' slot 6 and the short item summary from BuildDocumentSummary in slot
                            ' 7.
                            Case dcTipoObjeto.dcTipoCotizacion, dcTipoObjeto.dcTipoPedido, dcTipoObjeto.dcTipoFactura, dcTipoObjeto.dcTipoRemision, dcTipoObjeto.dcTipoPedidoVehiculo, dcTipoObjeto.dcTipoNotaCredito, dcTipoObjeto.dcTipoContrato, dcTipoObjeto.dcTipoCompra, dcTipoObjeto.dcTipoOrdenCompra, dcTipoObjeto.dcTipoDevolucionCompra

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                            lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                            lsValues(4) = StringDecoder.GetString(-943460838)
                                            lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                            lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                            lsValues(7) = StringDecoder.GetString(-943454951) & Me.BuildDocumentSummary(Me._currentLine.IndiceDocumentoModelo, AppGlobals.Connection)
                                        End With
                                    End If
                                End Using

                            ' Vehicle invoices take slots 0, 1 and 6 from the invoice itself.
                            ' Slots 2 to 5 and 7 come from the earlier vehicle order of the same
                            ' process line, found by BuscarTipoDocumentoModeloAnterior, and slot 3
                            ' shows that order's type rather than the invoice's.
                            Case dcTipoObjeto.dcTipoFacturaVehiculo

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                            lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                        End With
                                    End If
                                End Using

                                ' A separate line object for the same process line performs the
                                ' backward search, and _currentLine is not touched. When the query
                                ' for the found document returns no row, slots 2, 3, 4, 5 and 7
                                ' stay Nothing.
                                Using loPreviousLine As New DrataLor.clsLineaFlujoTrabajo(Me._currentLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                                    loPreviousLine.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.dcTipoPedidoVehiculo, True)
                                    Using dtPrevious As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & loPreviousLine.IndiceDocumentoModelo, True)
                                        If dtPrevious.Rows.Count > 0 Then
                                            With dtPrevious.Rows(0)
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(loPreviousLine.TipoDocumentoModelo)
                                                lsValues(4) = StringDecoder.GetString(-943460838)
                                                lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                                lsValues(7) = StringDecoder.GetString(-943454951) & Me.BuildDocumentSummary(loPreviousLine.IndiceDocumentoModelo, AppGlobals.Connection)
                                            End With
                                        End If
                                    End Using
                                End Using

                            ' For layaways and advances, when the link column is null the name
                            ' comes from the rows of a related-document query. Otherwise it comes
                            ' from the linked fields, and the type is read from the row.
                            Case dcTipoObjeto.dcTipoApartado, dcTipoObjeto.dcTipoAnticipo

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460716) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                            If .IsNull(StringDecoder.GetString(-943705970)) Then
                                                Using dtRelated As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943462020) & 204 & StringDecoder.GetString(-943462312) & 204 & StringDecoder.GetString(-943695374) & Me._currentLine.IndiceDocumentoModelo, True)
                                                    If dtRelated.Rows.Count = 0 Then
                                                        lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                        lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                    Else
                                                        lsValues(2) = String.Empty
                                                        ' Builds a separated list of related documents. The
                                                        ' prefix is added only after the loop, so on the
                                                        ' first pass lsValues(2) is empty and no separator
                                                        ' goes before the first entry. With two related rows
                                                        ' the result is the prefix, the first entry, the
                                                        ' separator and the second entry. Each row
                                                        ' contributes one of two field pairs, chosen by
                                                        ' whether a column is null, and the type shown is
                                                        ' then Remision.
                                                        For Each loRelated As DataRow In dtRelated.Rows
                                                            If lsValues(2).Length > 0 Then
                                                                lsValues(2) &= StringDecoder.GetString(-943707007)
                                                            End If
                                                            If loRelated.IsNull(StringDecoder.GetString(-943561274)) Then
                                                                lsValues(2) &= CStr(loRelated(StringDecoder.GetString(-943462250))) & CStr(loRelated(StringDecoder.GetString(-943561269)))
                                                            Else
                                                                lsValues(2) &= CStr(loRelated(StringDecoder.GetString(-943462235))) & CStr(loRelated(StringDecoder.GetString(-943561724)))
                                                            End If
                                                        Next
                                                        lsValues(2) = StringDecoder.GetString(-943694016) & lsValues(2)
                                                        lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.dcTipoRemision)
                                                    End If
                                                End Using
                                            Else
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943705970))) & CStr(.Item(StringDecoder.GetString(-943705958)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(CInt(.Item(StringDecoder.GetString(-943462224))))
                                            End If
                                            lsValues(4) = StringDecoder.GetString(-943460838)
                                            lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                            lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                            lsValues(7) = StringDecoder.GetString(-943454951)
                                        End With
                                    End If
                                End Using

                            ' Client lines run no query. The current user is named in both slot 0
                            ' and slot 1, and the other slots carry only their StringDecoder text
                            ' with no value after it.
                            Case dcTipoObjeto.dcTipoCliente

                                lsValues(0) = StringDecoder.GetString(-943694052) & LicenseManager.CurrentUser.Nombre
                                lsValues(1) = StringDecoder.GetString(-943694043) & LicenseManager.CurrentUser.Nombre
                                lsValues(2) = StringDecoder.GetString(-943694016)
                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                lsValues(4) = StringDecoder.GetString(-943460838)
                                lsValues(5) = StringDecoder.GetString(-943693967)
                                lsValues(6) = StringDecoder.GetString(-943460827)
                                lsValues(7) = StringDecoder.GetString(-943454951)

                            ' Prospects and service receptions read one user column for both slot
                            ' 0 and slot 1. Slot 6 takes remarks from a row column instead of
                            ' LeerObservaciones.
                            Case dcTipoObjeto.dcTipoProspecto, dcTipoObjeto.dcTipoRecepcionServicio

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943462184) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                            lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                            lsValues(4) = StringDecoder.GetString(-943460838)
                                            lsValues(5) = StringDecoder.GetString(-943693967)
                                            lsValues(6) = StringDecoder.GetString(-943460827) & CStr(.Item(StringDecoder.GetString(-943714839)))
                                            lsValues(7) = StringDecoder.GetString(-943454951)
                                        End With
                                    End If
                                End Using

                            ' Consignments use the same user column as prospects for slot 0 and
                            ' the seller lookup for slot 1. They get no amount and no summary.
                            Case dcTipoObjeto.dcTipoConsignacion

                                Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943461618) & Me._currentLine.IndiceDocumentoModelo, True)
                                    If dtDocument.Rows.Count > 0 Then
                                        With dtDocument.Rows(0)
                                            lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                            lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                            lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                            lsValues(4) = StringDecoder.GetString(-943460838)
                                            lsValues(5) = StringDecoder.GetString(-943693967)
                                            lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                            lsValues(7) = StringDecoder.GetString(-943454951)
                                        End With
                                    End If
                                End Using

                        End Select

                        ' Contacts and phones are joined with the same StringDecoder separator.
                        ' SendPendingMessages splits SubItems(2).Text on each character of that
                        ' separator to get the numbers back, so a number cannot contain any of
                        ' them.
                        loItem.SubItems.Add(Join(loContacts.ToArray(), StringDecoder.GetString(-943695554)))
                        loItem.SubItems.Add(Join(loPhones.ToArray(), StringDecoder.GetString(-943695554)))
                        loItem.SubItems.Add(lsComment)
                        ' The header status is 2 when its step is already stored as correct, so it
                        ' is not sent again, and 1 otherwise.
                        loItem.SubItems(1).Tag = If(Not loRow.IsNull(StringDecoder.GetString(-943585024)) AndAlso DirectCast(loRow(StringDecoder.GetString(-943585024)), flEstadoPaso) = flEstadoPaso.faCorrecto, 2, 1)
                        loItem.SubItems(2).Tag = lsValues
                        loItem = Nothing

                    End If

                End Using

                ' Recipient query, built by concatenating the process line index, the activity
                ' index and several fixed numeric codes. Each row is one recipient, keyed by a
                ' numeric column that can be negative.
                Using dtItems As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943454944) & Me._currentLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943463944) & 11 & StringDecoder.GetString(-943464436) & Me._currentLine.IndiceActividad & StringDecoder.GetString(-943709721) & 9 & StringDecoder.GetString(-943709555) & 141 & StringDecoder.GetString(-943630674) & CByte(58) & StringDecoder.GetString(-943458217), True)

                    For Each loRow In dtItems.Rows

                        loItem = New ListViewItem
                        llPending = False
                        loPhones = New List(Of String)
                        loContacts = New List(Of String)
                        lsComment = String.Empty
                        ' All per-item state is reset at the top of each pass, so phones,
                        ' contacts, the comment and the status never carry over from the previous
                        ' row.
                        liStatus = 0

                        With loItem
                            ' A negative key names a configuration entry rather than a record. It
                            ' is negated and passed as a byte, so key -22 shows the entry for 22.
                            ' Non-negative keys show the name column of the row.
                            If CLng(loRow(StringDecoder.GetString(-943716875))) < 0 Then
                                .Text = AppGlobals.Variables.MostrarConfiguracionActividad(CByte(0 - CInt(loRow(StringDecoder.GetString(-943716875)))))
                            Else
                                .Text = CStr(loRow(StringDecoder.GetString(-943686483)))
                            End If
                            .Tag = CLng(loRow(StringDecoder.GetString(-943716875)))
                            .Name = StringDecoder.GetString(-943694192) & CStr(loRow(StringDecoder.GetString(-943716875)))
                            ' A step stored as faCorrecto reuses its stored phone, contact and
                            ' comment and starts at status 1. A failed or missing step is marked
                            ' pending, and its recipients are looked up again.
                            If loRow(StringDecoder.GetString(-943585024)) IsNot DBNull.Value Then
                                Select Case DirectCast(loRow(StringDecoder.GetString(-943585024)), flEstadoPaso)
                                    Case flEstadoPaso.faCorrecto
                                        .ImageKey = StringDecoder.GetString(-943561842)
                                        loPhones.Add(CStr(loRow(StringDecoder.GetString(-943455168))))
                                        loContacts.Add(CStr(loRow(StringDecoder.GetString(-943464339))))
                                        lsComment = CStr(loRow(StringDecoder.GetString(-943449371)))
                                        liStatus = 1
                                    Case flEstadoPaso.faError
                                        .ImageKey = StringDecoder.GetString(-943572164)
                                        llPending = True
                                End Select
                            Else
                                .ImageKey = StringDecoder.GetString(-943572164)
                                llPending = True
                            End If
                        End With

                        Me.ItemListView.Items.Add(loItem)

                        lsValues = New String(7) {}

                        If llPending Then

                            ' Key -22 takes its contacts from the model document of the line.
                            ' Every other key is looked up among the client's records, filtered by
                            ' that key.
                            If CLng(loItem.Tag) = -22 Then

                                Select Case Me._currentLine.TipoDocumentoModelo

                                    Case dcTipoObjeto.dcTipoOrdenServicio, dcTipoObjeto.dcTipoCotizacionServicio, dcTipoObjeto.dcTipoCitaServicio

                                        ' Service documents give one phone and one contact, taken
                                        ' from the first row only.
                                        Using dtContact As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943455128) & Me._currentLine.IndiceDocumentoModelo, True)
                                            If dtContact.Rows.Count > 0 Then
                                                With dtContact.Rows(0)
                                                    loPhones.Add(CStr(.Item(StringDecoder.GetString(-943715301))))
                                                    loContacts.Add(CStr(.Item(StringDecoder.GetString(-943706937))))
                                                End With
                                            End If
                                        End Using

                                    Case dcTipoObjeto.dcTipoCotizacion, dcTipoObjeto.dcTipoPedido, dcTipoObjeto.dcTipoFactura, dcTipoObjeto.dcTipoRemision, dcTipoObjeto.dcTipoPedidoVehiculo, dcTipoObjeto.dcTipoApartado, dcTipoObjeto.dcTipoAnticipo, dcTipoObjeto.dcTipoNotaCredito, dcTipoObjeto.dcTipoContrato, dcTipoObjeto.dcTipoCompra, dcTipoObjeto.dcTipoOrdenCompra, dcTipoObjeto.dcTipoDevolucionCompra

                                        ' Other documents can yield several rows. A phone already
                                        ' in the list is skipped together with its contact, so
                                        ' both lists stay aligned and hold no repeated number.
                                        Using dtContact As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943455008) & Me._currentLine.IndiceDocumentoModelo, True)
                                            If dtContact.Rows.Count > 0 Then
                                                For Each loContactRow As DataRow In dtContact.Rows
                                                    If Not loPhones.Contains(CStr(loContactRow(StringDecoder.GetString(-943715301)))) Then
                                                        loPhones.Add(CStr(loContactRow(StringDecoder.GetString(-943715301))))
                                                        loContacts.Add(CStr(loContactRow(StringDecoder.GetString(-943706937))))
                                                    End If
                                                Next
                                            End If
                                        End Using

                                    Case dcTipoObjeto.dcTipoFacturaVehiculo

                                        ' For vehicle invoices, the contacts come from the earlier
                                        ' vehicle order of the same process line, found the same
                                        ' way as for the header slots.
                                        Using loPreviousLine As New DrataLor.clsLineaFlujoTrabajo(Me._currentLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                                            loPreviousLine.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.dcTipoPedidoVehiculo, True)
                                            Using dtContact As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943455008) & loPreviousLine.IndiceDocumentoModelo, True)
                                                If dtContact.Rows.Count > 0 Then
                                                    For Each loContactRow As DataRow In dtContact.Rows
                                                        If Not loPhones.Contains(CStr(loContactRow(StringDecoder.GetString(-943715301)))) Then
                                                            loPhones.Add(CStr(loContactRow(StringDecoder.GetString(-943715301))))
                                                            loContacts.Add(CStr(loContactRow(StringDecoder.GetString(-943706937))))
                                                        End If
                                                    Next
                                                End If
                                            End Using
                                        End Using

                                End Select

                            Else

                                ' The client query filters by the client index of the line, code 2
                                ' and the item key.
                                Using dtClient As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943451356) & Me._currentLine.IndiceCliente & StringDecoder.GetString(-943670263) & 2 & StringDecoder.GetString(-943451296) & CLng(loItem.Tag), True)
                                    If dtClient.Rows.Count > 0 Then
                                        For Each loClientRow As DataRow In dtClient.Rows
                                            ' Each client row has six typed fields, and only
                                            ' fields whose type column equals tvtTelefono are
                                            ' read. Values pass through
                                            ' LicenseManager.DecodeCipherText and Trim, and blanks
                                            ' are skipped. The contact name is added once for each
                                            ' phone found, so a row with two phone fields adds the
                                            ' same name twice. On this path numbers are not
                                            ' checked for repeats.
                                            For liField As Integer = 1 To 6
                                                If DirectCast(loClientRow(StringDecoder.GetString(-943698700) & liField), tvTipoCampo) = tvTipoCampo.tvtTelefono Then
                                                    lsPhone = LicenseManager.DecodeCipherText(CStr(loClientRow(StringDecoder.GetString(-943698161) & liField))).Trim()
                                                    If lsPhone.Length > 0 Then
                                                        loPhones.Add(lsPhone)
                                                        loContacts.Add(LicenseManager.DecodeCipherText(CStr(loClientRow(StringDecoder.GetString(-943718184)))))
                                                    End If
                                                End If
                                            Next
                                        Next
                                    End If
                                End Using

                            End If

                            ' Pending rows fill their slots by the same per-type rules as the
                            ' header item. Steps already correct skip this block, so their slots
                            ' stay Nothing, but with status 2 they are not sent anyway.
                            Select Case Me._currentLine.TipoDocumentoModelo

                                Case dcTipoObjeto.dcTipoOrdenServicio, dcTipoObjeto.dcTipoCotizacionServicio, dcTipoObjeto.dcTipoCitaServicio

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460558) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943665329))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                Select Case Me._currentLine.TipoDocumentoModelo
                                                    Case dcTipoObjeto.dcTipoOrdenServicio
                                                        lsValues(4) = StringDecoder.GetString(-943460838) & CStr(.Item(StringDecoder.GetString(-943545565)))
                                                    Case dcTipoObjeto.dcTipoCotizacionServicio
                                                        lsValues(4) = StringDecoder.GetString(-943460838) & CStr(.Item(StringDecoder.GetString(-943545550)))
                                                    Case Else
                                                        lsValues(4) = StringDecoder.GetString(-943460838)
                                                End Select
                                                lsValues(5) = StringDecoder.GetString(-943693967)
                                                lsValues(6) = StringDecoder.GetString(-943460827) & CStr(.Item(StringDecoder.GetString(-943714839)))
                                                lsValues(7) = StringDecoder.GetString(-943454951)
                                            End With
                                        End If
                                    End Using

                                Case dcTipoObjeto.dcTipoCotizacion, dcTipoObjeto.dcTipoPedido, dcTipoObjeto.dcTipoFactura, dcTipoObjeto.dcTipoRemision, dcTipoObjeto.dcTipoPedidoVehiculo

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                lsValues(4) = StringDecoder.GetString(-943460838)
                                                lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                                lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                                lsValues(7) = StringDecoder.GetString(-943454951) & Me.BuildDocumentSummary(Me._currentLine.IndiceDocumentoModelo, AppGlobals.Connection)
                                            End With
                                        End If
                                    End Using

                                Case dcTipoObjeto.dcTipoFacturaVehiculo

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                                lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                            End With
                                        End If
                                    End Using

                                    Using loPreviousLine As New DrataLor.clsLineaFlujoTrabajo(Me._currentLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                                        loPreviousLine.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.dcTipoPedidoVehiculo, True)
                                        Using dtPrevious As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943460757) & loPreviousLine.IndiceDocumentoModelo, True)
                                            If dtPrevious.Rows.Count > 0 Then
                                                With dtPrevious.Rows(0)
                                                    lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                    lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(loPreviousLine.TipoDocumentoModelo)
                                                    lsValues(4) = StringDecoder.GetString(-943460838)
                                                    lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                                    lsValues(7) = StringDecoder.GetString(-943454951) & Me.BuildDocumentSummary(loPreviousLine.IndiceDocumentoModelo, AppGlobals.Connection)
                                                End With
                                            End If
                                        End Using
                                    End Using

                                Case dcTipoObjeto.dcTipoApartado, dcTipoObjeto.dcTipoAnticipo

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943451261) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943694078))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                                If .IsNull(StringDecoder.GetString(-943705970)) Then
                                                    Using dtRelated As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943462020) & 204 & StringDecoder.GetString(-943462312) & 204 & StringDecoder.GetString(-943695374) & Me._currentLine.IndiceDocumentoModelo, True)
                                                        If dtRelated.Rows.Count = 0 Then
                                                            lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                        Else
                                                            lsValues(2) = String.Empty
                                                            For Each loRelated As DataRow In dtRelated.Rows
                                                                If lsValues(2).Length > 0 Then
                                                                    lsValues(2) &= StringDecoder.GetString(-943707007)
                                                                End If
                                                                If loRelated.IsNull(StringDecoder.GetString(-943561274)) Then
                                                                    lsValues(2) &= CStr(loRelated(StringDecoder.GetString(-943462250))) & CStr(loRelated(StringDecoder.GetString(-943561269)))
                                                                Else
                                                                    lsValues(2) &= CStr(loRelated(StringDecoder.GetString(-943462235))) & CStr(loRelated(StringDecoder.GetString(-943561724)))
                                                                End If
                                                            Next
                                                            lsValues(2) = StringDecoder.GetString(-943694016) & lsValues(2)
                                                            lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.dcTipoRemision)
                                                        End If
                                                    End Using
                                                Else
                                                    lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943705970))) & CStr(.Item(StringDecoder.GetString(-943705958)))
                                                    lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(CInt(.Item(StringDecoder.GetString(-943462224))))
                                                End If
                                                lsValues(4) = StringDecoder.GetString(-943460838)
                                                lsValues(5) = StringDecoder.GetString(-943693967) & AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), tvTipoCampo.tvtMoneda, 2, True, False)
                                                lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                                lsValues(7) = StringDecoder.GetString(-943454951)
                                            End With
                                        End If
                                    End Using

                                Case dcTipoObjeto.dcTipoCliente

                                    lsValues(0) = StringDecoder.GetString(-943694052) & LicenseManager.CurrentUser.Nombre
                                    lsValues(1) = StringDecoder.GetString(-943694043) & LicenseManager.CurrentUser.Nombre
                                    lsValues(2) = StringDecoder.GetString(-943694016)
                                    lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                    lsValues(4) = StringDecoder.GetString(-943460838)
                                    lsValues(5) = StringDecoder.GetString(-943693967)
                                    lsValues(6) = StringDecoder.GetString(-943460827)
                                    lsValues(7) = StringDecoder.GetString(-943454951)

                                Case dcTipoObjeto.dcTipoProspecto, dcTipoObjeto.dcTipoRecepcionServicio

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943462184) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                lsValues(4) = StringDecoder.GetString(-943460838)
                                                lsValues(5) = StringDecoder.GetString(-943693967)
                                                lsValues(6) = StringDecoder.GetString(-943460827) & CStr(.Item(StringDecoder.GetString(-943714839)))
                                                lsValues(7) = StringDecoder.GetString(-943454951)
                                            End With
                                        End If
                                    End Using

                                Case dcTipoObjeto.dcTipoConsignacion

                                    Using dtDocument As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943461618) & Me._currentLine.IndiceDocumentoModelo, True)
                                        If dtDocument.Rows.Count > 0 Then
                                            With dtDocument.Rows(0)
                                                lsValues(0) = StringDecoder.GetString(-943694052) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943656578))))
                                                lsValues(1) = StringDecoder.GetString(-943694043) & AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(AppGlobals.Connection, Me._currentLine.IndiceDocumentoModelo, Me._currentLine.TipoDocumentoModelo, acConfiguracionActividad.acVendedor))
                                                lsValues(2) = StringDecoder.GetString(-943694016) & CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))
                                                lsValues(3) = StringDecoder.GetString(-943693976) & AppGlobals.Variables.MostrarTipoObjeto(Me._currentLine.TipoDocumentoModelo)
                                                lsValues(4) = StringDecoder.GetString(-943460838)
                                                lsValues(5) = StringDecoder.GetString(-943693967)
                                                lsValues(6) = StringDecoder.GetString(-943460827) & AppGlobals.Connection.LeerObservaciones(Me._currentLine.TipoDocumentoModelo, Me._currentLine.IndiceDocumentoModelo)
                                                lsValues(7) = StringDecoder.GetString(-943454951)
                                            End With
                                        End If
                                    End Using

                            End Select

                        End If

                        ' Worked numbers: a pending row with a phone found ends at 0 + 1 = 1 and
                        ' will be sent. A stored correct row ends at 1 + 1 = 2 and is skipped. A
                        ' pending row with no phone gets the MostrarSistema text in place of a
                        ' number and ends at 0 + 1 - 1 = 0, which SendPendingMessages also skips.
                        ' A correct row always has its stored phone, so it never reaches the
                        ' subtraction.
                        liStatus += 1
                        If loPhones.Count = 0 Then
                            loPhones.Add(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 69))
                            liStatus -= 1
                        End If

                        loItem.SubItems.Add(Join(loContacts.ToArray(), StringDecoder.GetString(-943695554)))
                        loItem.SubItems.Add(Join(loPhones.ToArray(), StringDecoder.GetString(-943695554)))
                        loItem.SubItems.Add(lsComment)
                        loItem.SubItems(1).Tag = liStatus
                        loItem.SubItems(2).Tag = lsValues
                        loItem = Nothing

                    Next

                End Using

            ' Follow-up lines list the results already stored for the process line. Each row
            ' supplies its status, key, contacts, phones and result text under the same column
            ' keys that SendPendingMessages writes into the batch rows.
            Case dcTipoObjeto.dcTipoSeguimiento

                Using dtSteps As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943454341) & Me._currentLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & 11, True)

                    For Each loRow In dtSteps.Rows

                        loItem = New ListViewItem

                        ' A stored status of 2 gets the correct icon, and any other value gets the
                        ' error icon.
                        If CByte(loRow(StringDecoder.GetString(-943717850))) = 2 Then
                            loItem.ImageKey = StringDecoder.GetString(-943561842)
                        Else
                            loItem.ImageKey = StringDecoder.GetString(-943572164)
                        End If

                        ' Item text is set only for message-sending activities, and for other
                        ' activity types the first column stays empty. A negative key is shown as
                        ' in the recipient list. A positive key is looked up, with the stored
                        ' contacts as the fallback when no row is found.
                        If Me._currentLine.TipoActividad = acTipoActividad.ateEnvioMensaje Then
                            If CLng(loRow(StringDecoder.GetString(-943652484))) < 0 Then
                                loItem.Text = AppGlobals.Variables.MostrarConfiguracionActividad(CByte(0 - CInt(loRow(StringDecoder.GetString(-943652484)))))
                            Else
                                Using dtActivity As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943451457) & CLng(loRow(StringDecoder.GetString(-943652484))), True)
                                    If dtActivity.Rows.Count > 0 Then
                                        loItem.Text = CStr(dtActivity.Rows(0)(StringDecoder.GetString(-943717029)))
                                    Else
                                        loItem.Text = CStr(loRow(StringDecoder.GetString(-943714839)))
                                    End If
                                End Using
                            End If
                        End If

                        loItem.SubItems.Add(CStr(loRow(StringDecoder.GetString(-943714839))))
                        loItem.SubItems.Add(CStr(loRow(StringDecoder.GetString(-943714849))))
                        loItem.SubItems.Add(CStr(loRow(StringDecoder.GetString(-943715876))))
                        Me.ItemListView.Items.Add(loItem)

                    Next

                End Using

        End Select


    End Sub

    ''' <summary>
    ''' Builds the short item summary used in slot 7 from two queries on the document index, and
    ''' returns it trimmed. When neither query returns a row, the result is an empty string.
    ''' </summary>
    Private Function BuildDocumentSummary(ByVal documentIndex As Long, ByVal loConexion As DrataLor.clsConexion) As String

        Dim lsSummary As String = String.Empty

        Using dtDocument As DataTable = loConexion.Consultar(StringDecoder.GetString(-943454272) & documentIndex & StringDecoder.GetString(-943454706), True)
            If dtDocument.Rows.Count > 0 Then
                With dtDocument.Rows(0)
                    ' Parts of one column of the first row, split on a separator, are appended
                    ' with that separator until the text is longer than 20 characters. The check
                    ' runs before each append, so the last part may push the text past 20. If each
                    ' part plus its separator is 9 characters, three parts are taken (9, 18, 27)
                    ' and the fourth is not.
                    For Each lsPart As String In Split(CStr(.Item(StringDecoder.GetString(-943716328))), StringDecoder.GetString(-943718069))
                        If lsSummary.Length > 20 Then Exit For
                        lsSummary = lsSummary & lsPart & StringDecoder.GetString(-943718069)
                    Next
                End With
            End If
        End Using

        Using dtCount As DataTable = loConexion.Consultar(StringDecoder.GetString(-943605625) & documentIndex & StringDecoder.GetString(-943454706), True)
            If dtCount.Rows.Count > 0 Then
                With dtCount.Rows(0)
                    ' A null count or a count of 1 adds nothing. A count of 2 adds one fixed text.
                    ' A larger count n adds a text holding n - 1, so a count of 5 shows 4.
                    If Not .IsNull(StringDecoder.GetString(-943711212)) AndAlso CInt(.Item(StringDecoder.GetString(-943711212))) > 1 Then
                        If CInt(.Item(StringDecoder.GetString(-943711212))) = 2 Then
                            lsSummary &= StringDecoder.GetString(-943454681)
                        Else
                            lsSummary = lsSummary & StringDecoder.GetString(-943454655) & (CInt(.Item(StringDecoder.GetString(-943711212))) - 1) & StringDecoder.GetString(-943454626)
                        End If
                    End If
                End With
            End If
        End Using

        Return lsSummary.Trim()

    End Function

    ''' <summary>
    ''' Unlocks the window and starts RefreshTimer. The send run happens on the next tick, not
    ''' inside this call.
    ''' </summary>
    Public Sub UnlockAndStartRefresh()
        AppGlobals.Functions.BloquearVentana(Me, False)
        Me.RefreshTimer.Start()
    End Sub

    Private Function IsValid() As Boolean

        Return True

    End Function

    Public Function CanRefresh() As Boolean

        Return True

    End Function

    Private Function IsModified() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' When the application is flagged as stopped, the tick returns with the timer still running,
    ''' so the send is tried again on the next tick. Otherwise the timer is stopped first. The send
    ''' loop pumps messages with DoEvents, and a running timer could start a second run inside the
    ''' first.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick


        If AppGlobals.Connection.GeneralAplicacionDetenida Then
            Return
        End If

        Me.RefreshTimer.Stop()
        Me.SendPendingMessages()

    End Sub

    ''' <summary>
    ''' Sends every item with status 1 in list order, one at a time. The server time from
    ''' HoraServidor marks the run: it makes the batch identifier unique and is passed to
    ''' ProcessFinished. The message template is read from the first row of the activity query, so
    ''' that query must return a row.
    ''' </summary>
    Private Sub SendPendingMessages()

        Dim ls As String = String.Empty
        Dim lsItemMessage As String
        Dim arg As DateTime
        Dim loFila As DataRow
        Dim ls2 As String()
        Dim lsGuid As String
        Dim drs As DataRow()

        arg = AppGlobals.Connection.HoraServidor()

        ' RECUPERAR stays hidden while the run goes on and reappears at the end only when a send
        ' failed.
        AppGlobals.Functions.BotonVisible(Me.grOpcionesVentana, "RECUPERAR", False, False)

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943454619) & Me._currentLine.IndiceActividad, True)
            With dt.Rows(0)
                ls = CStr(.Item(StringDecoder.GetString(-943706937)))
            End With
        End Using

        Me._allSent = True

        lsGuid = "@AutIniCveLinFluTraLot" & Me._currentLine.IndiceProcesoLineaFlujoTrabajo & arg.Ticks.ToString()

        ' Loads the stored results for the process line into a table tied to lsGuid. Rows are
        ' added or changed in this table during the loop and then handed to Guardar under the same
        ' identifier.
        Using dtActs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943457426) & Me._currentLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & 11, lsGuid, False, True)

            For Each ln As ListViewItem In Me.ItemListView.Items

                ' Only status 1 is sent. Rows built for a follow-up line never set this tag, and
                ' CByte of Nothing is 0, so those rows are never sent. A successful send sets the
                ' status to 2, so a run started from the RECUPERAR button sends only items not
                ' yet sent.
                If CByte(ln.SubItems(1).Tag) = 1 Then

                    ' The sending icon is set and the list is repainted at once, because the loop
                    ' holds the UI thread and painting would otherwise wait for the next DoEvents.
                    ln.ImageKey = StringDecoder.GetString(-943545575)
                    Me.ItemListView.Refresh()

                    ' Looks up an existing result row by recipient key, so a retry updates the
                    ' same row instead of adding another. A new row gets defaults, the process
                    ' line, the no-document type and the key.
                    drs = dtActs.Select(StringDecoder.GetString(-943457862) & CLng(ln.Tag))

                    If drs.Length = 0 Then

                        loFila = dtActs.NewRow

                        dtActs.Rows.Add(loFila)

                        AppGlobals.Connection.ValoresPredeterminados(dtActs, loFila)
                        loFila.Item(StringDecoder.GetString(-943717296)) = Me._currentLine.IndiceProcesoLineaFlujoTrabajo
                        loFila.Item(StringDecoder.GetString(-943717029)) = dcTipoObjeto.dcTipoSinDocumento
                        loFila.Item(StringDecoder.GetString(-943652484)) = CLng(ln.Tag)

                    Else

                        loFila = drs(0)

                    End If

                    ' Starts from the template for each item, so one item's replacements never
                    ' leak into the next. Each slot that splits on "|" into two or more parts
                    ' replaces every occurrence of the first part with the second, and any further
                    ' parts are ignored. Accents are then removed and the result is formatted as
                    ' text.
                    lsItemMessage = ls
                    For Each lsActDoc As String In CType(ln.SubItems(2).Tag, String())
                        ls2 = Split(lsActDoc, "|")
                        If ls2.Length > 1 Then
                            lsItemMessage = lsItemMessage.Replace(ls2(0), ls2(1))
                        End If
                    Next

                    lsItemMessage = AppGlobals.Functions.Formato(AppGlobals.Functions.QuitarAcento(lsItemMessage), tvTipoCampo.tvtTexto, 0, True, False)

                    ' Splits the joined phone numbers on each character of the separator. An item
                    ' with several numbers sends to all of them in one SmsSender call.
                    Dim ValoresRef As String() = ln.SubItems(2).Text.Split(StringDecoder.GetString(-943695554).ToCharArray)

                    ' The SmsSender constructor runs here on the UI thread and opens its
                    ' connection before the worker starts. Only RunSend runs on the worker thread.
                    Me._sender = New SmsSender(Me, Me._currentLine.Empresa, ValoresRef, lsItemMessage)
                    Me.Worker.RunWorkerAsync(Me._sender)

                    _sendResult = String.Empty
                    ' Waits without freezing the window. Each pass sleeps PollIntervalMs and then
                    ' runs DoEvents, which lets RunWorkerCompleted run on this thread and fill
                    ' _sendResult. The loop ends when that value is no longer empty.
                    While Me._sendResult = String.Empty
                        Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        System.Windows.Forms.Application.DoEvents()
                    End While

                    ' A result that starts with the success text from StringDecoder marks the step
                    ' correct and sets status 2. Any other result marks the step failed, leaves
                    ' status 1 so a later run retries it, and clears _allSent.
                    If Me._sendResult.StartsWith(StringDecoder.GetString(-943694203)) Then

                        loFila.Item(StringDecoder.GetString(-943717850)) = flEstadoPaso.faCorrecto
                        ln.ImageKey = StringDecoder.GetString(-943561842)
                        ln.SubItems(1).Tag = 2
                    Else

                        loFila.Item(StringDecoder.GetString(-943717850)) = flEstadoPaso.faError
                        ln.ImageKey = StringDecoder.GetString(-943572164)
                        Me._allSent = False

                    End If

                    ' Records the current user in two columns, the phones from SubItems(2), the
                    ' contacts from SubItems(1), the user's name, and the result from its seventh
                    ' character on. For the result "Error: no phone number has a valid format."
                    ' the stored text is " no phone number has a valid format.".
                    loFila.Item(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                    loFila.Item(StringDecoder.GetString(-943714849)) = ln.SubItems(2).Text
                    loFila.Item(StringDecoder.GetString(-943714839)) = ln.SubItems(1).Text
                    loFila.Item(StringDecoder.GetString(-943703060)) = LicenseManager.CurrentUser.ID
                    loFila.Item(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                    loFila.Item(StringDecoder.GetString(-943715876)) = Me._sendResult.Substring(6)

                    ' Items built by PopulateItems have four subitems counting the text, so the
                    ' result replaces the comment shown in SubItems(3).
                    If ln.SubItems.Count < 3 Then
                        ln.SubItems.Add(Me._sendResult.Substring(6))
                    Else
                        ln.SubItems(3).Text = Me._sendResult.Substring(6)
                    End If

                    ' Disposing the sender disposes its connection before the next item creates a
                    ' new sender and connection.
                    Me._sender.Dispose()

                End If
            Next

        End Using

        If Not Me._allSent Then
            AppGlobals.Functions.BotonVisible(Me.grOpcionesVentana, "RECUPERAR", True, False)
        End If

        ' After all items, the batch is passed to Guardar under lsGuid before ProcessFinished is
        ' raised. The event gets 1 when no attempted send failed, including a run with nothing to
        ' send, and 0 otherwise. Implicit transactions are switched back on afterwards with a SET
        ' IMPLICIT_TRANSACTIONS statement.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        AppGlobals.Connection.Guardar(lsGuid, True)
        RaiseEvent ProcessFinished(CByte(IIf(Me._allSent, 1, 0)), flEstadoPaso.faCorrecto, arg, True)
        AppGlobals.Connection.Ejecutar("SET IMPLICIT_TRANSACTIONS ON", False)


    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. PostSmsToRecipients catches the exceptions raised in its send
    ''' loop and returns their message, so DoWork ends with a string in Result.
    ''' </summary>
    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        e.Result = CType(e.Argument, SmsSender).RunSend()
    End Sub

    ''' <summary>
    ''' Raised on the thread that started the worker once DoWork ends. It runs during the DoEvents
    ''' calls of the polling loop and ends that loop by setting _sendResult.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        Me._sendResult = CStr(e.Result)
    End Sub

    ''' <summary>
    ''' Carries one message and its phone numbers to the HTTP service. It opens a database
    ''' connection in its constructor and disposes it in Dispose. SendPendingMessages creates one
    ''' sender per item and disposes it after recording the result.
    ''' </summary>
    Friend NotInheritable Class SmsSender
        Implements IDisposable

        Private _owner As WorkflowLineControl
        Private _phoneNumbers As String()
        Private _message As String
        Private _companyId As Long
        Private _connection As DrataLor.clsConexion
        Private disposedValue As Boolean = False        ' To detect redundant calls

        Public Sub New(ByVal owner As WorkflowLineControl, ByVal companyId As Long, ByVal phoneNumbers As String(), ByVal message As String)
            Me._owner = owner
            Me._message = message
            Me._companyId = companyId
            Me._phoneNumbers = phoneNumbers

            ' Opens a separate connection to a fixed server and database. When Conectar returns 3,
            ' the license number and edition are applied through Seguridad.
            Me._connection = New DrataLor.clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)

            Me._connection.Iniciar("203.0.113.11\SQLINSTANCE01", "dratalor")
            If Me._connection.Conectar(False, False) = 3 Then
                Me._connection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
            End If

        End Sub

        ''' <summary>
        ''' Sends the stored numbers and message through the shared PostSmsToRecipients and returns
        ''' its result string unchanged.
        ''' </summary>
        Public Function RunSend() As String

            Return SmsSender.PostSmsToRecipients(Me._phoneNumbers, Me._message)

        End Function

        ''' <summary>
        ''' Posts one JSON message per valid number and returns one string. On success it is the
        ''' success text from StringDecoder followed by every raw response joined with " *** ". When
        ''' the service reports an error, it is the service's code and message. When an exception
        ''' occurs, it is the exception message. With two valid numbers, the success result is the
        ''' prefix, the first response, " *** " and the second response.
        ''' </summary>
        Friend Shared Function PostSmsToRecipients(ByVal phoneNumbers As String(), ByVal message As String) As String

            Dim ls As String
            Dim lsS As String

            Dim lsApId As String = "YOUR_APP_ID"
            Dim lsSKey As String = "YOUR_SECRET_KEY"

            ' The app id and key are joined with a separator, encoded as ASCII and converted to
            ' Base64. The result is sent on every request as an HTTP Basic Authorization header.
            Dim lsConcate As String = lsApId & StringDecoder.GetString(-943684236) & lsSKey

            Dim objHbyt As Byte() = System.Text.Encoding.ASCII.GetBytes(lsConcate)
            Dim lsBase64 As String = Convert.ToBase64String(objHbyt)

            Dim lsTx As New List(Of String)

            Try
                For Each lsS In phoneNumbers

                    ' Ten-character numbers get "52" in front, so "5512345678" becomes
                    ' "525512345678". A number passes only when it starts with "52" and is numeric
                    ' after every "52" in it is removed. "525512345678" leaves "5512345678" and
                    ' passes, while "5252" leaves an empty string, which IsNumeric rejects.
                    lsS = lsS.Trim
                    If lsS.Length = 10 Then
                        lsS = "52" & lsS
                    End If
                    If lsS.StartsWith("52") AndAlso IsNumeric(lsS.Replace("52", "")) Then

                        Dim objTextMsg As New JsonHelper2.SmsMessage()

                        objTextMsg.to_number = lsS
                        objTextMsg.message = message

                        ' Each valid number gets its own POST with a JSON body and a 60-second
                        ' timeout.
                        Dim webRequest As System.Net.WebRequest = System.Net.WebRequest.Create("https://push.sitmed.com/sitmedtxmsgsvc/services/v5/text_messages")
                        webRequest.Method = "POST"

                        webRequest.Headers.Add("Authorization", "Basic " & lsBase64)

                        webRequest.ContentType = "application/json"
                        webRequest.Timeout = 60000

                        Dim byteData() As Byte = System.Text.Encoding.UTF8.GetBytes(JsonHelper2.ToJson(objTextMsg))

                        Using reqStream As System.IO.Stream = webRequest.GetRequestStream()
                            reqStream.Write(byteData, 0, byteData.Length)
                        End Using

                        ' GetResponse throws a WebException for HTTP error statuses, and the Catch
                        ' below turns it into the returned message. Any other non-OK status that
                        ' reaches the check throws an exception carrying its description.
                        Using objResponse As System.Net.HttpWebResponse = DirectCast(webRequest.GetResponse(), System.Net.HttpWebResponse)
                            Using objStream As New System.IO.StreamReader(objResponse.GetResponseStream)
                                If objResponse.StatusCode = System.Net.HttpStatusCode.OK Then

                                    ' Any "[Object{" in the reply is rewritten to "[{" before
                                    ' parsing, so the text reads as a JSON array.
                                    Dim json As String = objStream.ReadToEnd().Replace("[Object{", "[{")

                                    Dim objTextMsgD As JsonHelper2.PhoneLookupResult = JsonHelper2.PhoneLookupResult.FromJson(json)

                                    ' An error reported by the service returns at once with its
                                    ' code and message. Later numbers are not sent, numbers before
                                    ' it have already been sent, and the whole call counts as
                                    ' failed.
                                    If objTextMsgD.errorStatus Then
                                        Return objTextMsgD.code & StringDecoder.GetString(-943684236) & objTextMsgD.message
                                    End If

                                    lsTx.Add(json)

                                Else
                                    Throw New Exception(objResponse.StatusDescription)
                                End If
                            End Using
                        End Using
                    End If

                Next

                ' Numbers that fail the format checks are skipped without notice. An array with no
                ' valid number ends in an error and does not count as sent.
                If lsTx.Count = 0 Then
                    Throw New Exception("Error: no phone number has a valid format.")
                End If
                ' Success is reported only when the loop ends with at least one response, and
                ' every response body is kept in the result.
                ls = StringDecoder.GetString(-943694203) & Join(lsTx.ToArray, " *** ")

            Catch objEx As System.Exception
                ' An exception at any number ends the loop, and its message becomes the result, so
                ' the remaining numbers are not tried.
                ls = objEx.Message
            End Try

            Return ls

        End Function

        ' IDisposable
        Protected Sub ReleaseResources(ByVal disposing As Boolean)

            ' The flag makes the connection get disposed at most once, however often Dispose is
            ' called. The flag is also set when disposing is False.
            If Not Me.disposedValue Then
                If disposing Then
                    Me._connection.Dispose()
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    Public Delegate Sub StatusChangedHandler(ByVal loaded As Boolean)
    ''' <summary>
    ''' SendPendingMessages raises this event with 1 or 0 taken from _allSent, faCorrecto, the
    ''' server time the run started with, and True.
    ''' </summary>
    Public Delegate Sub ProcessFinishedHandler(ByVal result As Byte, ByRef status As DrataLor.Estructuras.flEstadoPaso, ByVal serverTime As Date, ByVal completed As Boolean)

End Class
