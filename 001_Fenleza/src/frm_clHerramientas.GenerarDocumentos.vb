' Turns the rows of the primary grid into client records and, when asked, into pending workflow
' documents spread over a time schedule. GenerarDocumentosFlujoTrabajo first loads one required
' row, then marks each grid row's Tag as 1 (process) or 0 (skip) using duplicate and
' existing-record checks. It then walks the rows again, saving client, sub-client, contact and
' reference rows for each marked one and reporting every outcome through FillGridRow. The
' capture-type index and FechaIni are shared by all rows and advance together after each document.
' The smaller methods take capture-control arguments to build a selection list, show an error,
' validate and append a line, and set a flag.
Imports DrataLor

Partial Public Class frm_clHerramientas
    Inherits frmDatos

    ''' <summary>
    ''' Puts Fecha on its own day at the start time of the schedule (the secondary hour selector),
    ''' with seconds at 0, so each day's documents start from the same hour.
    ''' </summary>
    Private Sub FijarSegundo0(ByRef Fecha As Date)
        Dim Inicio As Date = GetSecondaryHourSelector().Hora
        ' Fecha is ByRef, so the caller's variable changes. Rebuilding from Fecha.Date drops the
        ' old time entirely: a value at 14:37:52, with the selector at 08:15, becomes 08:15:00 on
        ' the same day.
        Fecha = Fecha.Date.AddHours(Inicio.Hour).AddMinutes(Inicio.Minute)
    End Sub

    ''' <summary>
    ''' Returns False only when the first query finds no row, before anything is written. In every
    ''' other case it runs all rows and returns True. Skipped rows are reported in the result grid
    ''' rather than failing the call.
    ''' </summary>
    Private Function GenerarDocumentosFlujoTrabajo() As Boolean

        Dim FijadorTipoCaptura As Integer = 0
        Dim IdUnico As Integer = 0
        Dim FechaIni As DateTime = GetStartDatePicker().Value
        ' The text converts implicitly to Integer. Text that is not a whole number raises a
        ' conversion error here, before any query runs. The value is the number of minutes the
        ' schedule advances once the capture types wrap around.
        Dim Factor As Integer = GetInputTextBox().Text

        ' Server time is read once, so every document row in this run carries the same time.
        Dim SegIni As DateTime = AppGlobals.Connection.HoraServidor()

        ' Moves the chosen start day to the schedule's start hour before the first document is
        ' placed.
        Call FijarSegundo0(FechaIni)

        Dim rwUsuario As DataRow = Nothing
        Dim TipoOperacion As Integer = 0

        ' The first row of this result is kept in rwUsuario. The reference step uses its key and
        ' its six numbered flags, so processing cannot continue without it.
        Using dtUsuarioPrecio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943619288) & Empresa & StringTable.GetString(-943670263) & 2 & StringTable.GetString(-943619250), True)

            If dtUsuarioPrecio.Rows.Count = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 15, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return False
            Else
                rwUsuario = dtUsuarioPrecio.Rows(0)
            End If

        End Using

        ' LineaFlujoTrabajo is a class field. It supplies the workflow for each
        ' clsLineaFlujoTrabajo and the sub-line stored on the first activity row.
        LineaFlujoTrabajo = GetWorkflowControl().Tag

        ' Exactly one radio maps to 1–4. If none is checked, TipoOperacion stays 0, and that value
        ' is stored on every client row.
        If GetRadioWeekly().Checked = True Then
            TipoOperacion = 1
        ElseIf GetRadioMonthly().Checked = True Then
            TipoOperacion = 2
        ElseIf GetRadioDaily().Checked = True Then
            TipoOperacion = 3
        ElseIf GetRadioNone().Checked = True Then
            TipoOperacion = 4
        End If

        ' Sizes the result grid to one row per source row. IdUnico, advanced once per source row,
        ' runs from 0 to this count minus one.
        GetDataGrid().RowCount = GetPrimaryGrid().Rows.Count

        ' The same statement is run again after every batch in the main loop and once more at the
        ' end, paired with a second statement.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        ' Both checks are evaluated because Or does not short-circuit. The loop runs when either
        ' check is on, and each check then adds its own database test.
        If GetShowDetailsCheck().Checked = True Or GetShowSummaryCheck().Checked = True Then

            AppGlobals.Functions.IniciarProgreso(1, True, GetPrimaryGrid().Rows.Count, Me)
            AppGlobals.Functions.MostrarMensajeAvance("Validando que los elementos puedan ser actualizados")

            ' Every row is compared with every other row, so work grows with the square of the row
            ' count.
            For Each gRow As DataGridViewRow In GetPrimaryGrid().Rows

                AppGlobals.Functions.Avanzar()

                ' Tag 1 means the row will be processed. Any check below can lower it to 0, and a
                ' row never goes back to 1 during this pass.
                gRow.Tag = 1

                Dim CodigoClienteTmp As String = FindRowValueByTag(StringTable.GetString(-943619712), gRow)
                ' Separators are stripped before the value is cut to 13 characters. For example,
                ' "AB-12.3 4_5" becomes "AB12345". This comparison is case-sensitive, because
                ' neither side is uppercased here.
                Dim RfcClienteTmp As String = Mid(FindRowValueByTag(StringTable.GetString(-943692518), gRow).Replace("_", String.Empty).Replace("-", String.Empty).Replace(".", String.Empty).Replace(" ", String.Empty), 1, 13)

                For Each gRowCopia As DataGridViewRow In GetPrimaryGrid().Rows

                    ' The check skips the row's own index. Each side of a duplicate pair reaches 0
                    ' on its own pass, so all copies are skipped, not only the later ones.
                    If gRow.Index <> gRowCopia.Index Then

                        ' Once the row is at 0, later comparisons leave it alone. The lookup on
                        ' the other row still runs, because And does not short-circuit.
                        If CType(gRow.Tag, Byte) = 1 Then
                            ' An empty code never matches, so rows without a code pass this test.
                            If CodigoClienteTmp.Length > 0 And FindRowValueByTag(StringTable.GetString(-943619712), gRowCopia) = CodigoClienteTmp Then gRow.Tag = 0
                        End If
                        If CType(gRow.Tag, Byte) = 1 Then
                            ' The cleaned value of this row is compared with the value of the
                            ' other row, cleaned the same way. "X" and "XI" never count as
                            ' duplicates.
                            If RfcClienteTmp <> "X" And RfcClienteTmp <> "XI" And RfcClienteTmp.Length > 0 And Mid(FindRowValueByTag(StringTable.GetString(-943692518), gRowCopia).Replace("_", String.Empty).Replace("-", String.Empty).Replace(".", String.Empty).Replace(" ", String.Empty), 1, 13) = RfcClienteTmp Then gRow.Tag = 0
                        End If

                    End If

                Next

                ' The details check tests the client code against stored records. Any row found
                ' marks this grid row as skipped.
                If CType(gRow.Tag, Byte) = 1 AndAlso GetShowDetailsCheck().Checked = True Then
                    If CodigoClienteTmp.Length > 0 Then
                        ' Single quotes are doubled so the code can sit inside the quoted literal
                        ' of the query.
                        Using dtClientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943617334) & CodigoClienteTmp.Replace("'", "''") & StringTable.GetString(-943606520) & Empresa, True)
                            If dtClientes.Rows.Count > 0 Then gRow.Tag = 0
                        End Using
                    End If
                End If

                ' The summary check tests the cleaned value against stored records. That value is
                ' lowercased and quote-escaped, while the in-grid comparison above is
                ' case-sensitive.
                If CType(gRow.Tag, Byte) = 1 AndAlso GetShowSummaryCheck().Checked = True Then
                    If RfcClienteTmp <> "X" And RfcClienteTmp <> "XI" And RfcClienteTmp.Length > 0 Then
                        Using dtClientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943606486) & RfcClienteTmp.ToLower.Replace("'", "''") & StringTable.GetString(-943606420) & Empresa, True)
                            If dtClientes.Rows.Count > 0 Then gRow.Tag = 0
                        End Using
                    End If
                End If

            Next

            AppGlobals.Functions.TerminarProgreso()

        Else
            ' With both checks off, no filtering happens and every row is processed.
            For Each gRow As DataGridViewRow In GetPrimaryGrid().Rows
                gRow.Tag = 1
            Next
        End If


        ' In this loop, Avanzar is called only once per batch, not once per row.
        AppGlobals.Functions.IniciarProgreso(100, True, GetPrimaryGrid().Rows.Count, Me)
        AppGlobals.Functions.MostrarMensajeAvance("Procesando Registros")
        Dim NumVueltas As Long = 0

        For Each gRow As DataGridViewRow In GetPrimaryGrid().Rows

            ' The name is read even for skipped rows, because every FillGridRow branch reports it.
            Dim NombreClienteTmp As String = FindRowValueByTag(StringTable.GetString(-943686942), gRow)

            ' The counter is tested before the Tag, so skipped rows count too. It first passes 100
            ' on the 101st row and is reset to 0. The next batch then ends on row 202, and so on
            ' every 101 rows.
            NumVueltas += 1
            If NumVueltas > 100 Then
                AppGlobals.Functions.Avanzar()
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                NumVueltas = 0
            End If

            If CType(gRow.Tag, Byte) = 1 Then

                ' Unlike the validation pass, the code is uppercased here.
                Dim CodigoClienteTmp As String = FindRowValueByTag(StringTable.GetString(-943619712), gRow).ToUpper
                Dim IndiceCliente As Long = 0
                ' The value is uppercased, stripped and cut to 13 characters before it goes
                ' through EncodeCipherText. The length tests below apply to the returned text.
                Dim RfcClienteTmp As String = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943692518), gRow).ToUpper.Replace("_", String.Empty).Replace("-", String.Empty).Replace(".", String.Empty).Replace(" ", String.Empty), 1, 13))

                ' Values shorter than 12 characters are replaced with the encoded "X". "X" and
                ' "XI" are also exempt from the duplicate checks.
                If RfcClienteTmp.Length < 12 Then
                    RfcClienteTmp = LicenseManager.EncodeCipherText("X")
                End If

                ' Finds the client row or creates it. A new row is added to the table before
                ' ValoresPredeterminados fills its defaults. Every new row in this method follows
                ' that order.
                Using dtClienteConsulta As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943606356), StringTable.GetString(-943681577), True, True)

                    Dim rwCliente As DataRow

                    If dtClienteConsulta.Rows.Count = 0 Then

                        rwCliente = dtClienteConsulta.NewRow
                        dtClienteConsulta.Rows.Add(rwCliente)
                        AppGlobals.Connection.ValoresPredeterminados(dtClienteConsulta, rwCliente)

                        rwCliente(StringTable.GetString(-943717029)) = LicenseManager.EncodeCipherText(NombreClienteTmp)
                        rwCliente(StringTable.GetString(-943716409)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943686924), gRow))
                        rwCliente(StringTable.GetString(-943714849)) = RfcClienteTmp
                        rwCliente(StringTable.GetString(-943696601)) = 1
                        rwCliente(StringTable.GetString(-943717558)) = Empresa

                    Else
                        ' An existing row is reused. The name, address-like field and RFC are set
                        ' only on creation, while everything below is overwritten on both paths.
                        rwCliente = dtClienteConsulta.Rows(0)
                    End If

                    ' These ten fields are set to 1 whether the row is new or existing.
                    rwCliente(StringTable.GetString(-943606334)) = 1
                    rwCliente(StringTable.GetString(-943606308)) = 1
                    rwCliente(StringTable.GetString(-943606314)) = 1
                    rwCliente(StringTable.GetString(-943606304)) = 1
                    rwCliente(StringTable.GetString(-943606278)) = 1
                    rwCliente(StringTable.GetString(-943606284)) = 1
                    rwCliente(StringTable.GetString(-943606783)) = 1
                    rwCliente(StringTable.GetString(-943606758)) = 1
                    rwCliente(StringTable.GetString(-943606761)) = 1
                    rwCliente(StringTable.GetString(-943606752)) = 1

                    ' The same grid value is stored twice: once through ObtenerCodigoCliente, and
                    ' once uppercased and cut to 20 characters.
                    rwCliente(StringTable.GetString(-943636810)) = AppGlobals.Functions.ObtenerCodigoCliente(FindRowValueByTag(StringTable.GetString(-943619712), gRow))
                    rwCliente(StringTable.GetString(-943717850)) = Mid(FindRowValueByTag(StringTable.GetString(-943619712), gRow).ToUpper, 1, 20)
                    rwCliente(StringTable.GetString(-943717442)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943619304), gRow))
                    rwCliente(StringTable.GetString(-943714819)) = TipoOperacion
                    rwCliente(StringTable.GetString(-943714825)) = 0
                    rwCliente(StringTable.GetString(-943715301)) = 0D
                    rwCliente(StringTable.GetString(-943706937)) = 0
                    rwCliente(StringTable.GetString(-943714582)) = 1
                    rwCliente(StringTable.GetString(-943694227)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943619867), gRow))
                    ' Lengths other than 12, including the 13-character case, take the else
                    ' branch.
                    If RfcClienteTmp.Length = 12 Then
                        rwCliente(StringTable.GetString(-943687687)) = 2 'Persona Moral
                    Else
                        rwCliente(StringTable.GetString(-943687687)) = 1 'Persona Fisica
                    End If
                    rwCliente(StringTable.GetString(-943714845)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943619649), gRow))

                    rwCliente(StringTable.GetString(-943637230)) = 1
                    rwCliente(StringTable.GetString(-943686608)) = 1
                    rwCliente(StringTable.GetString(-943658020)) = 1

                    ' Guardar runs before the key is read below. IndiceCliente then links every
                    ' later table to this client.
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    ' Rows(0) is rwCliente on both paths, because a new row is the only row of an
                    ' empty result.
                    IndiceCliente = dtClienteConsulta.Rows(0).Item(StringTable.GetString(-943717056))
                End Using

                ' A new row is added for each line of the capture control, using the values from
                ' that line's Adicional. With no lines, only the final Guardar runs.
                Using dtSubClientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943628057) & IndiceCliente & StringTable.GetString(-943660922) & 2 & StringTable.GetString(-943682064) & Empresa, StringTable.GetString(-943681577), True, True)

                    Dim rwSubCliente As DataRow

                    For Each lnLinea As objCaptura.Captura.capLinea In GetCaptureControl().Lineas

                        dtSubClientes.Select(StringTable.GetString(-943692633) & lnLinea.ID)

                        rwSubCliente = dtSubClientes.NewRow
                        dtSubClientes.Rows.Add(rwSubCliente)
                        AppGlobals.Connection.ValoresPredeterminados(dtSubClientes, rwSubCliente)

                        rwSubCliente(StringTable.GetString(-943717296)) = Empresa
                        rwSubCliente(StringTable.GetString(-943716875)) = lnLinea.Adicional(StringTable.GetString(-943706398))
                        rwSubCliente(StringTable.GetString(-943700982)) = lnLinea.Adicional(StringTable.GetString(-943692747))
                        rwSubCliente(StringTable.GetString(-943662848)) = IndiceCliente
                        rwSubCliente(StringTable.GetString(-943715989)) = Estructuras.dcTipoObjeto.Clientes

                        ' Each line is saved with False. The single Guardar with True runs after
                        ' the loop.
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)

                        rwSubCliente = Nothing

                    Next

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                End Using

                ' The contact lookup is keyed on IndiceCliente. An existing contact is reused, and
                ' a new one gets a fixed name and a 1 in its second field.
                Using dtClientesContacto As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943606723) & IndiceCliente & StringTable.GetString(-943627188), StringTable.GetString(-943681577), True, True)

                    Dim rwClienteContacto As DataRow

                    If dtClientesContacto.Rows.Count = 0 Then

                        rwClienteContacto = dtClientesContacto.NewRow
                        dtClientesContacto.Rows.Add(rwClienteContacto)
                        AppGlobals.Connection.ValoresPredeterminados(dtClientesContacto, rwClienteContacto)

                        rwClienteContacto(StringTable.GetString(-943717296)) = IndiceCliente
                        rwClienteContacto(StringTable.GetString(-943717029)) = LicenseManager.EncodeCipherText(StringTable.GetString(-943606701))
                        rwClienteContacto(StringTable.GetString(-943716409)) = 1

                    Else
                        rwClienteContacto = dtClientesContacto.Rows(0)
                    End If

                    rwClienteContacto(StringTable.GetString(-943717850)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943692524), gRow))
                    ' Each value is cut with Mid to 50, 60 or 5 characters before encoding, so the
                    ' limits apply to the plain text.
                    rwClienteContacto(StringTable.GetString(-943715989)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943619605), gRow), 1, 50))
                    rwClienteContacto(StringTable.GetString(-943718184)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943620092), gRow), 1, 50))
                    rwClienteContacto(StringTable.GetString(-943714849)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943692469), gRow), 1, 60))
                    rwClienteContacto(StringTable.GetString(-943714845)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943620018), gRow), 1, 50))
                    rwClienteContacto(StringTable.GetString(-943717442)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943692423), gRow), 1, 50))
                    rwClienteContacto(StringTable.GetString(-943714819)) = LicenseManager.EncodeCipherText(Mid("Captura Independiete Archivo Inicial", 1, 50))
                    rwClienteContacto(StringTable.GetString(-943714825)) = LicenseManager.EncodeCipherText(Mid(FindRowValueByTag(StringTable.GetString(-943619999), gRow), 1, 5))
                    ' This field gets the decoded form of the name field set just above. For a new
                    ' contact, that is the fixed name; for an existing one, it is whatever the row
                    ' already held.
                    rwClienteContacto(StringTable.GetString(-943717840)) = LicenseManager.DecodeCipherText(rwClienteContacto(StringTable.GetString(-943717029)))
                    rwClienteContacto(StringTable.GetString(-943612742)) = "Ubicación Mixta"
                    ' The observations are keyed on IndiceCliente with the Contactos type, not on
                    ' the contact row's own key.
                    AppGlobals.Connection.GuardarObservaciones(Estructuras.dcTipoObjeto.Contactos, IndiceCliente, FindRowValueByTag(StringTable.GetString(-943619913), gRow))

                    rwClienteContacto(StringTable.GetString(-943696601)) = 1

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                End Using

                ' The reference lookup is keyed on IndiceCliente. A new row records Empresa, the
                ' client index and the Clientes type.
                Using sdClienteRefQAADo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943606647) & IndiceCliente & StringTable.GetString(-943703518), StringTable.GetString(-943681577), True, True)

                    Dim rwClienteReferencia As DataRow

                    Dim idNumeroRef As Long = 0

                    If sdClienteRefQAADo.Rows.Count = 0 Then

                        rwClienteReferencia = sdClienteRefQAADo.NewRow
                        sdClienteRefQAADo.Rows.Add(rwClienteReferencia)
                        AppGlobals.Connection.ValoresPredeterminados(sdClienteRefQAADo, rwClienteReferencia)

                        rwClienteReferencia(StringTable.GetString(-943717296)) = Empresa
                        rwClienteReferencia(StringTable.GetString(-943716875)) = IndiceCliente
                        rwClienteReferencia(StringTable.GetString(-943716409)) = Estructuras.dcTipoObjeto.Clientes

                    Else
                        rwClienteReferencia = sdClienteRefQAADo.Rows(0)
                    End If

                    rwClienteReferencia(StringTable.GetString(-943662848)) = 0
                    ' The key of the row loaded at the start is stored on every reference row.
                    rwClienteReferencia(StringTable.GetString(-943717558)) = CLng(rwUsuario.Item(StringTable.GetString(-943717056)))

                    ' Field names are built by appending 1–6 to a base name. Only positions whose
                    ' flag is above 0 in the row from the first query are copied. For example, if
                    ' flag 3 is 0, field 3 keeps its default or earlier value.
                    For i As Integer = 1 To 6

                        If CType(rwUsuario.Item(StringTable.GetString(-943698700) & i), Byte) > 0 Then

                            rwClienteReferencia(StringTable.GetString(-943698161) & i) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943698161) & i, gRow))
                            rwClienteReferencia(StringTable.GetString(-943698700) & i) = rwUsuario.Item(StringTable.GetString(-943698700) & i)

                        End If

                    Next

                    rwClienteReferencia(StringTable.GetString(-943718184)) = LicenseManager.EncodeCipherText(FindRowValueByTag(StringTable.GetString(-943692235), gRow))
                    rwClienteReferencia(StringTable.GetString(-943666836)) = 1

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    ' The reference key is read after Guardar, so the observations saved next
                    ' attach to this reference row.
                    idNumeroRef = rwClienteReferencia.Item(StringTable.GetString(-943717056))

                    AppGlobals.Connection.GuardarObservaciones(Estructuras.dcTipoObjeto.Referencias, idNumeroRef, FindRowValueByTag(StringTable.GetString(-943693185), gRow))

                    rwClienteReferencia = Nothing

                End Using

                ' When this check is off, the client data is still saved, and the row is reported
                ' with the outcome code 11.
                If GetCreatePendingCheck().Checked Then
                    Dim flFlujoTrabajo As New clsLineaFlujoTrabajo(Empresa, LineaFlujoTrabajo.FlujoTrabajo, Estructuras.flFase.Iniciar_Sesion, Estructuras.flEtapa.Nueva_Ficha_Pendiente, Estructuras.dcTipoObjeto.Clientes, IndiceCliente, AppGlobals.Connection)

                    ' FijadorTipoCaptura cycles through the capture-type list, so consecutive
                    ' documents take consecutive types. The list must hold at least one item, or
                    ' Items(0) fails.
                    Dim CapturaInicio As Long = GetCaptureTypeList().Items(FijadorTipoCaptura).Tag
                    Dim CapturaInicioTxt As String = GetCaptureTypeList().Items(FijadorTipoCaptura).Text

                    Dim IndiceBilletesDocumento As Long = 0

                    Using dtDocumento As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943615375), StringTable.GetString(-943681577), True, True)

                        Dim rwDocumento As DataRow

                        rwDocumento = dtDocumento.NewRow
                        dtDocumento.Rows.Add(rwDocumento)
                        AppGlobals.Connection.ValoresPredeterminados(dtDocumento, rwDocumento)

                        rwDocumento(StringTable.GetString(-943717296)) = Empresa
                        rwDocumento(StringTable.GetString(-943716875)) = IndiceCliente
                        rwDocumento(StringTable.GetString(-943662848)) = CLng(GetPendingProcessCombo().Tag)
                        rwDocumento(StringTable.GetString(-943717558)) = CLng(GetSecondButton().Tag)
                        rwDocumento(StringTable.GetString(-943700557)) = CapturaInicio
                        rwDocumento(StringTable.GetString(-943714839)) = SegIni
                        rwDocumento(StringTable.GetString(-943714845)) = SegIni.Date
                        rwDocumento(StringTable.GetString(-943717442)) = AppGlobals.FormatDateText(SegIni)
                        rwDocumento(StringTable.GetString(-943704649)) = flFlujoTrabajo.FlujoTrabajo

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                        ' The new document's key is taken after saving. The workflow step, the
                        ' update statement and both activity rows all point at it.
                        IndiceBilletesDocumento = CLng(rwDocumento(StringTable.GetString(-943717056)))

                        rwDocumento = Nothing

                    End Using

                    ' These properties are set before GuardarPaso, which runs next with the same
                    ' document index.
                    flFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                    flFlujoTrabajo.IndiceCliente = IndiceCliente
                    flFlujoTrabajo.IndiceDocumentoModelo = IndiceBilletesDocumento

                    ' The step is dated with FechaIni from the schedule, not with the server time
                    ' stored on the document.
                    flFlujoTrabajo.GuardarPaso(IndiceBilletesDocumento, FechaIni, LicenseManager.CurrentUser.ID, Estructuras.flEstadoPaso.Activo, 1, String.Empty, True, False, CapturaInicio, False, False, False)
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943612550) & flFlujoTrabajo.IndiceLineaFlujoTrabajo & StringTable.GetString(-943703865) & IndiceBilletesDocumento & StringTable.GetString(-943703518), False)

                    ' The process advances only after the step is saved and the statement linking
                    ' it to the document has run.
                    flFlujoTrabajo.AvanzarProceso(True, FechaIni, False, CapturaInicio, False, False)

                    ' The first activity row is an Actividad_Normal. It carries the
                    ' pending-process combo's Tag and the workflow sub-line.
                    Using dtSalida As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943681577), True, True)

                        Dim rwSalida As DataRow

                        rwSalida = dtSalida.NewRow
                        dtSalida.Rows.Add(rwSalida)
                        AppGlobals.Connection.ValoresPredeterminados(dtSalida, rwSalida)

                        rwSalida(StringTable.GetString(-943717296)) = Empresa
                        rwSalida(StringTable.GetString(-943716875)) = IndiceCliente
                        rwSalida(StringTable.GetString(-943700982)) = IndiceBilletesDocumento
                        rwSalida(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Actividades
                        rwSalida(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                        rwSalida(StringTable.GetString(-943715301)) = 1
                        rwSalida(StringTable.GetString(-943700953)) = CLng(GetPendingProcessCombo().Tag)
                        rwSalida(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.Actividad_Normal
                        rwSalida(StringTable.GetString(-943677366)) = LineaFlujoTrabajo.IndiceSubLinea

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    End Using


                    ' The second row uses the same query. It is a Nota_Cliente dated at FechaIni,
                    ' with the description text appended to a fixed prefix.
                    Using dtSalida As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943700531), StringTable.GetString(-943681577), True, True)

                        Dim rwSalida As DataRow

                        rwSalida = dtSalida.NewRow
                        dtSalida.Rows.Add(rwSalida)
                        AppGlobals.Connection.ValoresPredeterminados(dtSalida, rwSalida)

                        rwSalida(StringTable.GetString(-943717296)) = Empresa
                        rwSalida(StringTable.GetString(-943716875)) = IndiceCliente
                        rwSalida(StringTable.GetString(-943700982)) = IndiceBilletesDocumento
                        rwSalida(StringTable.GetString(-943717850)) = Estructuras.dcTipoObjeto.Actividades
                        rwSalida(StringTable.GetString(-943715989)) = "Ficha Cargada a Sistema " & GetDescriptionBox().Text
                        rwSalida(StringTable.GetString(-943714845)) = FechaIni
                        rwSalida(StringTable.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                        rwSalida(StringTable.GetString(-943715327)) = CapturaInicio
                        rwSalida(StringTable.GetString(-943700953)) = CLng(GetSecondButton().Tag)
                        rwSalida(StringTable.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                        rwSalida(StringTable.GetString(-943700943)) = Estructuras.acTipoActividad.Nota_Cliente
                        rwSalida(StringTable.GetString(-943704795)) = 1

                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    End Using


                    ' The index moves on after each document. The time moves only when the index
                    ' wraps past the last type.
                    FijadorTipoCaptura += 1

                    ' For example, with 3 types, Factor 30, start 09:00 and end 10:00: documents
                    ' 1–3 fall at 09:00, 4–6 at 09:30 and 7–9 at 10:00, since 10:00 is not later
                    ' than 10:00. Then 10:30 goes past the end, so the schedule moves to 09:00 the
                    ' next day.
                    If FijadorTipoCaptura > GetCaptureTypeList().Items.Count - 1 Then
                        FijadorTipoCaptura = 0
                        FechaIni = FechaIni.AddMinutes(Factor)

                        If FechaIni.TimeOfDay > GetTimeZone().Hora.TimeOfDay Then
                            ' AddDays keeps the late time, so FijarSegundo0 is needed to pull it
                            ' back to the start hour.
                            FechaIni = FechaIni.AddDays(1)
                            Call FijarSegundo0(FechaIni)
                        End If

                    End If

                    flFlujoTrabajo.Dispose()

                    ' The last argument tells the three outcomes apart: 12 means a document was
                    ' created, 11 means client data only, and 13 means the row was skipped.
                    FillGridRow(IdUnico, IndiceCliente, NombreClienteTmp, CapturaInicioTxt, 12)

                Else
                    FillGridRow(IdUnico, IndiceCliente, NombreClienteTmp, StringTable.GetString(-943606557), 11)
                End If


            Else

                ' Skipped rows are reported with a client index of 0.
                FillGridRow(IdUnico, 0, NombreClienteTmp, StringTable.GetString(-943606557), 13)

            End If

            IdUnico += 1

        Next

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        AppGlobals.Functions.TerminarProgreso()

        ' The client search index is rebuilt once, after all rows are saved.
        Call AppGlobals.Connection.ReconstruirIndiceBusquedaClientes(Me.FindForm)

        Return True

    End Function


    ''' <summary>
    ''' Only the one FixedField case does anything. Any other field returns without changing Cancel.
    ''' </summary>
    Private Sub SeleccionarLineasCaptura(Captura As objCaptura.Captura,
                                         FixedField As String,
                                         Linea As Integer,
                                         ByVal vr_Valor As Object,
                                         ByRef Cancel As Boolean,
                                         ByRef Completo As Boolean,
                                         ByVal Forzado As Boolean)

        Dim Valores() As Long

        Select Case FixedField

            Case StringTable.GetString(-943692747)
                ' ReDim to -1 gives an empty array. Each pass grows the array by one and writes to
                ' the new last slot, so 3 lines produce lengths 1, 2 and 3.
                ReDim Valores(-1)
                For Each cpLinea As objCaptura.Captura.capLinea In GetCaptureControl().Lineas
                    ReDim Preserve Valores(Valores.Length)
                    Valores(Valores.Length - 1) = cpLinea.Adicional(StringTable.GetString(-943692747))
                Next
                ' The collected values from every capture line go to SeleccionGeneral along with
                ' the current line's value. Cancel is passed through for it to set.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, Estructuras.tsgTipoSeleccion.ClientesSubProducto, Empresa, Linea, Captura.Adicional(StringTable.GetString(-943692747), Linea), AddressOf OnItemsSelected, True, 10, String.Empty, Nothing, 0, Cancel, CType(vr_Valor, String), String.Empty, Me, Valores, False)

        End Select


    End Sub

    Private Sub MostrarErrorCaptura(Captura As objCaptura.Captura,
                                    FixedField As String,
                                    Linea As Integer,
                                    ByRef vr_Valor As Object,
                                    vr_Error As objCaptura.Captura.celError)

        ' Only vr_Error shapes the message. The line, the field and the value are not used.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), vr_Error), MsgBoxStyle.Information, StringTable.GetString(-943712925))


    End Sub

    Private Sub ValidarYAgregarLinea(Captura As objCaptura.Captura,
                                     Linea As Integer,
                                     ByRef Cancel As Boolean)

        ' A complete line is accepted. A new empty line is appended only when the line is the last
        ' one, so editing earlier lines never grows the capture.
        If Captura.ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.Completa Then
            If Linea = Captura.TotalLineas Then
                Captura.AgregarLinea(0, True)
            End If
        Else
            ' Any state other than Completa cancels, leaving the line open for correction.
            Cancel = True
        End If

    End Sub

    Private Sub MarcarHabilitado(Captura As objCaptura.Captura,
                                 Linea As Integer,
                                 ByRef Cancel As Boolean,
                                 ByRef Forzado As Boolean,
                                 ByRef vr_Valor As Object)

        ' Forzado is ByRef, so the caller always sees True after this call, whatever the other
        ' arguments are.
        Forzado = True

    End Sub

End Class
