' Exports one stored document to disk and manages a few controls on the payment form.
' ExportDocuments reads the record's type byte and asks the user for a record index and a target
' path. It then writes the document's XML bytes, taken from one of several sources chosen by that
' type byte and a date. Two flags read from the folio row decide whether PDF and document
' renderings are also written beside it. The other members append to the pending-index array,
' forward an enable call, and set which reference and header controls are shown.
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    Private Sub ExportDocuments()

        Dim id As Int64
        id = 0

        ' The query text is joined with Indice, and nothing at all happens when it returns no
        ' rows.
        Using objDatos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943590778) & Indice, True)
            If objDatos.Rows.Count > 0 Then
                Dim sCadenaArchivo As String = String.Empty

                Do
                    ' A result of -1 ends the export. Any other id is later handed to
                    ' InvoiceRenderer. The loop body runs once.
                    id = DocumentOperations.SelectRecordIndex(AddressOf GeneralHabilitado, Empresa, Indice, GetLch().IndiceFolio, Me)
                    If id = -1 Then Exit Sub
                Loop While False


                ' Types 2, 4 and 6 must pass the folio-period check and use one set of save-dialog
                ' strings, while types 1 and 3 use another. Any other type leaves the path empty,
                ' so the export stops at the next check.
                Select Case CByte(objDatos.Rows(0)(StringTable.GetString(-943714825)))
                    Case 2, 4, 6
                        If Not ValidateFolioPeriod(Indice, GetLch().IndiceFolio) Then Exit Sub
                        sCadenaArchivo = AppGlobals.Functions.GuardarArchivo(StringTable.GetString(-943588066), StringTable.GetString(-943588039), StringTable.GetString(-943694325), AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringTable.GetString(-943718069) & GetLch().SerieFolio)

                    Case 1, 3
                        sCadenaArchivo = AppGlobals.Functions.GuardarArchivo(StringTable.GetString(-943588066), StringTable.GetString(-943588032), StringTable.GetString(-943694332), AppGlobals.Variables.MostrarTipoObjeto(_objectType) & StringTable.GetString(-943718069) & GetLch().SerieFolio)
                End Select

                If sCadenaArchivo = String.Empty Then Exit Sub

                Dim lec As Boolean, led As Boolean
                ' Only Rows(0) is read, so the folio query is expected to return at least one row.
                Using objDatosAnexos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943587989) & GetLch().IndiceFolio, True)
                    With objDatosAnexos.Rows(0)
                        lec = (CByte(.Item(StringTable.GetString(-943706937))) = 1)
                        led = (CByte(.Item(StringTable.GetString(-943716328))) = 1)
                    End With
                End Using

                ' The extension strings are stripped so each write below can append its own. For
                ' example, the XML and PDF writes re-add the same strings removed here.
                sCadenaArchivo = sCadenaArchivo.Replace(StringTable.GetString(-943587961), String.Empty).Replace(StringTable.GetString(-943694325), String.Empty).Replace(StringTable.GetString(-943587952), String.Empty).Replace(StringTable.GetString(-943694332), String.Empty)

                Try
                    ' The same type byte is tested again. Types 1 and 3 write no XML here and can
                    ' still reach the attachment step below.
                    Select Case CByte(objDatos.Rows(0)(StringTable.GetString(-943714825)))
                        Case 2
                            ' For type 2, a document dated on or after FechaReforma2012 is read
                            ' through QueryRepository, and an older one through BlobStore.
                            If CType(objDatos.Rows(0)(StringTable.GetString(-943717819)), Date) >= AppGlobals.Variables.FechaReforma2012 Then
                                Using M As New QueryRepository(AppGlobals.Connection)
                                    IO.File.WriteAllBytes(sCadenaArchivo & StringTable.GetString(-943694325), M.GetEncodedBytes(Indice))
                                End Using
                            Else
                                Using M As New BlobStore(AppGlobals.Connection)
                                    IO.File.WriteAllBytes(sCadenaArchivo & StringTable.GetString(-943694325), M.GetContent(Indice))
                                End Using

                            End If

                        Case 4
                            Using M As New DocumentStamper(AppGlobals.Connection)
                                IO.File.WriteAllBytes(sCadenaArchivo & StringTable.GetString(-943694325), M.GetStampedXml(Indice))
                            End Using

                        Case 6
                            Using M As New EmisorComprobante(AppGlobals.Connection)
                                IO.File.WriteAllBytes(sCadenaArchivo & StringTable.GetString(-943694325), M.ObtenerXmlDocumento(Indice))

                            End Using

                    End Select
                    ' lec controls the PDF rendering and led controls the Documento rendering.
                    ' Both share one renderer that is built from the selected id.
                    If lec Or led Then
                        Using objAnexos As New InvoiceRenderer(AppGlobals.Connection, id)
                            objAnexos.AddItem(Indice, _objectType, Nothing)

                            If lec Then
                                Dim lista As Collection = objAnexos.RenderContent(grTipoContenido.PDF)
                                Dim sLinkInterno As String
                                Dim consecutivo As Integer = 1
                                ' A single rendering gets no suffix. With three renderings, the
                                ' files get suffixes 1, 2 and 3. The counter still advances when
                                ' the renderer is cancelled, so each number matches the
                                ' rendering's position in the list.
                                For Each objAnexo As Byte() In lista
                                    If Not objAnexos._cancelled Then
                                        sLinkInterno = sCadenaArchivo

                                        If lista.Count > 1 Then sLinkInterno &= StringTable.GetString(-943694319) & consecutivo

                                        sLinkInterno &= StringTable.GetString(-943694332)

                                        IO.File.WriteAllBytes(sLinkInterno, objAnexo)
                                    End If
                                    consecutivo += 1
                                Next
                            End If

                            If led Then
                                Dim lista As Collection = objAnexos.RenderContent(grTipoContenido.Documento)
                                Dim sLinkInterno As String
                                Dim consecutivo As Integer = 1
                                For Each objAnexo As Byte() In lista
                                    If Not objAnexos._cancelled Then
                                        sLinkInterno = sCadenaArchivo

                                        If lista.Count > 1 Then sLinkInterno &= StringTable.GetString(-943694319) & consecutivo

                                        sLinkInterno &= StringTable.GetString(-943694294)

                                        IO.File.WriteAllBytes(sLinkInterno, objAnexo)
                                    End If
                                    consecutivo += 1
                                Next
                            End If
                        End Using
                    End If

                Catch ex As Exception
                    ' An exception from any write or render is only shown to the user, and files
                    ' already written stay on disk.
                    MsgBox(ex.Message, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                End Try
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The array grows by one each call. For example, with length 2 the ReDim sets the upper bound
    ''' to 2, giving length 3, and the value is stored at index 2.
    ''' </summary>
    Private Sub AddId(ByVal valor As Int64)

        ReDim Preserve Me.PendingIndices(PendingIndices.Length)
        PendingIndices(PendingIndices.Length - 1) = valor

    End Sub

    ''' <summary>
    ''' Forwards the flag unchanged to GeneralHabilitado.
    ''' </summary>
    Private Sub SetGeneralEnabled2(ByVal valor As Boolean)
        GeneralHabilitado(valor)
    End Sub

    Private Sub UpdateControlVisibility()

        ' The reference text box and its label are shown only for the two payment object types.
        ' Otherwise they are hidden and the box's Tag is cleared.
        Select Case _objectType
            Case dcTipoObjeto.dcPagoPagar, dcTipoObjeto.dcPagoPagarAnticipo
                Me.GetReferenceTextBox().Tag = StringTable.GetString(-943600720)
                Me.GetReferenceTextBox().Visible = True
                Me.GetReferenceLabel().Visible = True
            Case Else
                Me.GetReferenceTextBox().Tag = String.Empty
                Me.GetReferenceTextBox().Visible = False
                Me.GetReferenceLabel().Visible = False
        End Select
        ' The panel shows only when all five conditions hold. Because And does not short-circuit,
        ' RequierePagoCliente is always called, even when an earlier test is already false.
        Me.GetHeaderPanel().Visible = Me.GetLcd().TipoConcepto = dcTipoConcepto.Pago And Me._objectType = dcTipoObjeto.dcPagoPagar And LicenseManager.MaxWorkGroups > 16 And CfdiStatus = 2 And clsComplementoFiscal.RequierePagoCliente(Me.GetLct().Codigo)
    End Sub

End Class
