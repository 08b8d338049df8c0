' Renders queued objects as printer pages, a print preview, or in-memory PNG or PDF bytes, all
' through one page-drawing routine whose position is kept in fields. AddItem queues ObjectRange
' entries in _printItems, a 1-based Collection, and both OnPrintPage (printer and preview) and
' RenderContent (bitmaps) call DrawPage once per page and read its byte result: 1 ends the current
' item, 2 means the page is full and another follows, and 100 aborts. The offsets, page number,
' _currentY and the pending flags carry progress between DrawPage calls, and are reset by
' OnBeginPrint and after each finished item. The full constructor prepares a PrintDocument and a
' printer, while the short one leaves _printDocument unset, so the page size stays at the 850 by
' 1100 field defaults. Dispose restores the owner form's cursor and disposes the document.
Partial Public NotInheritable Class InvoiceRenderer
    Implements IDisposable

    Private _disposed As Boolean = False
    Private _printDocument As System.Drawing.Printing.PrintDocument
    Private _sequenceNumber As Int64 = 0
    Private _showPrintDialog As Boolean
    Private _showPreview As Boolean
    Private _printItems As Collection

    ''' <summary>
    ''' 1-based position in _printItems, matching VB Collection indexing; it moves forward only when
    ''' DrawPage returns 1.
    ''' </summary>
    Private _currentItemIndex As Integer = 1

    Private _contextId As Int64 = 0
    Private _blockOffset As Int64 = 0
    Private _blockRemainder As Int64 = 0
    Private _pageNumber As Int32 = 0
    Private _headerPending As Boolean = True
    Private _footerPending As Boolean = True
    Private _bodyPending As Boolean = True
    Private _ownerForm As Windows.Forms.Form
    Private _offsetX As Single = 0
    Private _offsetY As Single = 0
    Private _headerFormat As DrataLor.Estructuras.celFormatoImpresion = Nothing
    Private _separatorFormat As DrataLor.Estructuras.celFormatoImpresion = Nothing
    Private _footerFormat As DrataLor.Estructuras.celFormatoImpresion = Nothing
    Private _connection As DrataLor.clsConexion
    Private _pageOverflowed As Boolean = False
    Private _noteTextOffset As Int32 = 0
    Private _lotTextOffset As Int32 = 0
    Private _pendingStatus As Byte = 0
    Private _pendingFlags As Byte = 0
    Private _headerImageBytes() As Byte = New Byte() {}
    Private _lastCode As Int32 = 0
    ''' <summary>
    ''' Page size in hundredths of an inch, the unit PaperSize reports; 850 by 1100 is an 8.5 by 11
    ''' inch sheet, used until OnBeginPrint reads the real paper.
    ''' </summary>
    Private _imageWidth As Int32 = 850
    Private _imageHeight As Int32 = 1100
    ''' <summary>
    ''' Set when printer setup fails, when PrintDocument.Print throws or when DrawPage returns 100;
    ''' Print and RenderContent return at once while it is set.
    ''' </summary>
    Public _cancelled As Boolean = False
    Private _currentY As Int32 = 0


    ''' <summary>
    ''' createFile or an empty printerName opens the printer dialog, and a given name is applied
    ''' directly with the copy count. If setup fails, _cancelled is set and the constructor returns
    ''' before the event handlers are attached.
    ''' </summary>
    Public Sub New(ByVal objectId As Int64, ByVal objectType As DrataLor.Estructuras.dcTipoObjeto, ByVal connection As DrataLor.clsConexion, ByVal createFile As Boolean, ByVal showPreview As Boolean, Optional ByVal printerName As String = "", Optional ByVal copies As Int32 = 1, Optional ByVal contextId As Int64 = 0)

        Me._connection = connection
        ' The wait cursor stays on the active window until ReleaseResources resets it.
        Me._ownerForm = AppGlobals.MainForm.VentanaActiva
        If Not Me._ownerForm Is Nothing Then Me._ownerForm.Cursor = Cursors.WaitCursor

        Me._showPrintDialog = createFile
        Me._showPreview = showPreview
        Me._contextId = contextId
        Me._printDocument = New System.Drawing.Printing.PrintDocument
        ' StandardPrintController prints without the progress dialog that PrintDocument shows by
        ' default in Windows Forms.
        Me._printDocument.PrintController = New System.Drawing.Printing.StandardPrintController()

        'La creación del archivo lleva a cabo un proceso especial. El usuario solamente selecciona una impresora y ésta le es otorgada
        'para que se la imprima para preguntarle de nuevo al momento de imprimir.
        If Me._showPrintDialog = True Then
            If Me.ConfigurePrinter(String.Empty, 0) = False Then
                Me._cancelled = True
                Return
            End If
        ElseIf printerName.Length > 0 Then
            If Me.ConfigurePrinter(printerName, copies) = False Then
                Me._cancelled = True
                Return
            End If
        Else
            If Me.ConfigurePrinter(String.Empty, 0) = False Then
                Me._cancelled = True
                Return
            End If
        End If

        Me._printDocument.OriginAtMargins = False
        AddHandler Me._printDocument.BeginPrint, AddressOf Me.OnBeginPrint
        AddHandler Me._printDocument.PrintPage, AddressOf Me.OnPrintPage

        ' Stays empty when the lookup returns no row, so the document name then ends with the
        ' separator resource.
        Dim strTmp As String = String.Empty
        Select Case objectType
            Case DrataLor.Estructuras.dcTipoObjeto.clCliente, DrataLor.Estructuras.dcTipoObjeto.clPersonaFisica, DrataLor.Estructuras.dcTipoObjeto.clPersonaMoral
                Using dtObjeto As DataTable = Me._connection.Consultar(My.Resources.sapPersona & objectId, True)
                    If dtObjeto.Rows.Count > 0 Then
                        With dtObjeto.Rows(0)
                            strTmp = CStr(.Item(My.Resources.prnbk_p)) & CStr(.Item(My.Resources.prnbk_m))
                        End With
                    End If
                End Using
            Case Else
                Using dtObjeto As DataTable = Me._connection.Consultar(My.Resources.sapTitulo & objectId, True)
                    If dtObjeto.Rows.Count > 0 Then
                        With dtObjeto.Rows(0)
                            strTmp = CStr(.Item(My.Resources.prnbk_p)) & CStr(.Item(My.Resources.prnbk_m))
                        End With
                    End If
                End Using
        End Select

        With Me._printDocument
            .DocumentName = My.Resources.prnbk_0 + AppGlobals.Variables.MostrarSistema(My.Resources.prnbk_1, DrataLor.Estructuras.uaUnidadAdministrativa.caSistema) + My.Resources.prnbk_2 + AppGlobals.Variables.MostrarTipoObjeto(objectType) + My.Resources.prnbk_2 + strTmp
        End With

        'Se intenta seleccionar el papel COMM10 (Número 10), si éste no está instalado, se selecciona una tamaño menos grande (8.5 x 11)
        For Each itmo As System.Drawing.Printing.PaperSize In Me._printDocument.PrinterSettings.PaperSizes
            ' PaperKind.ToString gives the enum name, so this takes the first size in the driver's
            ' list named Custom or Letter; if neither is found, the printer's default size is
            ' kept.
            If itmo.PaperName = System.Drawing.Printing.PaperKind.Custom.ToString Or itmo.PaperName = System.Drawing.Printing.PaperKind.Letter.ToString Then
                Me._printDocument.DefaultPageSettings.PaperSize = itmo
                Exit For
            End If
        Next

        Me._printItems = New Collection
    End Sub

    ''' <summary>
    ''' Sets up only the connection and the queue, for callers that build pages with RenderContent.
    ''' </summary>
    Public Sub New(ByVal connection As DrataLor.clsConexion, Optional ByVal contextId As Int64 = 0)
        Me._connection = connection
        Me._ownerForm = AppGlobals.MainForm.VentanaActiva
        If Not Me._ownerForm Is Nothing Then Me._ownerForm.Cursor = Cursors.WaitCursor

        Me._printItems = New Collection
        Me._contextId = contextId
    End Sub


    ''' <summary>
    ''' Runs at the start of every print or preview pass, so each pass starts again from item 1,
    ''' page 0, with header, body and footer pending.
    ''' </summary>
    Private Sub OnBeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Me._currentItemIndex = 1
        Me._blockOffset = 0
        Me._blockRemainder = 0
        Me._pageNumber = 0
        Me._noteTextOffset = 0
        Me._lotTextOffset = 0
        Me._currentY = 0
        Me._headerPending = True
        Me._footerPending = True
        Me._bodyPending = True
        Me._pageOverflowed = False


        ' With OriginAtMargins False, a physical printer puts the Graphics origin at the printable
        ' area's corner, so negative hard margins move drawing back to the paper edge; for
        ' example, HardMarginX 25 gives _offsetX of -25. Preview output already starts at the page
        ' corner.
        If e.PrintAction = Drawing.Printing.PrintAction.PrintToPrinter Then
            Me._offsetX = -Me._printDocument.DefaultPageSettings.HardMarginX
            Me._offsetY = -Me._printDocument.DefaultPageSettings.HardMarginY
        Else
            Me._offsetX = 0
            Me._offsetY = 0
        End If

        ' Any exception here leaves the previous width and height in place.
        Try
            Me._imageWidth = Me._printDocument.DefaultPageSettings.PaperSize.Width
            Me._imageHeight = Me._printDocument.DefaultPageSettings.PaperSize.Height
        Catch ex As Exception
            'No hacer nada
        End Try
    End Sub

    ''' <summary>
    ''' Entries are added in call order with no key, so the same object may be queued more than
    ''' once.
    ''' </summary>
    Public Sub AddItem(ByVal objectId As Int64, ByVal objectType As DrataLor.Estructuras.dcTipoObjeto, ByVal workflowLine As DrataLor.clsLineaFlujoTrabajo)
        Dim objgr As New InvoiceRenderer.ObjectRange
        objgr._objectId = objectId
        objgr._objectType = objectType
        Me._printItems.Add(objgr, Nothing, Nothing, Nothing)

        If Not workflowLine Is Nothing Then
            ' For a delivery act in a detached or transfer workflow whose step value is above
            ' zero, the same object is queued again with _referenceId taken from the step row.
            If (workflowLine.TipoDocumentoModelo = DrataLor.Estructuras.dcTipoObjeto.clActaEntregaRecepcion) And (workflowLine.FlujoTrabajo = DrataLor.Estructuras.flFlujoTrabajo.clDesvinculado Or workflowLine.FlujoTrabajo = DrataLor.Estructuras.flFlujoTrabajo.clTransferencia) Then
                Using dtPaso As DataTable = AppGlobals.Connection.Consultar(My.Resources.sap3325 & workflowLine.IndicePasoFlujoTrabajo, True)
                    ' Only the first row of the step query is read, and its value is converted
                    ' with CLng before the comparison.
                    With dtPaso.Rows(0)
                        If CLng(.Item(My.Resources.c3137)) > 0 Then
                            objgr = New InvoiceRenderer.ObjectRange
                            objgr._objectId = objectId
                            objgr._objectType = objectType
                            objgr._referenceId = .Item(My.Resources.c3137)
                            Me._printItems.Add(objgr, Nothing, Nothing, Nothing)
                        End If
                    End With
                End Using
            End If
        End If
    End Sub


    ''' <summary>
    ''' The _disposed flag makes repeated calls harmless; handlers are detached before the document
    ''' is disposed so no print event can reach this instance afterwards.
    ''' </summary>
    Protected Sub ReleaseResources(ByVal disposing As Boolean)
        If Me._disposed = False Then
            If Not Me._ownerForm Is Nothing Then Me._ownerForm.Cursor = Cursors.Default

            If Not Me._printDocument Is Nothing Then
                RemoveHandler Me._printDocument.PrintPage, AddressOf Me.OnPrintPage
                RemoveHandler Me._printDocument.BeginPrint, AddressOf Me.OnBeginPrint
                Me._printDocument.Dispose()
            End If

            If Not Me._printItems Is Nothing Then Me._printItems.Clear()
        End If

        Me._disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.ReleaseResources(True)
        GC.SuppressFinalize(Me)

    End Sub
    ''' <summary>
    ''' In preview mode the document goes to VistaPrevia; otherwise PrintDocument.Print raises
    ''' BeginPrint and then PrintPage until HasMorePages is False. A thrown exception is swallowed
    ''' and reported only through _cancelled.
    ''' </summary>
    Public Sub Print(ByVal enabledHandler As DrataLor.clsGeneral.GeneralHabilitadoEventHandler, ByVal parentForm As Form)
        If Me._cancelled = True Then Return
        If Me._showPreview = True Then
            AppGlobals.General.VistaPrevia(enabledHandler, Me._printDocument, Me._ownerForm)
        Else
            Try
                Me._printDocument.Print()
            Catch ex As Exception
                Me._cancelled = True
                Return
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Draws every queued item onto bitmaps, one per page, and then packs them according to
    ''' contentType: a single PDF byte array, one PNG byte array per page, or Nothing.
    ''' </summary>
    Public Function RenderContent(ByVal contentType As DrataLor.Estructuras.grTipoContenido) As Collection
        If Me._cancelled = True Then Return Nothing
        Dim grphs As System.Drawing.Graphics

        Dim pdfDoc As iTextSharp.text.Document
        Dim ms As System.IO.MemoryStream
        'writer is used to write the actual pdf file 
        Dim writer As iTextSharp.text.pdf.PdfWriter

        Dim lienteros As New Collection
        Dim lbytes As New Collection

        ' Scale between page units and bitmap pixels. A Letter page of 850 by 1100 becomes a 1771
        ' by 2292 bitmap after rounding, and with PageScale set to the same factor a drawing
        ' coordinate of 850 lands at the bitmap's right edge.
        Dim vfactor As Single = 2.0833

        Try
        For Each objgr As InvoiceRenderer.ObjectRange In Me._printItems
            'Mientras las condiciones sean satisfactorias, continuar relizando el proceso de creación.
            While True
                Dim bmap As New Drawing.Bitmap(CType(Me._imageWidth * vfactor, Int32), CType(Me._imageHeight * vfactor, Int32))

                bmap.SetResolution(bmap.HorizontalResolution * vfactor, bmap.VerticalResolution * vfactor)

                ' The bitmap is stored before drawing, so every page drawn ends up in the output
                ' and is disposed in the Finally block.
                lienteros.Add(bmap, Nothing)

                grphs = Graphics.FromImage(bmap)
                grphs.PageUnit = GraphicsUnit.Pixel
                grphs.PageScale = vfactor

                ' A new Bitmap starts fully transparent, so it is filled white to look like paper
                ' in PNG and PDF output.
                Using bgRegion As New Drawing.Region(New Drawing.Rectangle(0, 0, bmap.Width, bmap.Height))
                    grphs.FillRegion(Drawing.Brushes.White, bgRegion)
                End Using

                grphs.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                grphs.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality

                Dim pageResult As Byte = Me.DrawPage(grphs, objgr)
                grphs.Dispose()

                'Si hubo inconveniente al construir el pdf, salir de la impresión
                If pageResult = 100 Then
                    Me._cancelled = True
                    Return Nothing
                ElseIf pageResult = 1 Then
                    'La impresión ha terminado

                    'reinicio de variables
                    Me._lotTextOffset = 0
                    Me._noteTextOffset = 0
                    Me._blockOffset = 0
                    Me._pageNumber = 0
                    Me._currentY = 0
                    Me._blockRemainder = 0

                    'cambio a la siguiente imagen
                    Me._currentItemIndex += 1

                    Me._headerPending = True
                    Me._footerPending = True
                    Me._bodyPending = True
                    Me._pageOverflowed = False

                    Exit While
                ElseIf pageResult = 2 Then
                    'aumenta el número de página


                    Me._pageNumber += 1
                Else
                    ' Any other result, including 0, leaves this item's loop without the resets
                    ' done for a result of 1.
                    Exit While
                End If

            End While
        Next

        Select Case contentType
            Case DrataLor.Estructuras.grTipoContenido.grArchivo
                'LLena el documento pdf con los contenidos de las imágenes
                '--------------------------------------------------------------
                'Create a document object which will be used write the pdf file
                pdfDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                'Associate an author name with this document
                pdfDoc.AddAuthor(My.Resources.prn_0)
                'Associate a creator
                pdfDoc.AddCreator(My.Resources.prn_1)
                'Set the creation date
                pdfDoc.AddCreationDate()
                ' Title and subject both come from the first queued item's type.
                pdfDoc.AddTitle(AppGlobals.Variables.MostrarTipoObjeto(CType(Me._printItems(1), InvoiceRenderer.ObjectRange)._objectType))
                pdfDoc.AddSubject(AppGlobals.Variables.MostrarTipoObjeto(CType(Me._printItems(1), InvoiceRenderer.ObjectRange)._objectType))

                ms = New System.IO.MemoryStream
                writer = iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDoc, ms)

                writer.ViewerPreferences = iTextSharp.text.pdf.PdfWriter.PageModeUseNone

                pdfDoc.Open()


                Dim img As iTextSharp.text.Image
                Dim ibyte As Byte()

                'Cilco que une todos los objetos tipo bitmap creados anteriormente

                Dim i As Int32
                ' Each page is encoded as PNG and placed on its own Letter page; ScaleToFit keeps
                ' the aspect ratio within the page, and position 0,0 is the bottom-left corner in
                ' PDF coordinates.
                For i = 1 To lienteros.Count
                    pdfDoc.NewPage()
                    Using pagina As New IO.MemoryStream
                        CType(lienteros(i), System.Drawing.Image).Save(pagina, System.Drawing.Imaging.ImageFormat.Png)
                        img = iTextSharp.text.Image.GetInstance(pagina.ToArray())
                    End Using
                    img.SetAbsolutePosition(0, 0)
                    img.ScaleToFit(pdfDoc.PageSize.Width, pdfDoc.PageSize.Height)
                    pdfDoc.Add(img)
                Next
                pdfDoc.Close()
                ibyte = ms.ToArray
                lbytes.Add(ibyte, Nothing)

                'Return arreglo del archivo
                Return lbytes
                '-------------------------------------------------------------
                'Fin
            Case DrataLor.Estructuras.grTipoContenido.grImagen
                ' This content type produces no output.
                Return Nothing
            Case DrataLor.Estructuras.grTipoContenido.grImagenIndividual
                ' One PNG byte array per page, in the order the pages were drawn; ToArray copies
                ' the bytes, so they outlive the bitmaps disposed in Finally.
                For Each bitm As Drawing.Bitmap In lienteros
                    Dim msx As New System.IO.MemoryStream
                    bitm.Save(msx, System.Drawing.Imaging.ImageFormat.Png)
                    Dim bytes() As Byte = msx.ToArray
                    lbytes.Add(bytes, Nothing)
                Next

                Return lbytes
            Case Else
                Return Nothing
        End Select
        Finally
            ' Runs on every exit, including the early Return for result 100, so no page bitmap is
            ' left undisposed.
            For Each pageBitmap As Drawing.Bitmap In lienteros
                pageBitmap.Dispose()
            Next
        End Try

    End Function

    ''' <summary>
    ''' Returns the first installed encoder whose FormatDescription contains the given text, matched
    ''' case-sensitively as a substring, or Nothing when none matches.
    ''' </summary>
    Private Function FindImageCodec(ByVal description As String) As System.Drawing.Imaging.ImageCodecInfo
        Dim uve As Int32
        Dim theGoods() As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        Dim myFormatCodecInfo As System.Drawing.Imaging.ImageCodecInfo
        myFormatCodecInfo = Nothing

        For uve = 0 To theGoods.Length - 1

            If theGoods(uve).FormatDescription.Contains(description) = True Then
                myFormatCodecInfo = theGoods(uve)
                Exit For
            End If
        Next

        Return myFormatCodecInfo


    End Function

    Private Function CreateEncoderParameters() As System.Drawing.Imaging.EncoderParameters
        ' Three parameters: interlaced scan, progressive rendering and quality 100.
        Dim myEncoderParameters As System.Drawing.Imaging.EncoderParameters = New System.Drawing.Imaging.EncoderParameters(3)
        Dim myEncoderParameter1 As System.Drawing.Imaging.EncoderParameter = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.ScanMethod, CType(System.Drawing.Imaging.EncoderValue.ScanMethodInterlaced, Int64))
        Dim myEncoderParameter2 As System.Drawing.Imaging.EncoderParameter = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.RenderMethod, CType(System.Drawing.Imaging.EncoderValue.RenderProgressive, Int64))
        Dim myEncoderParameter3 As System.Drawing.Imaging.EncoderParameter = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CType(100, Int64))

        myEncoderParameters.Param(0) = myEncoderParameter1
        myEncoderParameters.Param(1) = myEncoderParameter2
        myEncoderParameters.Param(2) = myEncoderParameter3

        Return myEncoderParameters
    End Function

    ''' <summary>
    ''' An empty name opens the printer dialog, preselecting the printer stored under the prnCName
    ''' key; a name missing from InstalledPrinters is cleared first. OK saves the chosen name back
    ''' under the same key and Cancel returns False. A non-empty name is applied with the copy count
    ''' and no dialog.
    ''' </summary>
    Private Function ConfigurePrinter(ByVal printerName As String, ByVal copies As Integer) As Boolean
        Dim PrinterSettings As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings

        If printerName.Length = 0 Then
            'Se manda a diaálogo de impresión para seleccionar una impresora

            Using objDiaIm As New System.Windows.Forms.PrintDialog
                ' PrinterSettings is a reference type, so this variable and the document now share
                ' one settings object.
                PrinterSettings = Me._printDocument.PrinterSettings

                PrinterSettings.PrinterName = AppGlobals.ReadKeyValue(My.Resources.prnCName, PrinterSettings.PrinterName)

                Dim cexis As Boolean = False
                For Each impstr As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                    If PrinterSettings.PrinterName = impstr Then
                        cexis = True
                        Exit For
                    End If
                Next
                If cexis = False Then
                    PrinterSettings.PrinterName = String.Empty
                End If


                With objDiaIm
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = True
                    .PrinterSettings = PrinterSettings

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        PrinterSettings = .PrinterSettings
                        AppGlobals.WriteKeyValue(My.Resources.prnCName, PrinterSettings.PrinterName)
                    Else
                        Return False
                    End If
                End With
            End Using
        Else
            If printerName.Length = 0 Then Return False
            PrinterSettings = Me._printDocument.PrinterSettings
            PrinterSettings.Copies = copies
            PrinterSettings.PrinterName = printerName
        End If

        Me._printDocument.PrinterSettings = PrinterSettings

        Return True
    End Function

    ''' <summary>
    ''' Draws exactly one sheet per event from the item at _currentItemIndex and turns DrawPage's
    ''' result into Cancel or HasMorePages for the print controller.
    ''' </summary>
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim objTmp As InvoiceRenderer.ObjectRange = Me._printItems(Me._currentItemIndex)
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        Dim pageResult As Byte = Me.DrawPage(e.Graphics, objTmp)

        ' Checked after drawing, so a cancellation set by this point stops the job before the
        ' result is read.
        If Me._cancelled = True Then
            e.Cancel = True
            Return
        End If


        ' A result of 0 ends the whole job.
        If pageResult = 0 Then
            e.Cancel = True
            Return
        ElseIf pageResult = 100 Then
            e.Cancel = True
            Me._cancelled = True
            Return
        ElseIf pageResult = 1 Then
            'La impresión ha terminado

            'reinicio de variables
            Me._lotTextOffset = 0
            Me._noteTextOffset = 0
            Me._blockOffset = 0
            Me._pageNumber = 0
            Me._blockRemainder = 0
            Me._currentY = 0
            Me._headerPending = True
            Me._footerPending = True
            Me._bodyPending = True
            Me._pageOverflowed = False
            Me._currentItemIndex += 1

            'Indica que la impresión ha terminado y que no hay más que imprimir.
            If Me._currentItemIndex > Me._printItems.Count Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If

            Return
        End If

        ' A full page gets a one-pixel black rule below its content. With a separator at Y 400 and
        ' height 20, a _currentY of 500 draws the rule at 501, and a _currentY of 300 draws it at
        ' the template edge, 420.
        If pageResult = 2 Then
            If Not Me._separatorFormat Is Nothing Then
                Using separatorPen As New System.Drawing.Pen(Color.Black, 1)
                If Me._currentY > (Me._separatorFormat.Y + Me._separatorFormat.Alto) Then
                    Me.DrawRuledLine(e.Graphics, separatorPen, Me._separatorFormat.X, Me._currentY + 1, Me._separatorFormat.X + Me._separatorFormat.Ancho, Me._currentY + 1)
                Else
                    Me.DrawRuledLine(e.Graphics, separatorPen, Me._separatorFormat.X, Me._separatorFormat.Y + Me._separatorFormat.Alto, Me._separatorFormat.X + Me._separatorFormat.Ancho, Me._separatorFormat.Y + Me._separatorFormat.Alto)
                End If
                End Using
            End If

            e.HasMorePages = True

            'Como ha llegado al máximo la página actual, debe imprimirse una nueva hoja.

            Me._pageNumber += 1
        End If
    End Sub

End Class
