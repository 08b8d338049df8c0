' Builds the payment lines of a capture grid from a source document, and reloads the grid's lines
' afterwards. BuildPaymentLines reads the source document, finds a product code and adds a
' commission line. It then adds an optional advance line and, for each contract row that has a
' template record, a before line, a last-payment line and a set of advance installment lines.
' Every line goes through AgregarLinea, CargarLinea, price and value assignment, and then
' RecalculateLineTaxes. BuildLineDescription supplies each contract's text and detail count.
' RefreshLines reloads the grid by 1-based index.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Stops early at several points: when there is no source document, when the query returns no
    ''' rows, or when the product code is zero. In each of these cases no lines are added, not even
    ''' the commission line.
    ''' </summary>
    Private Sub BuildPaymentLines()
        Dim pdCve As Long
        Dim TipoConteo As Byte
        If SourceDocumentId = 0 Then Exit Sub
        ' When the document is not invoiced per payment, the commission line is the only line
        ' added.
        If GetDocumento().FacturaPorPago Then
            Using dtConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943497634) & SourceDocumentId, True)
                If dtConsulta.Rows.Count = 0 Then Exit Sub

                ' The product code is looked up from the first row's value. Every payment line
                ' below is loaded with this same code.
                pdCve = AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, CStr(dtConsulta.Rows(0).Item(StringDecoder.GetString(-943716409))))
                If pdCve = 0 Then Exit Sub
            End Using

        Else
            AddCommissionLine(DocumentTotal, String.Empty)
            Exit Sub
        End If

        Dim TotalParcialidades As Integer = GetDocumento().TotalParcialidades

        Dim LineaAntes As capLinea
        Dim LineaDespues As capLinea
        Dim LineaParcialidad As capLinea

        Dim indc As Integer
        Dim proyectoCodigo As String

        ' The advance amount is derived from the principal. A result of zero or less means no
        ' advance line is added.
        Dim ImportePagoAnticipo As Decimal = GetDocumento().ValorAnticipo(_principalAmount)
        Dim ImporteParcialidad As Decimal = GetDocumento().ValorParcialidad(_principalAmount, DocumentOperations.ComputeNetAmount(InterestRate, _impuestos))

        ' Every line created here is given this same value of 1 for Visible.
        Dim ConCNADE As Byte = 1

        ' The commission line is added before any payment line, so it comes first in the grid.
        AddCommissionLine(DocumentTotal, String.Empty)

        If ImportePagoAnticipo > 0 Then 'SE AGREGA LINEA CON EL PAGO POR ANTICIPO
            ' A new line is added first and then loaded with CargarLinea. Only after that is its
            ' Objeto cast to celPartida and given a price.
            LineaParcialidad = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
            CargarLinea(pdCve, 0, 1, LineaParcialidad, False, 0, False, -1)

            Dim LaCelula As celPartida = CType(LineaParcialidad.Objeto, celPartida)
            LaCelula.Precio = ImportePagoAnticipo
            LaCelula.Visible = ConCNADE

            LineaParcialidad.Valor(StringDecoder.GetString(-943655350)) = ImportePagoAnticipo
            ' Appends the document's Anticipo amount to the existing description, formatted with
            ' the company's sale-amount decimal places.
            LineaParcialidad.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaParcialidad.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943497525) & AppGlobals.Functions.Formato(GetDocumento().Anticipo, tvTipoCampo.clvImporte, _datosEmpresa.DecimalImportesVenta, True, False) & StringDecoder.GetString(-943679823)
            ' Taxes are recalculated after price and amount are set, so the tax uses the final
            ' amount.
            RecalculateLineTaxes(LineaParcialidad.Index)
        End If

        Using dtMostrador As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943497507) & SourceDocumentId & StringDecoder.GetString(-943660867), True)
            For Each rwContrato As DataRow In dtMostrador.Rows

                Dim DesdeTemplate As Boolean = False
                Dim Prellenada As Boolean = True

                ' A contract row builds lines only when this query returns a template record. Rows
                ' without one are skipped.
                Using dtInfo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943498977) & CLng(rwContrato.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943669785) & CByte(3) & StringDecoder.GetString(-943660867), True)
                    If dtInfo.Rows.Count > 0 Then
                        With dtInfo.Rows(0)
                            ' Prellenada is True only when the flag column is 0. It decides
                            ' whether the installment count is appended to the description.
                            Prellenada = CByte(.Item(StringDecoder.GetString(-943704649))) = 0
                            ' The template's installment amount replaces the computed one for
                            ' every line built for this contract row.
                            ImporteParcialidad = CDec(.Item(StringDecoder.GetString(-943715989)))
                            TipoConteo = CByte(.Item(StringDecoder.GetString(-943716328)))
                            DesdeTemplate = True
                        End With
                    End If
                End Using

                If DesdeTemplate Then
                    indc = 1
                    ' BuildLineDescription sets indc to the number of detail rows. For example, 3
                    ' detail rows give indc = 3.
                    proyectoCodigo = BuildLineDescription(CLng(rwContrato.Item(StringDecoder.GetString(-943717056))), indc)

                    ' With no detail rows indc would be 0, so it is raised to 1 to keep the
                    ' counter value positive.
                    If indc = 0 Then
                        indc = 1
                    End If

                    If GetDocumento().PagoAnticipado Then
                        Dim indiceEvento As Long = 0
                        ' Looks up the event for this contract. If no row matches, indiceEvento
                        ' stays 0, and the later update still runs with 0.
                        Using dtPagoAnticipado As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943498943) & Empresa & StringDecoder.GetString(-943669785) & CByte(3) & StringDecoder.GetString(-943644780) & CLng(rwContrato.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943498868), True)
                            If dtPagoAnticipado.Rows.Count > 0 Then
                                indiceEvento = CLng(dtPagoAnticipado.Rows(0).Item(StringDecoder.GetString(-943717056)))
                            End If
                        End Using

                        LineaAntes = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                        CargarLinea(pdCve, 0, 1, LineaAntes, False, 0, False, -1)
                        Dim pRowCelRow As celPartida = CType(LineaAntes.Objeto, celPartida)
                        pRowCelRow.Precio = ImporteParcialidad
                        pRowCelRow.Visible = ConCNADE

                        ' Links the line to its contract row and to the event found above.
                        pRowCelRow.IndiceCondicionContrato = CLng(rwContrato.Item(StringDecoder.GetString(-943717056)))
                        pRowCelRow.IndiceEventoAplicado = indiceEvento

                        LineaAntes.Valor(StringDecoder.GetString(-943655350)) = ImporteParcialidad

                        ' When Prellenada is True, the description gets the total number of
                        ' installments appended. Otherwise the existing text is written back
                        ' unchanged.
                        If Prellenada Then
                            LineaAntes.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaAntes.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943498863) & TotalParcialidades
                        Else
                            LineaAntes.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaAntes.Valor(StringDecoder.GetString(-943661157)))
                        End If

                        ' The counter column is written only when the template's TipoConteo is 1.
                        If TipoConteo = 1 Then
                            LineaAntes.Valor(StringDecoder.GetString(-943707827)) = indc
                        End If
                        ' proyectoCodigo is cleared once it is used. Only the first line created
                        ' for a contract row, whichever branch comes first, receives the
                        ' description.
                        If proyectoCodigo.Length > 0 Then
                            LineaAntes.Valor(StringDecoder.GetString(-943654078)) = proyectoCodigo
                            proyectoCodigo = String.Empty
                        End If
                        RecalculateLineTaxes(LineaAntes.Index)
                        ' Runs a statement keyed by the event index once the line is built. This
                        ' happens once per line in this branch.
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943498833) & indiceEvento & StringDecoder.GetString(-943703518), False)
                    End If

                    If GetDocumento().IncluirUltimoPago Then
                        Dim indiceEvento As Long = 0
                        ' Same lookup as the advance branch, except the query also includes
                        ' TotalParcialidades, so it targets the last installment.
                        Using dtPagoAnticipado As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943498943) & Empresa & StringDecoder.GetString(-943669785) & CByte(3) & StringDecoder.GetString(-943644780) & CLng(rwContrato.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943499254) & TotalParcialidades, True)
                            If dtPagoAnticipado.Rows.Count > 0 Then
                                indiceEvento = CLng(dtPagoAnticipado.Rows(0).Item(StringDecoder.GetString(-943717056)))
                            End If
                        End Using

                        LineaDespues = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                        CargarLinea(pdCve, 0, 1, LineaDespues, False, 0, False, -1)
                        Dim pRowCelRow As celPartida = CType(LineaDespues.Objeto, celPartida)

                        pRowCelRow.Precio = ImporteParcialidad
                        pRowCelRow.Visible = ConCNADE

                        pRowCelRow.IndiceCondicionContrato = CLng(rwContrato.Item(StringDecoder.GetString(-943717056)))
                        pRowCelRow.IndiceEventoAplicado = indiceEvento

                        LineaDespues.Valor(StringDecoder.GetString(-943655350)) = ImporteParcialidad

                        If Prellenada Then
                            ' Here the description gets TotalParcialidades appended twice, each
                            ' after its own separator, to mark the last payment.
                            LineaDespues.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaDespues.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943704790) & TotalParcialidades & StringDecoder.GetString(-943715440) & TotalParcialidades
                        Else
                            LineaDespues.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaDespues.Valor(StringDecoder.GetString(-943661157)))
                        End If

                        If TipoConteo = 1 Then
                            LineaDespues.Valor(StringDecoder.GetString(-943707827)) = indc
                        End If
                        If proyectoCodigo.Length > 0 Then
                            LineaDespues.Valor(StringDecoder.GetString(-943654078)) = proyectoCodigo
                            proyectoCodigo = String.Empty
                        End If

                        RecalculateLineTaxes(LineaDespues.Index)
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943498833) & indiceEvento & StringDecoder.GetString(-943703518), False)
                    End If

                    If GetDocumento().TotalPagosAnticipo > 0 Then

                        ' Adds one line per advance payment, each with the same price and suffix.
                        ' A count of 0 skips the loop.
                        For k As Integer = 1 To GetDocumento().TotalPagosAnticipo
                            LineaParcialidad = GetCapturaControl().AgregarLinea(0, False, Nothing, False, 0)
                            CargarLinea(pdCve, 0, 1, LineaParcialidad, False, 0, False, -1)
                            Dim LaCelula As celPartida = CType(LineaParcialidad.Objeto, celPartida)
                            LaCelula.Precio = ImporteParcialidad
                            LaCelula.Visible = ConCNADE
                            LineaParcialidad.Valor(StringDecoder.GetString(-943655350)) = ImporteParcialidad
                            LineaParcialidad.Valor(StringDecoder.GetString(-943661157)) = CStr(LineaParcialidad.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943499236)

                            If TipoConteo = 1 Then
                                LineaParcialidad.Valor(StringDecoder.GetString(-943707827)) = indc
                            End If
                            If proyectoCodigo.Length > 0 Then
                                LineaParcialidad.Valor(StringDecoder.GetString(-943654078)) = proyectoCodigo
                                proyectoCodigo = String.Empty
                            End If

                            RecalculateLineTaxes(LineaParcialidad.Index)
                        Next

                    End If
                    ' The amount is reset after each template row. The next template row then uses
                    ' only the value read from its own template record.
                    ImporteParcialidad = 0
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Joins one segment per detail row into a single string, putting a separator only between
    ''' segments. The third column of each row is passed through LicenseManager.DecodeCipherText. On
    ''' no rows it returns an empty string and sets TotalRenglones to 0.
    ''' </summary>
    Private Function BuildLineDescription(IndiceContrato As Long, ByRef TotalRenglones As Integer) As String
        Using dtDetalle As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943499204) & IndiceContrato, True)
            Dim Descripcion As String = String.Empty
            For Each rwDetalle As DataRow In dtDetalle.Rows
                If Descripcion.Length > 0 Then
                    Descripcion &= StringDecoder.GetString(-943678549)
                End If
                Descripcion = Descripcion & StringDecoder.GetString(-943498450) & CStr(rwDetalle.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943498433) & CStr(rwDetalle.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943498420) & LicenseManager.DecodeCipherText(CStr(rwDetalle.Item(StringDecoder.GetString(-943631203))))
            Next
            ' The count is returned through the ByRef parameter, so the caller gets both the text
            ' and the row count from one query.
            TotalRenglones = dtDetalle.Rows.Count
            Return Descripcion
        End Using
    End Function

    ''' <summary>
    ''' Reloads every grid line through LoadItemLines, passing each line with its 1-based index.
    ''' </summary>
    Private Sub RefreshLines()
        If GetCapturaControl().TotalLineas() = 0 Then Exit Sub

        Dim i As Integer = 0
        ' The index is incremented before use, so it runs from 1 to TotalLineas. The count is read
        ' again on each pass.
        Do While i < GetCapturaControl().TotalLineas()
            i += 1
            LoadItemLines(GetCapturaControl().Lineas(i), i)
        Loop

        ' For a sourced document invoiced per payment, the first line is removed after the reload.
        ' Note that the And operator evaluates both sides.
        If SourceDocumentId > 0 And GetDocumento().FacturaPorPago Then
            GetCapturaControl().EliminarLinea(1, False)
        End If
    End Sub
End Class
