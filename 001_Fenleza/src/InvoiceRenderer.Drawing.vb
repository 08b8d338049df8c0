' Draws the text, image and line elements of a printed invoice onto a GDI+ Graphics surface,
' shifting every coordinate by _offsetX and _offsetY. DrawFolioSection sizes a folio or
' certification block in two passes. The first pass returns only its height. A later pass places
' the block below _currentY and draws it through DrawTextCell, DrawWrappedText and
' DrawScaledImage. The text routines get their fonts from CreateCellFont, refuse to draw past a
' cell's bottom for one named cell while _headerPending is set, and raise _currentY so the next
' block stacks beneath the last. A nested PdfWriter builds numbered objects, their offsets and a
' trailer in a MemoryStream.
#Region "Imports"

Imports System.Text
Imports System.IO
Imports System.Drawing.Printing
Imports DrataLor.Estructuras

#End Region

Partial Public NotInheritable Class InvoiceRenderer

#Region "Campos"

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' Reads the printer name from _printDocument's current settings on every access, so it follows
    ''' any later change of printer.
    ''' </summary>
    Public ReadOnly Property NombreImpresora As String
        Get
            Return _printDocument.PrinterSettings.PrinterName
        End Get
    End Property

#End Region

#Region "admSIP"

    ''' <summary>
    ''' Builds a caption from six pieces and draws it at the cell's own position, because
    ''' desplazamiento is -1. The pieces are fixed strings, the 1-based page number, the display
    ''' text of the object type and the label. The cell's AnchoFijo flag chooses wrapping, and the
    ''' returned height in AltoObjeto is not used.
    ''' </summary>
    Private Sub DrawObjectCaption(ByVal ObjetoOriginal As celFormatoImpresion, ByVal g As Graphics, ByVal ImprimirEnPosicion As dcTipoObjeto, ByVal TextoLabel As String)
        Dim AltoObjeto As Integer = 0
        Dim StrMandar(5) As String

        StrMandar(0) = StringDecoder.GetString(-943679031)
        ' _pageNumber is zero-based, so page index 0 prints as 1.
        StrMandar(1) = CStr(_pageNumber + 1)
        StrMandar(2) = StringDecoder.GetString(-943707007)
        StrMandar(3) = AppGlobals.Variables.MostrarTipoObjeto(ImprimirEnPosicion)
        StrMandar(4) = StringDecoder.GetString(-943718069)
        StrMandar(5) = TextoLabel

        DrawWrappedText(ObjetoOriginal, String.Concat(StrMandar), g, 0, ObjetoOriginal.AnchoFijo = 1, False, -1, AltoObjeto, False, 0)

    End Sub

    ''' <summary>
    ''' Esta funcion recibe una plantilla para generar el colocado de informacion en los documentos
    ''' </summary>
    Private Function DrawFolioSection(ByVal tipoFolio As dcTipoFolio, ByVal formatoCelda As celFormatoImpresion, ByRef Y As Integer, ByVal g As Graphics, ByVal abTitulo() As Byte, ByVal abFolioLocal() As Byte, ByVal abAutorizacion() As Byte, ByVal abSello() As Byte, ByVal PrimeraEjecucion As Boolean, ByRef AltoCalculado As Integer) As Boolean
        ' Contract of the two passes. With PrimeraEjecucion True, it only measures, stores the
        ' block height in AltoCalculado and returns True without touching Y. Otherwise it sets Y,
        ' returns False once if the block will not fit, or draws and leaves Y below the last line
        ' drawn. Factura draws title and folio; Nota and Recibo fall through to the certification
        ' block; any other type draws nothing and returns True.
        Dim SngAltoTacho As Integer
        Dim FormatoTexto As celFormatoImpresion
        Dim AnchoMax As Integer
        Dim StrLetra As String = String.Empty
        Dim AltoEncabezado As Integer
        Dim intCarDetalle As Integer
        Dim FormatoImpresion As New System.Drawing.StringFormat()
        Dim LngMaxCaracteresLinea, LngMaxCaracteresSello As Integer
        Dim LngAnchoString, StrAnchoLetra As Integer
        Dim intCaracteres, intLineas As Integer

        Select Case tipoFolio
            Case dcTipoFolio.ftfFactura

                ' A layout height of 1000 lets MeasureString report the full wrapped height within
                ' the cell width.
                Dim SizAnchoMaximo As SizeF = New Size(formatoCelda.Ancho, 1000)
                AltoEncabezado = 0

                ' Labels are measured bold at the cell's size, and values with the alternate face
                ' at 7 points or the cell size if smaller, matching the fonts used when drawing
                ' below.
                Using fTitulo As Font = CreateCellFont(formatoCelda, True, False, 0), fDato As Font = CreateCellFont(formatoCelda, False, True, 7)
                    AltoEncabezado = AltoEncabezado + CInt(g.MeasureString(StringDecoder.GetString(-943690459), fTitulo, SizAnchoMaximo, FormatoImpresion, intCaracteres, intLineas).Height)
                    AltoEncabezado = AltoEncabezado + CInt(g.MeasureString(System.Text.Encoding.UTF8.GetString(abTitulo), fDato, SizAnchoMaximo, FormatoImpresion, intCaracteres, intLineas).Height)
                    AltoEncabezado = AltoEncabezado + CInt(g.MeasureString(StringDecoder.GetString(-943679033), fTitulo, SizAnchoMaximo, FormatoImpresion, intCaracteres, intLineas).Height)
                    AltoEncabezado = AltoEncabezado + CInt(g.MeasureString(System.Text.Encoding.UTF8.GetString(abFolioLocal), fDato, SizAnchoMaximo, FormatoImpresion, intCaracteres, intLineas).Height)
                End Using

                ' The 4 extra units cover the two 2-unit gaps added to Y before the labels are
                ' drawn.
                AltoEncabezado = AltoEncabezado + 4

                If PrimeraEjecucion Then
                    AltoCalculado = AltoEncabezado
                    Return True
                End If

                ' Starts at the cell's top when nothing has been recorded yet or the last bottom
                ' lies above the cell; otherwise 4 units below it. Example: cell Y 500 and
                ' _currentY 620 give Y 624.
                If _currentY = 0 Or _currentY < formatoCelda.Y Then
                    Y = formatoCelda.Y
                Else
                    Y = _currentY + 4
                End If

                ' The overflow exit fires only while _pageOverflowed is False; once it is set, the
                ' block is drawn even if it runs past the cell. Example: Y 624, height 120, cell Y
                ' 500 and Alto 200 give 744 > 700, so it returns False.
                If (Y + AltoEncabezado > formatoCelda.Y + formatoCelda.Alto) And Not _pageOverflowed Then
                    _pageOverflowed = True
                    Return False
                End If

                Y = Y + 2

                ' DrawTextCell writes the height it drew back into SngAltoTacho, which then moves
                ' Y down.
                DrawTextCell(formatoCelda, StringDecoder.GetString(-943679004), 0, True, formatoCelda.X, Y, formatoCelda.Ancho, SngAltoTacho, g, False, False, False, 0, False)
                Y = Y + SngAltoTacho

                ' Sets how many characters go on each chunk line. Example: width 280 gives Int(280
                ' / 6.0869...) = 46 characters.
                LngMaxCaracteresLinea = CInt(Int(formatoCelda.Ancho / 6.086956521739131))

                StrLetra = System.Text.Encoding.UTF8.GetString(abTitulo)
                ' The title is cut into fixed-length chunks, each drawn as its own line. Example:
                ' 100 characters at 46 per line give chunks of 46, 46 and 8.
                For lngIterador As Integer = 0 To StrLetra.Length - 1 Step LngMaxCaracteresLinea

                    ' 100 is passed in as the layout height for the chunk; DrawTextCell replaces
                    ' it with the measured height, which advances Y.
                    Dim AnchoActual As Integer = 100
                    StrAnchoLetra = LngMaxCaracteresLinea
                    If (lngIterador + LngMaxCaracteresLinea) > StrLetra.Length Then
                        StrAnchoLetra = StrLetra.Length - lngIterador
                    End If

                    DrawTextCell(formatoCelda, StrLetra.Substring(lngIterador, StrAnchoLetra), formatoCelda.Justificado, formatoCelda.Negrita = 1, formatoCelda.X, Y, formatoCelda.Ancho, AnchoActual, g, False, True, False, 7, False)

                    Y = Y + AnchoActual
                Next

                Y = Y + 2

                DrawTextCell(formatoCelda, StringDecoder.GetString(-943679033), 0, True, formatoCelda.X, Y, formatoCelda.Ancho, SngAltoTacho, g, False, False, False, 0, False)
                Y = Y + SngAltoTacho

                ' The folio is drawn wrapped with EsPrimera True, so its rectangle is exactly the
                ' measured height, and SngAltoTacho returns that height.
                StrLetra = System.Text.Encoding.UTF8.GetString(abFolioLocal)
                DrawWrappedText(formatoCelda, StrLetra, g, 1, True, True, Y, SngAltoTacho, True, 7)
                Y = Y + SngAltoTacho

                Return True

            Case dcTipoFolio.ftfNota, dcTipoFolio.ftfRecibo
                Exit Select
            Case Else
                Return True
        End Select

        'Datos Certificacion
        intCarDetalle = 135

        ' The certification block reserves a 135-unit column plus a 10-unit gap left of the cell's
        ' X, where the header image goes. FormatoTexto is shifted right by 145 and shifted back
        ' afterwards.
        FormatoTexto = formatoCelda

        With FormatoTexto
            .X = .X + (intCarDetalle + 10)
            .Ancho = .Ancho - (intCarDetalle + 10)
        End With

        Dim SizAreaUtil As SizeF = New Size(formatoCelda.Ancho, 1000)

        AnchoMax = 0
        ' Same height sum as the Factura branch, over three label/value pairs: folio,
        ' authorization and seal. The seal is measured as wrapped text here, although it is drawn
        ' in chunks below.
        AnchoMax = AnchoMax + CInt(g.MeasureString(StringDecoder.GetString(-943679478), CreateCellFont(formatoCelda, True, False, 0), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)
        AnchoMax = AnchoMax + CInt(g.MeasureString(System.Text.Encoding.UTF8.GetString(abFolioLocal), CreateCellFont(formatoCelda, False, True, 7), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)
        AnchoMax = AnchoMax + CInt(g.MeasureString(StringDecoder.GetString(-943679447), CreateCellFont(formatoCelda, True, False, 0), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)
        AnchoMax = AnchoMax + CInt(g.MeasureString(System.Text.Encoding.UTF8.GetString(abAutorizacion), CreateCellFont(formatoCelda, False, True, 7), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)
        AnchoMax = AnchoMax + CInt(g.MeasureString(StringDecoder.GetString(-943679004), CreateCellFont(formatoCelda, True, False, 0), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)
        AnchoMax = AnchoMax + CInt(g.MeasureString(System.Text.Encoding.UTF8.GetString(abSello), CreateCellFont(formatoCelda, False, True, 7), SizAreaUtil, FormatoImpresion, intCaracteres, intLineas).Height)

        AnchoMax = AnchoMax + 4

        ' The height is never reported below 139 (135 + 4), so the block reserves room for the
        ' image column. Example: text totalling 90 still reports 139.
        If AnchoMax < intCarDetalle + 4 Then
            AnchoMax = intCarDetalle + 4
        End If

        With FormatoTexto
            .X = .X - (intCarDetalle + 10)
            .Ancho = .Ancho + (intCarDetalle + 10)
        End With

        ' The first pass returns here, before any position is computed or anything is drawn.
        If PrimeraEjecucion Then
            AltoCalculado = AnchoMax
            Return True
        End If

        With FormatoTexto
            .X = .X + (intCarDetalle + 10)
            .Ancho = .Ancho - (intCarDetalle + 10)
        End With

        If _currentY = 0 Or _currentY < formatoCelda.Y Then
            Y = formatoCelda.Y
        Else
            Y = _currentY + 4
        End If

        ' Same once-only overflow exit as the Factura branch, tested against the certification
        ' height.
        If (Y + AnchoMax > formatoCelda.Y + formatoCelda.Alto) And Not _pageOverflowed Then
            _pageOverflowed = True
            Return False
        End If

        Y = Y + 2

        ' The image is drawn only when more than 10 bytes are present. It sits 145 units left of
        ' the cell's X, 135 units wide, with its height scaled to keep the aspect ratio.
        If _headerImageBytes.Length > 10 Then
            DrawScaledImage(_headerImageBytes, g, formatoCelda.X - (intCarDetalle + 10), Y, intCarDetalle)
        End If

        DrawTextCell(formatoCelda, StringDecoder.GetString(-943679478), 0, True, formatoCelda.X, Y, formatoCelda.Ancho, SngAltoTacho, g, False, False, False, 0, False)
        Y = Y + SngAltoTacho

        StrLetra = System.Text.Encoding.UTF8.GetString(abFolioLocal)
        DrawWrappedText(formatoCelda, StrLetra, g, 1, True, True, Y, SngAltoTacho, True, 7)
        Y = Y + SngAltoTacho

        Y = Y + 2

        DrawTextCell(formatoCelda, StringDecoder.GetString(-943679447), 0, True, formatoCelda.X, Y, formatoCelda.Ancho, SngAltoTacho, g, False, False, False, 0, False)
        Y = Y + SngAltoTacho

        StrLetra = System.Text.Encoding.UTF8.GetString(abAutorizacion)
        DrawWrappedText(formatoCelda, StrLetra, g, 1, True, True, Y, SngAltoTacho, True, 7)
        Y = Y + SngAltoTacho

        Y = Y + 2

        DrawTextCell(formatoCelda, StringDecoder.GetString(-943679004), 0, True, formatoCelda.X, Y, formatoCelda.Ancho, SngAltoTacho, g, False, False, False, 0, False)
        Y = Y + SngAltoTacho

        ' The seal is chunked with the same width rule as the title, so each chunk is one
        ' unwrapped line.
        LngMaxCaracteresSello = CInt(Int(formatoCelda.Ancho / 6.086956521739131))

        StrLetra = System.Text.Encoding.UTF8.GetString(abSello)
        For lngIterador As Integer = 0 To StrLetra.Length - 1 Step LngMaxCaracteresSello

            Dim AnchoActual As Integer = 100
            LngAnchoString = LngMaxCaracteresSello
            If (lngIterador + LngMaxCaracteresSello) > StrLetra.Length Then
                LngAnchoString = StrLetra.Length - lngIterador
            End If

            DrawTextCell(formatoCelda, StrLetra.Substring(lngIterador, LngAnchoString), formatoCelda.Justificado, formatoCelda.Negrita = 1, formatoCelda.X, Y, formatoCelda.Ancho, AnchoActual, g, False, True, False, 7, False)

            Y = Y + AnchoActual
        Next

        With FormatoTexto
            .X = .X - (intCarDetalle + 10)
            .Ancho = .Ancho + (intCarDetalle + 10)
        End With

        Return True

    End Function

    ''' <summary>
    ''' Both endpoints get the page offsets, so ruled lines move together with the text drawn by the
    ''' other methods.
    ''' </summary>
    Private Sub DrawRuledLine(ByVal G As Graphics, ByVal Pluma As Pen, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)

        G.DrawLine(Pluma, x1 + _offsetX, y1 + _offsetY, x2 + _offsetX, y2 + _offsetY)

    End Sub

    ''' <summary>
    ''' lngAlto is both the layout height passed in and the measured height passed back. It returns
    ''' False only when the text would cross the cell's bottom for the named cell while
    ''' _headerPending is set; it then draws nothing unless ForzarImpresion is True.
    ''' </summary>
    Private Function DrawTextCell(ByVal FormatoTexto As celFormatoImpresion, ByVal strTexto As String, ByVal Justificado As Byte, ByVal Negrita As Boolean, ByVal X As Int32, ByVal Y As Int32, ByVal z As Integer, ByRef lngAlto As Int32, ByVal g As Graphics, ByVal MultiLinea As Boolean, ByVal InvalidarMedidas As Boolean, ByVal AjustarAlto As Boolean, ByVal pTamLetra As Single, ByVal ForzarImpresion As Boolean) As Boolean

        Dim GrafoAuxiliar As Graphics = g
        Dim FormatoLetra As Font
        Dim Resultado As Boolean = True
        Dim FormatImp As New System.Drawing.StringFormat(StringFormatFlags.LineLimit)
        Dim SizAreaTotal As New SizeF
        Dim SizAreaUtil As Size
        Dim SizAreaCelda As SizeF
        Dim intCaracteres, intLineas As Integer

        ' Height adjustment needs wrapping, so it forces multiline mode.
        If AjustarAlto Then MultiLinea = True

        If Not MultiLinea Then
            ' A single line gets 100 extra units of layout width to measure in; wrapped text is
            ' measured at the exact width z.
            SizAreaUtil = New Size(z + 100, lngAlto)
            SizAreaTotal = SizAreaUtil
        Else
            SizAreaUtil = New Size(z, lngAlto)
            SizAreaTotal = SizAreaUtil
        End If

        FormatoLetra = CreateCellFont(FormatoTexto, Negrita, InvalidarMedidas, pTamLetra)

        SizAreaCelda = New SizeF

        If Justificado = 1 Then
            FormatImp.Alignment = StringAlignment.Far

        ElseIf Justificado = 2 Then
            FormatImp.Alignment = StringAlignment.Center

        End If

        ' Single-line mode replaces the LineLimit flag with NoWrap, so the text is measured and
        ' drawn on one line.
        If Not MultiLinea Then FormatImp.FormatFlags = StringFormatFlags.NoWrap

        SizAreaCelda = GrafoAuxiliar.MeasureString(strTexto, FormatoLetra, SizAreaTotal, FormatImp, intCaracteres, intLineas)

        If Y + SizAreaCelda.Height() > FormatoTexto.Y + FormatoTexto.Alto Then
            If FormatoTexto.Nombre = StringDecoder.GetString(-943681190) And _headerPending Then
                Resultado = False
            End If
        End If

        ' The drawing width is widened to at least the measured width so the rectangle never clips
        ' it. Example: z 80 and a measured width of 92.4 give CInt 92, so z becomes 93.
        If z < CInt(SizAreaCelda.Width) Then
            z = CInt(SizAreaCelda.Width) + 1
        End If

        If Resultado Or ForzarImpresion Then

            ' Text ending in a fixed suffix is trimmed and measured again, so the rectangle height
            ' and lngAlto come from the trimmed text.
            If strTexto.EndsWith(StringDecoder.GetString(-943712813)) Then
                strTexto = strTexto.Trim
                SizAreaCelda = GrafoAuxiliar.MeasureString(strTexto, FormatoLetra, SizAreaTotal, FormatImp, intCaracteres, intLineas)
            End If

            ' Rectangle heights are as follows. Single-line and height-adjusted text use the
            ' measured height; other wrapped text uses the cell's full Alto; forced text uses the
            ' caller's lngAlto with LineLimit, so partly visible lines are dropped. lngAlto always
            ' comes back as the measured height.
            If Not MultiLinea Then
                Dim rectCelda As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), z, CInt(SizAreaCelda.Height()))
                GrafoAuxiliar.DrawString(strTexto, FormatoLetra, Brushes.Black, rectCelda, FormatImp)
                lngAlto = CInt(SizAreaCelda.Height())
            ElseIf MultiLinea Then

                If Not ForzarImpresion Then
                    If AjustarAlto Then
                        Dim rectCelda As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), z, CInt(SizAreaCelda.Height()))
                        GrafoAuxiliar.DrawString(strTexto, FormatoLetra, Brushes.Black, rectCelda, FormatImp)
                    Else
                        Dim rectCelda As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), z, FormatoTexto.Alto)
                        GrafoAuxiliar.DrawString(strTexto, FormatoLetra, Brushes.Black, rectCelda, FormatImp)
                    End If
                    lngAlto = CInt(SizAreaCelda.Height())
                Else
                    Dim rectCelda As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), z, lngAlto)
                    FormatImp.FormatFlags = StringFormatFlags.LineLimit
                    GrafoAuxiliar.DrawString(strTexto, FormatoLetra, Brushes.Black, rectCelda, FormatImp)
                    lngAlto = CInt(SizAreaCelda.Height())
                End If

            End If

            ' _currentY only rises, and only for the named cell. DrawFolioSection reads it to
            ' stack blocks below everything drawn so far.
            If FormatoTexto.Nombre = StringDecoder.GetString(-943681190) AndAlso _currentY < Y + lngAlto Then
                _currentY = Y + lngAlto
            End If
        End If

        FormatoLetra.Dispose()
        GrafoAuxiliar = Nothing

        Return Resultado

    End Function

    Private Sub DrawImageAt(ByVal FormatoTexto As celFormatoImpresion, ByVal abByte() As Byte, ByVal g As Graphics)
        ' The image is stretched to the cell's rectangle with no aspect-ratio correction.
        Dim B As Image = AppGlobals.Functions.BytesImagen(abByte)
        g.DrawImage(B, FormatoTexto.X + _offsetX, FormatoTexto.Y + _offsetY, FormatoTexto.Ancho, FormatoTexto.Alto)
    End Sub

    Private Sub DrawScaledImage(ByVal abByte() As Byte, ByVal g As Graphics, ByVal x As Integer, ByVal Y As Integer, ByVal pAncho As Integer)
        Dim imgQR As Image = AppGlobals.Functions.BytesImagen(abByte)
        ' Height keeps the source aspect ratio. Example: a 300×150 image at width 135 gives 67.5,
        ' which CInt rounds to 68.
        Dim intAlto As Integer = CInt(imgQR.Height * pAncho / imgQR.Width)
        g.DrawImage(imgQR, x + _offsetX, Y + _offsetY, pAncho, intAlto)
        imgQR.Dispose()
    End Sub

    Private Sub DrawFixedImage(ByVal abByte() As Byte, ByVal g As Graphics)
        ' Draws at the page offset origin with the fixed _imageWidth and _imageHeight, whatever
        ' the image's own size.
        Dim B As Image = AppGlobals.Functions.BytesImagen(abByte)
        g.DrawImage(B, _offsetX, _offsetY, _imageWidth, _imageHeight)
    End Sub

    ''' <summary>
    ''' X and Y come from the cell, and a desplazamiento of 0 or more replaces Y. The Justificado
    ''' argument picks the layout area and whether the width shrinks; the cell's own Justificado
    ''' picks alignment and drawing branch. It returns False without drawing under the same overflow
    ''' rule as DrawTextCell; otherwise altoNecesario holds the measured height.
    ''' </summary>
    Private Function DrawWrappedText(ByVal FormatoTexto As celFormatoImpresion, ByVal Texto As String, ByVal g As Graphics, ByVal Justificado As Byte, ByVal MultiLinea As Boolean, ByVal InvalidarMedidas As Boolean, ByVal desplazamiento As Integer, ByRef altoNecesario As Int32, ByVal EsPrimera As Boolean, ByVal pTamLetra As Single) As Boolean

        Dim X As Integer = FormatoTexto.X
        Dim Y As Integer = FormatoTexto.Y
        If EsPrimera Then
            MultiLinea = True
        End If
        Dim mLetra As Font
        Dim intCaracteres, intLineas As Integer

        altoNecesario = FormatoTexto.Alto
        If desplazamiento > -1 Then
            Y = desplazamiento
        End If

        Dim g2 As Graphics = g

        Dim FormatImp As New System.Drawing.StringFormat()
        Dim areaTotal As New SizeF

        ' Layout areas: left-justified single-line gets the width plus 1000 by the cell's Alto;
        ' left-justified wrapped gets the width by 1000; any other justification gets the cell
        ' width by Alto.
        If Justificado = 0 Then
            If Not MultiLinea Then
                Dim sizearea As Size = New Size(FormatoTexto.Ancho + 1000, altoNecesario)
                areaTotal = sizearea
            Else
                Dim sizearea As Size = New Size(FormatoTexto.Ancho, 1000)
                areaTotal = sizearea
            End If
        Else
            Dim sizearea As Size = New Size(FormatoTexto.Ancho, altoNecesario)
            areaTotal = sizearea
        End If

        mLetra = CreateCellFont(FormatoTexto, FormatoTexto.Negrita = 1, InvalidarMedidas, pTamLetra)
        Dim SizAreaCelda As New SizeF

        'Medimos el Objeto
        If FormatoTexto.Justificado = 1 Then
            FormatImp.Alignment = StringAlignment.Far

        ElseIf FormatoTexto.Justificado = 2 Then
            FormatImp.Alignment = StringAlignment.Center

        End If

        If Not MultiLinea Then
            FormatImp.FormatFlags = StringFormatFlags.NoWrap

        Else
            FormatImp.FormatFlags = StringFormatFlags.LineLimit

        End If

        SizAreaCelda = g2.MeasureString(Texto, mLetra, areaTotal, FormatImp, intCaracteres, intLineas)
        altoNecesario = CInt(SizAreaCelda.Height())

        If Y + altoNecesario > FormatoTexto.Y + FormatoTexto.Alto Then
            If FormatoTexto.Nombre = StringDecoder.GetString(-943681190) And _headerPending Then
                mLetra.Dispose()
                Return False

            End If

        End If

        ' For Justificado 0 the width snaps to the measured width plus 1; other values only grow
        ' it. Example: width 200 and measured 150.6 give 152 for 0 and stay 200 otherwise.
        If Justificado = 0 Then
            FormatoTexto.Ancho = CInt(SizAreaCelda.Width) + 1
        End If

        If FormatoTexto.Ancho < CInt(SizAreaCelda.Width) Then
            FormatoTexto.Ancho = CInt(SizAreaCelda.Width) + 1
        End If

        'Pintamos el objeto
        If FormatoTexto.Justificado = 0 And Not MultiLinea Then
            g2.DrawString(Texto, mLetra, Brushes.Black, CInt(X + _offsetX), CInt(Y + _offsetY), FormatImp)
        ElseIf FormatoTexto.Justificado = 1 And Not MultiLinea Then
            ' Right-aligned cells draw in a rectangle ending at X, so X is the right edge.
            ' Example: X 400 and Ancho 152 span 248 to 400 before offsets.
            Dim RectangleDraw As Rectangle = New Rectangle(CInt(X + _offsetX) - FormatoTexto.Ancho, CInt(Y + _offsetY), FormatoTexto.Ancho, altoNecesario)
            g2.DrawString(Texto, mLetra, Brushes.Black, RectangleDraw, FormatImp)
        ElseIf FormatoTexto.Justificado = 0 And MultiLinea Then
            ' The first wrapped piece uses the measured height; later ones get the cell's full
            ' Alto.
            If EsPrimera Then
                Dim RectangleDraw As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), FormatoTexto.Ancho, altoNecesario)
                g2.DrawString(Texto, mLetra, Brushes.Black, RectangleDraw, FormatImp)

            Else
                Dim RectangleDraw As Rectangle = New Rectangle(CInt(X + _offsetX), CInt(Y + _offsetY), FormatoTexto.Ancho, FormatoTexto.Alto)
                g2.DrawString(Texto, mLetra, Brushes.Black, RectangleDraw, FormatImp)
            End If
        ElseIf FormatoTexto.Justificado = 1 And MultiLinea Then

            If EsPrimera Then
                Dim RectangleDraw As Rectangle = New Rectangle(CInt(X + _offsetX) - FormatoTexto.Ancho, CInt(Y + _offsetY), FormatoTexto.Ancho, altoNecesario)
                g2.DrawString(Texto, mLetra, Brushes.Black, RectangleDraw, FormatImp)
            Else
                Dim RectangleDraw As Rectangle = New Rectangle(CInt(X + _offsetX) - FormatoTexto.Ancho, CInt(Y + _offsetY), FormatoTexto.Ancho, FormatoTexto.Alto)
                g2.DrawString(Texto, mLetra, Brushes.Black, RectangleDraw, FormatImp)
            End If

        End If

        ' Same rule as DrawTextCell: _currentY only rises, and only for the named cell.
        If FormatoTexto.Nombre = StringDecoder.GetString(-943681190) AndAlso _currentY < Y + altoNecesario Then
            _currentY = Y + altoNecesario

        End If

        mLetra.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' Returns a new Font in points that the caller must dispose. A size of 0 means the cell's
    ''' size, and larger requests are capped at it. Example: cell 6 and request 7 give 6; cell 10
    ''' and request 7 give 7.
    ''' </summary>
    Private Function CreateCellFont(ByVal FormatoTexto As celFormatoImpresion, ByVal Negrita As Boolean, ByVal InvalidarMedidas As Boolean, ByVal pTamLetra As Single) As Font
        If pTamLetra = 0 Then
            pTamLetra = FormatoTexto.TamañoLetra
        End If
        If pTamLetra > FormatoTexto.TamañoLetra Then
            pTamLetra = FormatoTexto.TamañoLetra
        End If

        If Not InvalidarMedidas Then
            ' Bold comes from either the cell or the argument; italic and underline come only from
            ' the cell. InvalidarMedidas chooses between two fixed font faces.
            Return New Font(StringDecoder.GetString(-943713689), pTamLetra, CType(CInt(IIf(FormatoTexto.Negrita = 1 Or Negrita, FontStyle.Bold, 0)) Or CInt(IIf(FormatoTexto.Cursiva = 1, FontStyle.Italic, 0)) Or CInt(IIf(FormatoTexto.Subrayado = 1, FontStyle.Underline, 0)), FontStyle), GraphicsUnit.Point, CByte(0))
        End If

        Return New Font(StringDecoder.GetString(-943679427), pTamLetra, CType(CInt(IIf(FormatoTexto.Negrita = 1 Or Negrita, FontStyle.Bold, 0)) Or CInt(IIf(FormatoTexto.Cursiva = 1, FontStyle.Italic, 0)) Or CInt(IIf(FormatoTexto.Subrayado = 1, FontStyle.Underline, 0)), FontStyle), GraphicsUnit.Point, CByte(0))
    End Function

    ''' <summary>
    ''' The fifth field after splitting is read as a date, with 'T' turned into a space for CDate.
    ''' Fewer than four fields give an empty string, and any exception gives a fixed fallback text.
    ''' </summary>
    Private Function FormatDateField(ByVal Cadena As String) As String
        Dim Resultado As String
        Dim Partes() As String
        Dim Fecha As Date

        Try
            Partes = Split(Cadena, StringDecoder.GetString(-943715399))

            If Partes.Length >= 4 Then
                Fecha = CDate(Partes(4).Replace("T"c, " "c))
                ' Date and time are formatted separately and joined by a fixed separator.
                Resultado = Format(Fecha, StringDecoder.GetString(-943687719)) & StringDecoder.GetString(-943716030) & Format(Fecha, StringDecoder.GetString(-943716006))
            Else
                Resultado = String.Empty
            End If
        Catch ex As Exception
            Resultado = StringDecoder.GetString(-943685947)
        End Try

        Return Resultado
    End Function

#End Region

#Region "Clases auxiliares"

    ''' <summary>
    ''' Calls must run in this order: the constructor writes the header; each object is opened by
    ''' BeginObject, filled with WriteLine and closed by EndObject; then WriteTrailer and finally
    ''' WriteStartXref. _buffer is first created by BeginObject, WriteTrailer or WriteStartXref, so
    ''' WriteLine cannot come first.
    ''' </summary>
    Private NotInheritable Class PdfWriter
        Private _objectOffsets() As Long
        Private _objectCount As Integer
        Public OutputStream As MemoryStream
        Private _buffer As StringBuilder

        Public Sub New()
            _objectCount = 0
            OutputStream = New MemoryStream()
            ReDim Preserve _objectOffsets(0)
            ' Slot 0 holds 8, the base that the first object's offset builds on.
            _objectOffsets(0) = 8
            WriteBytes(Encoding.UTF8.GetBytes(StringDecoder.GetString(-943698170)), False)
        End Sub

        Public Sub BeginObject()
            _objectCount = _objectCount + 1
            _buffer = New StringBuilder()
            ' Object numbers start at 1 and go up by one with each BeginObject.
            _buffer.AppendLine(_objectCount & StringDecoder.GetString(-943698135))
        End Sub

        Public Sub WriteLine(ByVal Linea As String)
            _buffer.AppendLine(Linea)
        End Sub

        Public Sub EndObject(ByVal Contenido As String, ByVal Longitud As Long)
            _buffer.AppendLine(StringDecoder.GetString(-943698140))
            If Contenido <> String.Empty Then
                _buffer.AppendLine(Contenido)
            End If
            _buffer.AppendLine()
            ReDim Preserve _objectOffsets(_objectCount)
            ' After ReDim the new slot is 0, so each entry is the previous entry plus this
            ' object's text length and Longitud, minus 4. Example: previous 8, 60 characters,
            ' Longitud 0 give 64.
            _objectOffsets(_objectCount) = _objectOffsets(_objectCount) + _buffer.ToString().Length + Longitud + _objectOffsets(_objectCount - 1) - 4
            WriteBytes(Encoding.UTF8.GetBytes(_buffer.ToString()), False)
        End Sub

        Public Sub WriteBytes(ByVal Datos() As Byte, ByVal Registrar As Boolean)
            ' With Registrar set, the pending buffer is written first and its length recorded in
            ' the current slot, so Datos lands after it.
            If Registrar Then
                ReDim Preserve _objectOffsets(_objectCount)
                _objectOffsets(_objectCount) = _buffer.ToString().Length
                WriteBytes(Encoding.UTF8.GetBytes(_buffer.ToString()), False)
                _buffer = New StringBuilder()
            End If
            OutputStream.Write(Datos, 0, Datos.Length)
        End Sub

        Public Sub WriteTrailer()
            _buffer = New StringBuilder()
            WriteLine(StringDecoder.GetString(-943698125))
            WriteLine(StringDecoder.GetString(-943698100))
            WriteLine(StringDecoder.GetString(-943698106))
            WriteLine(StringDecoder.GetString(-943698079))
            ' Writes offset entries 1 through _objectCount - 1; with one object or none, the loop
            ' writes no entries.
            For i As Integer = 1 To _objectCount - 1
                WriteLine(Format(_objectOffsets(i), StringDecoder.GetString(-943698040)) & StringDecoder.GetString(-943698021))
            Next
            WriteLine(StringDecoder.GetString(-943698008))
            WriteLine(StringDecoder.GetString(-943698010))
            WriteLine(StringDecoder.GetString(-943697975))
            WriteLine(StringDecoder.GetString(-943697957))
            WriteLine(StringDecoder.GetString(-943697939))
            WriteLine(StringDecoder.GetString(-943697948))
            WriteBytes(Encoding.UTF8.GetBytes(_buffer.ToString()), False)
        End Sub

        Public Sub WriteStartXref()
            _buffer = New StringBuilder()
            ' Writes the current stream length plus 17 as a number, followed by an empty line and
            ' a closing string.
            WriteLine(CStr(OutputStream.Length + 17))
            WriteLine(String.Empty)
            WriteLine(StringDecoder.GetString(-943697932))
            WriteBytes(Encoding.UTF8.GetBytes(_buffer.ToString()), False)
        End Sub
    End Class

    ''' <summary>
    ''' One invoice line: description, amount and reference, all set together by the constructor.
    ''' </summary>
    Private Structure LineItem
        Public Description As String
        Public Amount As Decimal
        Public Reference As String

        Public Sub New(ByVal pDescripcion As String, ByVal pImporte As Decimal, ByVal pReferencia As String)
            Description = pDescripcion
            Amount = pImporte
            Reference = pReferencia
        End Sub
    End Structure

    ''' <summary>
    ''' Plain record linking an object id, its object type and a reference id; no behavior is
    ''' attached.
    ''' </summary>
    Private NotInheritable Class ObjectRange
        Public _objectId As Long
        Public _objectType As dcTipoObjeto
        Public _referenceId As Long
    End Class

#End Region

End Class
