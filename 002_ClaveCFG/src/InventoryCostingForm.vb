' Provides the form for costing maintenance and ties several database routines to its buttons:
' rebuilding the customer search index, a full stock and cost recalculation, keeping a list of
' products, choosing a mode with radio buttons, and emptying GRT_Coprod. The recalculation in
' RecalculateCosts runs in stages. First AddMovement appends one row per inventory, production,
' purchase and sales movement to resultsTable, and Guardar writes the rows out every 100
' movements. Then the saved rows are queried back and replayed in the order returned, adding or
' removing stock through AgregarExistencia and QuitarExistencia. After that, the lot, serial and
' pending adjustments run. resultsTable and cutoffDate are shared between RecalculateCosts and
' AddMovement. isLoaded and currentMode control when the radio handler writes the mode.
Imports DrataLor
Imports DrataLor.Estructuras
Imports FormManager

''' <summary>
''' Each button handler asks for confirmation and disables the form while its work runs. Handlers
''' that start long work also store a flag and the server time through WriteKey. LoadData later
''' reads those keys back into the "Desde" labels.
''' </summary>
Public NotInheritable Class InventoryCostingForm

    ''' <summary>
    ''' AddMovement stores these values in a column of each results row. The replay in
    ''' RecalculateCosts reads that column back as a byte. Case 1 adds stock, Case 2 removes it, and
    ''' Case 3 removes stock from one warehouse and adds it to another.
    ''' </summary>
    Private Enum MovementKind As Byte
        Entrada = 1
        Salida = 2
        Traspaso = 3
    End Enum

    ''' <summary>
    ''' While this is False, OptionRadio_CheckedChanged returns at once. A radio button that is
    ''' checked in code, such as the one checked in LoadData, then neither prompts nor writes the
    ''' mode.
    ''' </summary>
    Private isLoaded As Boolean = False
    Private isInitialized As Boolean
    ''' <summary>
    ''' Holds the last mode written or loaded. LoadData sets it from the settings query and the
    ''' radio handler updates it. The handler compares it with the newly chosen mode to decide
    ''' whether to confirm, and uses it to re-check the previous radio when the user declines.
    ''' </summary>
    Private currentMode As Byte = 0
    ''' <summary>
    ''' AddMovement compares each movement's date against this value to choose which of two flag
    ''' columns gets set on the results row.
    ''' </summary>
    Private cutoffDate As Date
    ''' <summary>
    ''' Holds two different tables during RecalculateCosts. First it is the editable table that
    ''' AddMovement appends to and Guardar saves by name. Later it is replaced by a fresh query of
    ''' the saved rows, which the replay loop walks, and it is disposed at the end of the method.
    ''' </summary>
    Private resultsTable As DataTable = Nothing

#Region "Diseño"

    Public Sub New()

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#End Region

#Region "Herramientas"

    ''' <summary>
    ''' Looks up both button images by key in the shared Functions.IconosGeneral image collection.
    ''' </summary>
    Private Sub LoadIcons()

        AddButton.Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        RemoveButton.Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))

    End Sub

    ''' <summary>
    ''' Every prompt on this form is looked up under this single key through
    ''' Languages.MensajePantallaReferencia, with a message number from 1 to 6 choosing the text.
    ''' </summary>
    Public Function GetCaptionKey() As String
        Return "CFG-CG"
    End Function

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Rebuilds the customer search index after a Yes answer, with No as the default button. The
    ''' flag and timestamp are written before the rebuild starts, so the label shows the start time
    ''' of the last run, not its end.
    ''' </summary>
    Private Sub RebuildIndexButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RebuildIndexButton.Click

        LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
        If LastMessageResult = MsgBoxResult.No Then Exit Sub

        Me.Enabled = False

        ' LoadData shows the GiroHor time only when GiroDes is 1, so both keys are written
        ' together here.
        WriteKey("GiroDes", 1)
        WriteKey("GiroHor", Connection.HoraServidor)
        LastIndexRebuildLabel.Text = "Desde " & Functions.Formato(Connection.HoraServidor, tvTipoCampo.Fecha, 0, True, False)

        ' Runs with the whole form disabled, so the user cannot start a second action while this
        ' call is in progress.
        Connection.ReconstruirIndiceBusquedaClientes(Me.FindForm)

        Me.Enabled = True

        ' Message number 2 is the shared completion text that the recalculation and the GRT_Coprod
        ' sync also show.
        MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))

    End Sub

    ''' <summary>
    ''' Appends one unsaved row to resultsTable. resultsTable must already hold the editable table
    ''' that RecalculateCosts loads, and the rows reach the database only when Guardar is called
    ''' with that table's name. The date, the index of the source document or line, and the
    ''' MovementKind are stored as given.
    ''' </summary>
    Private Sub AddMovement(ByVal movementDate As Date, ByVal kind As MovementKind, ByVal index As Long, ByVal flagged As Boolean)

        '#Almacena una fecha para posteriormente sacar los resultados

        Dim row As DataRow = resultsTable.NewRow
        row(StringResolver.Decode(-2072602411)) = movementDate
        row(StringResolver.Decode(-2072602431)) = index
        row(StringResolver.Decode(-2072601796)) = kind

        ' Only the date part of movementDate is compared, so a movement at 23:59 on the cutoff day
        ' counts as on or before the cutoff. Example: for a cutoff day D, a movement on D+1 with
        ' flagged True gets 1 in the first flag column and 0 in the second. The same movement on
        ' day D gets 0 and 1, and flagged is ignored.
        If movementDate.Date > cutoffDate Then
            ' IIf evaluates both branches and returns an Object, so the column receives the boxed
            ' 1 or 0.
            row(StringResolver.Decode(-2072601815)) = IIf(flagged, 1, 0)
            row(StringResolver.Decode(-2072601835)) = 0
        Else
            row(StringResolver.Decode(-2072601815)) = 0
            row(StringResolver.Decode(-2072601835)) = 1
        End If

        resultsTable.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Stages run in a fixed order: setup statements, a per-row update of Co_Existencias,
    ''' collecting movements into resultsTable, replaying them, trimming lots, clearing unmatched
    ''' rows, trimming serials, restoring pending lot quantities, and two closing statements. Each
    ''' stage depends on the tables left by the one before it. Progress is shown through
    ''' Functions.IniciarProgreso and Avanzar, and the UI is pumped every 100 rows.
    ''' </summary>
    Private Sub RecalculateCosts()

        ' Sets the connection's TiempoEspera to 1000 before the long series of statements. This
        ' method never sets it back.
        Connection.TiempoEspera = 1000
        ' These setup statements run strictly in the order listed, before any data is read. The
        ' same statement appears twice, once before and once after the three statements that
        ' precede the last one.
        Connection.Ejecutar(StringResolver.Decode(-2072601732), False)
        Connection.Ejecutar(StringResolver.Decode(-2072601772), False)
        Connection.Ejecutar(StringResolver.Decode(-2072601936), False)
        ' The second argument names the editable table, and every later Guardar in the collection
        ' stages passes that same name, so AddMovement rows are saved into it.
        resultsTable = Connection.Consultar(StringResolver.Decode(-2072601870), StringResolver.Decode(-2072601904), True, True)
        Connection.Ejecutar(StringResolver.Decode(-2072601915), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603281), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603319), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603213), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603235), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603141), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603175), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603593), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603643), False)
        Connection.Ejecutar(StringResolver.Decode(-2072603141), False)

        ' Kardex de almacén
        Using existences As DataTable = Connection.Consultar(StringResolver.Decode(-2072603565), True)

            ' The progress bar here takes one step per row, unlike the later stages, which step
            ' once every 100 rows.
            Functions.IniciarProgreso(1, True, existences.Rows.Count, FindForm)
            Functions.MostrarMensajeAvance("Regenerando tablas de resultados")
            MyModule.MyApplication.DoEvents()
            ' Co_Existencias is locked for writing before the per-row updates and unlocked
            ' straight after the loop, so the lock covers only this block.
            Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)

            For Each existence As DataRow In existences.Rows
                Functions.Avanzar()
                ' The update value is the product of two columns of the row, rounded to 6 decimals
                ' with Math.Round's default to-even rule. Example: 2.5 × 3.1234567 = 7.80864175,
                ' which becomes 7.808642. The row's own index ends the statement.
                Connection.Ejecutar(StringResolver.Decode(-2072603454) & CStr(Math.Round(CDec(existence(StringResolver.Decode(-2072623077))) * CDec(existence(StringResolver.Decode(-2072630114))), 6)) & StringResolver.Decode(-2072629585) & CStr(CLng(existence(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), False)
            Next

            Connection.Ejecutar("unlock tables;", False)
            Functions.TerminarProgreso()
        End Using

        ' Movimientos de inventario
        Using movements As DataTable = Connection.Consultar(StringResolver.Decode(-2072602847) & CStr(dcTipoObjeto.EntradaAlmacen) & StringResolver.Decode(-2072597274) & CStr(dcTipoObjeto.SalidaAlmacen) & StringResolver.Decode(-2072597274) & CStr(dcTipoObjeto.TraspasoAlmacen) & StringResolver.Decode(-2072596000), True)

            ' The bar's maximum is the row count divided by 100, rounded by CInt to the nearest
            ' even integer on .5. Example: 250 rows gives 2.5, which becomes 2, and the bar
            ' advances at rows 100 and 200.
            Functions.IniciarProgreso(1, True, CInt(movements.Rows.Count / 100), FindForm)
            Dim movementCount As Integer = 0

            For Each movement As DataRow In movements.Rows
                movementCount += 1
                ' Every 100th movement, the rows added so far are saved through Guardar, so
                ' unsaved rows never pile up past 100. Both DoEvents calls let the form repaint
                ' and the progress text update.
                If movementCount Mod 100 = 0 Then
                    Connection.Guardar(StringResolver.Decode(-2072601904), False)
                    Functions.MostrarMensajeAvance(StringResolver.Decode(-2072602793) & CStr(movementCount))
                    MyModule.MyApplication.DoEvents()
                    Functions.Avanzar()
                    Application.DoEvents()
                End If

                ' Maps the three warehouse object types to Entrada, Salida and Traspaso. Any other
                ' type falls through and adds no row. Every call here passes flagged False, so
                ' these rows never get 1 in the first flag column.
                Select Case CType(movement(StringResolver.Decode(-2072623971)), dcTipoObjeto)
                    Case dcTipoObjeto.EntradaAlmacen
                        AddMovement(CDate(movement(StringResolver.Decode(-2072635833))), MovementKind.Entrada, CLng(movement(StringResolver.Decode(-2072614484))), False)
                    Case dcTipoObjeto.SalidaAlmacen
                        AddMovement(CDate(movement(StringResolver.Decode(-2072635833))), MovementKind.Salida, CLng(movement(StringResolver.Decode(-2072614484))), False)
                    Case dcTipoObjeto.TraspasoAlmacen
                        AddMovement(CDate(movement(StringResolver.Decode(-2072635833))), MovementKind.Traspaso, CLng(movement(StringResolver.Decode(-2072614484))), False)
                End Select
            Next

            Functions.TerminarProgreso()
        End Using

        ' Saves the rows added since the last multiple of 100. For example, 250 movements leave
        ' rows 201 to 250 unsaved until this call.
        Connection.Guardar(StringResolver.Decode(-2072601904), False)

        ' Movimientos de producción y compras por producto
        Using products As DataTable = Connection.Consultar(StringResolver.Decode(-2072602699), True)

            ' For each product, lastMovement starts at 0 and becomes a movement index only when
            ' the license check and the lot-info check below both pass. It then sets a lower bound
            ' for the line queries of that product.
            For Each product As DataRow In products.Rows

                Dim lastMovement As Long = 0

                ' This block runs only when SessionManager.LicenseKey equals one fixed value.
                ' Every other key leaves lastMovement at 0.
                If SessionManager.LicenseKey = StringResolver.Decode(-2072602721) Then
                    Using lotInfo As DataTable = Connection.Consultar(StringResolver.Decode(-2072602749) & CStr(CLng(product(StringResolver.Decode(-2072614484)))), True)
                        ' The first lot-info row must exist, must not be null in the checked
                        ' column, and must be above 0. AndAlso stops at the first failing test, so
                        ' a missing row or a null value is never converted.
                        If lotInfo.Rows.Count > 0 AndAlso Not lotInfo.Rows(0).IsNull(StringResolver.Decode(-2072625316)) AndAlso CLng(lotInfo.Rows(0)(StringResolver.Decode(-2072625316))) > 0 Then

                            ' If the date query returns no rows, lastDate stays at the default
                            ' Date value, and that value is still formatted by FechaMySQL into the
                            ' next query.
                            Dim lastDate As Date = Nothing

                            Using dateTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072602680) & CStr(CLng(product(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072603129) & CStr(dcTipoObjeto.Pedido) & StringResolver.Decode(-2072597274) & CStr(dcTipoObjeto.Venta) & StringResolver.Decode(-2072603029), True)
                                If dateTable.Rows.Count > 0 Then
                                    lastDate = CDate(dateTable.Rows(0)(StringResolver.Decode(-2072623077)))
                                End If
                            End Using

                            ' The first row of this date-based query supplies lastMovement. An
                            ' empty result leaves it at 0.
                            Using movementTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072603042) & Functions.FechaMySQL(lastDate, True) & StringResolver.Decode(-2072596000), True)
                                If movementTable.Rows.Count > 0 Then
                                    lastMovement = CLng(movementTable.Rows(0)(StringResolver.Decode(-2072614484)))
                                End If
                            End Using

                        End If
                    End Using
                End If

                ' The three object types are processed in this fixed order for each product, and
                ' each one has its own bound query and line query.
                For Each objectType As dcTipoObjeto In New dcTipoObjeto() {dcTipoObjeto.EntradaProduccion, dcTipoObjeto.SalidaProduccion, dcTipoObjeto.Compra}

                    Using boundTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072602998) & CStr(CInt(objectType)) & StringResolver.Decode(-2072637746) & CStr(CLng(product(StringResolver.Decode(-2072614484)))), True)

                        ' fromIndex comes from the first row of the bound query. Rows(0) is read
                        ' without a count check, so that query must return a row. A null value
                        ' leaves fromIndex at 0.
                        Dim fromIndex As Long = 0
                        If Not boundTable.Rows(0).IsNull(StringResolver.Decode(-2072604359)) Then
                            fromIndex = CLng(boundTable.Rows(0)(StringResolver.Decode(-2072604359)))
                        End If
                        ' Only when the bound is 0 does lastMovement take over, minus one.
                        ' Example: a null bound and a lastMovement of 500 give fromIndex 499,
                        ' which is appended to the line query.
                        If fromIndex = 0 And lastMovement > 0 Then
                            fromIndex = lastMovement - 1
                        End If

                        Using lines As DataTable = Connection.Consultar(StringResolver.Decode(-2072604364) & CStr(CLng(product(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072603129) & CStr(CInt(objectType)) & StringResolver.Decode(-2072604315) & CStr(fromIndex), True)

                            ' Progress uses the same per-100 sizing as the movement stage. It is
                            ' restarted for each product and object type, so the bar resets many
                            ' times during this stage.
                            Functions.IniciarProgreso(1, True, CInt(lines.Rows.Count / 100), FindForm)
                            Dim lineCount As Integer = 0

                            For Each lineRow As DataRow In lines.Rows
                                lineCount += 1
                                ' As in the movement stage, every 100th line saves the pending
                                ' rows and pumps messages. The counter restarts for each line
                                ' query, so saves happen per query rather than across the whole
                                ' stage.
                                If lineCount Mod 100 = 0 Then
                                    Functions.Avanzar()
                                    Connection.Guardar(StringResolver.Decode(-2072601904), False)
                                    Functions.MostrarMensajeAvance(StringResolver.Decode(-2072604329) & CStr(lineCount))
                                    MyModule.MyApplication.DoEvents()
                                    Application.DoEvents()
                                End If

                                ' Lines with 1 in this byte column add no row. The sales stage
                                ' applies the same test to its documents.
                                If CByte(lineRow(StringResolver.Decode(-2072604235))) <> 1 Then
                                    Select Case objectType
                                        ' Production entries and purchases become Entrada rows.
                                        ' Production exits become Salida rows and are the only
                                        ' calls in this method that pass flagged True, so only
                                        ' they can get 1 in the first flag column, and only when
                                        ' dated after cutoffDate.
                                        Case dcTipoObjeto.EntradaProduccion, dcTipoObjeto.Compra
                                            AddMovement(CDate(lineRow(StringResolver.Decode(-2072635833))), MovementKind.Entrada, CLng(lineRow(StringResolver.Decode(-2072614484))), False)
                                        Case dcTipoObjeto.SalidaProduccion
                                            AddMovement(CDate(lineRow(StringResolver.Decode(-2072635833))), MovementKind.Salida, CLng(lineRow(StringResolver.Decode(-2072614484))), True)
                                    End Select
                                End If
                            Next

                            Functions.TerminarProgreso()
                        End Using
                    End Using
                Next
            Next
        End Using

        ' Saves the remaining production and purchase rows before the sales stage starts its own
        ' count.
        Connection.Guardar(StringResolver.Decode(-2072601904), False)

        ' Ventas y devoluciones
        Using documents As DataTable = Connection.Consultar(StringResolver.Decode(-2072604241) & CStr(dcTipoObjeto.Venta) & StringResolver.Decode(-2072597274) & CStr(dcTipoObjeto.DevolucionVenta) & StringResolver.Decode(-2072596000), True)

            ' Progress is sized to the document count divided by 100, as in the earlier stages.
            Functions.IniciarProgreso(1, True, CInt(documents.Rows.Count / 100), FindForm)
            Dim documentCount As Integer = 0

            For Each document As DataRow In documents.Rows
                documentCount += 1
                If documentCount Mod 100 = 0 Then
                    Functions.Avanzar()
                    Connection.Guardar(StringResolver.Decode(-2072601904), False)
                    Functions.MostrarMensajeAvance(StringResolver.Decode(-2072604194) & CStr(documentCount))
                    MyModule.MyApplication.DoEvents()
                    Application.DoEvents()
                End If

                ' The type is read once per document and checked against both sales object types
                ' below. A document can match at most one of the two checks.
                Dim documentType As dcTipoObjeto = CType(document(StringResolver.Decode(-2072623971)), dcTipoObjeto)

                ' Documents with 1 in this byte column are skipped, as production and purchase
                ' lines are.
                If CByte(document(StringResolver.Decode(-2072604235))) <> 1 Then
                    ' Returns become Entrada rows dated by the usual date column. Sales become
                    ' Salida rows only when another byte column is above 0, and they use a
                    ' different date column.
                    If documentType = dcTipoObjeto.DevolucionVenta Then
                        AddMovement(CDate(document(StringResolver.Decode(-2072635833))), MovementKind.Entrada, CLng(document(StringResolver.Decode(-2072614484))), False)
                    End If
                    If documentType = dcTipoObjeto.Venta AndAlso CByte(document(StringResolver.Decode(-2072604612))) > 0 Then
                        AddMovement(CDate(document(StringResolver.Decode(-2072604618))), MovementKind.Salida, CLng(document(StringResolver.Decode(-2072614484))), False)
                    End If
                End If
            Next

            Functions.TerminarProgreso()
        End Using

        ' This last save passes True where every earlier save passed False. The editable table is
        ' then replaced by a fresh query, and the order of that query's rows becomes the order of
        ' the replay.
        Connection.Guardar(StringResolver.Decode(-2072601904), True)
        resultsTable = Connection.Consultar(StringResolver.Decode(-2072604640), True)

        ' The replay holds the Co_Existencias write lock the whole time, except for a brief
        ' release and re-lock every 100 results.
        Functions.IniciarProgreso(1, True, CInt(resultsTable.Rows.Count / 100), FindForm)
        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)
        Dim resultCount As Integer = 0

        For Each result As DataRow In resultsTable.Rows
            resultCount += 1
            ' Releasing and re-taking the lock every 100 results means the lock is never held
            ' across more than 100 results at a time.
            If resultCount Mod 100 = 0 Then
                Functions.Avanzar()
                Functions.MostrarMensajeAvance(StringResolver.Decode(-2072604571) & CStr(resultCount))
                MyModule.MyApplication.DoEvents()
                Connection.Ejecutar("unlock tables;", False)
                Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)
                Application.DoEvents()
            End If

            ' Each result row points to a header through its stored index. headerTable.Rows(0) is
            ' read without a count check, so the header must still exist.
            Using headerTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072604606) & CStr(result(StringResolver.Decode(-2072602431))), True)

                Dim header As DataRow = headerTable.Rows(0)
                Dim headerType As dcTipoObjeto = CType(header(StringResolver.Decode(-2072623971)), dcTipoObjeto)
                Dim headerSubType As dcSubTipoObjeto = CType(header(StringResolver.Decode(-2072604447)), dcSubTipoObjeto)

                ' All lines of the header are loaded and checked one by one. Only lines that pass
                ' the type test below change stock.
                Using linesTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072604453) & CStr(CLng(header(StringResolver.Decode(-2072614484)))), True)

                    For Each itemLine As DataRow In linesTable.Rows

                        ' These four flags are reset for every line. They are set while the lots
                        ' are inspected and read later by the stock calls: missingLots and
                        ' missingTransferLots are passed as arguments, isEntry goes only to the
                        ' Case 1 addition, and isReturn only to the sourceIndex removal.
                        Dim missingLots As Boolean = False
                        Dim missingTransferLots As Boolean = False
                        Dim isEntry As Boolean = False
                        Dim isReturn As Boolean = False

                        ' Only lines with the value 5 in this column are processed. The lot and
                        ' serial stages also pass 5 into their product queries.
                        If CInt(itemLine(StringResolver.Decode(-2072623181))) = 5 Then

                            ' consumed starts empty for each line and is passed to every stock
                            ' call made for that line.
                            Dim lots As Collection = Nothing
                            Dim consumed As New Collection

                            ' Lots are loaded when any of the three byte flags is 1. Or evaluates
                            ' all three conversions, so each column must hold a value that
                            ' converts to a byte.
                            If CByte(itemLine(StringResolver.Decode(-2072603786))) = 1 Or CByte(itemLine(StringResolver.Decode(-2072603808))) = 1 Or CByte(itemLine(StringResolver.Decode(-2072603814))) = 1 Then

                                lots = Connection.CargarSerieLotePedimento(CLng(itemLine(StringResolver.Decode(-2072614484))))

                                ' An empty lot collection is acceptable only for warehouse entries
                                ' and exits. Every other header type marks the line as missing its
                                ' lots.
                                If lots.Count = 0 Then
                                    Select Case headerType
                                        Case dcTipoObjeto.EntradaAlmacen, dcTipoObjeto.SalidaAlmacen
                                        Case Else
                                            missingLots = True
                                    End Select
                                Else
                                    ' For warehouse exits, each lot without an entry index gets
                                    ' one from LocalizarIndiceMovimientoEntrada. The first lot
                                    ' still at 0 marks the line as missing, empties the whole
                                    ' collection and ends the loop, so the removal runs with no
                                    ' lots at all.
                                    Select Case headerType
                                        Case dcTipoObjeto.SalidaAlmacen
                                            For Each lot As celSerieLotePedimento In lots
                                                If lot.IndiceMovimientoEntrada = 0 Then
                                                    lot.IndiceMovimientoEntrada = Connection.LocalizarIndiceMovimientoEntrada(lot, CLng(itemLine(StringResolver.Decode(-2072622661))))
                                                    If lot.IndiceMovimientoEntrada = 0 Then
                                                        missingLots = True
                                                        lots.Clear()
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                        ' For transfers, a lot that cannot be matched sets
                                        ' missingTransferLots but leaves the collection intact.
                                        ' Case 3 then passes a new empty collection to the removal
                                        ' while the addition still receives lots.
                                        Case dcTipoObjeto.TraspasoAlmacen
                                            For Each transferLot As celSerieLotePedimento In lots
                                                If transferLot.IndiceMovimientoEntrada = 0 Then
                                                    transferLot.IndiceMovimientoEntrada = Connection.LocalizarIndiceMovimientoEntrada(transferLot, CLng(itemLine(StringResolver.Decode(-2072622661))))
                                                    If transferLot.IndiceMovimientoEntrada = 0 Then
                                                        missingTransferLots = True
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                    End Select
                                End If
                            Else
                                ' Lines without lot flags get an empty collection, so lots is
                                ' never Nothing when the stock calls and
                                ' DescargarSerieLotePedimento use it.
                                lots = New Collection
                            End If

                            ' Purchases and sales returns always count as entries. Sales count as
                            ' entries only when the replayed row is Entrada. Production exits
                            ' always count as returns, and production entries count as returns
                            ' only when the row is Salida.
                            Select Case headerType
                                Case dcTipoObjeto.Compra, dcTipoObjeto.DevolucionVenta
                                    isEntry = True
                                Case dcTipoObjeto.Venta
                                    If CByte(result(StringResolver.Decode(-2072601796))) = 1 Then
                                        isEntry = True
                                    End If
                                Case dcTipoObjeto.SalidaProduccion
                                    isReturn = True
                                Case dcTipoObjeto.EntradaProduccion
                                    If CByte(result(StringResolver.Decode(-2072601796))) = 2 Then
                                        isReturn = True
                                    End If
                            End Select

                            ' balance keeps the value returned by QuitarExistencia. It stays 0 for
                            ' Case 1, and in Case 2 it is written into the line statements below.
                            Dim balance As Decimal = 0

                            Select Case CByte(result(StringResolver.Decode(-2072601796)))

                                Case 1
                                    ' Adds stock to the warehouse named on the line. The quantity
                                    ' column and the product of the two amount columns are passed
                                    ' as separate arguments, and the date comes from the results
                                    ' row, not from the line.
                                    Connection.AgregarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072621464))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, CByte(itemLine(StringResolver.Decode(-2072638143))), consumed, CLng(header(StringResolver.Decode(-2072623281))), missingLots, True, isEntry)

                                Case 2
                                    ' The costing method and a warehouse index are read from the
                                    ' first row of the product query, which must return a row.
                                    ' warehouseId is used only by the sales routing below.
                                    Dim warehouseId As Long = 0
                                    Dim costMethod As prMetodoCosteo

                                    Using productTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072603720) & CStr(CLng(itemLine(StringResolver.Decode(-2072622661)))), True)
                                        costMethod = CType(CByte(productTable.Rows(0)(StringResolver.Decode(-2072625191))), prMetodoCosteo)
                                        warehouseId = CLng(productTable.Rows(0)(StringResolver.Decode(-2072598172)))
                                    End Using

                                    ' There are four removal paths. Warehouse exits pass one line
                                    ' column and the lot-missing flag. Flagged rows go through the
                                    ' sourceIndex path. All other rows use the plain call. Every
                                    ' path passes True when the results row's second flag column
                                    ' is 1, which AddMovement sets for movements on or before
                                    ' cutoffDate.
                                    If headerType = dcTipoObjeto.SalidaAlmacen Then
                                        balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), costMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), False, missingLots, CLng(itemLine(StringResolver.Decode(-2072603756))), True, 0, CByte(result(StringResolver.Decode(-2072601835))) = 1, 0D, False)
                                    ElseIf CByte(result(StringResolver.Decode(-2072601815))) = 1 Then
                                        ' For production exits the source comes from a line
                                        ' column, and for every other type from the line's own
                                        ' index. A source of 0 falls back to the plain call. Any
                                        ' other source is passed in with True, the quantity column
                                        ' and isReturn.
                                        Dim sourceIndex As Long = 0
                                        If headerType = dcTipoObjeto.SalidaProduccion Then
                                            sourceIndex = CLng(itemLine(StringResolver.Decode(-2072598172)))
                                        Else
                                            sourceIndex = CLng(itemLine(StringResolver.Decode(-2072614484)))
                                        End If
                                        If sourceIndex = 0 Then
                                            balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), costMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), False, missingLots, 0, True, 0, CByte(result(StringResolver.Decode(-2072601835))) = 1, 0D, False)
                                        Else
                                            balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), costMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), True, missingLots, 0, True, sourceIndex, CByte(result(StringResolver.Decode(-2072601835))) = 1, CDec(itemLine(StringResolver.Decode(-2072621464))), isReturn)
                                        End If
                                    Else
                                        balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), costMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), False, missingLots, 0, True, 0, CByte(result(StringResolver.Decode(-2072601835))) = 1, 0D, False)
                                    End If

                                    ' Only warehouse exits and sales write balance back after the
                                    ' removal. Production and other removals leave their lines
                                    ' unchanged.
                                    Select Case headerType
                                        Case dcTipoObjeto.SalidaAlmacen
                                            ' The same balance is placed into four positions of
                                            ' one statement that targets this line.
                                            Connection.Ejecutar(StringResolver.Decode(-2072603762) & CStr(balance) & StringResolver.Decode(-2072603668) & CStr(balance) & StringResolver.Decode(-2072603683) & CStr(balance) & StringResolver.Decode(-2072603702) & CStr(balance) & StringResolver.Decode(-2072604111) & CStr(CLng(itemLine(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), False)

                                        Case dcTipoObjeto.Venta
                                            ' The sale line receives balance. When a line column
                                            ' holds a positive index, the same balance is also
                                            ' written to the row that index names.
                                            Connection.Ejecutar(StringResolver.Decode(-2072604136) & CStr(balance) & StringResolver.Decode(-2072604153) & CStr(CLng(itemLine(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), False)

                                            If headerType = dcTipoObjeto.Venta And CLng(itemLine(StringResolver.Decode(-2072598172))) > 0 Then
                                                Connection.Ejecutar(StringResolver.Decode(-2072604136) & CStr(balance) & StringResolver.Decode(-2072629585) & CStr(CLng(itemLine(StringResolver.Decode(-2072598172)))) & StringResolver.Decode(-2072618526), False)
                                            End If

                                            ' The extra entry goes to a second warehouse chosen by
                                            ' subtype. Refacciones uses a header column with the
                                            ' AlmacenesPartes section, and Mostrador and Servicio
                                            ' use 0 with the Almacenes section. noCost is passed
                                            ' to MostrarAlmacenPartes and checked afterwards, so
                                            ' it can differ from 0 only if that call sets it.
                                            Dim targetWarehouse As Long = 0
                                            Dim noCost As Byte = 0

                                            If headerSubType = dcSubTipoObjeto.Refacciones Then
                                                targetWarehouse = Variables.MostrarAlmacenPartes(Connection, warehouseId, CLng(header(StringResolver.Decode(-2072604061))), tsSeccion.AlmacenesPartes, noCost, CDate(result(StringResolver.Decode(-2072602411))), True)
                                            End If

                                            If headerSubType = dcSubTipoObjeto.Mostrador Or headerSubType = dcSubTipoObjeto.Servicio Then
                                                targetWarehouse = Variables.MostrarAlmacenPartes(Connection, warehouseId, 0, tsSeccion.Almacenes, noCost, CDate(result(StringResolver.Decode(-2072602411))), True)
                                            End If

                                            ' Stock is added only when a target warehouse was
                                            ' found and differs from the line's own warehouse. The
                                            ' quantity is balance floored at 0, or 0 when noCost
                                            ' is 1. Example: a balance of −3 gives 0, and a
                                            ' balance of 4 with noCost 0 gives 4.
                                            If targetWarehouse > 0 And Not targetWarehouse = CLng(itemLine(StringResolver.Decode(-2072603826))) Then
                                                Dim entryQuantity As Decimal = balance
                                                If entryQuantity < 0 Then
                                                    entryQuantity = 0
                                                End If
                                                If noCost = 1 Then
                                                    entryQuantity = 0
                                                End If
                                                Connection.AgregarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), targetWarehouse, entryQuantity, CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, CByte(itemLine(StringResolver.Decode(-2072638143))), consumed, CLng(header(StringResolver.Decode(-2072623281))), False, True, False)
                                            End If
                                    End Select

                                ' A transfer removes stock from the line's origin warehouse column
                                ' and adds it to a second warehouse column. The costing method
                                ' comes from the first row of another product query.
                                Case 3
                                    Dim transferMethod As prMetodoCosteo

                                    Using transferProductTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072604067) & CStr(CLng(itemLine(StringResolver.Decode(-2072622661)))), True)
                                        transferMethod = CType(CByte(transferProductTable.Rows(0)(StringResolver.Decode(-2072625191))), prMetodoCosteo)
                                    End Using

                                    ' When a lot could not be matched, the removal gets a new
                                    ' empty collection instead of lots.
                                    If missingTransferLots Then
                                        balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), transferMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, New Collection, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), False, missingTransferLots, CLng(itemLine(StringResolver.Decode(-2072603756))), True, 0, CByte(result(StringResolver.Decode(-2072601835))) = 1, 0D, False)
                                    Else
                                        balance = Connection.QuitarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603826))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), transferMethod, 0D, 0, CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, consumed, Nothing, CLng(header(StringResolver.Decode(-2072623281))), False, missingTransferLots, CLng(itemLine(StringResolver.Decode(-2072603756))), True, 0, CByte(result(StringResolver.Decode(-2072601835))) = 1, 0D, False)
                                    End If

                                    ' consumed is emptied between the removal and the addition, so
                                    ' the addition does not see whatever the removal left in it.
                                    consumed.Clear()
                                    Connection.AgregarExistencia(CLng(header(StringResolver.Decode(-2072614484))), CLng(header(StringResolver.Decode(-2072603820))), CLng(itemLine(StringResolver.Decode(-2072622661))), CLng(itemLine(StringResolver.Decode(-2072603982))), CDec(itemLine(StringResolver.Decode(-2072621464))), CDec(itemLine(StringResolver.Decode(-2072623077))) * CDec(itemLine(StringResolver.Decode(-2072630114))), CLng(itemLine(StringResolver.Decode(-2072614484))), CDate(result(StringResolver.Decode(-2072602411))), headerType, lots, CByte(itemLine(StringResolver.Decode(-2072638143))), consumed, CLng(header(StringResolver.Decode(-2072623281))), False, True, False)
                                    Connection.DescargarSerieLotePedimento(lots)

                            End Select

                            ' This call runs for every processed line after its stock call. For
                            ' transfers, it runs on the same lots collection a second time.
                            Connection.DescargarSerieLotePedimento(lots)

                            ' When this line byte is 1, one statement runs for each child row,
                            ' built from the child's index, this line's index and the child's
                            ' order column.
                            If CByte(itemLine(StringResolver.Decode(-2072638143))) = 1 Then
                                Using children As DataTable = Connection.Consultar(StringResolver.Decode(-2072603988) & CStr(CLng(itemLine(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072603922), True)
                                    For Each child As DataRow In children.Rows
                                        Connection.Ejecutar(StringResolver.Decode(-2072603949) & CStr(CLng(child(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072548034) & CStr(CLng(itemLine(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072548062) & CStr(CInt(child(StringResolver.Decode(-2072623181)))), False)
                                    Next
                                End Using
                            End If

                        End If
                    Next
                End Using
            End Using
        Next

        ' The replay's lock is released and the bar is closed, and a new lock is taken before the
        ' lot stage starts.
        Connection.Ejecutar("unlock tables;", False)
        Functions.TerminarProgreso()
        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)

        ' Ajuste de existencias por lotes
        Using warehouses As DataTable = Connection.Consultar(StringResolver.Decode(-2072547976), True)

            ' The counter starts at 1 and is checked before it is incremented, so the batch step
            ' fires while the 100th, 200th and later products are being handled.
            Dim stockCount As Integer = 1

            ' Products are filtered with the same value 5 that the replay uses to pick lines.
            Using stockProducts As DataTable = Connection.Consultar(StringResolver.Decode(-2072547998) & CStr(5), True)

                Functions.IniciarProgreso(1, True, CInt(stockProducts.Rows.Count / 100), FindForm)

                For Each stockProduct As DataRow In stockProducts.Rows
                    If stockCount Mod 100 = 0 Then
                        Functions.Avanzar()
                        Functions.MostrarMensajeAvance(StringResolver.Decode(-2072547909) & CStr(stockCount))
                        MyModule.MyApplication.DoEvents()
                        Connection.Ejecutar("unlock tables;", False)
                        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)
                        Application.DoEvents()
                    End If
                    stockCount += 1

                    Dim hasLots As Boolean = False
                    ' The product counts as having lots when this check returns any row. Products
                    ' without lots are skipped.
                    Using lotCheck As DataTable = Connection.Consultar(StringResolver.Decode(-2072547934) & CStr(CLng(stockProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), True)
                        If lotCheck.Rows.Count > 0 Then
                            hasLots = True
                        End If
                    End Using

                    If hasLots Then

                        ' The warehouse list starts from a fixed prefix, and each warehouse index
                        ' is added after the same separator used in the object-type lists. Both
                        ' queries below share this list, so both are limited to the same
                        ' warehouses.
                        Dim warehouseList As String = StringResolver.Decode(-2072632058)
                        For Each warehouse As DataRow In warehouses.Rows
                            warehouseList = warehouseList & StringResolver.Decode(-2072597274) & CStr(CLng(warehouse(StringResolver.Decode(-2072614484))))
                        Next

                        Using stockTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072547845) & CStr(CLng(stockProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072548311) & warehouseList & StringResolver.Decode(-2072548321), True)
                            Using lotStockTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072548237) & CStr(CLng(stockProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072548191) & warehouseList & StringResolver.Decode(-2072596000), True)

                                For Each stockWarehouse As DataRow In warehouses.Rows

                                    ' DataTable.Compute returns DBNull when no row matches the
                                    ' warehouse filter, so both totals fall back to 0 below.
                                    Dim stockValue As Object = stockTable.Compute(StringResolver.Decode(-2072548201), StringResolver.Decode(-2072548220) & CStr(CLng(stockWarehouse(StringResolver.Decode(-2072614484)))))
                                    Dim lotValue As Object = lotStockTable.Compute(StringResolver.Decode(-2072548109), StringResolver.Decode(-2072623280) & CStr(CLng(stockWarehouse(StringResolver.Decode(-2072614484)))))
                                    Dim lotQuantity As Decimal = 0
                                    Dim stockQuantity As Decimal = 0

                                    If stockValue IsNot DBNull.Value Then
                                        stockQuantity = CDec(stockValue)
                                    End If
                                    If lotValue IsNot DBNull.Value Then
                                        lotQuantity = CDec(lotValue)
                                    End If

                                    ' Lots are trimmed only when the two totals differ, the stock
                                    ' total is a whole number, and the lot total is above −1. CInt
                                    ' rounds to even, so a stock of 2.5 becomes 2 and fails the
                                    ' whole-number test. The counting below reduces lots only when
                                    ' they exceed stock. Example: a stock of 5 against lots
                                    ' totalling 3 counts 3 units and changes nothing.
                                    If Not stockQuantity = lotQuantity And CInt(stockQuantity) = stockQuantity And lotQuantity > -1 Then

                                        Using lotRows As DataTable = Connection.Consultar(StringResolver.Decode(-2072548128) & CStr(CLng(stockProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072638447) & CStr(CLng(stockWarehouse(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072547550), True)

                                            Dim counted As Integer = 0

                                            ' Units are counted across the lot rows in the order
                                            ' the query returns them. Every unit past stockQuantity
                                            ' takes 1 off its own lot. Example: stockQuantity 5 with
                                            ' lots of 3 and 4 counts units 6 and 7 in the second
                                            ' lot, which drops to 2.
                                            For Each lotRow As DataRow In lotRows.Rows
                                                ' The lot count is rounded by CInt. For each surplus
                                                ' unit the lot row is queried and saved again, so
                                                ' decrements build on each other. A lot with n
                                                ' surplus units costs n round trips.
                                                Dim lotCount As Integer = CInt(lotRow(StringResolver.Decode(-2072617040)))
                                                For unit As Integer = 1 To lotCount
                                                    counted += 1
                                                    If counted > stockQuantity Then
                                                        Using lotTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072547470) & CStr(CLng(lotRow(StringResolver.Decode(-2072614484)))), StringResolver.Decode(-2072547518), True, True)
                                                            With lotTable.Rows(0)
                                                                .Item(StringResolver.Decode(-2072617040)) = Math.Round(CDec(.Item(StringResolver.Decode(-2072617040))) - 1D, 6)
                                                                ' A lot that reaches 0 or less is set to exactly 0,
                                                                ' and a second column is cleared along with it.
                                                                If CDec(.Item(StringResolver.Decode(-2072617040))) <= 0 Then
                                                                    .Item(StringResolver.Decode(-2072617040)) = 0
                                                                    .Item(StringResolver.Decode(-2072547407)) = 0
                                                                End If
                                                            End With
                                                            Connection.Guardar(StringResolver.Decode(-2072547518), True)
                                                        End Using
                                                    End If
                                                Next
                                            Next
                                        End Using

                                    End If
                                Next

                            End Using
                        End Using
                    End If
                Next

                Functions.TerminarProgreso()
            End Using
        End Using

        ' The lock is released and re-taken between stages.
        Connection.Ejecutar("unlock tables;", False)
        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)

        ' Rows that are null in the checked column get the same statement that the serial stage
        ' runs on surplus serials, keyed by another column of the row.
        Using orphans As DataTable = Connection.Consultar(StringResolver.Decode(-2072547413), True)
            For Each orphan As DataRow In orphans.Rows
                If orphan.IsNull(StringResolver.Decode(-2072547813)) Then
                    Connection.Ejecutar(StringResolver.Decode(-2072547840) & CStr(CLng(orphan(StringResolver.Decode(-2072547739)))) & StringResolver.Decode(-2072618526), False)
                End If
            Next
        End Using

        Connection.Ejecutar("unlock tables;", False)
        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)

        ' Ajuste de series
        Using serialWarehouses As DataTable = Connection.Consultar(StringResolver.Decode(-2072547976), True)

            Dim serialCount As Integer = 1

            ' Serial products use the same query as the lot stage, with an extra suffix after the
            ' value 5.
            Using serialProducts As DataTable = Connection.Consultar(StringResolver.Decode(-2072547998) & CStr(5) & StringResolver.Decode(-2072547748), True)

                Functions.IniciarProgreso(1, True, CInt(serialProducts.Rows.Count / 100), FindForm)

                For Each serialProduct As DataRow In serialProducts.Rows
                    If serialCount Mod 100 = 0 Then
                        Functions.Avanzar()
                        Functions.MostrarMensajeAvance(StringResolver.Decode(-2072547775) & CStr(serialCount))
                        MyModule.MyApplication.DoEvents()
                        Connection.Ejecutar("unlock tables;", False)
                        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)
                        Application.DoEvents()
                    End If
                    serialCount += 1

                    ' As in the lot stage, a product with no row in this check is skipped
                    ' entirely.
                    Dim serialHasLots As Boolean = False
                    Using serialCheck As DataTable = Connection.Consultar(StringResolver.Decode(-2072547934) & CStr(CLng(serialProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), True)
                        If serialCheck.Rows.Count > 0 Then
                            serialHasLots = True
                        End If
                    End Using

                    If serialHasLots Then
                        For Each serialWarehouse As DataRow In serialWarehouses.Rows
                            Using serials As DataTable = Connection.Consultar(StringResolver.Decode(-2072547672) & CStr(CLng(serialWarehouse(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072549102) & CStr(CLng(serialProduct(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072549020), True)
                                ' Serials are handled in the order the query returns them, and
                                ' every row past the available count gets the clearing statement.
                                ' Example: 3 available and 5 serial rows affect rows 4 and 5. An
                                ' available count of 0 or less affects every row.
                                Dim available As Integer = CInt(Connection.VerificarExistencia(CLng(serialProduct(StringResolver.Decode(-2072614484))), CLng(serialWarehouse(StringResolver.Decode(-2072614484)))))
                                For serialIndex As Integer = 0 To serials.Rows.Count - 1
                                    If serialIndex + 1 > available Then
                                        Connection.Ejecutar(StringResolver.Decode(-2072547840) & CStr(CLng(serials.Rows(serialIndex)(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072618526), False)
                                    End If
                                Next
                            End Using
                        Next
                    End If
                Next

                Functions.TerminarProgreso()
            End Using
        End Using

        Connection.Ejecutar("unlock tables;", False)
        Connection.Ejecutar("lock tables Co_Existencias WRITE;", False)

        ' Each pending row is handled on its own, with one progress step and one message pump per
        ' row.
        Using pending As DataTable = Connection.Consultar(StringResolver.Decode(-2072548959), True)

            Functions.IniciarProgreso(1, True, pending.Rows.Count, FindForm)

            For Each pendingRow As DataRow In pending.Rows
                Functions.Avanzar()
                Functions.MostrarMensajeAvance(StringResolver.Decode(-2072548872))
                MyModule.MyApplication.DoEvents()

                Dim lineIndex As Long = 0
                If CLng(pendingRow(StringResolver.Decode(-2072617146))) > 0 Then
                    lineIndex = CLng(pendingRow(StringResolver.Decode(-2072617146)))
                End If
                If CLng(pendingRow(StringResolver.Decode(-2072623175))) > 0 Then
                    lineIndex = CLng(pendingRow(StringResolver.Decode(-2072623175)))
                End If

                Using lineTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072548892) & CStr(lineIndex), True)
                    ' A missing line sends the pending row to a statement keyed by its own index.
                    ' A found line restores lot quantities only when one of its three lot flags is
                    ' 1.
                    If lineTable.Rows.Count > 0 Then
                        Dim lineInfo As DataRow = lineTable.Rows(0)
                        If CByte(lineInfo(StringResolver.Decode(-2072603786))) = 1 Or CByte(lineInfo(StringResolver.Decode(-2072603808))) = 1 Or CByte(lineInfo(StringResolver.Decode(-2072603814))) = 1 Then
                            Dim lineLots As Collection = Connection.CargarSerieLotePedimento(lineIndex)
                            For Each pendingLot As celSerieLotePedimento In lineLots
                                ' As in the replay, a lot without an entry index gets one from
                                ' LocalizarIndiceMovimientoEntrada. Lots still at 0 are skipped.
                                If pendingLot.IndiceMovimientoEntrada = 0 Then
                                    pendingLot.IndiceMovimientoEntrada = Connection.LocalizarIndiceMovimientoEntrada(pendingLot, CLng(lineInfo(StringResolver.Decode(-2072622661))))
                                End If
                                If pendingLot.IndiceMovimientoEntrada > 0 Then
                                    Using entryTable As DataTable = Connection.Consultar(StringResolver.Decode(-2072549334) & CStr(pendingLot.IndiceMovimientoEntrada), StringResolver.Decode(-2072549254), True, True)
                                        With entryTable.Rows(0)
                                            ' The lot quantity is added to the entry row, rounded
                                            ' to 6 decimals, and floored at 0. Example: 4.5 plus
                                            ' −6 gives −1.5, which is stored as 0. Each lot is
                                            ' saved on its own.
                                            .Item(StringResolver.Decode(-2072637979)) = Math.Round(CDec(.Item(StringResolver.Decode(-2072637979))) + pendingLot.Cantidad, 6)
                                            If CDec(.Item(StringResolver.Decode(-2072637979))) < 0 Then
                                                .Item(StringResolver.Decode(-2072637979)) = 0D
                                            End If
                                        End With
                                        Connection.Guardar(StringResolver.Decode(-2072549254), True)
                                    End Using
                                End If
                            Next
                            Connection.DescargarSerieLotePedimento(lineLots)
                        End If
                    Else
                        Connection.Ejecutar(StringResolver.Decode(-2072549278) & CStr(CLng(pendingRow(StringResolver.Decode(-2072614484)))), False)
                    End If
                End Using
            Next

            Functions.TerminarProgreso()
        End Using

        ' The final unlock is followed by two closing statements, and the editable results table
        ' is disposed here.
        Connection.Ejecutar("unlock tables;", False)
        Connection.Ejecutar(StringResolver.Decode(-2072549305), False)
        Connection.Ejecutar(StringResolver.Decode(-2072549127), False)
        resultsTable.Dispose()

    End Sub

    ''' <summary>
    ''' Needs two confirmations: a Yes/No with No as default, then an OK/Cancel. The Try/Finally
    ''' unlocks tables and re-enables the form even if RecalculateCosts throws. In that case the
    ''' exception propagates and the completion message is not shown.
    ''' </summary>
    Private Sub FullRecalcButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FullRecalcButton.Click

        LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 3, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
        If LastMessageResult = MsgBoxResult.No Then Exit Sub

        LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 4, String.Empty), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, StringResolver.Decode(-2072613549))
        If LastMessageResult = MsgBoxResult.Cancel Then Exit Sub

        Me.Enabled = False

        ' The flag and timestamp are written before the recalculation starts, so they remain even
        ' if the run fails.
        WriteKey("GiroAce", 1)
        WriteKey("GiroHoa", Connection.HoraServidor)
        LastFullRecalcLabel.Text = "Desde " & Functions.Formato(Connection.HoraServidor, tvTipoCampo.Fecha, 0, True, False)

        Try
            RecalculateCosts()
        Finally
            Connection.Ejecutar("unlock tables;", False)
            Me.Enabled = True
        End Try

        MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))

    End Sub

    ''' <summary>
    ''' The mode is read from the last two characters of the button's name. A name ending in "01"
    ''' gives 1, the only mode AddItems acts on. Names shorter than two characters, or with
    ''' non-digit endings, throw.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click

        'Busca e incorpora el producto de la cadena identificadora
        Dim buttonName As String = CType(sender, Button).Name
        AddItems(CInt(buttonName.Substring(buttonName.Length - 2)))

    End Sub

    ''' <summary>
    ''' Uses the same name convention as AddButton_Click. Only mode 1 reaches RemoveItems' single
    ''' case.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click

        'Elimina el producto de la cadena identificadora
        Dim buttonName As String = CType(sender, Button).Name
        RemoveItems(CInt(buttonName.Substring(buttonName.Length - 2)))

    End Sub

    ''' <summary>
    ''' Fills ItemList with the stored products. Each item's Tag holds the product index and its
    ''' Name holds "Pr_" plus that index, which OnItemsSelected and SaveItems use to find items. The
    ''' method then restores the mode radio and currentMode, and shows the last run of each action
    ''' from the saved keys.
    ''' </summary>
    Friend Sub LoadData()

        'Productos globales
        ItemList.Items.Clear()
        Using products As DataTable = Connection.Consultar(StringResolver.Decode(-2072548564) & CStr(dcTipoObjeto.Configuracion) & StringResolver.Decode(-2072622838) & CStr(dcTipoObjeto.Producto) & StringResolver.Decode(-2072622722) & CStr(tsSeccion.Costeo) & StringResolver.Decode(-2072622750), True)

            'agregar los productos globales
            For Each row As DataRow In products.Rows
                Dim rs As New System.Windows.Forms.ListViewItem

                With rs
                    ' The displayed text is passed through SessionManager.DecodeText before it is
                    ' shown.
                    .Text = SessionManager.DecodeText(CStr(row(StringResolver.Decode(-2072623971))))
                    .Tag = CLng(row(StringResolver.Decode(-2072614484)))
                    .Name = "Pr_" & CStr(row(StringResolver.Decode(-2072614484)))
                End With

                ItemList.Items.Add(rs)
                rs = Nothing

            Next
        End Using

        Using settings As DataTable = Connection.Consultar(StringResolver.Decode(-2072548462), True)

            'seleccionar el tipo de giro
            CType(RadioPanel.Controls(StringResolver.Decode(-2072548374) & CStr(CByte(settings.Rows(0)(StringResolver.Decode(-2072621564))))), RadioButton).Checked = True

            'Guarda el valor de giro
            currentMode = CByte(settings.Rows(0)(StringResolver.Decode(-2072621564)))

        End Using

        ' Muestra las fechas de los giros
        If CByte(ReadKey("GiroDes", 0)) = 1 Then
            ' The stored timestamp is shown only when the flag key is 1. A missing timestamp falls
            ' back to Now through ReadKey's default.
            LastIndexRebuildLabel.Text = "Desde " & Functions.Formato(CDate(ReadKey("GiroHor", Now)), tvTipoCampo.Fecha, 0, True, False)
        Else
            LastIndexRebuildLabel.Text = StringResolver.Decode(-2072548400)
        End If

        If CByte(ReadKey("GiroAce", 0)) = 1 Then
            LastFullRecalcLabel.Text = "Desde " & Functions.Formato(CDate(ReadKey("GiroHoa", Now)), tvTipoCampo.Fecha, 0, True, False)
        Else
            LastFullRecalcLabel.Text = StringResolver.Decode(-2072548400)
        End If

        ' GiroTod and GiroHot are written only by SyncButton_Click.
        If CByte(ReadKey("GiroTod", 0)) = 1 Then
            LastSyncLabel.Text = "Desde " & Functions.Formato(CDate(ReadKey("GiroHot", Now)), tvTipoCampo.Fecha, 0, True, False)
        Else
            LastSyncLabel.Text = StringResolver.Decode(-2072548400)
        End If

    End Sub

    ''' <summary>
    ''' Passed as a callback to General.SeleccionGeneral, so the selection dialog can enable or
    ''' disable this form.
    ''' </summary>
    Private Sub SetEnabled(ByVal enabled As Boolean)

        Me.Enabled = enabled

    End Sub

    ''' <summary>
    ''' Only mode 1 does anything. daIndice starts as an empty array with upper bound −1 and is
    ''' passed with ItemList to ProcesarIndiceSaltar, then to SeleccionGeneral. Grupos is emptied
    ''' from its last element backwards, disposing each one.
    ''' </summary>
    Private Sub AddItems(ByVal mode As Integer)

        'Activa la selección general
        'Obtiene los valores de la cadena de datos
        Dim Grupos As New Collection
        Dim daIndice(-1) As Long

        Select Case mode

            Case 1
                'Agregar a las existentes
                Functions.ProcesarIndiceSaltar(daIndice, ItemList)
                ' mode is passed through to SeleccionGeneral and returned to OnItemsSelected,
                ' which uses it to choose the target list. OnItemsSelected receives the chosen
                ' rows.
                General.SeleccionGeneral(AddressOf SetEnabled, tsgTipoSeleccion.Cualquiera, 0, 0, 0, AddressOf OnItemsSelected, False, mode, String.Empty, Nothing, 0, False, String.Empty, String.Empty, FindForm, daIndice, False)

        End Select

        'Remover las asignaturas de los grupos
        While Grupos.Count > 0
            CType(Grupos(Grupos.Count), celValores).Dispose()
            Grupos.Remove(Grupos.Count)
        End While

    End Sub

    ''' <summary>
    ''' mode must be 1. Any other value leaves target as Nothing before the loop uses it.
    ''' </summary>
    Private Sub OnItemsSelected(ByVal index As Long, ByVal mode As Integer, ByVal selection As Collection, ByRef cancel As Boolean)

        ''Apuntador hacia el objeto original
        Dim target As ListView = Nothing

        Select Case mode

            Case 1
                '#Ingresa los registros partiendo de un elmento
                target = ItemList

        End Select

        '#Recupera los registros
        'Enlista las claves de los productos ya incluidos
        Dim selected As celValores
        ' Items are added only when the key "Pr_" plus the index is not already present, so
        ' repeated selections do not create duplicates. The text comes from ColN(1).
        For Each selected In selection

            'Solamente incorpora aquellas claves no existentes
            If Not target.Items.ContainsKey("Pr_" & CStr(selected.Indice)) Then

                'Define los valores a ingresar
                Dim rs As New System.Windows.Forms.ListViewItem
                With rs
                    .Text = selected.ColN(1)
                    .Tag = selected.Indice
                    .Name = "Pr_" & CStr(selected.Indice)
                End With
                'Incluye los productos en la lista
                target.Items.Add(rs)
                rs = Nothing
            End If
        Next

        ' The whole list is saved after each selection, so the stored order always follows the
        ' list.
        SaveItems()

        Functions.DarFoco(target, False)

    End Sub

    ''' <summary>
    ''' QuitarElemento gets message number 1, the same reference the index-rebuild prompt uses, and
    ''' the list is saved right after.
    ''' </summary>
    Private Sub RemoveItems(ByVal mode As Integer)

        'Elimina un elemento
        Select Case mode

            Case 1
                '#Elimina el elemento
                Functions.QuitarElemento(ItemList, Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 1, String.Empty))
                SaveItems()

        End Select

    End Sub

    ''' <summary>
    ''' Loads the editable configuration rows for the Costeo section and product type. A row is
    ''' created for each list item that has none, and each row's order column is set to the item's
    ''' position plus one. Example: the third item gets 3. ProcesarEliminados then receives both the
    ''' list and the table.
    ''' </summary>
    Private Sub SaveItems()

        Using items As DataTable = Connection.Consultar(StringResolver.Decode(-2072548862) & CStr(dcTipoObjeto.Configuracion) & StringResolver.Decode(-2072623236) & CStr(tsSeccion.Costeo) & StringResolver.Decode(-2072623250) & CStr(dcTipoObjeto.Producto), StringResolver.Decode(-2072623147), True, True)

            Dim row As DataRow

            For Each item As ListViewItem In ItemList.Items

                Dim matches() As DataRow = items.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))

                If matches.Length = 0 Then
                    row = items.NewRow
                    items.Rows.Add(row)
                    ' Defaults are applied first, so the fixed columns set next override them.
                    Connection.ValoresPredeterminados(items, row)
                    row(StringResolver.Decode(-2072623281)) = 0
                    row(StringResolver.Decode(-2072622661)) = item.Tag
                    row(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Configuracion
                    row(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Producto
                    row(StringResolver.Decode(-2072621564)) = tsSeccion.Costeo
                Else
                    row = matches(0)
                End If

                row(StringResolver.Decode(-2072623181)) = item.Index + 1
                row(StringResolver.Decode(-2072623977)) = 1
                row = Nothing

            Next

            Connection.Guardar(StringResolver.Decode(-2072623147), True)
            Connection.ProcesarEliminados(ItemList, items, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

        End Using

    End Sub

    ''' <summary>
    ''' Changing the selection raises CheckedChanged on both radios, and the Checked test lets only
    ''' the newly checked one continue. If the user declines, the previous radio is checked again
    ''' and the handler runs once more. Example: with currentMode 0, choosing the second radio and
    ''' answering No checks the first radio. In that nested run mode equals currentMode, so there is
    ''' no prompt, and 0 is written again.
    ''' </summary>
    Private Sub OptionRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ThirdOptionRadio.CheckedChanged, SecondOptionRadio.CheckedChanged, FirstOptionRadio.CheckedChanged

        'Deshabilitación de procesos
        If Not isLoaded Then Exit Sub

        Dim mode As Byte = 0
        With CType(sender, RadioButton)
            If Not .Checked Then Exit Sub

            'Obtener el tipo de giro actual
            If FirstOptionRadio.Checked Then
                mode = 0
            ElseIf SecondOptionRadio.Checked Then
                mode = 1
            ElseIf ThirdOptionRadio.Checked Then
                mode = 2
            Else
                mode = 0
            End If
        End With

        If mode <> currentMode Then

            LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 5, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
            If LastMessageResult = MsgBoxResult.No Then

                'Mostrar el tipo de giro
                CType(RadioPanel.Controls(StringResolver.Decode(-2072548374) & CStr(currentMode)), RadioButton).Checked = True
                Exit Sub

            End If

        End If

        ' The update runs whenever the handler gets this far, including when the mode is
        ' unchanged. LoadData reads currentMode back through its settings query.
        Connection.Ejecutar("update CoY_Registro set Grupo = " & CStr(mode) & " where Apartado = 300 and Objeto = 301;", False)

        currentMode = mode

    End Sub

    ''' <summary>
    ''' Runs after a Yes answer, with No as the default. The flag and timestamp are written first,
    ''' then every row of GRT_Coprod is deleted before the second statement runs.
    ''' </summary>
    Private Sub SyncButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SyncButton.Click

        LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 6, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
        If LastMessageResult = MsgBoxResult.No Then Exit Sub

        Me.Enabled = False

        WriteKey("GiroTod", 1)
        WriteKey("GiroHot", Connection.HoraServidor)
        LastSyncLabel.Text = "Desde " & Functions.Formato(Connection.HoraServidor, tvTipoCampo.Fecha, 0, True, False)

        Connection.Ejecutar("delete from GRT_Coprod", False)
        Connection.Ejecutar(StringResolver.Decode(-2072550048), False)

        Me.Enabled = True

        MsgBox(Languages.MensajePantallaReferencia(GetCaptionKey, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))

    End Sub

#End Region

End Class
