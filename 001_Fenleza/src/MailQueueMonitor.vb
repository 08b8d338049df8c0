Partial Public NotInheritable Class MailQueueMonitor
    Implements System.IDisposable

    ''' <summary>
    '''   Controla si el método Dispose ya fue ejecutado
    ''' </summary>
    ''' <remarks></remarks>
    Private disposedValue As Boolean = False

    ''' <summary>
    '''   Timer que inicia un Nuevo Envío
    ''' </summary>
    ''' <remarks></remarks>
    Private checkTimer As System.Windows.Forms.Timer

    ''' <summary>
    '''   Timer que controla la duración del Envío
    ''' </summary>
    ''' <remarks></remarks>
    Private sendTimer As System.Windows.Forms.Timer

    ''' <summary>
    '''   Hilo secundario que controla el inicio de un Envío
    ''' </summary>
    ''' <remarks></remarks>
    Private sendWorker As System.ComponentModel.BackgroundWorker

    ''' <summary>
    '''   Cola de Mensaje para ser Enviados
    ''' </summary>
    ''' <remarks></remarks>
    Private mailQueue As Microsoft.VisualBasic.Collection

    ''' <summary>
    '''   Conexión a la BD
    ''' </summary>
    ''' <remarks></remarks>
    Private dbConnection As DrataLor.clsConexion

    ''' <summary>
    '''   Ciclos sin mensajes en cola
    ''' </summary>
    ''' <remarks></remarks>
    Private idleTicks As Integer = 0

    ''' <summary>
    '''   Clave del Mensaje en Envío
    ''' </summary>
    ''' <remarks></remarks>
    Private sendingKey As String

    ''' <summary>
    '''   Inicializa una Instancia
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Initialize()
        ' Creamos los controles y eventos
        mailQueue = New Microsoft.VisualBasic.Collection

        ' Iniciamos el control Timer que inicia los mensajes
        checkTimer = New System.Windows.Forms.Timer
        checkTimer.Interval = 1000
        checkTimer.Start()
        AddHandler checkTimer.Tick, AddressOf CheckTimer_Tick

        ' Preparamos el Timer que controla la duración del Envío del Correo
        sendTimer = New System.Windows.Forms.Timer
        ' While the queue has items, this polls as often as the message loop allows. It is started
        ' only when there is work.
        sendTimer.Interval = 1
        sendTimer.Stop()
        AddHandler sendTimer.Tick, AddressOf SendTimer_Tick

        ' Configuramos el componente BackgroundWorker
        sendWorker = New System.ComponentModel.BackgroundWorker
        ' DoWork never checks CancellationPending, so Dispose waits for the current Send to finish
        ' rather than interrupting it.
        sendWorker.WorkerSupportsCancellation = True
        AddHandler sendWorker.DoWork, AddressOf SendWorker_DoWork
        AddHandler sendWorker.RunWorkerCompleted, AddressOf SendWorker_RunWorkerCompleted

        ' Obtenemos los correos en cola
        RefreshQueue()
    End Sub

    ''' <summary>
    '''   Inicializa la Conexión a la BD
    ''' </summary>
    ''' <returns>True si se ha establecido la conexión</returns>
    ''' <remarks></remarks>
    Friend Function EnsureConnection() As Boolean
        ' Disconnect runs before a new connection replaces one that is missing or not open.
        If dbConnection Is Nothing OrElse dbConnection.EstadoConexion <> ConnectionState.Open Then
            Disconnect()

            ' Configuramos la conexión
            dbConnection = New DrataLor.clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
            dbConnection.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))

            ' Only a return of 3 from Conectar counts as connected. Any other value returns False,
            ' and the next tick tries again.
            If dbConnection.Conectar(False, False) = 3 Then
                AddHandler dbConnection.Finalizar, AddressOf CloseConnection

                ' Especificamos el Usuario con el que se va a ejecutar
                dbConnection.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)

                Return True
            End If

            Return False
        Else
            If dbConnection.EstadoConexion = ConnectionState.Open Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    '''   Desconecta la Conexión indicada
    ''' </summary>
    ''' <remarks></remarks>
    ''' <summary>Closes and releases the monitor's own connection, when it has one.</summary>
    Private Sub Disconnect()
        If dbConnection Is Nothing Then Return
        RemoveHandler dbConnection.Finalizar, AddressOf CloseConnection
        CloseConnection(dbConnection)
        dbConnection.Dispose()
        dbConnection = Nothing
    End Sub

    Public Sub CloseConnection(ByVal connection As DrataLor.clsConexion)
        ' Errors are swallowed so this Finalizar handler never throws.
        Try
            ' Desconectamos
            connection.Desconectar()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    '''   Verifica si hay nuevos Mensajes a Enviar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        If Not AppGlobals.IsClosing Or Not AppGlobals.MainForm.IsLoaded Then Exit Sub

        ' Verificamos que no esté en ejecución
        If mailQueue.Count = 0 Then
            ' Detenemos la Conexión
            Disconnect()

            ' Detenemos la verificación de duración de Envío
            sendTimer.Stop()

            ' At one tick per 1000 ms, 300 idle ticks re-query the database about every five
            ' minutes even when nothing was queued.
            idleTicks += 1
            If idleTicks >= 300 Then
                ' Restablecemos el contador
                idleTicks = 0

                ' Volvemos a consultar la cola por Seguridad
                RefreshQueue()
            End If
        Else
            ' Verificamos que haya conexión con la BD
            If EnsureConnection() Then
                ' Iniciamos la verificación de duración de Envío
                sendTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    '''   Controla la duración del Envío del Correo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        If Not AppGlobals.IsClosing Or Not AppGlobals.MainForm.IsLoaded Then Exit Sub

        ' Controlamos que hayan elementos en Cola
        If mailQueue.Count > 0 And Not sendWorker.IsBusy Then
            ' Iniciamos un Nuevo Envío
            Dim nextItem As MailQueueItem = DirectCast(mailQueue(mailQueue.Count), MailQueueItem)
            sendingKey = CStr(nextItem.MailKey)
            sendWorker.RunWorkerAsync(New MailQueueWorker(Me, nextItem))
        Else
            ' Verificamos si hubo correos que se envió
            If mailQueue.Count = 0 Then
                ' sendTimer is stopped just below, so the completion notice is shown once each
                ' time the queue empties.
                If sendTimer.Enabled Then AppGlobals.ShowBalloonNotice(AppGlobals.Variables.MostrarNotificacion(StringDecoder.GetString(-943695282), 40), AppGlobals.Variables.MostrarNotificacion(StringDecoder.GetString(-943710376), 42))

                ' Detenemos la Conexión
                Disconnect()

                ' Detenemos la verificación de duración de Envío
                sendTimer.Stop()
            End If
        End If
    End Sub

    ''' <summary>
    '''   Obtiene los Correos en cola
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshQueue()
        Dim queued As MailQueueItem

        ' Marcamos los mensajes actuales como no verificados
        For Each queued In mailQueue
            queued.Sent = False
        Next queued

        Dim row As DataRow
        Dim html As DrataLor.ocxHTML
        Dim index As Integer
        Dim recipient As Integer
        Dim cachedHtml As DrataLor.ocxHTML
        Dim templates As New Microsoft.VisualBasic.Collection

        ' Enviamos Notificaciones pendientes
        With AppGlobals.Connection
            ' The numeric elements become their string form, so the user ID and the server time
            ' are embedded in the query text.
            Dim asSQL As String() = New String(10) _
            {
                StringDecoder.GetString(-943701366),
                23,
                StringDecoder.GetString(-943698545),
                2,
                StringDecoder.GetString(-943698921),
                LicenseManager.CurrentUser.ID,
                StringDecoder.GetString(-943698850),
                4,
                StringDecoder.GetString(-943695800),
                AppGlobals.Functions.FechaMySQL(AppGlobals.Connection.HoraServidor, True),
                StringDecoder.GetString(-943698832)
            }

            Using pending As DataTable = .Consultar(String.Concat(asSQL), True)
                If pending.Rows.Count > 0 Then
                    Dim bodyHtml As String = String.Empty
                    Dim bodyText As String = String.Empty
                    Dim currentTemplate As Long = 0

                    ' Agrega los registros al Control de estados
                    For Each row In pending.Rows
                        ' Rows are keyed by the mail key as text. A key already queued is updated
                        ' instead of added, because Collection.Add throws on a duplicate key.
                        If Not mailQueue.Contains(CStr(row(StringDecoder.GetString(-943698768)))) Then
                            ' Obtenemos el contenido de la plantilla
                            If Not templates.Contains(CStr(row(StringDecoder.GetString(-943717056)))) Then
                                currentTemplate = CLng(row(StringDecoder.GetString(-943717056)))
                                Using templateTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943698747) & CLng(row(StringDecoder.GetString(-943717056))), True)
                                    html = New DrataLor.ocxHTML
                                    Dim browser As New System.Windows.Forms.WebBrowser
                                    html.Cargar(CType(12, DrataLor.Estructuras.dcTipoObjeto))
                                    html.PanelHTMLWeb.Controls.Add(browser)
                                    html.ObjetoHTMLWeb = browser
                                    html.TipoMensaje = CByte(row(StringDecoder.GetString(-943714825)))
                                    If html.TipoMensaje = 1 Then
                                        html.ContenidoBin(1) = CType(templateTable.Rows(0)(StringDecoder.GetString(-943716409)), Byte())
                                        bodyHtml = html.MensajeHTML
                                        bodyText = html.MensajeTexto
                                    Else
                                        html.CodigoHTMLBin = CType(templateTable.Rows(0)(StringDecoder.GetString(-943716409)), Byte())
                                        bodyHtml = html.CodigoHTML(True, False)
                                        bodyText = html.CodigoHTML(True, True)
                                    End If
                                    templates.Add(html, CStr(row(StringDecoder.GetString(-943717056))))
                                End Using
                            ElseIf currentTemplate <> CLng(row(StringDecoder.GetString(-943717056))) Then
                                currentTemplate = CLng(row(StringDecoder.GetString(-943717056)))
                                cachedHtml = DirectCast(templates.Item(CStr(row(StringDecoder.GetString(-943717056)))), DrataLor.ocxHTML)
                                If cachedHtml.TipoMensaje = 1 Then
                                    bodyHtml = cachedHtml.MensajeHTML
                                    bodyText = cachedHtml.MensajeTexto
                                Else
                                    bodyHtml = cachedHtml.CodigoHTML(True, False)
                                    bodyText = cachedHtml.CodigoHTML(True, True)
                                End If
                                ' Only the local reference is dropped. The engine stays in
                                ' templates until the end of this method.
                                cachedHtml = Nothing
                            End If

                            ' Agrega el mensaje a la cola
                            Dim newItem As New MailQueueItem
                            With newItem
                                .RecordId = row(StringDecoder.GetString(-943698694))
                                .MailKey = row(StringDecoder.GetString(-943698768))
                                .BodyHtml = bodyHtml
                                .BodyText = bodyText
                                .Subject = row(StringDecoder.GetString(-943717442))
                                .TemplateId = row(StringDecoder.GetString(-943717296))

                                ' Up to six recipient slots per row. A slot is used only when its
                                ' status column is non-null and equals 11. The name column is
                                ' shared by all slots.
                                For recipient = 1 To 6
                                    If Not row.IsNull(StringDecoder.GetString(-943698700) & recipient) AndAlso CByte(row(StringDecoder.GetString(-943698700) & recipient)) = 11 Then
                                        .AddRecipient(LicenseManager.DecodeCipherText(row(StringDecoder.GetString(-943705571))), LicenseManager.DecodeCipherText(row(StringDecoder.GetString(-943698161) & recipient)))
                                    End If
                                Next recipient
                                .Sent = True
                            End With

                            mailQueue.Add(newItem, CStr(row(StringDecoder.GetString(-943698768))))
                        Else
                            ' Actualizamos el Control de Estados
                            With DirectCast(mailQueue.Item(CStr(row(StringDecoder.GetString(-943698768)))), MailQueueItem)
                                .Sent = True

                                ' Recipients are offered again on each refresh. AddRecipient drops
                                ' addresses already present, so the list does not grow.
                                For recipient = 1 To 6
                                    If Not row.IsNull(StringDecoder.GetString(-943698700) & recipient) AndAlso CByte(row(StringDecoder.GetString(-943698700) & recipient)) = 11 Then
                                        .AddRecipient(LicenseManager.DecodeCipherText(row(StringDecoder.GetString(-943705571))), LicenseManager.DecodeCipherText(row(StringDecoder.GetString(-943698161) & recipient)))
                                    End If
                                Next recipient
                            End With
                        End If
                    Next
                End If
            End Using
        End With

        ' Quitamos los Correos que se han Eliminado de la BD
        index = 1
        ' Removing shifts later items down one place, so index is stepped back to revisit the same
        ' position. For example, removing item 2 of 4 makes the old item 3 the new item 2.
        Do While index <= mailQueue.Count
            If Not DirectCast(mailQueue.Item(index), MailQueueItem).Sent Then
                mailQueue.Remove(index)
                index -= 1
            End If
            index += 1
        Loop

        ' With items pending and a connection, the notice is shown with the queue count in place
        ' of the placeholder.
        If mailQueue.Count = 0 Then
            ' Detenemos la Conexión
            Disconnect()
        Else
            ' Verificamos que haya conexión con la BD
            If EnsureConnection() Then
                ' Actualizamos la Notificación
                AppGlobals.ShowBalloonNotice(AppGlobals.Variables.MostrarNotificacion(StringDecoder.GetString(-943695282), 40), AppGlobals.Variables.MostrarNotificacion(StringDecoder.GetString(-943710376), 41).Replace(StringDecoder.GetString(-943704606), StringDecoder.GetString(-943718069) & CStr(mailQueue.Count) & StringDecoder.GetString(-943718069)))

                ' Iniciamos la verificación de duración de Envío
                sendTimer.Start()
            End If
        End If

        ' Desactivamos cada uno de los Motores
        Dim template As DrataLor.ocxHTML
        ' The engines can be disposed here because each queued item already holds its bodies as
        ' strings.
        For Each template In templates
            template.Dispose()
        Next template

        ' Limpiamos
        templates.Clear()
    End Sub

    Private Sub SendWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' This runs on a thread-pool thread. Send uses dbConnection from here; its item is
        ' removed from mailQueue when the work completes.
        e.Result = DirectCast(e.Argument, MailQueueWorker).Send()
    End Sub

    Private Sub SendWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Ya lo Procesamos (o falló), borramos de la cola
        If sendingKey IsNot Nothing AndAlso mailQueue.Contains(sendingKey) Then mailQueue.Remove(sendingKey)
        sendingKey = Nothing
    End Sub

#Region " IDisposable Support "

    Protected Sub Dispose(ByVal disposing As Boolean)
        ' Checking for a missing checkTimer also covers a monitor that was never initialized.
        ' disposedValue is set either way, so later calls do nothing.
        If Not Me.disposedValue AndAlso checkTimer IsNot Nothing Then
            ' Desconectamos Eventos
            RemoveHandler checkTimer.Tick, AddressOf CheckTimer_Tick

            ' Detenemos los timers
            checkTimer.Stop()
            checkTimer.Dispose() : checkTimer = Nothing
            RemoveHandler sendTimer.Tick, AddressOf SendTimer_Tick
            sendTimer.Stop()
            sendTimer.Dispose() : sendTimer = Nothing

            ' Detenemos el hilo
            sendWorker.CancelAsync()
            ' IsBusy clears only after the worker's completion is posted back to this thread.
            ' Pumping messages here lets that happen, so the loop can end when Dispose runs on the
            ' UI thread.
            Do While sendWorker.IsBusy
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            Loop

            ' Desconectamos Eventos
            RemoveHandler sendWorker.DoWork, AddressOf SendWorker_DoWork
            RemoveHandler sendWorker.RunWorkerCompleted, AddressOf SendWorker_RunWorkerCompleted
        End If

        Me.disposedValue = True
    End Sub

    ' Visual Basic agrega este código para implementar correctamente el modelo desechable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Ponga el código de limpieza en Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    ''' <summary>
    '''   Representa un dato del Control de Cola de Mensajes
    ''' </summary>
    ''' <remarks></remarks>
    Private NotInheritable Class MailQueueItem
        Inherits System.Object

        Public RecordId As Long

        Public BodyHtml As String
        Public BodyText As String

        Public Names() As String

        Public Addresses() As String

        Public Sent As Boolean = False

        Public MailKey As Long
        Public Subject As String
        Public TemplateId As Long

        Private recipientCount As Integer = 0

        Public Sub New()
            ' Starts with empty arrays rather than Nothing, so Addresses.Length and For Each work
            ' before any recipient is added.
            ReDim Names(-1)
            ReDim Addresses(-1)
        End Sub

        Public Sub AddRecipient(ByVal name As String, ByVal address As String)
            ' Empty addresses and exact duplicates (case-sensitive) are skipped, which keeps Names
            ' and Addresses parallel.
            If address.Length = 0 Then Exit Sub

            Dim existing As String
            For Each existing In Addresses
                If existing = address Then Exit Sub
            Next existing

            ' Both arrays grow by one together, so recipientCount always equals their length.
            ReDim Preserve Names(recipientCount)
            Names(recipientCount) = name

            ReDim Preserve Addresses(recipientCount)
            Addresses(recipientCount) = address

            recipientCount += 1
        End Sub

    End Class

    ''' <summary>
    '''   Representa un hilo de Proceso
    ''' </summary>
    ''' <remarks></remarks>
    Private NotInheritable Class MailQueueWorker
        Implements IDisposable

        Private Disposed As Boolean = False

        Private Mensaje As MailQueueItem
        Private Motor As MailQueueMonitor

        Public Sub New(ByVal Server As MailQueueMonitor, ByVal Mensaje As MailQueueItem)
            Me.Mensaje = Mensaje
            Me.Motor = Server
        End Sub

        Public Function Send() As String
            ' result starts as the success value, so the no-recipient and invalid-address paths
            ' also return it.
            Dim result As String = StringDecoder.GetString(-943694203)

            If Me.Mensaje.Addresses.Length > 0 Then
                ' Validamos que los Correos no tengan Caracteres Extraños
                Dim invalid As Boolean = False
                Dim addressList As String
                For Each addressList In Me.Mensaje.Addresses
                    ' Validamos varias direcciones de Correo
                    Dim parts As String()
                    ' An entry may hold several addresses. If any trimmed part fails the pattern,
                    ' the whole message is marked invalid and nothing is sent.
                    parts = Split(addressList, StringDecoder.GetString(-943695554))

                    ' Analizamos cada correo
                    Dim part As String
                    For Each part In parts
                        If Not (System.Text.RegularExpressions.Regex.IsMatch(part.Trim, StringDecoder.GetString(-943701164))) Then
                            invalid = True : Exit For
                        End If
                    Next part

                    If invalid Then Exit For
                Next addressList

                If invalid Then
                    Me.Motor.dbConnection.Ejecutar(StringDecoder.GetString(-943701045) & Me.Mensaje.MailKey & StringDecoder.GetString(-943703518), False)
                Else
                    ' A body containing the checked text is not sent and gets the same update as a
                    ' failed send.
                    If Not Me.Mensaje.BodyHtml.Contains(StringDecoder.GetString(-943701019)) Then
                        ' Enviamos el correo
                        result = AppGlobals.Functions.EnviarCorreoUnico(Me.Mensaje.TemplateId, Me.Mensaje.RecordId, Me.Mensaje.Addresses, Me.Mensaje.Names, Me.Mensaje.Subject, Me.Mensaje.BodyText, Me.Mensaje.BodyHtml, Me.Motor.dbConnection, False, False, True, Nothing, False, String.Empty)

                        If result = StringDecoder.GetString(-943694203) Then
                            ' Actualizamos el estado
                            Me.Motor.dbConnection.Ejecutar(StringDecoder.GetString(-943701492) & Me.Mensaje.MailKey & StringDecoder.GetString(-943703518), False)
                        Else
                            ' Actualizamos el error
                            Me.Motor.dbConnection.Ejecutar(StringDecoder.GetString(-943701466) & Me.Mensaje.MailKey & StringDecoder.GetString(-943703518), False)
                        End If
                    Else
                        Me.Motor.dbConnection.Ejecutar(StringDecoder.GetString(-943701466) & Me.Mensaje.MailKey & StringDecoder.GetString(-943703518), False)
                    End If
                End If
            Else
                ' A message with no addresses gets its own status update and is never sent.
                Me.Motor.dbConnection.Ejecutar(StringDecoder.GetString(-943701424) & Me.Mensaje.MailKey & StringDecoder.GetString(-943703518), False)
            End If

            Return result
        End Function

#Region " IDisposable Support "

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.Disposed Then
                ' Only the message reference is dropped. The monitor is not disposed here.
                Me.Mensaje = Nothing
            End If

            Me.Disposed = True
        End Sub

        ' Visual Basic agrega este código para implementar correctamente el modelo desechable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' No cambie este código. Ponga el código de limpieza en ReleaseResources(ByVal disposing As Boolean).
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Class
