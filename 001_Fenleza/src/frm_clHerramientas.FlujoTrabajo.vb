' Runs one bulk workflow operation chosen by TipoOperacion and reports each processed row in the
' form's grid. Value 2 rotates matching workflow instances across an assignee list. Value 3 starts
' a new workflow line for clients that have none. Value 4 closes pending instances under a newly
' reserved folio, value 100 writes a new step for every row its query returns, value 5 updates
' agenda assignment rows for the selected users, and value 6 hands off to
' GenerarDocumentosFlujoTrabajo. Cases 2, 3, 4 and 100 share one sequence: take
' Me.LineaFlujoTrabajo from a button's Tag, query the rows, size the grid, and start the progress
' bar. Each of them then runs one statement before the loop and re-runs the closing and opening
' pair every 100 grid rows, advancing progress and filling one grid row per source row. Every path
' that returns True ends by updating the selected button in ObtenerFichas().
Imports DrataLor
Imports DrataLor.Estructuras

Imports VB = Microsoft.VisualBasic

Partial Public Class frm_clHerramientas
    Inherits Fenleza.frmDatos

#Region "Metodos"
    ''' <summary>
    ''' Returns False only when case 6's GenerarDocumentosFlujoTrabajo reports failure. Every other
    ''' path returns True, including a TipoOperacion matching no case, which skips the Select
    ''' entirely. Failed conversions, empty lists and data-access errors are not caught here and
    ''' propagate to the caller.
    ''' </summary>
    Private Function ProcessWorkflowAction(ByVal TipoOperacion As Long) As Boolean
        ' Index into whichever assignee list the case uses. It moves up by one after each
        ' processed row and goes back to 0 past the last item, so work rotates: with 3 items, rows
        ' go to items 0, 1, 2, 0, 1 and so on.
        Dim iAsignado As Integer = 0
        ' Serves both as the grid row index passed to FillGridRow and as the counter that triggers
        ' the periodic statement re-run. It increases for every source row, including rows that
        ' are only reported.
        Dim iContador As Integer
        Dim vlFecha As Date
        Dim vlHoraServidor As Date
        ' Minutes added to vlFecha each time the assignee rotation wraps back to the first item.
        Dim vlIntervaloDocumentos As Integer
        ' 0 when the no-delay radio is checked, 1 otherwise. In case 2, 0 takes dates from the
        ' server clock and existing step rows, while 1 uses the staggered vlFecha.
        Dim vlTipoGeneracionDocumentos As Byte
        ' 1 when the ninth radio is checked, 0 otherwise. It chooses which columns of the instance
        ' row receive the assignee in case 2.
        Dim vlTipoAsignacion As Byte
        ' Only passed to CodigoEntidad and then written into the new folio row in case 4. No other
        ' line in this method assigns it.
        Dim vlIndiceSerie As Long

        Dim Renglon As DataRow
        Dim rDocumento As DataRow
        Dim RenglonPaso As DataRow
        Dim rPaso As DataRow
        Dim Documento As clsLineaFlujoTrabajo
        Dim vlUsuarioAsignado As Long
        Dim MsgAtencion As String
        Dim iEstado As Integer

        Dim RenglonCliente As DataRow
        Dim DocumentoNuevo As clsLineaFlujoTrabajo
        Dim vlAgenteAsignado As Long
        Dim sNombreAgente As String
        Dim rModelo As DataRow
        Dim vlIndiceDocumentoModelo As Long
        Dim rActividad As DataRow
        Dim rPasoNuevo As DataRow
        Dim iEstadoNuevo As Integer

        Dim RenglonPendiente As DataRow
        Dim sMensaje As String
        Dim vlFolio As Long
        Dim DocumentoActual As clsLineaFlujoTrabajo
        Dim rFolio As DataRow
        Dim vlIndiceFolio As Long
        Dim rInstancia As DataRow
        Dim ProcesoInicio As clsLineaFlujoTrabajo
        Dim rSubLinea As DataRow
        Dim rAccion As DataRow
        Dim iEstadoFolio As Integer

        Dim RenglonReasignado As DataRow
        Dim DocumentoReasignado As clsLineaFlujoTrabajo
        Dim rReasignado As DataRow
        Dim RenglonFecha As DataRow
        Dim sAccion As String

        Dim vlIndiceAsignacion As Long
        Dim rAgenda As DataRow
        Dim rUsuario As DataRow
        Dim iEstadoAgenda As Integer
        Dim Coincidencias() As DataRow
        Dim rAsignacion As DataRow

        iContador = 0
        ' Starting date for staggered generation. Case 100 replaces it with the server time, and
        ' case 2 does the same when vlTipoGeneracionDocumentos is 0.
        vlFecha = GetFirstDatePicker().Value
        ' CInt throws on text that is not an integer. That happens before the grid is cleared or
        ' any database call is made.
        vlIntervaloDocumentos = CInt(GetInputTextBox().Text)
        ' Read once per run, so every row stamped in a single call shares the same server
        ' timestamp.
        vlHoraServidor = AppGlobals.Connection.HoraServidor()
        vlTipoGeneracionDocumentos = CByte(IIf(GetNoDelayRadioButton().Checked, 0, 1))
        vlTipoAsignacion = CByte(IIf(GetNinthRadioButton().Checked, 1, 0))
        ' The same adjustment is applied again whenever the staggered date rolls over to the next
        ' day.
        FijarSegundo0(vlFecha)
        ' Cleared for every operation, case 6 included. Cases 2, 3, 4, 100 and 5 then size the
        ' grid to their query's row count.
        GetDataGrid().Rows.Clear()

        Select Case TipoOperacion
            Case 2
                ' Needs the button's Tag to hold a clsLineaFlujoTrabajo, or CType throws. Case 100
                ' reads the same button.
                Me.LineaFlujoTrabajo = CType(GetFlowButton().Tag, clsLineaFlujoTrabajo)
                ' The query text joins the company, the workflow of the chosen line and the ids
                ' from BuildSelectedIds. The resulting table is only read, so no Guardar follows
                ' it.
                Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616708) & CStr(Me.Empresa) & StringTable.GetString(-943616917) & CStr(Me.LineaFlujoTrabajo.FlujoTrabajo) & StringTable.GetString(-943616868) & BuildSelectedIds(), True)
                    ' The grid is sized before the loop so that FillGridRow can address row
                    ' iContador for every source row, skipped rows included.
                    GetDataGrid().RowCount = dtDatos.Rows.Count
                    ' The progress total equals the row count, and Avanzar is called once per row
                    ' whether or not the row is processed, so the bar reaches its end.
                    AppGlobals.Functions.IniciarProgreso(1, True, dtDatos.Rows.Count, Me)
                    AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943616788))
                    ' Immediate generation starts from the server clock instead of the picker
                    ' date.
                    If vlTipoGeneracionDocumentos = 0 Then
                        vlFecha = vlHoraServidor
                    End If
                    ' Runs once before the loop and is paired with the statement run at the end of
                    ' the loop. Inside the loop the two are re-run as a close-then-open pair.
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    For Each Renglon In dtDatos.Rows
                        AppGlobals.Functions.Avanzar()
                        ' A row is processed only if its instance id is not null, its type column
                        ' equals the action button's Tag, and one further test holds. That test
                        ' passes when its date is on or before the end picker, or the fifth radio
                        ' is checked, or the seventh radio is checked and a second date lies
                        ' between the fourth and third pickers. And binds tighter than Or, so the
                        ' range check goes only with the seventh radio. Or does not short-circuit,
                        ' so both date columns are always converted.
                        If Not Renglon.IsNull(StringTable.GetString(-943616251)) AndAlso CLng(Renglon(StringTable.GetString(-943616233))) = CLng(GetActionButton().Tag) AndAlso (CDate(Renglon(StringTable.GetString(-943616197))).Date <= GetEndDatePicker().Value.Date Or GetFifthRadioButton().Checked Or GetSeventhRadioButton().Checked And (CDate(Renglon(StringTable.GetString(-943616179))).Date >= GetFourthDatePicker().Value.Date And CDate(Renglon(StringTable.GetString(-943616179))).Date <= GetThirdDatePicker().Value.Date)) Then
                            ' Fires at counter values 0, 100, 200 and so on, but only on processed
                            ' rows. The first processed row at counter 0 re-runs the pair right
                            ' after the opening. If counter 100 falls on a skipped row, the next
                            ' re-run waits until 200.
                            If iContador Mod 100 = 0 Then
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                            End If
                            ' Loads the workflow line from the row's line id and instance id. The
                            ' object is disposed after its step is saved, once per row.
                            Documento = New clsLineaFlujoTrabajo(CLng(Renglon(StringTable.GetString(-943616171))), CLng(Renglon(StringTable.GetString(-943616251))), Estructuras.dcTipoObjeto.Documento_Modelo, AppGlobals.Connection)
                            ' The assignee list must have at least one item, or this index throws
                            ' on the first processed row.
                            vlUsuarioAsignado = CLng(GetAssigneeListView().Items(iAsignado).Tag)
                            MsgAtencion = LicenseManager.DecodeCipherText(CStr(Renglon(StringTable.GetString(-943671558))))
                            ' Rows(0) requires the instance query to return at least one row. The
                            ' edits made here are saved by the Guardar call below, which uses the
                            ' same table name.
                            Using dtDocumento As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616141) & CStr(CLng(Renglon(StringTable.GetString(-943616251)))), StringTable.GetString(-943681577), True, True)
                                rDocumento = dtDocumento.Rows(0)
                                ' With type 0 the row gets a flag set to 1, a date from the
                                ' seventh picker and the assignee. Otherwise the assignee goes
                                ' into a different column, and the flag and the first assignee
                                ' column are zeroed.
                                If vlTipoAsignacion = 0 Then
                                    rDocumento(StringTable.GetString(-943700943)) = 1
                                    rDocumento(StringTable.GetString(-943693839)) = GetSeventhDatePicker().Value.Date
                                    rDocumento(StringTable.GetString(-943656574)) = vlUsuarioAsignado
                                Else
                                    rDocumento(StringTable.GetString(-943700557)) = vlUsuarioAsignado
                                    rDocumento(StringTable.GetString(-943700943)) = 0
                                    rDocumento(StringTable.GetString(-943656574)) = 0
                                End If
                                ' Every processed instance gets the step button's Tag and the same
                                ' server timestamp, stored as full value, date only and formatted
                                ' text.
                                rDocumento(StringTable.GetString(-943717558)) = CLng(GetStepButton().Tag)
                                rDocumento(StringTable.GetString(-943714819)) = vlHoraServidor
                                rDocumento(StringTable.GetString(-943714825)) = vlHoraServidor.Date
                                rDocumento(StringTable.GetString(-943715327)) = AppGlobals.FormatDateText(vlHoraServidor)
                                ' Only staggered generation overwrites the two scheduled-date
                                ' columns. Immediate generation leaves them unchanged.
                                If vlTipoGeneracionDocumentos = 1 Then
                                    rDocumento(StringTable.GetString(-943621123)) = vlFecha
                                    rDocumento(StringTable.GetString(-943687729)) = vlFecha.Date
                                End If
                                ' When the flag column is 1, the instance's agenda entries are
                                ' removed first. The flag is then reset to 0 in either case.
                                If CByte(rDocumento(StringTable.GetString(-943677366))) = 1 Then
                                    AppGlobals.Connection.BorrarAgenda(CLng(Renglon(StringTable.GetString(-943616251))), Estructuras.dcTipoObjeto.LaborVentaAsistente)
                                End If
                                rDocumento(StringTable.GetString(-943677366)) = 0
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                                rDocumento = Nothing
                            End Using
                            ' Loads the instance's existing step rows for this client so they can
                            ' be marked and, in immediate mode, so their date can be reused.
                            Using dtPasos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616106) & CStr(Me.Empresa) & StringTable.GetString(-943703643) & CStr(CLng(Renglon(StringTable.GetString(-943616018)))) & StringTable.GetString(-943644780) & CStr(CLng(Renglon(StringTable.GetString(-943616251)))) & StringTable.GetString(-943708889) & CStr(Estructuras.dcTipoObjeto.Documento_Modelo) & StringTable.GetString(-943616014), StringTable.GetString(-943681577), True, True)
                                For Each RenglonPaso In dtPasos.Rows
                                    ' Every existing step row is marked with 1 before the new step
                                    ' is added.
                                    RenglonPaso(StringTable.GetString(-943715301)) = 1
                                    If vlTipoGeneracionDocumentos = 0 Then
                                        ' Because the loop overwrites vlFecha, it ends holding the
                                        ' date of the last returned row: with dates A then B it
                                        ' keeps B. If no rows come back, vlFecha keeps its value
                                        ' from the previous document.
                                        vlFecha = CDate(RenglonPaso(StringTable.GetString(-943714845)))
                                    End If
                                Next RenglonPaso
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            End Using
                            Using dtPasoNuevo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943681577), True, True)
                                ' The row is added to the table before ValoresPredeterminados
                                ' runs. The assignments that follow override whatever defaults it
                                ' fills.
                                rPaso = dtPasoNuevo.NewRow()
                                dtPasoNuevo.Rows.Add(rPaso)
                                AppGlobals.Connection.ValoresPredeterminados(dtPasoNuevo, rPaso)
                                rPaso(StringTable.GetString(-943717296)) = Me.Empresa
                                rPaso(StringTable.GetString(-943716875)) = CLng(Renglon(StringTable.GetString(-943616018)))
                                rPaso(StringTable.GetString(-943700982)) = CLng(Renglon(StringTable.GetString(-943616251)))
                                rPaso(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Documento_Modelo
                                ' The comment stored on the step is a fixed prefix followed by the
                                ' form's comment text.
                                rPaso(StringTable.GetString(-943715989)) = StringTable.GetString(-943616494) & GetCommentTextBox().Text
                                ' Uses the date chosen above: the staggered date, or the last
                                ' existing step date in immediate mode.
                                rPaso(StringTable.GetString(-943714845)) = vlFecha
                                rPaso(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                                rPaso(StringTable.GetString(-943715327)) = vlUsuarioAsignado
                                rPaso(StringTable.GetString(-943700953)) = CLng(GetStepButton().Tag)
                                rPaso(StringTable.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                                rPaso(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.Seguimiento
                                rPaso(StringTable.GetString(-943704795)) = 1
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            End Using
                            ' Runs after the instance and step rows are saved, recording an
                            ' Autorizado step at vlFecha for the rotated assignee.
                            Documento.GuardarPaso(0, vlFecha, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, vlUsuarioAsignado, False, False, False)
                            Documento.Dispose()
                            iAsignado += 1
                            ' When the rotation wraps, staggered mode moves the date forward. With
                            ' 3 assignees, a 15-minute interval and a 9:00 start, rows 1 to 3 get
                            ' 9:00 and rows 4 to 6 get 9:15.
                            If iAsignado > GetAssigneeListView().Items.Count - 1 Then
                                iAsignado = 0
                                If vlTipoGeneracionDocumentos = 1 Then
                                    vlFecha = vlFecha.AddMinutes(vlIntervaloDocumentos)
                                    ' Past the schedule control's time of day, the date moves one
                                    ' day ahead but keeps its new time of day. For example, 17:50
                                    ' plus 15 minutes against an 18:00 cutoff becomes 18:05 on the
                                    ' next day.
                                    If vlFecha.TimeOfDay > GetScheduleTimeControl().Hora.TimeOfDay Then
                                        vlFecha = vlFecha.AddDays(1)
                                        FijarSegundo0(vlFecha)
                                    End If
                                End If
                            End If
                            ' Grid status passed for processed rows in this case.
                            iEstado = 6
                        ElseIf Not Renglon.IsNull(StringTable.GetString(-943616251)) Then
                            MsgAtencion = LicenseManager.DecodeCipherText(CStr(Renglon(StringTable.GetString(-943671558))))
                            iEstado = 5
                        Else
                            MsgAtencion = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 16)
                            iEstado = 5
                        End If
                        ' Runs for every source row and writes the client key, the decoded name
                        ' column, the message and the status into grid row iContador.
                        FillGridRow(iContador, CLng(Renglon(StringTable.GetString(-943616018))), LicenseManager.DecodeCipherText(CStr(Renglon(StringTable.GetString(-943673070)))), MsgAtencion, iEstado)
                        iContador += 1
                    Next Renglon
                    ' Runs the closing statement once after the last row, matching the opening run
                    ' before the loop.
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.Functions.TerminarProgreso()
                End Using
            Case 3
                ' Uses the second flow button and, through the rest of this case, the second
                ' assignee list, step and buttons.
                Me.LineaFlujoTrabajo = CType(GetSecondFlowButton().Tag, clsLineaFlujoTrabajo)
                Using dtClientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616443) & CStr(Me.Empresa) & StringTable.GetString(-943616917) & CStr(Me.LineaFlujoTrabajo.FlujoTrabajo) & StringTable.GetString(-943616868) & BuildSelectedIds(), True)
                    GetDataGrid().RowCount = dtClientes.Rows.Count
                    AppGlobals.Functions.IniciarProgreso(1, True, dtClientes.Rows.Count, Me)
                    AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943617788))
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    For Each RenglonCliente In dtClientes.Rows
                        AppGlobals.Functions.Avanzar()
                        ' The reverse of case 2: only rows whose instance id is null are
                        ' processed, meaning clients with no instance yet.
                        If RenglonCliente.IsNull(StringTable.GetString(-943616251)) Then
                            If iContador Mod 100 = 0 Then
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                            End If
                            ' Creates a new workflow line for the client in the Atencion phase and
                            ' Trámite stage.
                            DocumentoNuevo = New clsLineaFlujoTrabajo(Me.Empresa, Me.LineaFlujoTrabajo.FlujoTrabajo, Estructuras.flFase.Atencion, Estructuras.flEtapa.Trámite, Estructuras.dcTipoObjeto.Cliente, CLng(RenglonCliente(StringTable.GetString(-943616018))), AppGlobals.Connection)
                            ' The second assignee list must have at least one item. The item's
                            ' text is what the grid shows for processed rows.
                            vlAgenteAsignado = CLng(GetSecondAssigneeListView().Items(iAsignado).Tag)
                            sNombreAgente = GetSecondAssigneeListView().Items(iAsignado).Text
                            ' Inserts the client's new model row. Its key is read only after
                            ' Guardar, so the save must fill that key column.
                            Using dtModelo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943615375), StringTable.GetString(-943681577), True, True)
                                rModelo = dtModelo.NewRow()
                                dtModelo.Rows.Add(rModelo)
                                AppGlobals.Connection.ValoresPredeterminados(dtModelo, rModelo)
                                rModelo(StringTable.GetString(-943717296)) = Me.Empresa
                                rModelo(StringTable.GetString(-943716875)) = CLng(RenglonCliente(StringTable.GetString(-943616018)))
                                rModelo(StringTable.GetString(-943662848)) = CLng(GetSecondStepButton().Tag)
                                rModelo(StringTable.GetString(-943717558)) = CLng(GetSecondButton().Tag)
                                rModelo(StringTable.GetString(-943700557)) = vlAgenteAsignado
                                rModelo(StringTable.GetString(-943714839)) = vlHoraServidor
                                rModelo(StringTable.GetString(-943714845)) = vlHoraServidor.Date
                                rModelo(StringTable.GetString(-943717442)) = AppGlobals.FormatDateText(vlHoraServidor)
                                rModelo(StringTable.GetString(-943704649)) = DocumentoNuevo.FlujoTrabajo
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                                vlIndiceDocumentoModelo = CLng(rModelo(StringTable.GetString(-943717056)))
                                rModelo = Nothing
                            End Using
                            ' These properties are set before GuardarPaso, which receives the new
                            ' model key and records a Revisado step at vlFecha.
                            DocumentoNuevo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                            DocumentoNuevo.IndiceCliente = CLng(RenglonCliente(StringTable.GetString(-943616018)))
                            DocumentoNuevo.IndiceDocumentoModelo = vlIndiceDocumentoModelo
                            DocumentoNuevo.GuardarPaso(vlIndiceDocumentoModelo, vlFecha, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.Revisado, 1, String.Empty, True, False, vlAgenteAsignado, False, False, False)
                            ' The statement text is built from the line's IndiceLineaFlujoTrabajo
                            ' as it stands after GuardarPaso and from the new model key.
                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943612550) & CStr(DocumentoNuevo.IndiceLineaFlujoTrabajo) & StringTable.GetString(-943703865) & CStr(vlIndiceDocumentoModelo) & StringTable.GetString(-943703518), False)
                            ' Advances the new line's process for the assigned agent at vlFecha
                            ' once its first step is saved.
                            DocumentoNuevo.AvanzarProceso(True, vlFecha, False, vlAgenteAsignado, False, False)
                            ' Adds the activity row that marks the start, tied to the new model
                            ' key and to the sub-line of Me.LineaFlujoTrabajo.
                            Using dtActividad As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943681577), True, True)
                                rActividad = dtActividad.NewRow()
                                dtActividad.Rows.Add(rActividad)
                                AppGlobals.Connection.ValoresPredeterminados(dtActividad, rActividad)
                                rActividad(StringTable.GetString(-943717296)) = Me.Empresa
                                rActividad(StringTable.GetString(-943716875)) = CLng(RenglonCliente(StringTable.GetString(-943616018)))
                                rActividad(StringTable.GetString(-943700982)) = vlIndiceDocumentoModelo
                                rActividad(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Documento_Modelo
                                rActividad(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                                rActividad(StringTable.GetString(-943715301)) = 1
                                rActividad(StringTable.GetString(-943700953)) = CLng(GetSecondStepButton().Tag)
                                rActividad(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.InicioLaborVenta
                                rActividad(StringTable.GetString(-943677366)) = Me.LineaFlujoTrabajo.IndiceSubLinea
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            End Using
                            ' Adds a follow-up step row for the agent, with the fixed prefix plus
                            ' the form's comment text.
                            Using dtPasoNuevo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943681577), True, True)
                                rPasoNuevo = dtPasoNuevo.NewRow()
                                dtPasoNuevo.Rows.Add(rPasoNuevo)
                                AppGlobals.Connection.ValoresPredeterminados(dtPasoNuevo, rPasoNuevo)
                                rPasoNuevo(StringTable.GetString(-943717296)) = Me.Empresa
                                rPasoNuevo(StringTable.GetString(-943716875)) = CLng(RenglonCliente(StringTable.GetString(-943616018)))
                                rPasoNuevo(StringTable.GetString(-943700982)) = vlIndiceDocumentoModelo
                                rPasoNuevo(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Documento_Modelo
                                rPasoNuevo(StringTable.GetString(-943715989)) = StringTable.GetString(-943617735) & GetCommentTextBox().Text
                                rPasoNuevo(StringTable.GetString(-943714845)) = vlFecha
                                rPasoNuevo(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                                rPasoNuevo(StringTable.GetString(-943715327)) = vlAgenteAsignado
                                rPasoNuevo(StringTable.GetString(-943700953)) = CLng(GetSecondButton().Tag)
                                rPasoNuevo(StringTable.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                                rPasoNuevo(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.Seguimiento
                                rPasoNuevo(StringTable.GetString(-943704795)) = 1
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            End Using
                            iAsignado += 1
                            ' Unlike case 2, the date steps forward on every wrap regardless of
                            ' vlTipoGeneracionDocumentos. vlFecha starts at the picker value here,
                            ' because this case never replaces it with server time.
                            If iAsignado > GetSecondAssigneeListView().Items.Count - 1 Then
                                iAsignado = 0
                                vlFecha = vlFecha.AddMinutes(vlIntervaloDocumentos)
                                If vlFecha.TimeOfDay > GetScheduleTimeControl().Hora.TimeOfDay Then
                                    vlFecha = vlFecha.AddDays(1)
                                    FijarSegundo0(vlFecha)
                                End If
                            End If
                            ' Grid status for a newly created line. DocumentoNuevo is disposed
                            ' only on this path, the only one that creates it.
                            iEstadoNuevo = 4
                            DocumentoNuevo.Dispose()
                        Else
                            ' Clients that already have an instance show their decoded column with
                            ' status 5.
                            sNombreAgente = LicenseManager.DecodeCipherText(CStr(RenglonCliente(StringTable.GetString(-943671558))))
                            iEstadoNuevo = 5
                        End If
                        FillGridRow(iContador, CLng(RenglonCliente(StringTable.GetString(-943616018))), LicenseManager.DecodeCipherText(CStr(RenglonCliente(StringTable.GetString(-943673070)))), sNombreAgente, iEstadoNuevo)
                        iContador += 1
                    Next RenglonCliente
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.Functions.TerminarProgreso()
                End Using
            Case 4
                ' Uses the third flow button. The row query and the filter below mirror case 2 but
                ' read a different set of pickers, radios and buttons.
                Me.LineaFlujoTrabajo = CType(GetThirdFlowButton().Tag, clsLineaFlujoTrabajo)
                Using dtPendientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616708) & CStr(Me.Empresa) & StringTable.GetString(-943616917) & CStr(Me.LineaFlujoTrabajo.FlujoTrabajo) & StringTable.GetString(-943616868) & BuildSelectedIds(), True)
                    GetDataGrid().RowCount = dtPendientes.Rows.Count
                    AppGlobals.Functions.IniciarProgreso(1, True, dtPendientes.Rows.Count, Me)
                    AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943617710))
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    For Each RenglonPendiente In dtPendientes.Rows
                        AppGlobals.Functions.Avanzar()
                        ' Same filter shape as case 2: an id that is not null, a type matching the
                        ' first button's Tag, and the date or radio alternatives. And binds
                        ' tighter than Or in the last group.
                        If Not RenglonPendiente.IsNull(StringTable.GetString(-943616251)) AndAlso CLng(RenglonPendiente(StringTable.GetString(-943616233))) = CLng(GetFirstButton().Tag) AndAlso (CDate(RenglonPendiente(StringTable.GetString(-943616197))).Date <= GetSecondDatePicker().Value.Date Or GetSixthRadioButton().Checked Or GetEighthRadioButton().Checked And (CDate(RenglonPendiente(StringTable.GetString(-943616179))).Date >= GetSixthDatePicker().Value.Date And CDate(RenglonPendiente(StringTable.GetString(-943616179))).Date <= GetFifthDatePicker().Value.Date)) Then
                            If iContador Mod 100 = 0 Then
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                            End If
                            sMensaje = LicenseManager.DecodeCipherText(CStr(RenglonPendiente(StringTable.GetString(-943671558))))
                            ' Reserves a folio one above the value CodigoEntidad returns. While
                            ' GuardarCodigoEntidad rejects a number, the next one is tried: if 41
                            ' comes back, 42 is tried, then 43 if 42 is rejected, and so on.
                            vlFolio = AppGlobals.Connection.CodigoEntidad(Estructuras.dcTipoObjeto.ConclusionVentas, Me.Empresa, False, String.Empty, String.Empty, vlIndiceSerie, CType(0, Estructuras.dcTipoFolio), 0) + 1
                            Do While Not AppGlobals.Connection.GuardarCodigoEntidad(Estructuras.dcTipoObjeto.ConclusionVentas, Me.Empresa, String.Empty, vlFolio)
                                vlFolio += 1
                            Loop
                            DocumentoActual = New clsLineaFlujoTrabajo(CLng(RenglonPendiente(StringTable.GetString(-943616171))), CLng(RenglonPendiente(StringTable.GetString(-943616251))), Estructuras.dcTipoObjeto.Documento_Modelo, AppGlobals.Connection)
                            ' Earlier processes are marked Emulado both before the document
                            ' advances to the Conclusion stage and again after the folio step is
                            ' saved.
                            DocumentoActual.DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Emulado)
                            DocumentoActual.AvanzarDocumento(DocumentoActual.FlujoTrabajo, Estructuras.flFase.Atencion, Estructuras.flEtapa.Conclusion, Estructuras.dcTipoObjeto.ConclusionVentas)
                            ' Inserts the folio record, linking it to the client, the source
                            ' instance, the step button and the line's IndiceLineaFlujoTrabajo.
                            ' Its key is read back after Guardar.
                            Using dtFolio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617653), StringTable.GetString(-943681577), True, True)
                                rFolio = dtFolio.NewRow()
                                dtFolio.Rows.Add(rFolio)
                                AppGlobals.Connection.ValoresPredeterminados(dtFolio, rFolio)
                                rFolio(StringTable.GetString(-943717296)) = Me.Empresa
                                rFolio(StringTable.GetString(-943716875)) = CLng(RenglonPendiente(StringTable.GetString(-943616018)))
                                rFolio(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.ConclusionVentas
                                rFolio(StringTable.GetString(-943715995)) = vlFolio
                                rFolio(StringTable.GetString(-943714849)) = Estructuras.dcTipoObjeto.Cliente
                                rFolio(StringTable.GetString(-943714839)) = StringTable.GetString(-943617631) & GetCommentTextBox().Text
                                rFolio(StringTable.GetString(-943656578)) = LicenseManager.CurrentUser.ID
                                rFolio(StringTable.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                                rFolio(StringTable.GetString(-943685348)) = CLng(GetThirdStepButton().Tag)
                                rFolio(StringTable.GetString(-943700953)) = DocumentoActual.IndiceLineaFlujoTrabajo
                                rFolio(StringTable.GetString(-943716328)) = Estructuras.dcEstadoDocumento.Aplicado
                                rFolio(StringTable.GetString(-943665061)) = CLng(RenglonPendiente(StringTable.GetString(-943616251)))
                                rFolio(StringTable.GetString(-943703114)) = Estructuras.dcTipoObjeto.Documento_Modelo
                                rFolio(StringTable.GetString(-943703066)) = vlIndiceSerie
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                                vlIndiceFolio = CLng(rFolio(StringTable.GetString(-943717056)))
                                rFolio = Nothing
                            End Using
                            ' Updates the source instance with the third step, the server
                            ' timestamps and a flag of 1. It also clears the agenda flag, first
                            ' removing agenda entries when that flag was 1.
                            Using dtInstancia As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616141) & CStr(CLng(RenglonPendiente(StringTable.GetString(-943616251)))), StringTable.GetString(-943681577), True, True)
                                rInstancia = dtInstancia.Rows(0)
                                rInstancia(StringTable.GetString(-943652484)) = CLng(GetThirdStepButton().Tag)
                                rInstancia(StringTable.GetString(-943715301)) = vlHoraServidor
                                rInstancia(StringTable.GetString(-943706937)) = vlHoraServidor.Date
                                rInstancia(StringTable.GetString(-943716328)) = AppGlobals.FormatDateText(vlHoraServidor)
                                rInstancia(StringTable.GetString(-943704759)) = 1
                                If CByte(rInstancia(StringTable.GetString(-943677366))) = 1 Then
                                    AppGlobals.Connection.BorrarAgenda(CLng(RenglonPendiente(StringTable.GetString(-943616251))), Estructuras.dcTipoObjeto.LaborVentaAsistente)
                                End If
                                rInstancia(StringTable.GetString(-943677366)) = 0
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                                rInstancia = Nothing
                            End Using
                            DocumentoActual.IndiceCliente = DocumentoActual.IndiceCliente
                            ' The line is pointed at the new folio record before GuardarPaso saves
                            ' an Emulado step carrying the folio number as text.
                            DocumentoActual.IndiceDocumentoModelo = vlIndiceFolio
                            DocumentoActual.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                            DocumentoActual.GuardarPaso(vlIndiceFolio, vlHoraServidor, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.Emulado, 1, CStr(vlFolio), False, False, 0, True, False, True)
                            DocumentoActual.DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Emulado)
                            ' Built from IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo as
                            ' read after GuardarPaso. The line above had set that property to 0.
                            ProcesoInicio = New clsLineaFlujoTrabajo(DocumentoActual.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                            ' Only when an earlier model document is found are its sub-line rows
                            ' marked and a conclusion action recorded against the new folio key.
                            If ProcesoInicio.BuscarTipoDocumentoModeloAnterior(Estructuras.dcTipoObjeto.Documento_Modelo, False) Then
                                Using dtSubLineas As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617570) & CStr(Me.Empresa) & StringTable.GetString(-943703643) & CStr(ProcesoInicio.IndiceCliente) & StringTable.GetString(-943644780) & CStr(ProcesoInicio.IndiceDocumentoModelo) & StringTable.GetString(-943708889) & CStr(Estructuras.dcTipoObjeto.Documento_Modelo) & StringTable.GetString(-943618025), StringTable.GetString(-943617992), True, True)
                                    For Each rSubLinea In dtSubLineas.Rows
                                        ' Each sub-line row of the earlier document takes the
                                        ' current line's sub-line and a flag of 1 before being
                                        ' saved together.
                                        rSubLinea(StringTable.GetString(-943677366)) = DocumentoActual.IndiceSubLinea
                                        rSubLinea(StringTable.GetString(-943715301)) = 1
                                    Next rSubLinea
                                    AppGlobals.Connection.Guardar(StringTable.GetString(-943617992), True)
                                    ' The conclusion action is saved through the same table name
                                    ' as the sub-lines, which differs from the name used by the
                                    ' other inserts.
                                    Using dtAccion As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943617992), True, True)
                                        rAccion = dtAccion.NewRow()
                                        dtAccion.Rows.Add(rAccion)
                                        AppGlobals.Connection.ValoresPredeterminados(dtAccion, rAccion)
                                        rAccion(StringTable.GetString(-943717296)) = Me.Empresa
                                        rAccion(StringTable.GetString(-943716875)) = ProcesoInicio.IndiceCliente
                                        rAccion(StringTable.GetString(-943700982)) = ProcesoInicio.IndiceDocumentoModelo
                                        rAccion(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Documento_Modelo
                                        rAccion(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                                        rAccion(StringTable.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                                        rAccion(StringTable.GetString(-943715301)) = 1
                                        rAccion(StringTable.GetString(-943700953)) = CLng(GetThirdStepButton().Tag)
                                        rAccion(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.ConclusionLaborVenta
                                        rAccion(StringTable.GetString(-943699599)) = vlIndiceFolio
                                        AppGlobals.Connection.Guardar(StringTable.GetString(-943617992), True)
                                    End Using
                                End Using
                            End If
                            ' Disposed whether or not an earlier document was found.
                            ProcesoInicio.Dispose()
                            ' Grid status for rows closed under a folio.
                            iEstadoFolio = 7
                        ElseIf Not RenglonPendiente.IsNull(StringTable.GetString(-943616251)) Then
                            sMensaje = LicenseManager.DecodeCipherText(CStr(RenglonPendiente(StringTable.GetString(-943671558))))
                            iEstadoFolio = 5
                        Else
                            sMensaje = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 16)
                            iEstadoFolio = 5
                        End If
                        FillGridRow(iContador, CLng(RenglonPendiente(StringTable.GetString(-943616018))), LicenseManager.DecodeCipherText(CStr(RenglonPendiente(StringTable.GetString(-943673070)))), sMensaje, iEstadoFolio)
                        iContador += 1
                    Next RenglonPendiente
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.Functions.TerminarProgreso()
                End Using
            Case 100
                ' Every row returned by the query is processed, with no per-row filter, so the
                ' periodic re-run check applies to every row.
                Me.LineaFlujoTrabajo = CType(GetFlowButton().Tag, clsLineaFlujoTrabajo)
                ' The rows are selected by the company, the action button's Tag and the chosen
                ' line's workflow.
                Using dtReasignar As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617977) & CStr(Me.Empresa) & StringTable.GetString(-943657515) & CStr(CLng(GetActionButton().Tag)) & StringTable.GetString(-943617244) & CStr(Me.LineaFlujoTrabajo.FlujoTrabajo), True)
                    GetDataGrid().RowCount = dtReasignar.Rows.Count
                    AppGlobals.Functions.IniciarProgreso(1, True, dtReasignar.Rows.Count, Me)
                    AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943617196))
                    ' Default step date for rows whose step query returns nothing.
                    vlFecha = vlHoraServidor
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    For Each RenglonReasignado In dtReasignar.Rows
                        AppGlobals.Functions.Avanzar()
                        If iContador Mod 100 = 0 Then
                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                        End If
                        DocumentoReasignado = New clsLineaFlujoTrabajo(CLng(RenglonReasignado(StringTable.GetString(-943616171))), CLng(RenglonReasignado(StringTable.GetString(-943616251))), Estructuras.dcTipoObjeto.Documento_Modelo, AppGlobals.Connection)
                        Using dtInstancia As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616141) & CStr(CLng(RenglonReasignado(StringTable.GetString(-943616251)))), StringTable.GetString(-943681577), True, True)
                            ' Rows(0) requires a matching instance. Two assignment columns are
                            ' zeroed and then saved.
                            rReasignado = dtInstancia.Rows(0)
                            rReasignado(StringTable.GetString(-943700943)) = 0
                            rReasignado(StringTable.GetString(-943656574)) = 0
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            rReasignado = Nothing
                        End Using
                        Using dtFechas As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943616106) & CStr(Me.Empresa) & StringTable.GetString(-943703643) & CStr(CLng(RenglonReasignado(StringTable.GetString(-943616018)))) & StringTable.GetString(-943644780) & CStr(CLng(RenglonReasignado(StringTable.GetString(-943616251)))) & StringTable.GetString(-943708889) & CStr(Estructuras.dcTipoObjeto.Documento_Modelo) & StringTable.GetString(-943616014), True)
                            ' Like case 2's immediate mode, vlFecha ends with the last returned
                            ' row's date. With no rows it keeps the previous value.
                            For Each RenglonFecha In dtFechas.Rows
                                vlFecha = CDate(RenglonFecha(StringTable.GetString(-943714845)))
                            Next RenglonFecha
                        End Using
                        ' Records an Autorizado step assigned to the action button's Tag at that
                        ' date.
                        DocumentoReasignado.GuardarPaso(0, vlFecha, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, CLng(GetActionButton().Tag), False, False, False)
                        DocumentoReasignado.Dispose()
                        sAccion = GetActionButton().Text
                        ' Every row is reported with status 6 and the action button's text.
                        FillGridRow(iContador, CLng(RenglonReasignado(StringTable.GetString(-943616018))), LicenseManager.DecodeCipherText(CStr(RenglonReasignado(StringTable.GetString(-943673070)))), sAccion, 6)
                        iContador += 1
                    Next RenglonReasignado
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.Functions.TerminarProgreso()
                End Using
            Case 5
                ' Requires a selected item of type celValores. With nothing selected, reading
                ' Indice throws before any statement runs.
                vlIndiceAsignacion = CType(GetItemListBox().SelectedItem, Estructuras.celValores).Indice
                ' Runs the opening statement before the agenda query. The matching closing
                ' statement runs only after the single Guardar at the end of this case.
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                Using dtAgenda As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617139) & CStr(vlIndiceAsignacion), StringTable.GetString(-943681577), True, True)
                    ' Resets flags of 1 to 0 on all loaded rows first, so users who are no longer
                    ' selected end with 0 once the save runs.
                    For Each rAgenda In dtAgenda.Rows
                        If CByte(rAgenda(StringTable.GetString(-943718184))) = 1 Then
                            rAgenda(StringTable.GetString(-943718184)) = 0
                        End If
                    Next rAgenda
                    Using dtUsuarios As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617079) & BuildSelectedIds(), True)
                        GetDataGrid().RowCount = dtUsuarios.Rows.Count
                        AppGlobals.Functions.IniciarProgreso(1, True, dtUsuarios.Rows.Count, Me)
                        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943617532))
                        For Each rUsuario In dtUsuarios.Rows
                            AppGlobals.Functions.Avanzar()
                            iEstadoAgenda = 0
                            ' Finds the user's existing agenda row in memory by filtering on the
                            ' user's key.
                            Coincidencias = dtAgenda.Select(StringTable.GetString(-943617479) & CStr(rUsuario(StringTable.GetString(-943717056))))
                            rAsignacion = Nothing
                            ' With no match, a new row is added for the current user, the listed
                            ' user and the selected assignment, and status 8 is reported.
                            If Coincidencias.Length = 0 Then
                                rAsignacion = dtAgenda.NewRow()
                                dtAgenda.Rows.Add(rAsignacion)
                                AppGlobals.Connection.ValoresPredeterminados(dtAgenda, rAsignacion)
                                rAsignacion(StringTable.GetString(-943717296)) = Me.Empresa
                                rAsignacion(StringTable.GetString(-943716875)) = LicenseManager.CurrentUser.ID
                                rAsignacion(StringTable.GetString(-943700982)) = rUsuario(StringTable.GetString(-943717056))
                                rAsignacion(StringTable.GetString(-943662848)) = vlIndiceAsignacion
                                iEstadoAgenda = 8
                            Else
                                rAsignacion = Coincidencias(0)
                                ' With a match, the first row is used: a flag below 2 reports
                                ' status 9, and 2 or more reports status 10.
                                If CByte(rAsignacion(StringTable.GetString(-943718184))) < 2 Then
                                    iEstadoAgenda = 9
                                Else
                                    iEstadoAgenda = 10
                                End If
                            End If
                            ' A flag left at 0, whether by the reset above or in a new row whose
                            ' default there is 0, becomes 1. Flags of 2 or more are left
                            ' unchanged.
                            If CByte(rAsignacion(StringTable.GetString(-943718184))) = 0 Then
                                rAsignacion(StringTable.GetString(-943718184)) = 1
                            End If
                            FillGridRow(iContador, CLng(rUsuario(StringTable.GetString(-943717056))), LicenseManager.DecodeCipherText(CStr(rUsuario(StringTable.GetString(-943717029)))), LicenseManager.CurrentUser.Nombre, iEstadoAgenda)
                            iContador += 1
                        Next rUsuario
                    End Using
                    ' A single save writes the reset flags, the updated flags and the new rows
                    ' together.
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.Functions.TerminarProgreso()
                    ' Refreshes the agenda form's pending items only when it exists, is not
                    ' disposed and is visible.
                    If AppGlobals.MainForm.AgendaForm IsNot Nothing AndAlso Not AppGlobals.MainForm.AgendaForm.IsDisposed AndAlso AppGlobals.MainForm.AgendaForm.Visible Then AppGlobals.MainForm.AgendaForm.ActualizarPendientes(True)
                End Using
            Case 6
                ' Failure here returns False right away, skipping the final button update.
                If Not GenerarDocumentosFlujoTrabajo() Then
                    Return False
                End If
        End Select
        ' Runs after every case except a failed case 6, and also when TipoOperacion matched no
        ' case.
        ObtenerFichas().BotonSeleccionado(False, False) = StringTable.GetString(-943618414)
        Return True
    End Function
#End Region

End Class
