' Turns a notification's object action into a screen, dialog or server command, and runs periodic
' checks on the connection and on other connected users. ProcessItemByKey looks up a navigation
' entry and passes its identifiers to ProcessObjectAction; a False result makes the control blink.
' ProcessObjectAction picks the action from the object type, and for most types first reads the
' notification's row by recordId. CheckConnectionOrExit and SyncConnectionRecords can end the
' whole process, while RefreshTrackedItems rebuilds the ActiveKeys collection against the server
' clock.
Imports DrataLor
Imports DrataLor.Extensiones

Partial Public NotInheritable Class WorkflowControl
    Inherits UserControl

    ''' <summary>
    ''' Passes the clicked control's Tag to HighlightNotification and then returns focus to this
    ''' control; sender must be a Control or the cast throws.
    ''' </summary>
    Private Sub HandleActionButtonClick(sender As Object, e As EventArgs)
        Me.HighlightNotification(CType(sender, Control).Tag)
        Me.Focus()
    End Sub

    Private Sub HandlePlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The key must exist in _activePanels and its value must be a NavigationEntry.
    ''' ProcessObjectAction returns False for types it handles directly and when the notification
    ''' row is gone, and either case makes the control blink.
    ''' </summary>
    Private Sub ProcessItemByKey(key As String)
        With CType(Me._activePanels(key), WorkflowControl.NavigationEntry)
            If Me.ProcessObjectAction(.WorkflowId, .RecordId, .ObjectType, .ObjectId, False) = False Then
                Me.ToggleBlink()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Types that need no notification lookup are handled in the outer Select and return False. All
    ''' other types first read the notification row for recordId, then open a screen chosen by
    ''' objectType and return True. customAction selects edit instead of query mode, shows a message
    ''' when the notification row is missing, and skips the future-date prompt.
    ''' </summary>
    Public Function ProcessObjectAction(workflowId As Long, recordId As Long, objectType As DrataLor.Estructuras.dcTipoObjeto, objectId As Long, customAction As Boolean) As Boolean
        ' Assigned only in the Case Else path, from the notification row, and read later by the
        ' two prompting branches.
        Dim datFechaNotificacion As Date
        Select Case objectType
            Case DrataLor.Estructuras.dcTipoObjeto.EliminarPermanentemente
                AppGlobals.MainForm.AbrirEliminacionDatos()
                Return False
            Case DrataLor.Estructuras.dcTipoObjeto.RequerimientoCompra
                AppGlobals.MainForm.MostrarRequerimientoCompra(workflowId)
                Return False
            ' Quality control configuration types take no action and still report False.
            Case DrataLor.Estructuras.dcTipoObjeto.ConfiguracionControlCalidad, Estructuras.dcTipoObjeto.SeccionConfiguracionControlCalidad, _
                 Estructuras.dcTipoObjeto.PropiedadConfiguracionControlCalidad
                Return False
            Case DrataLor.Estructuras.dcTipoObjeto.ExistenciaMinima
                AppGlobals.MainForm.MostrarExistenciaMinima(workflowId)
                Return False
            Case DrataLor.Estructuras.dcTipoObjeto.Informacion
                ' Issues a command built around recordId without reading any result, the same
                ' command used further down when a referenced object no longer exists.
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943573565) + CType(recordId, String) + _
                                               StringDecoder.GetString(-943703518), False)
                Me.ToggleBlink()
                Return False

            Case DrataLor.Estructuras.dcTipoObjeto.Partidas
                Me.PrintLinkedDocument(False, objectId)
                Return False
            Case Else
                ' Forms that accept a mode get Consulta by default, or Edicion when customAction
                ' is set; some branches pass bytAccionPersonalizada instead.
                Dim acVenta As Estructuras.dcTipoObjeto = Estructuras.dcTipoObjeto.Consulta
                If customAction = True Then
                    acVenta = Estructuras.dcTipoObjeto.Edicion
                End If
                Dim frmDest As frmDatos = Nothing
                ' A missing notification row ends the call with False, and the message is shown
                ' only for custom actions.
                Using aNotificacion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453232) + CType(recordId, String), True)
                    If aNotificacion.Rows.Count = 0 Then
                        If customAction = True Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        End If
                        Return False
                    Else
                        ' The first row's date column must hold a date; a DBNull here would make
                        ' the conversion throw.
                        datFechaNotificacion = CType(aNotificacion.Rows(0)(StringDecoder.GetString(-943717850)), Date)
                    End If
                End Using
                ' Set by any branch whose lookup of objectId returns no rows, which triggers the
                ' cleanup after the Select.
                Dim blArchivoBorrado As Boolean = False
                ' IIf returns an Object, so the 1 or 0 is converted to Byte on assignment.
                Dim bytAccionPersonalizada As Byte = IIf(customAction, 1, 0)
                Select Case objectType
                    Case Estructuras.dcTipoObjeto.Requisicion
                        ' A workflow line with a process whose template is RevisionCalidadVenta
                        ' and whose activity type is unspecified opens the template document in
                        ' acVenta mode. Any other line opens the activity form by objectId, and
                        ' that form is kept in frmDest for the postpone bar.
                        Dim oLineaFlujoTrabajo As New DrataLor.clsLineaFlujoTrabajo(objectId, AppGlobals.Connection)
                        If oLineaFlujoTrabajo.SinProceso = False AndAlso oLineaFlujoTrabajo.TipoDocumentoModelo = Estructuras.dcTipoObjeto.RevisionCalidadVenta And _
                           oLineaFlujoTrabajo.TipoActividad = Estructuras.acTipoActividad.SinEspecificar Then
                            AppGlobals.OpenFormByName(StringDecoder.GetString(-943663171), workflowId, oLineaFlujoTrabajo.IndiceDocumentoModelo, CInt(oLineaFlujoTrabajo.TipoDocumentoModelo), 0, 0, 0, acVenta, _
                                                      Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Else
                            frmDest = AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), workflowId, objectId, 0, 0, 0, bytAccionPersonalizada, Nothing, _
                                                                Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        End If
                    Case Estructuras.dcTipoObjeto.ActividadDocumento
                        ' The type column of the looked-up row decides the form. Requisicion opens
                        ' the activity form and keeps it, Consultor opens a different form without
                        ' keeping it, and other types open nothing.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943573616) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    Select Case CType(.Item(StringDecoder.GetString(-943717029)), Estructuras.dcTipoObjeto)
                                        Case Estructuras.dcTipoObjeto.Requisicion
                                            frmDest = AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), workflowId, .Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943652484)), 0, 0, _
                                                                                bytAccionPersonalizada, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                            ' The form returned here must be a frm_acActividad;
                                            ' recordId is stored in its _lastPosition.
                                            DirectCast(CObj(frmDest), frm_acActividad)._lastPosition = recordId
                                        Case Estructuras.dcTipoObjeto.Consultor
                                            AppGlobals.OpenFormByName(StringDecoder.GetString(-943664212), workflowId, .Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943717029)), .Item(StringDecoder.GetString(-943652484)), 0, 0, _
                                                                      Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                    End Select
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.Proyecto, Estructuras.dcTipoObjeto.SolicitudDocumento
                        ' The integer type column selects the screen: 0, 2 and 3 open one form
                        ' with five row values and acVenta, 11 opens the activity form and keeps
                        ' it, and any other value opens nothing.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453683) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    Select Case CType(.Item(StringDecoder.GetString(-943717029)), Integer)
                                        Case 0, 2, 3
                                            AppGlobals.OpenFormByName(StringDecoder.GetString(-943716584), workflowId, .Item(StringDecoder.GetString(-943717056)), .Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943717029)), _
                                                                      .Item(StringDecoder.GetString(-943716328)), 0, acVenta, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                        Case 11
                                            frmDest = AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), workflowId, .Item(StringDecoder.GetString(-943717296)), 0, 0, 0, bytAccionPersonalizada, _
                                                                                Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                    End Select
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.ActividadBorrada
                        ' Opens the activity form with the fixed value 4 in its second numeric
                        ' argument and does not keep a reference.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453648) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), workflowId, .Item(StringDecoder.GetString(-943717296)), 4, .Item(StringDecoder.GetString(-943652484)), 0, _
                                                              bytAccionPersonalizada, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.CambioPlazo
                        ' Shows a modal workflow dialog owned by the main form's active window, or
                        ' by the form hosting this control when there is none.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453588) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    Using frmFlujo As New frm_clFlujoTrabajo
                                        Dim frmPadre As Form = AppGlobals.MainForm.VentanaActiva()
                                        If frmPadre Is Nothing Then
                                            frmPadre = Me.FindForm()
                                        End If
                                        frmFlujo.Cargar(.Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943716875)), objectId, False)
                                        ' Cargar can leave the dialog disposed, in which case it
                                        ' is never shown; the Using block disposes it after
                                        ' ShowDialog returns.
                                        If frmFlujo.IsDisposed = False Then
                                            frmFlujo.ShowDialog(frmPadre)
                                        End If
                                    End Using
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.NotificacionEvento
                        ' For a normal action, a notification dated after the start of the
                        ' server's current day asks for confirmation, with No as the default
                        ' button. Example: at a server time of 09:00 the comparison uses 00:00
                        ' today, so a notification at 15:00 today prompts and one from yesterday
                        ' does not.
                        Dim datHoraServidor As Date = AppGlobals.Connection.HoraServidor
                        If customAction = False Then
                            If datFechaNotificacion > datHoraServidor.Date Then
                                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), _
                                                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                                    ' Declining returns True, so the caller does not blink, and
                                    ' the event document is not processed.
                                    Return True
                                End If
                            End If
                            ServiceEventProcessor.ProcessEventDocument(workflowId, objectId, Nothing, False, Nothing, True, Nothing, 0, Nothing, AppGlobals.Connection, _
                                                                       String.Empty, String.Empty, 0, 0, String.Empty)
                        Else
                            ' A custom action opens the tracking form in Seguimiento mode from the
                            ' looked-up row instead of processing the event.
                            Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453544) + CType(objectId, String), True)
                                If aTabla.Rows.Count > 0 Then
                                    With aTabla.Rows(0)
                                        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), workflowId, .Item(StringDecoder.GetString(-943717056)), .Item(StringDecoder.GetString(-943616018)), .Item(StringDecoder.GetString(-943496660)), 0, 0, _
                                                                  Estructuras.dcTipoObjeto.Seguimiento, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                    End With
                                Else
                                    blArchivoBorrado = True
                                End If
                            End Using
                        End If
                    ' Follows the same prompt and custom-action rules as NotificacionEvento, but
                    ' creates a workflow document instead of processing an event document.
                    Case Estructuras.dcTipoObjeto.SolicitudFlujoTrabajo
                        Dim datHoraServidor As Date = AppGlobals.Connection.HoraServidor
                        If customAction = False Then
                            If datFechaNotificacion > datHoraServidor.Date Then
                                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), _
                                                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                                    Return True
                                End If
                            End If
                            ServiceEventProcessor.CreateWorkflowDocument(workflowId, objectId, Nothing, False, True, AppGlobals.Connection)
                        Else
                            Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943453544) + CType(objectId, String), True)
                                If aTabla.Rows.Count > 0 Then
                                    With aTabla.Rows(0)
                                        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), workflowId, .Item(StringDecoder.GetString(-943717056)), .Item(StringDecoder.GetString(-943616018)), .Item(StringDecoder.GetString(-943496660)), 0, 0, _
                                                                  Estructuras.dcTipoObjeto.Seguimiento, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                    End With
                                Else
                                    blArchivoBorrado = True
                                End If
                            End Using
                        End If
                    Case DrataLor.Estructuras.dcTipoObjeto.CambioAccionPersonalizada
                        ' Uses the same lookup as ActividadDocumento but always opens the activity
                        ' form, passing bytAccionPersonalizada, and keeps no reference.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943573616) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), workflowId, .Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943652484)), 0, _
                                                              0, bytAccionPersonalizada, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.ActualizacionEsquema
                        ' Only a Consultor type on the looked-up row opens a form; every other
                        ' type does nothing, though a missing row still counts as deleted.
                        Using aTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943573616) + CType(objectId, String), True)
                            If aTabla.Rows.Count > 0 Then
                                With aTabla.Rows(0)
                                    Select Case CType(.Item(StringDecoder.GetString(-943717029)), Estructuras.dcTipoObjeto)
                                        Case Estructuras.dcTipoObjeto.Consultor
                                            AppGlobals.OpenFormByName(StringDecoder.GetString(-943664579), workflowId, .Item(StringDecoder.GetString(-943717296)), .Item(StringDecoder.GetString(-943717029)), .Item(StringDecoder.GetString(-943652484)), 0, 0, _
                                                                      Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                                    End Select
                                End With
                            Else
                                blArchivoBorrado = True
                            End If
                        End Using
                    Case Estructuras.dcTipoObjeto.RevisionCalidad
                        ' Opens without any lookup, always in Consulta mode whatever customAction
                        ' is.
                        AppGlobals.OpenFormByName(StringDecoder.GetString(-943663171), workflowId, objectId, Estructuras.dcTipoObjeto.RevisionCalidadVenta, 0, 0, 0, Estructuras.dcTipoObjeto.Consulta, _
                                                  Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End Select
                ' Only forms kept in frmDest get their postpone bar refreshed with their current
                ' BarraMostrada state, and a form disposed while opening is skipped.
                If (frmDest IsNot Nothing) AndAlso (frmDest.IsDisposed = False) Then
                    frmDest.MostrarPosponer(frmDest.BarraMostrada)
                End If
                frmDest = Nothing
                ' When the referenced object was missing, the notification command runs for
                ' recordId and the main session is reset, but the call still returns True.
                If blArchivoBorrado = True Then
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943573565) + CType(recordId, String) + _
                                                   StringDecoder.GetString(-943703518), False)
                    AppGlobals.ResetMainSession()
                End If
                Return True
        End Select
    End Function

    ''' <summary>
    ''' A failed license check stops the secondary timers through Invoke on the main form's thread,
    ''' shows a message, turns off reconnection, disposes the shared connection and ends the
    ''' process. An exception from any of these steps returns silently and leaves the application
    ''' running.
    ''' </summary>
    Private Sub CheckConnectionOrExit(a As DrataLor.clsConexion)
        Try
            ' Checks the license against the passed connection, though shutdown disposes
            ' AppGlobals.Connection.
            If LicenseManager.IsLicenseFileValid(a) = False Then
                AppGlobals.MainForm.Invoke(New WorkflowControl.UiInvokeHandler(AddressOf Me.StopSecondaryTimers))
                MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 55), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                AppGlobals.Connection.PermitirReintentoConexion = False
                AppGlobals.Connection.Dispose()
                End
            End If
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Drift between server time and local time beyond six minutes in either direction shuts the
    ''' process down. Otherwise the version and hash records are stamped with server time and each
    ''' open form's record is refreshed. Any exception ends the method silently, skipping the
    ''' remaining forms.
    ''' </summary>
    Private Sub SyncConnectionRecords(a As DrataLor.clsConexion)
        Try
            Dim datHoraServidor As Date = a.HoraServidor
            ' DateDiff counts minute boundaries from server time to local time. Example: server
            ' 10:00 and local 10:07 gives 7, which is above 6 and shuts down; local 10:06 gives 6
            ' and continues.
            If DateDiff(DateInterval.Minute, datHoraServidor, Now) > 6 Or _
               DateDiff(DateInterval.Minute, datHoraServidor, Now) < -6 Then
                AppGlobals.MainForm.Invoke(New WorkflowControl.CancelHandler(AddressOf Me.StopPrimaryTimers))
                MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 25), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                AppGlobals.Connection.PermitirReintentoConexion = False
                AppGlobals.Connection.Dispose()
                End
            End If

            AppGlobals.CheckVersionRecord(datHoraServidor, a)
            AppGlobals.SaveSystemHashRecord(datHoraServidor, a)

            For Each eLinea As AppGlobals.OpenFormEntry In AppGlobals.OpenFormsCollection
                ' Disposed forms in the collection are skipped, so only live forms get a record.
                If eLinea.Form.IsDisposed = False Then
                    ' The filter combines the current user ID, form name, record ID and parent ID,
                    ' and the result is loaded under the same table name that Guardar saves
                    ' afterwards.
                    Using aTablaFormularios As DataTable = a.Consultar(StringDecoder.GetString(-943492740) + CType(LicenseManager.CurrentUser.ID, String) + _
                                                                       StringDecoder.GetString(-943694984) + eLinea.FormName + _
                                                                       StringDecoder.GetString(-943492783) + CType(eLinea.RecordId, String) + _
                                                                       StringDecoder.GetString(-943649697) + CType(eLinea.ParentId, String), _
                                                                       StringDecoder.GetString(-943442613), False, True)
                        ' Only an existing row is refreshed with server time and the computer
                        ' name; Guardar is called even when no row matched.
                        If aTablaFormularios.Rows.Count > 0 Then
                            With aTablaFormularios.Rows(0)
                                .Item(StringDecoder.GetString(-943717296)) = LicenseManager.CurrentUser.ID
                                .Item(StringDecoder.GetString(-943717029)) = eLinea.FormName
                                .Item(StringDecoder.GetString(-943700982)) = eLinea.RecordId
                                .Item(StringDecoder.GetString(-943662848)) = eLinea.ParentId
                                .Item(StringDecoder.GetString(-943715989)) = datHoraServidor
                                .Item(StringDecoder.GetString(-943718184)) = My.Computer.Name.Replace(StringDecoder.GetString(-943712876), StringDecoder.GetString(-943689454))
                            End With
                        End If
                        a.Guardar(StringDecoder.GetString(-943442613), True)
                    End Using
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tracks other connected sessions whose heartbeat lies within 30 seconds of server time. Every
    ''' item is first marked inactive, rows that pass the checks reactivate or add an item keyed by
    ''' user ID, and items left inactive are disposed and removed.
    ''' </summary>
    Private Sub RefreshTrackedItems(a As DrataLor.clsConexion)
        Dim oUsuarioConectado As WorkflowControl.ReminderItem
        For Each bl As WorkflowControl.ReminderItem In Me.ActiveKeys
            bl.IsActive = False
        Next

        Dim datHoraServidor As Date = a.HoraServidor
        Using aTablaUsuariosConectados As DataTable = a.Consultar(StringDecoder.GetString(-943573748), True)
            For Each r As DataRow In aTablaUsuariosConectados.Rows
                ' Skips only the row matching this user, this computer and this Windows user at
                ' once; names are compared with backslashes turned into forward slashes.
                If Not (CType(r.Item(StringDecoder.GetString(-943717296)), Long) = LicenseManager.CurrentUser.ID And _
                   CType(r.Item(StringDecoder.GetString(-943716409)), String) = My.Computer.Name.Replace("\"c, "/"c) And _
                   CType(r.Item(StringDecoder.GetString(-943717850)), String) = My.User.Name.Replace("\"c, "/"c)) Then
                    Dim datDiferencia As Date = CType(r.Item(StringDecoder.GetString(-943717029)), Date)
                    ' Both bounds are strict. Example: a timestamp 25 seconds before server time
                    ' gives 25 and counts, while exactly 30 seconds gives 30 and is dropped.
                    If DateDiff(DateInterval.Second, datDiferencia, datHoraServidor) < 30 And DateDiff(DateInterval.Second, datDiferencia, datHoraServidor) > -30 Then
                        ' The key is a fixed prefix plus the user ID, so a second qualifying row
                        ' for the same user only reactivates the item made for the first.
                        If Me.ActiveKeys.Contains(StringDecoder.GetString(-943694192) + CType(CType(r.Item(StringDecoder.GetString(-943717296)), Long), String)) = False Then
                            oUsuarioConectado = New WorkflowControl.ReminderItem(CType(r.Item(StringDecoder.GetString(-943717296)), Long), CType(r.Item(StringDecoder.GetString(-943717850)), String), CType(r.Item(StringDecoder.GetString(-943717029)), Date))
                            oUsuarioConectado.IsActive = True
                            Me.ActiveKeys.Add(oUsuarioConectado, StringDecoder.GetString(-943694192) + CType(CType(r.Item(StringDecoder.GetString(-943717296)), Long), String))
                        Else
                            DirectCast(Me.ActiveKeys(StringDecoder.GetString(-943694192) + CType(CType(r.Item(StringDecoder.GetString(-943717296)), Long), String)), WorkflowControl.ReminderItem).IsActive = True
                        End If
                        oUsuarioConectado = Nothing
                    End If
                End If
            Next
        End Using

        ' Indexing starts at 1; after a removal i is stepped back, so the item that moves into
        ' slot i is checked next. Example: with inactive A and active B, removing A moves B to
        ' slot 1, and i goes from 1 to 0 and back to 1, so B is checked.
        Dim i As Integer = 1
        Do While i <= Me.ActiveKeys.Count
            With DirectCast(Me.ActiveKeys(i), WorkflowControl.ReminderItem)
                If .IsActive = False Then
                    .Dispose()
                    Me.ActiveKeys.Remove(i)
                    i -= 1
                End If
            End With
            i += 1
        Loop
    End Sub

End Class
