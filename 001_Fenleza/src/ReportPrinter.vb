' Prints a data grid as a multi-page report, either straight to a printer chosen by the user or
' through a preview. The constructor loads company data, asks for a printer through SelectPrinter,
' picks a paper size and prepares the fonts; if the dialog is cancelled, the instance stays
' disabled and PrintOrPreview does nothing. Each PrintPage event stores the page Graphics and
' calls DrawPage, which draws headings and as many grid rows as fit, using DrawText and
' DrawLargeText. _rowIndex, _pageNumber and _hasMorePages carry the position from one page to the
' next and are reset after the last page.
Imports System.Drawing.Printing

Public NotInheritable Class ReportPrinter
    Implements IDisposable

    Private _disposed As Boolean = False

    Dim _document As PrintDocument
    Dim _pageNumber As Integer = 1
    Dim _companyId As Long
    Dim _title As String
    Dim _hasMorePages As Boolean = False
    Dim _showPreview As Boolean

    Dim _boldFont As Font
    Dim _largeFont As Font
    Dim _regularFont As Font
    Dim _graphics As System.Drawing.Graphics
    Dim _company As DrataLor.Estructuras.celEmpresa
    ''' <summary>
    ''' Fixed layout box; DrawPage places every element against these numbers, not against the paper
    ''' size chosen in the constructor.
    ''' </summary>
    Dim _pageWidth As Integer = 810
    Dim _pageHeight As Integer = 1060
    Dim _leftMargin As Integer = 20
    Dim _rightMargin As Integer = 40
    Dim _bottomMargin As Integer = 20
    Dim _grid As DataGridView
    ''' <summary>
    ''' Next grid row to draw; it persists across PrintPage events so each page resumes where the
    ''' previous one stopped.
    ''' </summary>
    Dim _rowIndex As Integer = 0
    Dim _fontSize As Single = 10.0F
    ''' <summary>
    ''' Set when the printer dialog is cancelled; PrintOrPreview checks it and returns at once.
    ''' </summary>
    Public _printingDisabled As Boolean = False

    Public Sub New(ByVal pGrid As DataGridView, ByVal sTitulo As String, ByVal lEmpresa As Int64, ByVal bMostrarImagen As Boolean)
        _title = sTitulo
        _grid = pGrid
        _showPreview = bMostrarImagen
        _companyId = lEmpresa
        ' DrawPage reads _company.RazonSocial for the first-page heading.
        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _company, _companyId, False)

        _document = New PrintDocument
        ' StandardPrintController prints without the status dialog that the default controller
        ' shows.
        _document.PrintController = New StandardPrintController
        ' On cancel the PrintPage handler is never attached, so the document cannot produce pages.
        If SelectPrinter() = False Then
            _printingDisabled = True
            Return
        End If
        AddHandler _document.PrintPage, AddressOf Document_PrintPage
        With _document
            .DocumentName = StringDecoder.GetString(-943711200) + AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 18)
            Dim item As Drawing.Printing.PaperSize
            For Each item In .PrinterSettings.PaperSizes
                ' The first paper size matching either name wins; if none matches, the printer's
                ' default paper stays.
                If item.PaperName = StringDecoder.GetString(-943698306) Or item.PaperName = StringDecoder.GetString(-943698291) Then
                    .DefaultPageSettings.PaperSize = item
                    Exit For
                End If
            Next
        End With
        ' Pinning MinimumWidth to the current width before switching to AllCells lets columns grow
        ' to fit their content but never shrink. This changes the caller's grid.
        For Each item As DataGridViewColumn In _grid.Columns
            item.MinimumWidth = item.Width
            item.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
        _fontSize = 10.0F
        _boldFont = CreateFont(_fontSize, True, False, False)
        _regularFont = CreateFont(_fontSize, False, False, False)
        ' If the large font cannot be created, the bold font is reused; Dispose checks for this
        ' sharing so the font is not disposed twice.
        Try
            _largeFont = New Font(StringDecoder.GetString(-943678936), 12.0F, FontStyle.Regular, GraphicsUnit.Point, 0)
        Catch
            _largeFont = _boldFont
        End Try
    End Sub

    ''' <summary>
    ''' Starts the dialog from the printer name saved through AppGlobals, falling back to the
    ''' current name. It saves the user's choice on OK and returns False on cancel, leaving the
    ''' document's settings unchanged.
    ''' </summary>
    Private Function SelectPrinter() As Boolean
        Dim prs As Printing.PrinterSettings
        prs = New PrinterSettings

        Using pgd As New PrintDialog

            With _document
                prs = .PrinterSettings
            End With

            prs.PrinterName = CStr(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943698223), prs.PrinterName))

            Dim bFound As Boolean = False
            ' A saved name is kept only if that printer is still installed; otherwise it is
            ' blanked.
            For Each item As String In Printing.PrinterSettings.InstalledPrinters
                If prs.PrinterName = item Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound = False Then prs.PrinterName = String.Empty

            With pgd
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                .PrintToFile = False
                .ShowHelp = False
                .ShowNetwork = True
                .PrinterSettings = prs
                Dim rt As Windows.Forms.DialogResult
                rt = pgd.ShowDialog()
                If rt = Windows.Forms.DialogResult.OK Then
                    prs = .PrinterSettings
                    AppGlobals.WriteKeyValue(StringDecoder.GetString(-943698223), prs.PrinterName)
                Else
                    Return False
                End If
            End With
        End Using

        _document.PrinterSettings = prs
        Return True
    End Function

    ''' <summary>
    ''' Runs once per page during Print or preview. e.HasMorePages tells the framework whether to
    ''' raise the event again.
    ''' </summary>
    Private Sub Document_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)


        ' DrawPage and both text helpers draw through _graphics, which is only valid while this
        ' event runs.
        _graphics = e.Graphics

        'dibujo la pagina

        DrawPage()

        _pageNumber += 1
        e.HasMorePages = _hasMorePages

        ' After the last page, the counters are reset so another pass over the same document
        ' starts again at page 1 and row 0.
        If _hasMorePages = False Then
            _pageNumber = 1
            _rowIndex = 0
        End If

    End Sub

    Public Sub PrintOrPreview(ByVal pHabilitado As DrataLor.clsGeneral.GeneralHabilitadoEventHandler, ByVal forma As Form)
        If _printingDisabled = True Then Return

        If _showPreview = True Then
            AppGlobals.General.VistaPrevia(pHabilitado, _document, forma)
        Else
            _document.Print()
        End If

    End Sub

    ''' <summary>
    ''' The dispose pattern. The fonts and document are released only when called from Dispose(),
    ''' and only once.
    ''' </summary>
    Protected Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not _disposed Then
            If _largeFont IsNot Nothing AndAlso _largeFont IsNot _boldFont Then _largeFont.Dispose()
            If _boldFont IsNot Nothing Then _boldFont.Dispose()
            If _regularFont IsNot Nothing Then _regularFont.Dispose()
            If _document IsNot Nothing Then _document.Dispose()
        End If
        _disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Draws one page and leaves _hasMorePages set for the PrintPage handler. The page number sits
    ''' at the top right, and the title and company name appear only on page 1. A rule and the
    ''' column headings follow, then one four-band block per grid row until the page-break test
    ''' stops it.
    ''' </summary>
    Private Function DrawPage() As Boolean

        Dim lineheight = 100
        Dim altolinea As Integer = 10

        'datos generales
        DrawText(StringDecoder.GetString(-943679031) + CStr(_pageNumber), _pageWidth - _rightMargin, 5, 100, False, 8, 1, 0, False)

        ' Both first-page lines are centred across a 770-wide box starting at x = 20; later pages
        ' only drop 10 before the rule.
        If _pageNumber = 1 Then
            DrawText(_title, _leftMargin, altolinea, lineheight, True, 10.0F, 2, _pageWidth - _rightMargin, False)
            altolinea += lineheight
            DrawText(_company.RazonSocial, _leftMargin, altolinea, lineheight, True, 10.0F, 2, _pageWidth - _rightMargin, False)
            altolinea += lineheight + 3
        Else
            altolinea += 10
        End If

        Dim pncb As New Pen(Color.Black, 1)

        _graphics.DrawLine(pncb, _leftMargin, altolinea, _pageWidth - _leftMargin, altolinea)
        altolinea += 3

        Dim altot As Integer
        altot = 0

        'Ficha de empaque
        Dim colCols As Integer() = New Integer() {_leftMargin, 520, 670}
        Dim anchos As Integer() = New Integer() {200, 150, 200}

        Dim colCols2 As Integer() = New Integer() {_leftMargin, 520, 650}
        Dim anchos2 As Integer() = New Integer() {500, 150, 200}

        Dim colCols3 As Integer() = New Integer() {_leftMargin, 280, 540}
        Dim anchos3 As Integer() = New Integer() {260, 260, 260}

        Dim encabezados(3) As String
        Dim encabezados2(3) As String

        lineheight = 100
        ' lineheight is not reset between these three calls. Each heading is measured within the
        ' height the previous one returned, and altot takes the last measured height.
        DrawText(Me._grid.Columns(StringDecoder.GetString(-943697091)).HeaderText, colCols(0), altolinea, lineheight, , 8, , anchos(0))
        DrawText(Me._grid.Columns(StringDecoder.GetString(-943678923)).HeaderText, colCols(1), altolinea, lineheight, , 8, , anchos(1))
        DrawText(Me._grid.Columns(StringDecoder.GetString(-943707689)).HeaderText, colCols(2), altolinea, lineheight, , 8, , anchos(2))

        If lineheight > altot Then altot = lineheight

        ' Heading texts are captured once per page and reused below as labels in front of each
        ' row's values.
        encabezados(1) = Me._grid.Columns(StringDecoder.GetString(-943678907)).HeaderText
        encabezados(2) = Me._grid.Columns(StringDecoder.GetString(-943678895)).HeaderText


        'det  
        encabezados2(0) = Me._grid.Columns(StringDecoder.GetString(-943678879)).HeaderText
        encabezados2(1) = Me._grid.Columns(StringDecoder.GetString(-943678864)).HeaderText
        encabezados2(2) = Me._grid.Columns(StringDecoder.GetString(-943678833)).HeaderText

        ' Moves below the heading band; altot is the tallest heading height plus a 3-unit gap.
        altolinea += altot + 3

        _graphics.DrawLine(pncb, _leftMargin, altolinea, _pageWidth - _leftMargin, altolinea)
        altolinea += 4
        pncb.Dispose()

        ' Starts at the saved _rowIndex and stops at RowCount - 2, so the grid's last row is never
        ' drawn.
        For _rowIndex = _rowIndex To (Me._grid.RowCount - 2)

            Dim row As DataGridViewRow = Me._grid.Rows(_rowIndex)

            'alineo las columnas del detalle
            altot = 0
            With row

                Dim rowTop As Integer = altolinea
                altolinea += 5

                lineheight = 100
                ' The first band shows a cell value in the large font. DrawLargeText returns the
                ' measured height in lineheight.
                DrawLargeText(StringDecoder.GetString(-943679407) + row.Cells(StringDecoder.GetString(-943697091)).FormattedValue.ToString + StringDecoder.GetString(-943679407), colCols(0), altolinea, lineheight, 800)

                If lineheight > altot Then altot = lineheight

                ' These calls pass a literal 100 for the height, so lineheight still holds the
                ' large-text height used just below.
                DrawText(row.Cells(StringDecoder.GetString(-943697091)).FormattedValue.ToString, colCols(0) + 250, altolinea, 100, False, 8, , 200, False)
                DrawText(row.Cells(StringDecoder.GetString(-943678923)).FormattedValue.ToString, colCols(1), altolinea, 100, False, 8, , anchos(1), False)
                DrawText(row.Cells(StringDecoder.GetString(-943702945)).FormattedValue.ToString, colCols(2), altolinea, 100, False, 8, , anchos(2), False)

                altolinea += lineheight + 2
                lineheight = 100
                DrawText(row.Cells(StringDecoder.GetString(-943705571)).FormattedValue.ToString, colCols2(0), altolinea, lineheight, False, 8, , anchos2(0), False)
                DrawText(encabezados(1) & StringDecoder.GetString(-943680817) & row.Cells(StringDecoder.GetString(-943678907)).FormattedValue.ToString, colCols2(1), altolinea, 100, False, 8, , anchos2(1), False)
                DrawText(encabezados(2) & StringDecoder.GetString(-943680817) & row.Cells(StringDecoder.GetString(-943678895)).FormattedValue.ToString, colCols2(2), altolinea, 100, False, 8, , anchos2(2), False)

                If lineheight > altot Then altot = lineheight

                ' altot is not cleared between bands, so each band advances by at least the
                ' tallest height seen earlier in this row.
                altolinea += altot + 5

                lineheight = 100
                DrawText(encabezados2(0) & StringDecoder.GetString(-943680817) & row.Cells(StringDecoder.GetString(-943678879)).FormattedValue.ToString, colCols3(0), altolinea, lineheight, False, 8, , anchos3(0), False)
                If lineheight > altot Then altot = lineheight
                lineheight = 100
                DrawText(encabezados2(1) & StringDecoder.GetString(-943680817) & row.Cells(StringDecoder.GetString(-943678864)).FormattedValue.ToString, colCols3(1), altolinea, lineheight, False, 8, , anchos3(1), False)
                If lineheight > altot Then altot = lineheight
                lineheight = 100
                DrawText(encabezados2(2) & StringDecoder.GetString(-943680817) & row.Cells(StringDecoder.GetString(-943678833)).FormattedValue.ToString, colCols3(2), altolinea, lineheight, False, 8, , anchos3(2), False)

                If lineheight > altot Then altot = lineheight

                altolinea += altot + 5

                lineheight = 100
                ' The fourth band holds fixed texts in the same three equal columns as the
                ' labelled band above.
                DrawText(StringDecoder.GetString(-943678818), colCols3(0), altolinea, lineheight, False, 8, , anchos3(0), False)
                DrawText(StringDecoder.GetString(-943678793), colCols3(1), altolinea, lineheight, False, 8, , anchos3(1), False)
                DrawText(StringDecoder.GetString(-943678737), colCols3(2), altolinea, lineheight, False, 8, , anchos3(2), False)

                If lineheight > altot Then altot = lineheight

                altolinea += altot + 8


                ' The row is already drawn; this checks whether another block of the same height
                ' would still fit above 1040 (1060 - 20). Example: rowTop 720 and altolinea 880
                ' give 880 + 160 + 2 = 1042 > 1040, so the page ends here.
                If altolinea + (altolinea - rowTop) + 2 > (_pageHeight - _bottomMargin) Then
                    ' The current row is finished, so the next page starts at the following row.
                    _rowIndex += 1
                    _hasMorePages = True
                    Return True
                End If

            End With
        Next

        ' All remaining rows fitted, so this is the last page.
        _hasMorePages = False

    End Function

    ''' <summary>
    ''' Draws text in a box of width eth at (x, y). lh carries the maximum layout height in and the
    ''' measured height out; for example, 100 in and 14.6 measured gives lh = 15. A size of 8
    ''' selects the cached fonts from the constructor; any other size builds a temporary font that
    ''' is disposed afterwards.
    ''' </summary>
    Private Sub DrawText(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByRef lh As Integer, Optional ByVal b As Boolean = True, Optional ByVal sz As Single = 8.0F, Optional ByVal alignment As Byte = 0, Optional ByVal eth As Integer = 100, Optional ByVal wrap As Boolean = True)
        With _graphics
            Dim f As Font
            Dim SF As New StringFormat
            Dim rect As Rectangle
            Dim layoutSize As New Size(eth, lh)
            Dim szf As SizeF = layoutSize

            ' Empty text is replaced with a fixed string before measuring.
            If text.Length = 0 Then text = StringDecoder.GetString(-943718069)

            If sz = 8.0F Then
                If b Then f = _boldFont Else f = _regularFont
            Else
                f = CreateFont(sz, b)
            End If

            Dim sza As SizeF = Nothing

            SF.LineAlignment = StringAlignment.Near


            ' 0 keeps the default near alignment, 1 aligns right and 2 centres.
            If alignment = 1 Then
                SF.Alignment = StringAlignment.Far
            ElseIf alignment = 2 Then
                SF.Alignment = StringAlignment.Center
            End If


            Dim charsFitted, linesFilled As Integer
            ' Measured within width eth and the incoming lh, so text taller than lh is cut to that
            ' height.
            sza = .MeasureString(text, f, szf, SF, charsFitted, linesFilled)
            rect = New Rectangle(x, y, eth, CInt(Math.Round(sza.Height)))
            .DrawString(text, f, Brushes.Black, rect, SF)

            lh = CInt(Math.Round(sza.Height))
            SF.Dispose()
            If sz <> 8.0F Then f.Dispose()

        End With
    End Sub


    ''' <summary>
    ''' Uses _largeFont and measures within eth by lh, but always draws into an 800-wide box. Both
    ''' ByRef arguments are overwritten with the measured height and width.
    ''' </summary>
    Private Sub DrawLargeText(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByRef lh As Integer, ByRef eth As Integer)
        With _graphics
            Dim f As Font
            Dim SF As New StringFormat
            Dim rect As Rectangle
            Dim layoutSize As New Size(eth, lh)
            Dim szf As SizeF = layoutSize

            If text.Length = 0 Then text = StringDecoder.GetString(-943718069)

            f = _largeFont

            Dim sza As SizeF = Nothing

            SF.LineAlignment = StringAlignment.Near


            Dim charsFitted, linesFilled As Integer
            sza = .MeasureString(text, f, szf, SF, charsFitted, linesFilled)
            rect = New Rectangle(x, y, 800, CInt(Math.Round(sza.Height)))
            .DrawString(text, f, Brushes.Black, rect, SF)

            lh = CInt(Math.Round(sza.Height))
            eth = CInt(Math.Round(sza.Width))
            SF.Dispose()

        End With
    End Sub

    ''' <summary>
    ''' Each requested style adds its flag to the result; for example, bold only gives Bold (1) Or 0
    ''' Or 0 = Bold. The result is cast back to FontStyle, and the font is sized in points.
    ''' </summary>
    Private Function CreateFont(ByVal _size As Single, ByVal isbold As Boolean, Optional ByVal isitalic As Boolean = False, Optional ByVal isunderline As Boolean = False) As Font
        Return New Font(StringDecoder.GetString(-943713689), _size, CType(CInt(IIf(isbold = True, System.Drawing.FontStyle.Bold, 0)) Or CInt(IIf(isitalic = True, System.Drawing.FontStyle.Italic, 0)) Or CInt(IIf(isunderline = True, System.Drawing.FontStyle.Underline, 0)), FontStyle), GraphicsUnit.Point, 0)
    End Function

End Class
