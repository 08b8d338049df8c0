''' <summary>
''' Lists either trace queues or servers in a checkbox list view and turns ticks and unticks into
''' database changes on the queue, user, token and server tables. Configure builds the command list
''' and fills the view once. ExecuteCommand routes each command string to a reload, to opening the
''' token form, or to a server reset. The ItemCheck handler is attached only while the list has
''' focus, and LoadItems detaches it for the length of a reload. As a result, ticks set by code
''' while rows are rebuilt never reach OnListItemCheck and never run its deletes.
''' </summary>
Public NotInheritable Class ItemsForm
    Inherits BaseForm
#Region " Propiedades "
    ''' <summary>
    ''' Records whether OnListItemCheck is currently attached, so LoadItems can detach it and then
    ''' restore the same state afterwards.
    ''' </summary>
    Private itemCheckHooked As Boolean = False
#End Region
    Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Configure(ByVal forceReload As Boolean, ByVal parentItemId As Long, ByVal itemId As Long, ByVal relatedId As Long, ByVal objectKind As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(forceReload, parentItemId, itemId, relatedId, objectKind)
        ' The list is rebuilt on a forced reload or on the first call; later calls with
        ' forceReload False leave the existing rows alone.
        If forceReload Or Not Me.IsLoaded Then
            ' These five names are the action strings that ExecuteCommand matches.
            Me.InitializeList("NumeroTokens", "NumeroUsuarios", "RecuperarServidor", "Colas", "Usuarios")
            ' The first load shows queues, not servers.
            Me.LoadItems(False)
            Me.UpdateControls()
            Me.IsLoaded = True
            Me.ItemListView.CheckBoxes = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing runs once the form is disposed.
    ''' </summary>
    Protected Overrides Sub ExecuteCommand(ByVal action As String)
        If Me.IsDisposed Then Exit Sub
        Dim serverId As Long
        Dim serverTable As DataTable
        Select Case action
            Case "NumeroTokens"
                Me.OpenTokensForm(True)
            Case "NumeroUsuarios"
                Me.OpenTokensForm(False)
            Case "RecuperarServidor"
                serverId = Me.GetSelectedItemId(False, True)
                ' The reset only runs for a selected id above zero.
                If serverId > 0 Then
                    ' Rows(0) is read without a count check, so the selected ServerID must exist
                    ' in Servidores.
                    serverTable = FormManager.Connection.Consultar("SELECT * FROM Servidores WHERE ServerID=" & CStr(serverId), True)
                    Try
                        ' A server with estado 2 is not reset; message 2 of GL_926 is shown
                        ' instead. The Finally block still disposes the table on this early exit.
                        If CByte(serverTable.Rows(0).Item("estado")) = 2 Then
                            Dim oIdioma As DrataLor.clsIdiomas = FormManager.Languages
                            Dim IdiomaMsg As String = Me.ScreenName
                            Dim IDMensaje As String = "GL_926"
                            Dim Resto As String = String.Empty
                            MsgBox(oIdioma.MensajePantallaReferencia(IdiomaMsg, IDMensaje, 2, Resto), MsgBoxStyle.Information, "Recuperación de usuario")
                            Exit Sub
                        End If
                    Finally
                        If Not serverTable Is Nothing Then serverTable.Dispose()
                    End Try
                    Me.GetSelectedItemId(True, False)
                    ' The reset clears the server's tokens, zeroes the token count of its users,
                    ' and then rewrites the server row's Usuarios and Tokens columns.
                    FormManager.Connection.Ejecutar("DELETE FROM Tokens WHERE servidor=" & CStr(serverId) & StringResolver.Decode(-2072618526), False)
                    FormManager.Connection.Ejecutar("UPDATE Usuarios SET Tokens= 0 WHERE servidor=" & CStr(serverId), False)
                    FormManager.Connection.Ejecutar("UPDATE Servidores SET Usuarios=" & CStr(serverId) & ",Tokens=" & CStr(12) & " WHERE ServerID=" & CStr(serverId), False)
                End If
            Case "Colas"
                Me.LoadItems(False)
            Case "Usuarios"
                Me.LoadItems(True)
        End Select
    End Sub
    ''' <summary>
    ''' The parameter picks the row source: True gives one row per server, and False gives one row
    ''' per trace queue.
    ''' </summary>
    Private Sub LoadItems(ByVal includeServers As Boolean)
        ' Detaching first keeps the Checked values set during the rebuild from firing the deletes
        ' in OnListItemCheck.
        If itemCheckHooked Then RemoveHandler Me.ItemListView.ItemCheck, AddressOf Me.OnListItemCheck
        Me.BeginListUpdate(True)
        If includeServers Then
            Dim serverTable As DataTable = FormManager.Connection.Consultar("SELECT ServerID, Servidor,Estado,(SELECT count(ColasEnTraza.ServerID) FROM ColasEnTraza WHERE ColasEnTraza.ServerID= Servidores.ServerID)as NumColas FROM Servidores ORDER BY Servidor", True)
            Try
                For Each serverRow As DataRow In serverTable.Rows
                    ' The " <Servidor>" suffix is how OnListItemCheck later recognises a server
                    ' row.
                    Dim itemText As String = SessionManager.DecodeText(CStr(serverRow.Item("Servidor"))) & " <Servidor>"
                    ' A server row starts ticked when its estado is 1 or 2, and unticked when it
                    ' is 0 or any other value.
                    Me.AddListItem(CLng(serverRow.Item("ServerID")), itemText, SessionManager.DecodeText(CStr(serverRow.Item("Servidor"))), String.Empty, CByte(serverRow.Item("estado")) = 1 Or CByte(serverRow.Item("estado")) = 2, False, String.Empty)
                Next
            Finally
                If Not serverTable Is Nothing Then serverTable.Dispose()
            End Try
        Else
            ' The LEFT JOIN keeps queues with no matching server, so their Servidor and Estado
            ' columns come back empty.
            Dim queueTable As DataTable = FormManager.Connection.Consultar("SELECT ColasEnTraza.*, Servidores.ServerID,Servidores.Servidor,Servidores.Estado FROM ColasEnTraza LEFT JOIN Servidores ON ColasEnTraza.ServerID=Servidores.ServerID ORDER BY ColasEnTraza.Cola", True)
            Try
                For Each queueRow As DataRow In queueTable.Rows
                    Dim itemText As String = SessionManager.DecodeText(CStr(queueRow.Item("Cola")))
                    ' The Tag keeps the server id that the server commands read; the Name carries the
                    ' queue id that unticking the row acts on.
                    With Me.AddListItem(CLng(queueRow.Item("ServerID")), itemText, SessionManager.DecodeText(CStr(queueRow.Item("Servidor"))), String.Empty, False, String.Empty, String.Empty)
                        ' Here the tick follows the joined server's estado, not any column of the
                        ' queue itself.
                        .Checked = CByte(queueRow.Item("estado")) = 1 Or CByte(queueRow.Item("estado")) = 2
                        .Name = CStr(CLng(queueRow.Item("Colaid")))
                    End With
                Next
            Finally
                If Not queueTable Is Nothing Then queueTable.Dispose()
            End Try
        End If
        Me.EndListUpdate(False)
        ' The handler is reattached only if it was attached before; otherwise the next GotFocus
        ' attaches it.
        If itemCheckHooked Then AddHandler Me.ItemListView.ItemCheck, AddressOf Me.OnListItemCheck
    End Sub
    ''' <summary>
    ''' Returns eight characters. The first comes from firstChars, and the other seven come only
    ''' from ".", "," and ":", picked with Rnd. For example, Rnd returning 0.5 on the first pass
    ''' gives Int(73*0.5)=36, which is the character at index 36.
    ''' </summary>
    Friend Shared Function GenerateRandomCode() As String
        Dim position, counter As Integer
        Dim firstChars As String = "!#$%&()*0123456789=?abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ"
        Dim otherChars As String = ".,:"
        GenerateRandomCode = String.Empty
        For counter = 1 To 8
            position = 0
            If counter = 1 Then
                ' Int of Length*Rnd stays in 0..Length-1 because Rnd is below 1, so Substring
                ' never runs past the end.
                position = CInt(Int(firstChars.Length * Rnd()))
                GenerateRandomCode &= firstChars.Substring(position, 1)
            Else
                position = CInt(Int(otherChars.Length * Rnd()))
                GenerateRandomCode &= otherChars.Substring(position, 1)
            End If
        Next
    End Function

    ''' <summary>
    ''' Editing always opens the existing selection, never a new record.
    ''' </summary>
    Protected Overrides Sub EditSelectedItem()
        Me.OpenTokensForm(False)
    End Sub
    ''' <summary>
    ''' With isNew True the form opens with id 0. Otherwise the selected id is used, but only if it
    ''' is non-zero and its server's estado is not 0; with estado 0, message 4 is shown and nothing
    ''' opens.
    ''' </summary>
    Private Sub OpenTokensForm(ByVal isNew As Boolean)
        Dim itemId As Long
        If Not isNew Then
            itemId = FormManager.Functions.ItemID(Me.ItemListView)
            If itemId = 0 Then Exit Sub
            Using serverTable As DataTable = FormManager.Connection.Consultar("SELECT * FROM Servidores WHERE ServerID=" & CStr(itemId), True)
                If CByte(serverTable.Rows(0).Item("estado")) = 0 Then
                    Dim oIdioma As DrataLor.clsIdiomas = FormManager.Languages
                    Dim IdiomaMsg As String = Me.ScreenName
                    Dim IDMensaje As String = "GL_926"
                    Dim Resto As String = String.Empty
                    MsgBox(oIdioma.MensajePantallaReferencia(IdiomaMsg, IDMensaje, 4, Resto), MsgBoxStyle.Information, "Recuperación de usuario")
                    Exit Sub
                End If
            End Using
        Else
            itemId = 0
        End If
        ' AddListItem is passed as the refresh callback, so the opened form can add rows straight
        ' to this list.
        FormManager.OpenOrFocusForm("fila.tokens", Me.RecordId, itemId, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), 0, 0, Me.ObjectType, Nothing)
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return "mntto_concurrencia"
        End Get
    End Property

    ''' <summary>
    ''' Acts only on clicks in the leftmost 22 pixels of the list, which is taken as the checkbox
    ''' column. Any other click puts the old state back.
    ''' </summary>
    Private Sub OnListItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Dim queueTable As DataTable
        Dim serverTable As DataTable
        Dim serverTime As DateTime
        Dim queueTime As DateTime
        Dim itemId As Long
        ' PointToClient converts the screen cursor position into list coordinates. The check reads
        ' where the mouse is now, not where the event started.
        Dim clickX As Integer = CType(sender, ListView).PointToClient(Cursor.Position).X
        If clickX > 22 Then
            e.NewValue = e.CurrentValue
            Exit Sub
        End If
        ' A row whose Tag is 1 can never be unticked. Because of this early exit, the test on the
        ' next branch is always true.
        If CLng(Me.ItemListView.Items(e.Index).Tag) = 1 Then
            e.NewValue = CheckState.Checked
            Exit Sub
        End If
        itemId = CLng(Me.ItemListView.Items(e.Index).Tag)
        If itemId <> 1 Then
            ' Ticking asks for confirmation when the server's estado is 0; answering No cancels
            ' the tick. Otherwise the server's queue rows are deleted.
            If e.NewValue = CheckState.Checked Then
                serverTable = FormManager.Connection.Consultar("SELECT * FROM Servidores WHERE ServerID=" & CStr(itemId), True)
                Try
                    If CByte(serverTable.Rows(0).Item("estado")) = 0 Then
                        Dim oIdioma As DrataLor.clsIdiomas = FormManager.Languages
                        Dim IdiomaMsg As String = Me.ScreenName
                        Dim IDMensaje As String = "GL_926"
                        Dim Resto As String = String.Empty
                        FormManager.LastMessageResult = MsgBox(oIdioma.MensajePantallaReferencia(IdiomaMsg, IDMensaje, 5, Resto), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Recuperación de usuario")
                        If FormManager.LastMessageResult = MsgBoxResult.No Then
                            e.NewValue = e.CurrentValue
                            Exit Sub
                        End If
                    End If
                Finally
                    If Not serverTable Is Nothing Then serverTable.Dispose()
                End Try
                FormManager.Connection.Ejecutar("DELETE FROM ColasEnTraza WHERE ServerID=" & CStr(itemId) & StringResolver.Decode(-2072618526), False)
            Else
                ' Unticking uses the row's Name, which holds a queue id. Only queue rows set Name,
                ' so unticking a server row reads a Name it never received.
                itemId = CLng(Me.ItemListView.Items(e.Index).Name)
                queueTable = FormManager.Connection.Consultar("SELECT ServerID, Cola FROM ColasEnTraza WHERE Colaid=" & CStr(itemId), True)
                Try
                    If queueTable.Rows.Count > 0 Then
                        serverTime = FormManager.Connection.HoraServidor()
                        queueTime = CDate(queueTable.Rows(0).Item("Cola"))
                        ' The window is strict on both sides. For example, with the queue at
                        ' 10:00:00 and the server clock at 10:00:20 the difference is 20, so the
                        ' user is asked. At 10:00:30 or 09:59:30 nobody is asked.
                        If DateDiff(DateInterval.Second, queueTime, serverTime) < 30 And DateDiff(DateInterval.Second, queueTime, serverTime) > -30 Then
                            Dim oIdioma As DrataLor.clsIdiomas = FormManager.Languages
                            Dim IdiomaMsg As String = Me.ScreenName
                            Dim IDMensaje As String = "GL_926"
                            Dim Resto As String = String.Empty
                            FormManager.LastMessageResult = MsgBox(oIdioma.MensajePantallaReferencia(IdiomaMsg, IDMensaje, 3, Resto), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Recuperación de usuario")
                            If FormManager.LastMessageResult = MsgBoxResult.Yes Then
                                FormManager.Connection.Ejecutar("DELETE FROM Usuarios WHERE Colaid=" & CStr(itemId), False)
                            End If
                        End If
                    End If
                Finally
                    If Not queueTable Is Nothing Then queueTable.Dispose()
                End Try
                ' The queue row is deleted whatever the answer above, including when no queue row
                ' was found.
                FormManager.Connection.Ejecutar("DELETE FROM ColasEnTraza WHERE Colaid=" & CStr(itemId) & StringResolver.Decode(-2072618526), False)
            End If
        End If
        ' Server rows are removed after they change state. BeginInvoke delays the removal until
        ' this event returns, so e.Index and the item stay valid while the ListView finishes the
        ' check.
        If Me.ItemListView.Items(e.Index).Text.Contains(" <Servidor>") Then Me.BeginInvoke(New Action(Of ListViewItem)(AddressOf Me.RemoveListItem), Me.ItemListView.Items(e.Index))
    End Sub

    Private Sub RemoveListItem(ByVal item As ListViewItem)
        item.Remove()
    End Sub


    ''' <summary>
    ''' Checking is live only while the list has focus. Focus arriving also turns on the deletes
    ''' above.
    ''' </summary>
    Private Sub ItemListView_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemListView.GotFocus
        AddHandler Me.ItemListView.ItemCheck, AddressOf Me.OnListItemCheck
        itemCheckHooked = True
    End Sub

    Private Sub ItemListView_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemListView.LostFocus
        RemoveHandler Me.ItemListView.ItemCheck, AddressOf Me.OnListItemCheck
        itemCheckHooked = False
    End Sub

End Class
