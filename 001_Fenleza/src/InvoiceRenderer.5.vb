Imports DrataLor.Estructuras
Imports DrataLor

Partial Public NotInheritable Class InvoiceRenderer

    ''' <summary>
    ''' The page driver that RenderContent and OnPrintPage call: draws the next page of the queued
    ''' object through DrawDocumentPage and returns its code (1 done, 2 another page). The body is
    ''' laid over the printable page at a font size of 8. The print formats' header and footer
    ''' layouts and the document's own texts, currency, folio images and complements are read by
    ''' queries this copy does not hold, so they stay at their empty values.
    ''' </summary>
    Private Function DrawPage(ByVal canvas As Graphics, ByVal item As ObjectRange) As Byte
        Dim body As New celFormatoImpresion With {.X = 50, .Y = 50, .Ancho = Me._imageWidth - 100, .Alto = Me._imageHeight - 100, .TamañoLetra = 8, .Visible = 1}
        Return DrawDocumentPage(body, canvas, 0, item._objectType, 0, item._startOffset, String.Empty, String.Empty, String.Empty, String.Empty, True, item._objectType, New celEmpresa, String.Empty, False, 1D, String.Empty, String.Empty, item._endOffset, Nothing, 0, 0, Nothing, Nothing, Nothing, Nothing, String.Empty, Date.Today, False, Nothing, Nothing, String.Empty, Nothing)
    End Function

End Class
