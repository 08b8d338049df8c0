Imports DrataLor.Estructuras
Imports DrataLor

Partial Public NotInheritable Class InvoiceRenderer

    ''' <summary>
    ''' The page driver that RenderContent and OnPrintPage call: draws the next page of the queued
    ''' object through DrawDocumentPage and returns its code (1 done, 2 another page). The body is
    ''' laid over the printable page at a font size of 8. The document's total and currency come from
    ''' its row (the query DocumentEntryForm loads it with); the stored total is in the base currency,
    ''' so it is divided by the document's rate. The print formats' header and footer layouts and
    ''' the document's other texts, folio images and complements stay at their empty values.
    ''' </summary>
    Private Function DrawPage(ByVal canvas As Graphics, ByVal item As ObjectRange) As Byte
        Dim body As New celFormatoImpresion With {.X = 50, .Y = 50, .Ancho = Me._imageWidth - 100, .Alto = Me._imageHeight - 100, .TamañoLetra = 8, .Visible = 1}
        Dim totalText As String = "0"
        Using currency As New ocxMostrarMoneda
            currency.Iniciar(Me._connection, My.Application.Info, Me._contextId, 4, False, True)
            Using document As DataTable = Me._connection.Consultar(StringDecoder.GetString(-943511139) & CStr(item._startOffset), True)
                If document.Rows.Count > 0 Then
                    With document.Rows(0)
                        currency.IndiceMoneda(CDec(.Item(StringDecoder.GetString(-943717442)))) = CLng(.Item(StringDecoder.GetString(-943703060)))
                        totalText = CStr(CDec(.Item(StringDecoder.GetString(-943715327))) / CDec(.Item(StringDecoder.GetString(-943717442))))
                    End With
                End If
            End Using
            Return DrawDocumentPage(body, canvas, 0, item._objectType, 0, item._startOffset, String.Empty, String.Empty, String.Empty, String.Empty, True, item._objectType, New celEmpresa, String.Empty, False, 1D, String.Empty, totalText, item._endOffset, currency, 0, 0, Nothing, Nothing, Nothing, Nothing, String.Empty, Date.Today, False, Nothing, Nothing, String.Empty, Nothing)
        End Using
    End Function

End Class
