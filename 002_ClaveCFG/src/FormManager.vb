' Keeps a registry of open record windows, keyed by a name and two ids, so that a request for a
' window that is already open brings it forward instead of creating a second copy. It also holds
' the session-wide objects that the other methods share, such as the connection, helper objects,
' colors and main form. OpenOrFocusForm creates a window through NewFormFor, stores an
' OpenFormEntry under a key built by FormKey, and hooks up the form's events. RekeyForm,
' SetFormWindowState, CloseForm and CloseAllForms later find the entry again by that same key. The
' remaining methods run database batches through Connection: they refresh phone and fax text on
' workflow lines, advance pending steps, create or reset the current user's workflow record and
' rebuild agenda entries.
Imports DrataLor.Estructuras

Module FormManager
    ''' <summary>
    ''' Holds OpenFormEntry objects in a 1-based VB Collection under string keys from FormKey. Items
    ''' keep insertion order, so the item at Count is the most recently added entry. RekeyForm
    ''' re-adds an entry, which moves it to the end.
    ''' </summary>
    Private openForms As New Collection
    Friend ActiveUserName As String
    Friend ActiveCompanyName As String
    Friend ActiveBranchName As String
    ''' <summary>
    ''' Connection, Functions, Languages and Home are used without Nothing checks throughout the
    ''' module, so they must be assigned before any method here runs.
    ''' </summary>
    Friend Connection As DrataLor.clsConexion
    Friend Functions As DrataLor.clsFunciones
    Friend Languages As DrataLor.clsIdiomas
    Friend Variables As DrataLor.clsVariables
    Friend LastMessageResult As MsgBoxResult
    Friend General As DrataLor.clsGeneral
    Friend Colors As DrataLor.Estructuras.celColores
    Friend MaxRetries As Integer = 10
    Friend Home As MainForm
    Friend SettingsKey As String = My.Resources.BTN_DEVOLVER
    Friend Placeholder As String = String.Empty
    Friend tlbObjeto As New ObjectToolbar

    ''' <summary>
    ''' Thin pass-through: the lookup and the use of defaultValue are left entirely to the
    ''' connection's LeerLlave, and WriteKey likewise forwards to GuardarLlave.
    ''' </summary>
    Public Function ReadKey(ByVal key As String, ByVal defaultValue As Object) As Object
        Return Connection.LeerLlave(key, defaultValue)
    End Function
    Public Sub WriteKey(ByVal key As String, ByVal value As Object)
        Connection.GuardarLlave(key, value)
    End Sub

    ''' <summary>
    ''' Forwards to Languages.AgregarBoton with the strip passed as a Control and Nothing as the
    ''' data argument. AddTabButton makes the same call for a tab control and passes its
    ''' caller-supplied data value instead.
    ''' </summary>
    Public Sub AddToolStripButton( _
      ByVal text As String, _
      ByRef strip As ToolStrip, _
      ByVal imageKey As String, _
      ByVal position As Integer, _
      ByVal tag As String, _
      ByVal toolTip As String, _
      ByVal id As Long, _
      ByVal handler As System.EventHandler, _
      ByVal style As Byte _
    )
        Languages.AgregarBoton(text, CType(strip, Control), imageKey, position, tag, toolTip, id, handler, Nothing, style)
    End Sub

    Public Sub AddTabButton( _
      ByVal text As String, _
      ByRef tabs As objFichas.Fichas, _
      ByVal imageKey As String, _
      ByVal position As Integer, _
      ByVal tag As String, _
      ByVal toolTip As String, _
      ByVal id As Long, _
      ByVal handler As System.EventHandler, _
      ByVal data As Object, _
      ByVal style As Byte _
    )
        Languages.AgregarBoton(text, CType(tabs, Control), imageKey, position, tag, toolTip, id, handler, data, style)
    End Sub

    ''' <summary>
    ''' Calls AgregarSeparador with an empty string as its third argument.
    ''' </summary>
    Public Sub AddSeparator(ByRef strip As System.Windows.Forms.ToolStrip, ByVal text As String)
        Functions.AgregarSeparador(strip, text, String.Empty)
    End Sub

    ''' <summary>
    ''' Looks up a window by name plus both ids. If a match exists, the stored window is shown again
    ''' and returned. Otherwise a new window is created, registered, wired to the two handlers,
    ''' loaded and shown. Matching scans the entries one by one and compares the three fields, not
    ''' the composite key.
    ''' </summary>
    Public Function OpenOrFocusForm(ByVal name As String, ByVal firstId As Long, ByVal secondId As Long, ByVal listHandler As frmDatos.ListRefreshHandler, ByVal relatedId As Long, ByVal parentId As Long, ByVal objectType As DrataLor.Estructuras.dcTipoObjeto, ByVal savedHandler As frmDatos.WindowSavedHandler) As frmDatos
        For Each existing As OpenFormEntry In openForms
            If existing.Key = name And existing.FirstId = firstId And existing.SecondId = secondId Then
                Dim current As frmDatos = existing.Form
                ' Only sizable windows get their remembered state back. A window with a fixed
                ' border is always put back to Normal, so it never reopens maximized.
                If existing.Form.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable Then
                    current.WindowState = existing.WindowState
                Else
                    current.WindowState = Windows.Forms.FormWindowState.Normal
                End If
                Try
                    current.Show()
                    current.Activate()
                    Return existing.Form
                Catch ex As Exception
                    CloseForm(name, firstId, secondId)
                End Try
                current = Nothing
                Return existing.Form
            End If
        Next
        ' name must be one that NewFormFor maps to a window class, because frm is used right away
        ' with no Nothing check.
        Dim frm As frmDatos = NewFormFor(name)
        Dim entry As New OpenFormEntry
        With entry
            .Key = name
            .Form = frm
            .FirstId = firstId
            .SecondId = secondId
            ' New entries start as Normal. SetFormWindowState later records the user's changes
            ' here, and both OpenOrFocusForm and FindOpenForm restore from this field.
            .WindowState = FormWindowState.Normal
            .OnListUpdated = listHandler
            .OnSaved = savedHandler
        End With
        ' The key is the name with both ids appended, each after a "|" separator. For example, name
        ' "X" with ids 5 and 12 gives "X|5|12". RekeyForm, SetFormWindowState and CloseForm rebuild
        ' the key the same way, so all of them must keep this format.
        openForms.Add(entry, FormKey(name, firstId, secondId), , )
        entry = Nothing
        frm.Name = name
        ' CloseForm removes these handlers using the delegates saved in the entry, so the same
        ' delegate instances that are stored above must be the ones attached here.
        AddHandler frm.ActualizarLista, listHandler
        AddHandler frm.VentanaGuardado, savedHandler
        ' Cargar takes secondId before firstId, which is the reverse of this method's parameter
        ' order.
        frm.Cargar(secondId, firstId, relatedId, parentId, objectType)
        Dim i As Integer
        ' The loop starts at Count - 1 so that it skips the entry just added, and it looks at
        ' newer windows first. A maximized window with the same name only copies its state and the
        ' search goes on, while a Normal one also copies its bounds and ends the search. For
        ' example, with A (normal) added before B (maximized), a new window C first becomes
        ' maximized from B and then becomes Normal with A's position and size.
        For i = openForms.Count - 1 To 1 Step -1
            Dim other As frmDatos = DirectCast(openForms(i), OpenFormEntry).Form
            If other.WindowState <> FormWindowState.Minimized Then
                If other.Name = name Then
                    If frm.WindowState <> other.WindowState Then
                        frm.WindowState = other.WindowState
                    End If
                    If other.WindowState <> FormWindowState.Maximized Then
                        frm.Left = other.Left
                        frm.Top = other.Top
                        frm.Height = other.Height
                        frm.Width = other.Width
                        Exit For
                    End If
                End If
            End If
        Next
        frm.Show()
        Return frm
    End Function

    ''' <summary>The record window that a name of the table opens; Nothing for any other name.</summary>
    Friend Function NewFormFor(ByVal name As String) As frmDatos
        Dim frm As frmDatos = Nothing
        ' Strings are matched against resource texts, and the first matching case wins. Several
        ' names share a class: activity and sector both open frmActividad, and the two DIA texts
        ' both open frmFlujoTrabajoAtencionCliente. A case that matches but assigns nothing, such
        ' as TXT_ALMACEN, leaves frm as Nothing, just like a name that matches no case.
        Select Case name
            Case My.Resources.TXT_USUARIO : frm = New frmUsuario
            Case My.Resources.TXT_TIPO_DOCUMENTACION : frm = New frmTipoDocumentacion
            Case My.Resources.TXT_CONTADOR : frm = New frmCodigo
            Case My.Resources.TXT_EMPRESA : frm = New frmEmpresa
            Case My.Resources.TXT_PERSONAL : frm = New frmPersonal
            Case My.Resources.TXT_ALMACEN ' frmAlmacen, the warehouse window, is not in this copy
            Case My.Resources.TXT_PROVEEDOR_SERVICIO : frm = New frmProveedorServicio
            Case My.Resources.TXT_MONEDA : frm = New frmMoneda
            Case My.Resources.TXT_IMPUESTO_RETENCION : frm = New frmImpuestoRetencion
            Case My.Resources.TXT_TIPO_UNIDAD : frm = New frmTipoUnidad
            Case My.Resources.TXT_TIPO_UNIDAD_FACTOR : frm = New frmTipoUnidadFactor
            Case My.Resources.TXT_CLASIFICACION : frm = New frmClasificacion
            Case My.Resources.TXT_ACTIVIDAD, ptActividad, ptDiseno : frm = New frmActividad
            Case My.Resources.TXT_SECTOR : frm = New frmActividad
            Case My.Resources.TXT_FORMA_PAGO : frm = New frmFormaPago
            Case My.Resources.TXT_CERTIFICADO : frm = New frmCertificado
            Case My.Resources.TXT_FOLIO_DOCUMENTO : frm = New frmFolioDocumento
            Case My.Resources.TXT_PAC : frm = New frmPAC
            Case My.Resources.TXT_ADDENDA : frm = New frmAddenda
            Case My.Resources.TXT_RFC_BANCOS : frm = New frmRFCBancos
            Case My.Resources.TXT_CONTACTO : frm = New frmContacto
            Case My.Resources.TXT_TIPO_CONTADOR : frm = New frmTipoContador
            Case My.Resources.TXT_FLUJO_TRABAJO_DIA_D : frm = New frmFlujoTrabajoAtencionCliente
            Case My.Resources.TXT_FLUJO_TRABAJO_DIA_I : frm = New frmFlujoTrabajoAtencionCliente
            Case My.Resources.TXT_CUENTA_CORREO : frm = New frmCuentaCorreo
            Case My.Resources.TXT_FORMATO_IMPRESION : frm = New frmFormatoImpresion
            Case My.Resources.TXT_FOLIO_FISCAL : frm = New frmFolioFiscal
            Case My.Resources.TXT_TIPO_COBERTURA : frm = New frmTipoCobertura
            Case My.Resources.TXT_ZONAS : frm = New frmZonas
            Case My.Resources.TXT_PRODUCTO_COMPETENCIA : frm = New frmProductoCompetencia
            Case My.Resources.TXT_FLUJO_TRABAJO_VISITA : frm = New frmFlujoTrabajoLaborVenta
            Case My.Resources.TIT_FOLIO_CONCEPTO : frm = New frmFolioConcepto
            Case My.Resources.TXT_FOLIO_METODO_PAGO : frm = New frmFolioMetodoPago
        End Select
        Return frm
    End Function

    ''' <summary>
    ''' Moves a registered window from one second id to another. It keeps the same form, handlers,
    ''' name, first id and remembered state, so no events are re-wired. For example, "X|5|0" becomes
    ''' "X|5|12".
    ''' </summary>
    Public Sub RekeyForm(ByVal name As String, ByVal firstId As Long, ByVal newSecondId As Long, ByVal oldSecondId As Long)
        If Not openForms.Contains(FormKey(name, firstId, oldSecondId)) Then Return
        ' Without this check, the Add below would use the old key again, and Collection.Add raises
        ' an error on a duplicate key.
        If newSecondId = oldSecondId Then Return
        Dim oldEntry As OpenFormEntry = DirectCast(openForms.Item(FormKey(name, firstId, oldSecondId)), OpenFormEntry)
        Dim newEntry As New OpenFormEntry
        With newEntry
            .OnListUpdated = oldEntry.OnListUpdated
            .OnSaved = oldEntry.OnSaved
            .FirstId = oldEntry.FirstId
            .Form = oldEntry.Form
            .SecondId = newSecondId
            .Key = oldEntry.Key
            .WindowState = oldEntry.WindowState
        End With
        ' The new key is added before the old one is removed. If the Add fails, the window
        ' therefore stays registered under its old key.
        openForms.Add(newEntry, FormKey(name, firstId, newSecondId), , )
        newEntry = Nothing
        oldEntry = Nothing
        openForms.Remove(FormKey(name, firstId, oldSecondId))
    End Sub

    ''' <summary>
    ''' Records the state that OpenOrFocusForm and FindOpenForm restore. Unknown keys are ignored.
    ''' </summary>
    Public Sub SetFormWindowState(ByVal name As String, ByVal firstId As Long, ByVal secondId As Long, ByVal state As FormWindowState)
        If Not openForms.Contains(FormKey(name, firstId, secondId)) Then Return
        ' Minimized is never stored, so a window that the user minimized reopens in its last
        ' Normal or Maximized state.
        If state = FormWindowState.Minimized Then Return
        DirectCast(openForms.Item(FormKey(name, firstId, secondId)), OpenFormEntry).WindowState = state
    End Sub

    ''' <summary>
    ''' Unregisters a window. It detaches the two event handlers, disposes the entry (which disposes
    ''' the form), removes the key and then asks Functions to free memory. Unknown keys return
    ''' immediately, so calling it twice does nothing the second time.
    ''' </summary>
    Public Sub CloseForm(ByVal name As String, ByVal firstId As Long, ByVal secondId As Long)
        If Not openForms.Contains(FormKey(name, firstId, secondId)) Then Return
        Dim entry As OpenFormEntry = DirectCast(openForms.Item(FormKey(name, firstId, secondId)), OpenFormEntry)
        RemoveHandler entry.Form.ActualizarLista, entry.OnListUpdated
        RemoveHandler entry.Form.VentanaGuardado, entry.OnSaved
        entry.Dispose()
        openForms.Remove(FormKey(name, firstId, secondId))
        entry = Nothing
        If openForms.Count > 0 Then
            Dim lastForm As frmDatos = DirectCast(openForms.Item(openForms.Count), OpenFormEntry).Form
            Dim lastState As Integer = lastForm.WindowState
            lastForm = Nothing
        Else
            ' When no record window remains, the main form is shown and activated, unless the user
            ' has minimized it.
            If openForms.Count = 0 Then
                If Home.WindowState <> FormWindowState.Minimized Then
                    Home.Show()
                    Home.Activate()
                End If
            End If
        End If
        Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Closes windows from the most recent one backwards and returns True once none remain. The
    ''' loop expects each Close to shrink the collection. When the count has not changed and the
    ''' form is still alive, the close counts as refused: that window is brought forward, False is
    ''' returned, and the older windows are left open.
    ''' </summary>
    Public Function CloseAllForms() As Boolean
        While openForms.Count > 0
            Dim count As Integer = openForms.Count
            Dim entry As OpenFormEntry = DirectCast(openForms.Item(count), OpenFormEntry)
            ' Brings the window forward and restores it before Close is called on it.
            FindOpenForm(entry.Key, entry.FirstId, entry.SecondId)
            entry.Form.Close()
            If count = openForms.Count Then
                If Not DirectCast(openForms.Item(count), OpenFormEntry).Form.IsDisposed Then
                    FindOpenForm(entry.Key, entry.FirstId, entry.SecondId)
                    Return False
                End If
            End If
            entry = Nothing
        End While
        Return True
    End Function

    ''' <summary>
    ''' Shows and activates the matching window and returns it. Unlike OpenOrFocusForm, it restores
    ''' the stored state whatever the border style, and it never creates a window. It returns
    ''' Nothing when nothing matches or when showing the window fails, because the failing entry is
    ''' closed through CloseForm.
    ''' </summary>
    Public Function FindOpenForm(ByVal name As String, ByVal firstId As Long, ByVal secondId As Long) As frmDatos
        For Each entry As OpenFormEntry In openForms
            If entry.Key = name And entry.FirstId = firstId And entry.SecondId = secondId Then
                Dim frm As frmDatos = entry.Form
                frm.WindowState = entry.WindowState
                Try
                    frm.Show()
                    frm.Activate()
                    Return entry.Form
                Catch ex As Exception
                    CloseForm(name, firstId, secondId)
                End Try
                frm = Nothing
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Rewrites the phone and fax text on every matching line of objectType for the company. Then,
    ''' for types other than LaborVenta and Cliente, it completes each pending step and advances its
    ''' flow. Progress is shown on owner during both passes.
    ''' </summary>
    Public Sub RegenerateSchedule( _
      ByVal objectType As DrataLor.Estructuras.dcTipoObjeto, _
      ByVal companyId As Long, _
      ByVal owner As Form _
    )
        Dim phones As String = String.Empty
        ' All four lookups use the same company filter, the same fixed codes 11 and 12, and the
        ' same ordering. Only the phone type code changes: 3 here, then 47, 53 and 54 in the next
        ' three queries.
        Using phoneTable As DataTable = Connection.Consultar( _
          My.Resources.WHR_ID_EMPRESA & CStr(companyId) & _
          My.Resources.WHR_AND_TIPO_UBICACION & CStr(11) & _
          StringResolver.Decode(-2072623250) & CStr(12) & _
          My.Resources.WHR_AND_TIPO_TELEFONO & CStr(3) & _
          My.Resources.ODR_TELEFONO_DESCENDING, True _
        )
            For Each row As DataRow In phoneTable.Rows
                ' The separator goes before every item except the first, so three rows give "item1
                ' • item2 • item3". Each item is a decoded prefix, then the number column,
                ' TXT_EXT, and the extension column. No rows leave the string empty.
                If phones.Length > 0 Then phones = phones & " • "
                phones = phones & StringResolver.Decode(-2072597234) & CStr(row.Item(StringResolver.Decode(-2072622661))) & My.Resources.TXT_EXT & CStr(row.Item(StringResolver.Decode(-2072623077)))
            Next
        End Using

        Dim faxes As String = String.Empty
        Using faxTable As DataTable = Connection.Consultar( _
          My.Resources.WHR_ID_EMPRESA & CStr(companyId) & _
          My.Resources.WHR_AND_TIPO_UBICACION & CStr(11) & _
          StringResolver.Decode(-2072623250) & CStr(12) & _
          My.Resources.WHR_AND_TIPO_TELEFONO & CStr(47) & _
          My.Resources.ODR_TELEFONO_DESCENDING, True _
        )
            For Each row As DataRow In faxTable.Rows
                If faxes.Length > 0 Then faxes = faxes & " • "
                faxes = faxes & StringResolver.Decode(-2072597234) & CStr(row.Item(StringResolver.Decode(-2072622661))) & My.Resources.TXT_EXT & CStr(row.Item(StringResolver.Decode(-2072623077)))
            Next
        End Using

        Dim altPhones As String = String.Empty
        Using altPhoneTable As DataTable = Connection.Consultar( _
          My.Resources.WHR_ID_EMPRESA & CStr(companyId) & _
          My.Resources.WHR_AND_TIPO_UBICACION & CStr(11) & _
          StringResolver.Decode(-2072623250) & CStr(12) & _
          My.Resources.WHR_AND_TIPO_TELEFONO & CStr(53) & _
          My.Resources.ODR_TELEFONO_DESCENDING, True _
        )
            For Each row As DataRow In altPhoneTable.Rows
                If altPhones.Length > 0 Then altPhones = altPhones & " • "
                altPhones = altPhones & StringResolver.Decode(-2072597234) & CStr(row.Item(StringResolver.Decode(-2072622661))) & My.Resources.TXT_EXT & CStr(row.Item(StringResolver.Decode(-2072623077)))
            Next
        End Using

        Dim altFaxes As String = String.Empty
        Using altFaxTable As DataTable = Connection.Consultar( _
          My.Resources.WHR_ID_EMPRESA & CStr(companyId) & _
          My.Resources.WHR_AND_TIPO_UBICACION & CStr(11) & _
          StringResolver.Decode(-2072623250) & CStr(12) & _
          My.Resources.WHR_AND_TIPO_TELEFONO & CStr(54) & _
          My.Resources.ODR_TELEFONO_DESCENDING, True _
        )
            For Each row As DataRow In altFaxTable.Rows
                If altFaxes.Length > 0 Then altFaxes = altFaxes & " • "
                altFaxes = altFaxes & StringResolver.Decode(-2072597234) & CStr(row.Item(StringResolver.Decode(-2072622661))) & My.Resources.TXT_EXT & CStr(row.Item(StringResolver.Decode(-2072623077)))
            Next
        End Using

        ' These rows are the lines whose phone and fax text is rewritten. The filter combines
        ' fixed codes with objectType and companyId.
        Using lines As DataTable = Connection.Consultar( _
          StringResolver.Decode(-2072597136) & CStr(210) & _
          StringResolver.Decode(-2072597180) & CStr(601) & _
          StringResolver.Decode(-2072597041) & CStr(602) & _
          StringResolver.Decode(-2072597456) & CStr(2) & _
          StringResolver.Decode(-2072597274) & CStr(1) & _
          StringResolver.Decode(-2072597274) & CStr(0) & _
          StringResolver.Decode(-2072597282) & CStr(CInt(objectType)) & _
          StringResolver.Decode(-2072597305) & CStr(companyId) & _
          StringResolver.Decode(-2072596693), True _
        )
            ' The progress range is the row count, and Avanzar is called once per row so the bar
            ' ends full.
            Functions.IniciarProgreso(1, True, lines.Rows.Count, owner)
            Functions.MostrarMensajeAvance(StringResolver.Decode(-2072596706))
            For Each line As DataRow In lines.Rows
                Functions.Avanzar()
                Dim phoneText As String = String.Empty
                Dim faxText As String = String.Empty
                Dim lineType As dcTipoObjeto = CType(CInt(line.Item(StringResolver.Decode(-2072623971))), dcTipoObjeto)
                ' For these line types a per-line flag chooses the list: 0 picks the alternative
                ' lists and any other value the primary ones. Line type OrdenEmbarque does the same with a
                ' different flag column. Every other type always gets the primary lists.
                If lineType = dcTipoObjeto.TicketAtencion OrElse lineType = dcTipoObjeto.OrdenTrabajo Then
                    If CByte(line.Item(StringResolver.Decode(-2072596624))) = 0 Then
                        phoneText = altPhones
                        faxText = altFaxes
                    Else
                        phoneText = phones
                        faxText = faxes
                    End If
                ElseIf lineType = dcTipoObjeto.OrdenEmbarque Then
                    If CByte(line.Item(StringResolver.Decode(-2072596642))) = 0 Then
                        phoneText = altPhones
                        faxText = altFaxes
                    Else
                        phoneText = phones
                        faxText = faxes
                    End If
                Else
                    phoneText = phones
                    faxText = faxes
                End If
                ' One update per line. Both texts go through EscapeSqlText because they are placed
                ' inside SQL string literals. The line's id is converted with CLng so that only
                ' digits go into the statement.
                Connection.Ejecutar( _
                  StringResolver.Decode(-2072596551) & EscapeSqlText(phoneText) & _
                  StringResolver.Decode(-2072596569) & EscapeSqlText(faxText) & _
                  StringResolver.Decode(-2072596586) & CStr(CLng(line.Item(StringResolver.Decode(-2072614484)))) & _
                  StringResolver.Decode(-2072618526), False _
                )
            Next
            Functions.TerminarProgreso()
        End Using

        ' The step rescheduling is skipped when objectType is LaborVenta or Cliente. Only the phone and fax
        ' update above runs for those types.
        If objectType <> dcTipoObjeto.LaborVenta AndAlso objectType <> dcTipoObjeto.Cliente Then
            ' Selects the steps for this object type and company. The loop below acts only on
            ' steps whose decoded column holds 0.
            Using steps As DataTable = Connection.Consultar( _
              StringResolver.Decode(-2072596486) & CStr(CInt(objectType)) & _
              StringResolver.Decode(-2072596907) & CStr(2) & _
              StringResolver.Decode(-2072597274) & CStr(1) & _
              StringResolver.Decode(-2072597274) & CStr(0) & _
              StringResolver.Decode(-2072596823) & CStr(companyId) & _
              StringResolver.Decode(-2072596836), True _
            )
                Functions.IniciarProgreso(1, True, steps.Rows.Count, owner)
                Functions.MostrarMensajeAvance(StringResolver.Decode(-2072596751))
                For Each stepRow As DataRow In steps.Rows
                    Functions.Avanzar()
                    If CLng(stepRow.Item(StringResolver.Decode(-2072596791))) = 0 Then
                        ' By default the flow advances from the step's own line. The child scan
                        ' below can replace this with the id of a child line.
                        Dim nextLineId As Long = CLng(stepRow.Item(StringResolver.Decode(-2072614484)))
                        Using children As DataTable = Connection.Consultar( _
                          StringResolver.Decode(-2072598221) & CStr(CLng(stepRow.Item(StringResolver.Decode(-2072598172)))) & _
                          StringResolver.Decode(-2072598178) & CStr(CLng(stepRow.Item(StringResolver.Decode(-2072591160)))) & _
                          StringResolver.Decode(-2072598206), True _
                        )
                            For Each child As DataRow In children.Rows
                                ' A child line with both flags at 0 is deleted, and its agenda is
                                ' removed. Any other child becomes the next line, and the last
                                ' such child in query order wins. For example, children with flags
                                ' (0,0), (1,0) and (0,1) lead to the first being deleted and
                                ' nextLineId taking the third row's id.
                                If CByte(child.Item(StringResolver.Decode(-2072621470))) = 0 And CByte(child.Item(StringResolver.Decode(-2072635827))) = 0 Then
                                    Connection.Ejecutar(StringResolver.Decode(-2072598123) & CStr(CLng(child.Item(StringResolver.Decode(-2072614484)))), False)
                                    Connection.BorrarAgenda(CLng(child.Item(StringResolver.Decode(-2072614484))), CType(11, dcTipoObjeto))
                                Else
                                    nextLineId = CLng(child.Item(StringResolver.Decode(-2072614484)))
                                End If
                            Next
                        End Using
                        ' Server time is used so that every client dates steps the same way. For
                        ' DocumentoCargoCliente it is replaced by the date part of a queried value, and that
                        ' query must return at least one row.
                        Dim stepDate As DateTime = Connection.HoraServidor()
                        If objectType = dcTipoObjeto.DocumentoCargoCliente Then
                            Using dateTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072598026) & CStr(CLng(stepRow.Item(StringResolver.Decode(-2072598172)))), True)
                                stepDate = CDate(dateTable.Rows(0).Item(StringResolver.Decode(-2072598065))).Date
                            End Using
                        End If
                        ' The order matters: the current step is saved first as done by the
                        ' current user on stepDate, and only after that is the flow advanced from
                        ' nextLineId with the same date. Each line object is disposed before the
                        ' next one is created.
                        Dim workflowLine As DrataLor.clsLineaFlujoTrabajo
                        workflowLine = New DrataLor.clsLineaFlujoTrabajo(CLng(stepRow.Item(StringResolver.Decode(-2072614484))), Connection)
                        workflowLine.GuardarPaso(CLng(stepRow.Item(StringResolver.Decode(-2072598172))), stepDate, SessionManager.CurrentUser.ID, CType(1, flEstadoPaso), 1, String.Empty, False, False, 0, False, False, True)
                        workflowLine.Dispose()
                        workflowLine = New DrataLor.clsLineaFlujoTrabajo(nextLineId, Connection)
                        workflowLine.AvanzarProceso(True, stepDate, False, 0, False, False)
                        workflowLine.Dispose()
                        workflowLine = Nothing
                    End If
                Next
                Functions.TerminarProgreso()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so that a value cannot end the SQL literal early, so "O'Neil"
    ''' becomes "O''Neil". Nothing becomes an empty string. Only quotes are changed.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' CStr on a Long writes plain digits with no group separators, plus a leading minus for
    ''' negative ids, so equal ids always give equal keys.
    ''' </summary>
    Private Function FormKey(ByVal name As String, ByVal firstId As Long, ByVal secondId As Long) As String
        Return name & "|" & CStr(firstId) & "|" & CStr(secondId)
    End Function

    ''' <summary>
    ''' Ensures the current user has one workflow record stamped with visitDate, the machine name,
    ''' the Windows user, the connection type and fixed values, and then saves it. When the query
    ''' returns several rows, only the first one is updated.
    ''' </summary>
    Friend Sub EnsureWorkflowRecord(ByVal visitDate As DateTime)
        Using visits As DataTable = Connection.Consultar( _
          My.Resources.WHR_ID_USUARIO & SessionManager.CurrentUser.ID & StringResolver.Decode(-2072598523), _
          StringResolver.Decode(-2072598410), False, True _
        )
            Dim row As DataRow
            If visits.Rows.Count = 0 Then
                ' NewRow alone does not place the row in the table. Rows.Add does, and the
                ' defaults are then applied to the attached row.
                row = visits.NewRow
                visits.Rows.Add(row)
                Connection.ValoresPredeterminados(visits, row)
                ' The user id is set after ValoresPredeterminados so that it is the value that
                ' gets kept.
                row.Item(My.Resources.FLD_ID_USUARIO) = SessionManager.CurrentUser.ID
            Else
                row = visits.Rows(0)
                ' A value of 1 in this column makes the method save, run the update, show the
                ' close notice (frmAvisoCierre) modally and return without refreshing the row. The
                ' normal path below always writes 0 back to the same column.
                If CByte(row.Item(StringResolver.Decode(-2072623077))) = 1 Then
                    Connection.Guardar(StringResolver.Decode(-2072598410), True)
                    Connection.Ejecutar(My.Resources.WHR_ID_LABOR_VENTA & CStr(CLng(row.Item(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), False)
                    My.Forms.frmAvisoCierre.ShowDialog(Home)
                    Return
                End If
            End If
            row.Item(My.Resources.FLD_FECHA_LABOR_VENTA) = visitDate
            row.Item(StringResolver.Decode(-2072616119)) = My.Computer.Name.Replace("\"c, "/"c)
            row.Item(StringResolver.Decode(-2072623971)) = My.User.Name.Replace("\"c, "/"c)
            row.Item(My.Resources.FLD_ID_CONEXION) = Connection.TipoConexion
            row.Item(StringResolver.Decode(-2072623181)) = 2
            row.Item(StringResolver.Decode(-2072623077)) = 0
            ' Saves under the same decoded name that the query above used, so the new or changed
            ' row is written back.
            Connection.Guardar(StringResolver.Decode(-2072598410), True)
            row = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Runs one statement for the current user, using the same user filter suffix as the query in
    ''' EnsureWorkflowRecord. It runs whether or not a record exists.
    ''' </summary>
    Friend Sub DeleteWorkflowRecord()
        Connection.Ejecutar( _
            StringResolver.Decode(-2072598337) & SessionManager.CurrentUser.ID & StringResolver.Decode(-2072598523), _
            False _
        )
    End Sub

    ''' <summary>
    ''' Rebuilds agenda entries for each line of workflowId. For every record of a line, it deletes
    ''' the existing agenda and schedules a new one of type 61 or 72 for the users loaded on one of
    ''' two line objects, depending on the line's event type. Only lines whose decoded type column
    ''' holds 2, 3, 4 or 10 are rescheduled.
    ''' </summary>
    Friend Sub ScheduleWorkflowSteps(ByVal workflowId As Long, ByVal owner As Form)
        Dim eventType As srTipoEvento
        Dim flowId As Long
        Dim duration As Byte
        Using lines As System.Data.DataTable = Connection.Consultar( _
          My.Resources.CAD_SELECT_FROM_LINEAS_FLUJO_TRABAJO & CStr(workflowId) & StringResolver.Decode(-2072590634), True _
        )
            Functions.IniciarProgreso(1, True, lines.Rows.Count, owner)
            Functions.MostrarMensajeAvance(My.Resources.MSG_ACTUALIZAR_AGENDAS)
            For Each line As DataRow In lines.Rows
                Functions.Avanzar()
                ' The event type is read as a byte from the column named by FLD_FECHA_LABOR_VENTA
                ' and cast to srTipoEvento.
                eventType = CType(CByte(line.Item(My.Resources.FLD_FECHA_LABOR_VENTA)), srTipoEvento)
                flowId = CLng(line.Item(StringResolver.Decode(-2072597586)))
                Using records As System.Data.DataTable = Connection.Consultar( _
                  StringResolver.Decode(-2072597614) & CStr(CLng(line.Item(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072597548), True _
                )
                    ' Two line objects are built for each line. eventsLine supplies the users for
                    ' agenda type 72 and companyLine those for type 61. Both have their scheduled
                    ' users loaded before the record loop and are disposed after it.
                    Dim eventsLine As New DrataLor.clsLineaFlujoTrabajo(flowId, CType(16, flFlujoTrabajo), CType(2, flFase), CType(1, flEtapa), CType(202, dcTipoObjeto), 0, Connection)
                    Dim companyLine As New DrataLor.clsLineaFlujoTrabajo(flowId, workflowId, CType(601, dcTipoObjeto), 0, Connection)
                    eventsLine.CargarUsuariosProgramados(0, 0)
                    companyLine.CargarUsuariosProgramados(0, 0)
                    For Each record As DataRow In records.Rows
                        Dim agendaDate As DateTime = CDate(record.Item(StringResolver.Decode(-2072623077))).Date
                        duration = 0
                        ' The duration is 2 when the line's flag is 1 and 1 for any other value.
                        If CByte(line.Item(StringResolver.Decode(-2072588911))) = 1 Then
                            duration = 2
                        Else
                            duration = 1
                        End If
                        If CByte(line.Item(StringResolver.Decode(-2072616119))) = 4 Or CByte(line.Item(StringResolver.Decode(-2072616119))) = 10 Or CByte(line.Item(StringResolver.Decode(-2072616119))) = 2 Or CByte(line.Item(StringResolver.Decode(-2072616119))) = 3 Then
                            ' Event types 6 and 7 use agenda type 72. Types 1, 2 and 8 use agenda
                            ' type 61. Type 3 clears both and recreates one of them. Any other
                            ' event type leaves the record's agendas unchanged.
                            Select Case eventType
                                Case CType(6, srTipoEvento), CType(7, srTipoEvento)
                                    Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(72, dcTipoObjeto))
                                    Connection.ProgramarAgenda(flowId, CLng(record.Item(StringResolver.Decode(-2072614484))), CType(72, dcTipoObjeto), agendaDate, eventsLine.UsuariosProgramados, String.Empty, duration, CType(72, dcTipoObjeto), CType(72, dcTipoObjeto), CLng(line.Item(StringResolver.Decode(-2072622661))))
                                Case CType(1, srTipoEvento), CType(2, srTipoEvento)
                                    Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto))
                                    Connection.ProgramarAgenda(flowId, CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto), agendaDate, companyLine.UsuariosProgramados, String.Empty, duration, CType(61, dcTipoObjeto), CType(61, dcTipoObjeto), CLng(line.Item(StringResolver.Decode(-2072622661))))
                                Case CType(3, srTipoEvento)
                                    If CByte(line.Item(StringResolver.Decode(-2072623181))) = 1 Then
                                        Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto))
                                        Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(72, dcTipoObjeto))
                                        ' The type 61 agenda is moved earlier by the line's day
                                        ' count, so a record dated on day 10 with 3 in that column
                                        ' is scheduled on day 7.
                                        Connection.ProgramarAgenda(flowId, CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto), agendaDate.AddDays(-CInt(line.Item(StringResolver.Decode(-2072579560)))), companyLine.UsuariosProgramados, String.Empty, duration, CType(61, dcTipoObjeto), CType(61, dcTipoObjeto), CLng(line.Item(StringResolver.Decode(-2072622661))))
                                    Else
                                        Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(72, dcTipoObjeto))
                                        Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto))
                                        Connection.ProgramarAgenda(flowId, CLng(record.Item(StringResolver.Decode(-2072614484))), CType(72, dcTipoObjeto), agendaDate, eventsLine.UsuariosProgramados, String.Empty, duration, CType(72, dcTipoObjeto), CType(72, dcTipoObjeto), CLng(line.Item(StringResolver.Decode(-2072622661))))
                                    End If
                                Case CType(8, srTipoEvento)
                                    Connection.BorrarAgenda(CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto))
                                    Connection.ProgramarAgenda(flowId, CLng(record.Item(StringResolver.Decode(-2072614484))), CType(61, dcTipoObjeto), agendaDate, companyLine.UsuariosProgramados, String.Empty, duration, CType(61, dcTipoObjeto), CType(61, dcTipoObjeto), CLng(line.Item(StringResolver.Decode(-2072622661))))
                            End Select
                        End If
                    Next
                    eventsLine.Dispose()
                    companyLine.Dispose()
                End Using
            Next
            Functions.TerminarProgreso()
        End Using
    End Sub

    ''' <summary>
    ''' Registry entry for one open window. Key holds only the window name, while the composite key
    ''' lives in the collection. The two delegates are kept so CloseForm can detach exactly what
    ''' OpenOrFocusForm attached.
    ''' </summary>
    Private NotInheritable Class OpenFormEntry
        Implements IDisposable

        Public Form As ClaveCFG.frmDatos
        Public FirstId As Long
        Public SecondId As Long
        Public Key As String
        Public OnListUpdated As ClaveCFG.frmDatos.ListRefreshHandler
        Public OnSaved As ClaveCFG.frmDatos.WindowSavedHandler
        Public WindowState As FormWindowState
        ''' <summary>
        ''' Guards Dispose: the form is disposed only on the first call. Afterwards Form is Nothing,
        ''' so code that reads entry.Form after CloseForm sees Nothing.
        ''' </summary>
        Private disposedValue As Boolean = False

        Protected Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                Form.Dispose()
                Form = Nothing
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

End Module
