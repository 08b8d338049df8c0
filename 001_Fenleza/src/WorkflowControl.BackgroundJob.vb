' Scans the current user's pending workflow lines and moves clients to a rotation level once
' configured day limits have passed, then assigns renewal rotations for rows due within the next
' 60 days. ProcessRotations opens its own connection and loads rule rows into a Collection of
' ItemRegistry objects keyed by company, workflow and level. Two passes then read that collection:
' pending lines, whose chosen level goes to RunWorkflowStep, and upcoming rows, checked against
' the renewal registry. The server clock is read once, so every date comparison in a run uses the
' same day, and any exception inside the passes ends the run quietly.
Imports DrataLor

Partial Public NotInheritable Class WorkflowControl
    Inherits System.Windows.Forms.UserControl

    Partial Private NotInheritable Class BackgroundJob
        Implements IDisposable

        Public Function ProcessRotations() As Boolean
            Dim registries As Collection
            Dim registry As ItemRegistry = Nothing
            ' The connection is disposed when the Using block exits, including the early Return
            ' taken on cancellation.
            Using cn As New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
                cn.Iniciar(StringDecoder.GetString(-943712852), StringDecoder.GetString(-943712925))
                ' Work runs only when Conectar returns 3; any other result skips to the final
                ' Return True with nothing processed.
                If cn.Conectar(False, False) = 3 Then
                    cn.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
                    Try
                        registries = New Collection
                        ' The numbers 31, 12 and 28 are fixed parts of the rule query text;
                        ' changing them changes which rule rows are loaded.
                        Using rules As DataTable = cn.Consultar(StringDecoder.GetString(-943456004) & 31 & StringDecoder.GetString(-943455251) & 12 & StringDecoder.GetString(-943455247) & CByte(28) & StringDecoder.GetString(-943455739), True)
                            For Each row As DataRow In rules.Rows
                                ' The key is a prefix and three numeric columns joined by a
                                ' separator. Later lookups build the same key from company,
                                ' workflow and level, so the columns must stay in that order or
                                ' every Contains check misses.
                                If Not registries.Contains(StringDecoder.GetString(-943694192) & CLng(row(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943716409)))) Then
                                    registry = New ItemRegistry
                                    registries.Add(registry, StringDecoder.GetString(-943694192) & CLng(row(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943716409))))
                                    ' Only the first row seen for a key sets the flags, counts and
                                    ' status; later rows with the same key keep the first row's
                                    ' values and contribute only their AddIfAbsent pair.
                                    registry._hasSecondFlag = CByte(row(StringDecoder.GetString(-943717850))) = 1
                                    registry._firstCount = CInt(row(StringDecoder.GetString(-943714849)))
                                    registry._hasFirstFlag = CByte(row(StringDecoder.GetString(-943715989))) = 1
                                    registry._secondCount = CInt(row(StringDecoder.GetString(-943714839)))
                                    registry._hasThirdFlag = CByte(row(StringDecoder.GetString(-943718184))) = 1
                                    registry._statusCode = CByte(row(StringDecoder.GetString(-943715327)))
                                Else
                                    registry = CType(registries(StringDecoder.GetString(-943694192) & CLng(row(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943716936) & CLng(row(StringDecoder.GetString(-943716409)))), ItemRegistry)
                                End If
                                ' Every row, whether its key is new or not, adds its pair to that
                                ' key's registry.
                                registry.AddIfAbsent(CLng(row(StringDecoder.GetString(-943616233))), CInt(row(StringDecoder.GetString(-943455661))))
                                registry = Nothing
                            Next
                        End Using

                        ' With no rules loaded, neither pass runs and the server time is never
                        ' read.
                        If registries.Count > 0 Then
                            ' Read once here so every line and upcoming row in this run is
                            ' compared against the same server day.
                            Dim serverTime As Date = cn.HoraServidor()
                            Using pending As DataTable = cn.Consultar(StringDecoder.GetString(-943455633) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943455525), True)
                                For Each row As DataRow In pending.Rows
                                    ' Cancellation is checked before each pending row, so a stop
                                    ' request ends the pass between rows, never in the middle of a
                                    ' line's assignments.
                                    If _form.GetRefreshWorker().CancellationPending Or _cancelRequested Then
                                        Dispose()
                                        Return True
                                    End If
                                    ' Only rows whose column holds 30 are considered; all others
                                    ' are skipped.
                                    If CLng(row(StringDecoder.GetString(-943717850))) = 30L Then
                                        ' Each part names one user; the position of the parts in
                                        ' the list matters for the turn check below.
                                        Dim parts() As String = Split(CStr(row(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                                        Dim isMine As Byte = 0
                                        If parts.Length > 0 Then
                                            For i As Integer = 0 To parts.Length - 1
                                                ' The user id starts at the part's second character.
                                                ' Substring includes the marker character, but Val
                                                ' stops at the first non-numeric character, so the
                                                ' id is unaffected. A part without the marker makes
                                                ' InStr return 0, Substring throws, and the outer
                                                ' Catch ends the whole pass.
                                                Dim userId As Long = CLng(Val(parts(i).Substring(1, InStr(parts(i), StringDecoder.GetString(-943491936)) - 1)))
                                                If userId = LicenseManager.CurrentUser.ID Then
                                                    isMine = 1
                                                    ' Walks back over the users listed before the
                                                    ' current one; if any of them is in the form's
                                                    ' ActiveKeys, the line is not the current user's
                                                    ' turn. If the user appears more than once, the last
                                                    ' occurrence decides.
                                                    For j As Integer = i - 1 To 0 Step -1
                                                        If _form.ActiveKeys.Contains(StringDecoder.GetString(-943694192) & CLng(Val(parts(j).Substring(1, InStr(parts(j), StringDecoder.GetString(-943491936)) - 1)))) Then
                                                            isMine = 0
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                        If isMine = 1 Then
                                            ' The line loads its own data through the shared
                                            ' connection, and the Finally block disposes it.
                                            Dim line As New clsLineaFlujoTrabajo(CLng(row(StringDecoder.GetString(-943717558))), cn)
                                            Try
                                            If Not line.SinProceso Then
                                                Dim lastDate As Date
                                                Dim startDate As Date
                                                Dim secondDate As Date
                                                Dim documentId As Long
                                                ' Rows(0) requires the query to return a row; an
                                                ' empty result throws and the outer Catch stops the
                                                ' pass.
                                                Using stepData As DataTable = cn.Consultar(StringDecoder.GetString(-943455493) & line.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943708889) & 204 & StringDecoder.GetString(-943452852) & CByte(3), True)
                                                    With stepData.Rows(0)
                                                        If Not .IsNull(StringDecoder.GetString(-943452834)) Then
                                                            lastDate = CDate(.Item(StringDecoder.GetString(-943452834)))
                                                        Else
                                                            ' Date.MinValue marks a missing date, and this
                                                            ' marker alone decides between level 1 and level 2
                                                            ' below.
                                                            lastDate = Date.MinValue
                                                        End If
                                                    End With
                                                End Using
                                                Using documentData As DataTable = cn.Consultar(StringDecoder.GetString(-943452832) & line.IndiceDocumentoModelo, True)
                                                    With documentData.Rows(0)
                                                        startDate = CDate(.Item(StringDecoder.GetString(-943714839)))
                                                        secondDate = CDate(.Item(StringDecoder.GetString(-943715301)))
                                                        documentId = CLng(.Item(StringDecoder.GetString(-943700557)))
                                                    End With
                                                End Using
                                                Dim rotation As Estructuras.grRotacionCliente = Estructuras.grRotacionCliente.Ninguna
                                                Dim levelRegistry As ItemRegistry = Nothing
                                                ' Levels are checked in order 1 to 3, and a later
                                                ' match overwrites an earlier one, so level 3 wins
                                                ' when its condition also holds. levelRegistry ends
                                                ' up holding the last level found in the collection,
                                                ' whether or not that level set the rotation.
                                                For level As Integer = 1 To 3
                                                    If registries.Contains(StringDecoder.GetString(-943694192) & line.Empresa & StringDecoder.GetString(-943716936) & line.FlujoTrabajo & StringDecoder.GetString(-943716936) & level) Then
                                                        levelRegistry = CType(registries(StringDecoder.GetString(-943694192) & line.Empresa & StringDecoder.GetString(-943716936) & line.FlujoTrabajo & StringDecoder.GetString(-943716936) & level), ItemRegistry)
                                                        Select Case level
                                                            Case 1
                                                                If levelRegistry._hasSecondFlag Then
                                                                    ' Compares whole days only. With firstCount 10 and a
                                                                    ' start on day 0, the limit is day 10: on server day
                                                                    ' 10 nothing happens, and on day 11 the level
                                                                    ' applies.
                                                                    If lastDate = Date.MinValue And startDate.AddDays(levelRegistry._firstCount).Date < serverTime.Date Then
                                                                        rotation = Estructuras.grRotacionCliente.Nivel1
                                                                    End If
                                                                End If
                                                            Case 2
                                                                If levelRegistry._hasSecondFlag Then
                                                                    If Not (lastDate = Date.MinValue) And startDate.AddDays(levelRegistry._firstCount).Date < serverTime.Date Then
                                                                        rotation = Estructuras.grRotacionCliente.Nivel2
                                                                    End If
                                                                End If
                                                            Case 3
                                                                If levelRegistry._hasFirstFlag Then
                                                                    ' Level 3 counts from the document's second date
                                                                    ' using secondCount and needs the first flag,
                                                                    ' independent of lastDate.
                                                                    If secondDate.AddDays(levelRegistry._secondCount).Date < serverTime.Date Then
                                                                        rotation = Estructuras.grRotacionCliente.Nivel3
                                                                    End If
                                                                End If
                                                        End Select
                                                    End If
                                                Next
                                                If rotation > 0 Then
                                                    ' The registry passed is the one held after the
                                                    ' level loop, and its items drive one assignment
                                                    ' each.
                                                    RunWorkflowStep(cn, line.Empresa, rotation, line, documentId, levelRegistry)
                                                End If
                                            End If
                                            Finally
                                            ' Runs even when the step throws, so the line is
                                            ' released before the outer Catch takes over.
                                            line.Dispose()
                                            line = Nothing
                                            End Try
                                        End If
                                    End If
                                Next
                            End Using

                            ' The cutoff is the server date plus 60 days, formatted for the query
                            ' by FechaMySQL.
                            Using upcoming As DataTable = cn.Consultar(StringDecoder.GetString(-943452781) & AppGlobals.Functions.FechaMySQL(serverTime.Date.AddDays(60), True) & StringDecoder.GetString(-943452686), True)
                                For Each row As DataRow In upcoming.Rows
                                    Dim renewalRegistry As ItemRegistry = Nothing
                                    ' The row's first column fills the company slot, matching the
                                    ' empresa argument used elsewhere, and the workflow and level
                                    ' are fixed to Renovaciones and Vencimiento.
                                    If registries.Contains(StringDecoder.GetString(-943694192) & CStr(row(StringDecoder.GetString(-943717296))) & StringDecoder.GetString(-943716936) & Estructuras.flFlujoTrabajo.Renovaciones & StringDecoder.GetString(-943716936) & Estructuras.grRotacionCliente.Vencimiento) Then
                                        renewalRegistry = CType(registries(StringDecoder.GetString(-943694192) & CStr(row(StringDecoder.GetString(-943717296))) & StringDecoder.GetString(-943716936) & Estructuras.flFlujoTrabajo.Renovaciones & StringDecoder.GetString(-943716936) & Estructuras.grRotacionCliente.Vencimiento), ItemRegistry)
                                        If renewalRegistry._hasThirdFlag Then
                                            ClientRotationService.AsignarRotacionCliente(CLng(row(StringDecoder.GetString(-943717296))), Estructuras.flFlujoTrabajo.Renovaciones, Estructuras.grRotacionCliente.Vencimiento, CLng(row(StringDecoder.GetString(-943716875))), CLng(row(StringDecoder.GetString(-943662848))), AppGlobals.Functions.Formato(row(StringDecoder.GetString(-943714845)), Estructuras.tvTipoCampo.Fecha, 0, True, False), cn)
                                            ' Runs only after the assignment call returns, keyed
                                            ' by the row's id; if the assignment throws, this
                                            ' statement is skipped and the pass ends.
                                            cn.Ejecutar(StringDecoder.GetString(-943453164) & CLng(row(StringDecoder.GetString(-943717056))), False)
                                        End If
                                    End If
                                Next
                            End Using
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End Using
            ' Both return statements give True, whether the run finished, was cancelled, failed to
            ' connect or was stopped by a swallowed exception.
            Return True
        End Function

        ''' <summary>
        ''' The line's client reached a rotation level: the client goes to the rotation configured for its
        ''' company and workflow, trying the level's configurations in order (an assignment made by one
        ''' leaves the others nothing to do, since the client then has a document), citing the document.
        ''' </summary>
        Private Sub RunWorkflowStep(ByVal cn As clsConexion, ByVal empresa As Long, ByVal rotation As Estructuras.grRotacionCliente, ByVal line As clsLineaFlujoTrabajo, ByVal documentId As Long, ByVal registry As ItemRegistry)
            ' The loop makes one assignment per item and never stops early, passing each item's
            ' LineIndex and the document id as text.
            For Each configuration As ItemKey In registry._keyedItems
                ClientRotationService.AsignarRotacionCliente(empresa, line.FlujoTrabajo, rotation, line.IndiceCliente, configuration.LineIndex, CStr(documentId), cn)
            Next
        End Sub

    End Class

End Class
