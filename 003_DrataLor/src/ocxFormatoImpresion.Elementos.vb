' Builds, or re-flags, the design-surface control for one named print-format element. It looks for
' the element's saved layout row in a format table. When there is none, it falls back to fixed
' default geometry and styles chosen by the first four characters of the element name. It then
' stores the style values in Cells, registers the element through GetCommandByType, and adds a
' Panel, PictureBox or Label to pnlPagina wired to the shared mouse handlers. A second pass fills
' that control with sample text, company data or an image from the database, while an element
' whose control already exists only has its Tag reset.
Imports DrataLor.Estructuras

Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Elemento must have at least four characters, because Substring(0, 4) picks every branch and
    ''' throws ArgumentOutOfRangeException on shorter names. DatoMostrar supplies the shown text.
    ''' Campo is passed on to AgregarElementoManual. TipoValor and IdCultura go into the stored
    ''' cell, and IdCultura also keys the image query.
    ''' </summary>
    Private Sub AddFormatElement(ByVal Elemento As String, ByVal Formatos As DataTable, ByVal DatoMostrar As String, ByVal TipoValor As String, ByVal Campo As String, ByVal IdCultura As Long)
        Dim reg As DataRow()
        Dim Dato As String
        Dim Ancho As Integer
        Dim Alto As Integer
        Dim Top As Integer
        Dim Izq As Integer
        Dim Visible As Byte
        Dim R As DataRow
        Dim Valor As celFormatoImpresion
        Dim VisualizarTabla As Byte
        Dim Subrayado As Byte
        Dim Cursiva As Byte
        Dim TamañoLetraStandar As Integer
        Dim AlineacionHorizontal As Byte
        Dim AnchoFijo As Byte
        Dim Guardado As Byte
        Dim NegritaActual As Byte
        Dim RepetirActual As Byte

        Dim ctl As Control

        ' Looking the element up by name on pnlPagina decides the path: Nothing means the control
        ' is built from scratch, and an existing control only gets its Tag changed in the final
        ' Else.
        ctl = pnlPagina.Controls.Item(Elemento)
        ' The filter expression wraps Elemento between two resource strings, and only reg(0) is
        ' read later. reg.Length = 0 is tested in four places: to pick the defaults, to call
        ' SaveControlFormat for new images, to do the same for the two label kinds that persist,
        ' and to set Tag to -1 on an existing control.
        reg = Formatos.Select(ResourceStringDecoder.GetString(1885023895) & Elemento & ResourceStringDecoder.GetString(1884954306))
        ' Spaces become hyphens before the resource string is appended, so "Total a pagar" turns
        ' into "Total-a-pagar" followed by that string.
        Dato = DatoMostrar.Replace(" "c, "-"c) & ResourceStringDecoder.GetString(1884953947)

        ' The test checks the same string that was appended just above. When it holds, exactly one
        ' trailing character is cut, whatever the length of the appended string.
        If Dato.EndsWith(ResourceStringDecoder.GetString(1884953947)) Then
            Dato = Dato.Substring(0, Dato.Length - 1)
        End If

        'Construir el control dinamico
        If ctl Is Nothing Then

            ' Without a saved row, a new element starts at Left 0, Top 400 with a 200 by 200 box,
            ' before the per-kind adjustments below.
            If reg.Length = 0 Then
                Izq = 0
                Top = 400
                Ancho = 200
                Alto = 200

                ' Only the kind matched here starts visible and 25 high. Every other kind begins
                ' hidden (Visible = 0) until its format says otherwise.
                Select Case Elemento.Substring(0, 4)
                    Case ResourceStringDecoder.GetString(1885012694)
                        Alto = 25
                        Visible = 1
                    Case Else
                        Visible = 0
                End Select

                VisualizarTabla = 1
                ' For the image kind, TamañoLetraStandar later acts as a percentage scale, so 100
                ' shows the picture at its native size. Every other kind gets 10.
                Select Case Elemento.Substring(0, 4)
                    Case ResourceStringDecoder.GetString(1885015353)
                        TamañoLetraStandar = 100
                    Case Else
                        TamañoLetraStandar = 10
                End Select
                NegritaActual = 0
                Cursiva = 0
                Subrayado = 0
                AlineacionHorizontal = 0
                AnchoFijo = 0
                ' Guardado 0 marks values that came from these defaults, and the saved-row branch
                ' sets 1. RepetirActual is not assigned on this path and keeps its Byte default of
                ' 0.
                Guardado = 0
            Else
                ' Only the first matching row is used. The column values reach Integer and Byte
                ' locals through implicit conversion, so a DBNull, or a number outside 0 to 255
                ' for the Byte fields, throws here.
                R = reg(0)
                Izq = R.Item(ResourceStringDecoder.GetString(1884948583))
                Top = R.Item(ResourceStringDecoder.GetString(1884949261))
                Ancho = R.Item(ResourceStringDecoder.GetString(1884950365))
                Alto = R.Item(ResourceStringDecoder.GetString(1884948660))
                Visible = R.Item(ResourceStringDecoder.GetString(1884948593))
                VisualizarTabla = R.Item(ResourceStringDecoder.GetString(1884952821))
                TamañoLetraStandar = R.Item(ResourceStringDecoder.GetString(1884952096))
                NegritaActual = R.Item(ResourceStringDecoder.GetString(1884949425))
                Cursiva = R.Item(ResourceStringDecoder.GetString(1884950311))
                Subrayado = R.Item(ResourceStringDecoder.GetString(1884949403))
                AlineacionHorizontal = R.Item(ResourceStringDecoder.GetString(1884949393))
                AnchoFijo = R.Item(ResourceStringDecoder.GetString(1884957554))
                RepetirActual = R.Item(ResourceStringDecoder.GetString(1884957648))
                R = Nothing
                Guardado = 1
            End If

            ' Top is checked against PageWidth. With PageWidth 800 and a saved Top of 900, the
            ' element is placed at 780.
            If Top > PageWidth Then Top = PageWidth - 20

            'Almacen del objeto
            Valor = New celFormatoImpresion
            ' The cell keeps the style state under other names: VisualizarTabla goes to
            ' Orientacion, AlineacionHorizontal to Justificado and IdCultura to Indice.
            With Valor
                .Visible = Visible
                .Orientacion = VisualizarTabla
                .TamañoLetra = TamañoLetraStandar
                .Negrita = NegritaActual
                .Repetir = RepetirActual
                .Cursiva = Cursiva
                .Subrayado = Subrayado
                .Justificado = AlineacionHorizontal
                .Indice = IdCultura
                .TipoValor = TipoValor
                .AnchoFijo = AnchoFijo
                .Guardado = Guardado
            End With
            ' The cell is keyed by Elemento and added only on the construction path, so a later
            ' call for an element whose control exists does not add it again.
            Cells.Add(Valor, Elemento)
            Valor = Nothing

            ' The element is registered with the object returned for its name before any visual
            ' control exists. Its shown text, visibility and field are passed along with it.
            GetCommandByType(Elemento).AgregarElementoManual(Elemento, DatoMostrar, Visible, Campo)

            Dim pct As PictureBox = Nothing
            Dim lbl As Label = Nothing
            Dim pnlCuadro As Panel = Nothing
            Dim pnlLinea As Panel = Nothing

            ' This first Select only creates and wires the control for the prefix. The second
            ' Select further down fills in text, fonts or images. A prefix matched by neither
            ' creates nothing.
            Select Case Elemento.Substring(0, 4)
                Case ResourceStringDecoder.GetString(1885017678)
                    ' Box elements are a steel-blue panel sized from Ancho and Alto. A helper
                    ' label is placed inside it in the second Select.
                    pnlCuadro = New Panel
                    With pnlCuadro
                        .Name = Elemento
                        .Left = Izq
                        .Top = Top
                        .Height = Alto
                        .BackColor = Color.SteelBlue
                        .Width = Ancho
                        ' When IsEditing is False the element shows the SizeAll cursor, and
                        ' otherwise the default cursor. The same rule is repeated for most kinds
                        ' below.
                        If IsEditing = False Then
                            .Cursor = Cursors.SizeAll
                        Else
                            .Cursor = Cursors.Default
                        End If
                        ' Tag 0 is the same value given to an existing control that has a saved
                        ' format, while -1 is set only on the existing-control path.
                        .Tag = 0
                        ' Only a stored Visible of exactly 1 shows the control. Any other byte
                        ' value hides it.
                        .Visible = Visible = 1
                    End With
                    pnlPagina.Controls.Add(pnlCuadro)

                    AddHandler pnlCuadro.MouseMove, AddressOf HandleMouseMove
                    AddHandler pnlCuadro.MouseDown, AddressOf HandleControlClick
                    AddHandler pnlCuadro.MouseUp, AddressOf HandleMouseUp

                Case ResourceStringDecoder.GetString(1885016750)
                    ' Line elements are a gray panel whose Height and Width are both taken from
                    ' Ancho.
                    pnlLinea = New Panel
                    With pnlLinea
                        .Name = Elemento
                        .Left = Izq
                        .Top = Top
                        .Height = Ancho
                        .BackColor = Color.Gray
                        .Width = Ancho
                        If IsEditing = False Then
                            .Cursor = Cursors.SizeAll
                        Else
                            .Cursor = Cursors.Default
                        End If
                        .Tag = 0
                        .Visible = Visible = 1
                    End With
                    pnlPagina.Controls.Add(pnlLinea)

                    AddHandler pnlLinea.MouseMove, AddressOf HandleMouseMove
                    AddHandler pnlLinea.MouseDown, AddressOf HandleControlClick
                    AddHandler pnlLinea.MouseUp, AddressOf HandleMouseUp

                Case ResourceStringDecoder.GetString(1885015353)
                    ' Zoom keeps the image's aspect ratio inside the box. The box is sized in the
                    ' second Select once the image bytes are loaded.
                    pct = New PictureBox
                    With pct
                        .Name = Elemento
                        .Left = Izq
                        .Top = Top
                        .SizeMode = PictureBoxSizeMode.Zoom
                        If IsEditing = False Then
                            .Cursor = Cursors.SizeAll
                        Else
                            .Cursor = Cursors.Default
                        End If
                        .Tag = 0
                        .Visible = Visible = 1
                    End With
                    pnlPagina.Controls.Add(pct)

                    AddHandler pct.MouseMove, AddressOf HandleMouseMove
                    AddHandler pct.MouseDown, AddressOf HandleControlClick
                    AddHandler pct.MouseUp, AddressOf HandleMouseUp
                    ' SaveControlFormat is called only for an image element that has no saved row,
                    ' right after it is added to the page.
                    If reg.Length = 0 Then
                        SaveControlFormat(pct)
                    End If

                ' These five prefixes share one label setup. AutoSize is on unless AnchoFijo is 0
                ' is false, that is, unless the element has a fixed width.
                Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967)
                    lbl = New Label
                    With lbl
                        .Name = Elemento
                        .AutoSize = AnchoFijo = 0
                        .Left = Izq
                        .Top = Top
                        ' IIf returns an Object, so any nonzero alignment gives TopRight. The
                        ' left-shift applied later happens only when the value is exactly 1.
                        .TextAlign = IIf(AlineacionHorizontal = 0, ContentAlignment.TopLeft, ContentAlignment.TopRight)
                        .Font = CreateControlFont(lbl)
                        ' With a fixed width, the shared label from GetLabelFifteen takes the same
                        ' font and is refreshed, and its height becomes this label's height. The
                        ' width comes from Ancho instead of autosizing.
                        If AnchoFijo = 1 Then
                            GetLabelFifteen().Font = .Font
                            GetLabelFifteen().Refresh()
                            .Height = GetLabelFifteen().Height
                            .Width = Ancho
                        End If
                        .FlatStyle = FlatStyle.Flat
                        .BackColor = Color.Gainsboro
                        .Visible = Visible = 1
                        If IsEditing = False Then
                            .Cursor = Cursors.SizeAll
                        Else
                            .Cursor = Cursors.Default
                        End If
                        .Tag = 0
                    End With
                    pnlPagina.Controls.Add(lbl)
                    AddHandler lbl.MouseMove, AddressOf HandleMouseMove
                    AddHandler lbl.MouseDown, AddressOf HandleControlClick
                    AddHandler lbl.MouseUp, AddressOf HandleMouseUp
                Case ResourceStringDecoder.GetString(1885023884)
                    ' This kind always gets a fixed Ancho by Alto box. Unlike the other kinds, it
                    ' has no cursor assignment.
                    lbl = New Label
                    With lbl
                        .Name = Elemento
                        .AutoSize = False
                        .Left = Izq
                        .Top = Top
                        .Height = Alto
                        .Width = Ancho
                        .TextAlign = IIf(AlineacionHorizontal = 0, ContentAlignment.TopLeft, ContentAlignment.TopRight)
                        .Font = CreateControlFont(lbl)
                        .FlatStyle = FlatStyle.Flat
                        .BackColor = Color.Gainsboro
                        .Visible = Visible = 1
                        .Tag = 0
                    End With

                    pnlPagina.Controls.Add(lbl)
                    AddHandler lbl.MouseMove, AddressOf HandleMouseMove
                    AddHandler lbl.MouseDown, AddressOf HandleControlClick
                    AddHandler lbl.MouseUp, AddressOf HandleMouseUp
                Case ResourceStringDecoder.GetString(1885012694)
                    ' This kind matches the one that defaulted to visible and 25 high above. It is
                    ' drawn in gold and has a fixed size.
                    lbl = New Label
                    With lbl
                        .Name = Elemento
                        .AutoSize = False
                        .Left = Izq
                        .Top = Top
                        .Height = Alto
                        .Width = Ancho
                        .TextAlign = IIf(AlineacionHorizontal = 0, ContentAlignment.TopLeft, ContentAlignment.TopRight)
                        .Font = CreateControlFont(lbl)
                        .FlatStyle = FlatStyle.Flat
                        .BackColor = Color.Gold
                        .Visible = Visible = 1
                        .Tag = 0
                    End With

                    pnlPagina.Controls.Add(lbl)
                    AddHandler lbl.MouseMove, AddressOf HandleMouseMove
                    AddHandler lbl.MouseDown, AddressOf HandleControlClick
                    AddHandler lbl.MouseUp, AddressOf HandleMouseUp
            End Select

            Select Case Elemento.Substring(0, 4)
                Case ResourceStringDecoder.GetString(1885017678)
                    'Mostrar El Texto
                    With GetLabelFourteen()
                        .Name = pnlCuadro.Name
                        .Parent = pnlCuadro
                        .Left = 0
                        .Top = 0
                        .Font = CreateControlFont(pnlCuadro)
                    End With
                    AddHandler GetLabelFourteen().MouseMove, AddressOf HandleMouseMove
                    AddHandler GetLabelFourteen().MouseDown, AddressOf HandleControlClick
                    AddHandler GetLabelFourteen().MouseUp, AddressOf HandleMouseUp
                Case ResourceStringDecoder.GetString(1885016750)
                    'Mostrar El Texto
                    With GetLabelThirteen()
                        .Name = pnlLinea.Name
                        .Parent = pnlLinea
                        .Left = 0
                        .Top = 0
                        .Font = CreateControlFont(pnlLinea)
                    End With
                    AddHandler GetLabelThirteen().MouseMove, AddressOf HandleMouseMove
                    AddHandler GetLabelThirteen().MouseDown, AddressOf HandleControlClick
                    AddHandler GetLabelThirteen().MouseUp, AddressOf HandleMouseUp
                Case ResourceStringDecoder.GetString(1885015353)
                    Dim tblImagen As DataTable
                    ' The image row is fetched by appending IdCultura as text to a query string.
                    ' Rows(0) throws when no row comes back, and the Finally block still disposes
                    ' the table before the exception leaves the method.
                    tblImagen = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885023845) & CStr(IdCultura), True)
                    Try
                        With pct
                            pct.Image = AppUtilities.BytesToImage(CType(tblImagen.Rows(0).Item(ResourceStringDecoder.GetString(1885015141)), Byte()))
                            ' Height and width scale by TamañoLetraStandar / 100 and round on
                            ' assignment to Integer. For a 301 by 200 image at 50, the Double
                            ' 150.5 rounds to even, giving a height of 150 and a width of 100.
                            .Height = .Image.Height * (TamañoLetraStandar / 100)
                            .Width = .Image.Width * (TamañoLetraStandar / 100)
                            Alto = .Height
                        End With
                    Finally
                        If tblImagen IsNot Nothing Then tblImagen.Dispose()
                    End Try

                Case ResourceStringDecoder.GetString(1885016379)
                    'Mostrar El Texto
                    Dim txt As String
                    ' The part of the name after the four-character prefix picks which company
                    ' field to show. A 10-character name leaves a 6-character key.
                    txt = Elemento.Substring(4, Elemento.Length - 4)
                    Select Case txt
                        Case ResourceStringDecoder.GetString(1885002186)
                            lbl.Text = _companyData.RazonSocial
                        Case ResourceStringDecoder.GetString(1885014830)
                            lbl.Text = _companyData.NombreComercial
                        Case ResourceStringDecoder.GetString(1885014769)
                            lbl.Text = _companyData.RFC
                        Case ResourceStringDecoder.GetString(1885014779)
                            ' The street line adds the exterior and interior parts, each with its
                            ' own separator, only when that part is non-empty. CStr is needed
                            ' because IIf returns an Object.
                            lbl.Text = _companyData.Calle & CStr(IIf(_companyData.Exterior = String.Empty, String.Empty, ResourceStringDecoder.GetString(1885023831) & _companyData.Exterior)) & CStr(IIf(_companyData.Interior = String.Empty, String.Empty, ResourceStringDecoder.GetString(1885023779) & _companyData.Interior))
                        Case ResourceStringDecoder.GetString(1885014696)
                            lbl.Text = _companyData.Colonia
                        Case ResourceStringDecoder.GetString(1885014861)
                            lbl.Text = _companyData.Localidad
                        Case ResourceStringDecoder.GetString(1885014710)
                            lbl.Text = _companyData.Municipio
                        Case ResourceStringDecoder.GetString(1885014662)
                            ' The postal code and its separator follow the state only when the
                            ' code is non-empty.
                            lbl.Text = _companyData.Estado & CStr(IIf(_companyData.CodigoPostal = String.Empty, String.Empty, ResourceStringDecoder.GetString(1885023792) & _companyData.CodigoPostal))
                        Case ResourceStringDecoder.GetString(1885014629)
                            lbl.Text = _companyData.Pais
                        Case ResourceStringDecoder.GetString(1885014877)
                            lbl.Text = _companyData.Referencia
                        Case ResourceStringDecoder.GetString(1885014651)
                            ' The regime code and its name are always joined by a fixed separator,
                            ' even when either part is empty.
                            lbl.Text = _companyData.CodigoRegimenFiscal & ResourceStringDecoder.GetString(1884968693) & _companyData.RegimenFiscal
                        Case Else
                            ' A key that matches no company field falls back to the hyphenated
                            ' Dato.
                            lbl.Text = Dato
                    End Select
                    ' For right alignment, the stored Left acts as the right edge. With Left 500
                    ' and an autosized width of 120, the label moves to 380.
                    If AlineacionHorizontal = 1 Then lbl.Left = lbl.Left - lbl.Width
                    Alto = lbl.Height
                Case ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                    With lbl
                        Select Case Elemento
                            ' Four specific names get one fixed sample text. Every other element
                            ' of these two kinds gets a 20-character filler.
                            Case ResourceStringDecoder.GetString(1885023806), ResourceStringDecoder.GetString(1885023774), ResourceStringDecoder.GetString(1885024242), ResourceStringDecoder.GetString(1885024204)
                                .Text = ResourceStringDecoder.GetString(1885024163)
                            Case Else
                                ' StrDup repeats the first character of its string 5000 times, and
                                ' ToUpper applies only to that padding, not to Dato. Mid then
                                ' keeps 20 characters, so a 5-character Dato gets 15 padding
                                ' characters and a 25-character Dato is cut to its first 20.
                                lbl.Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 20)
                        End Select
                    End With
                    If AlineacionHorizontal = 1 Then lbl.Left = lbl.Left - lbl.Width
                    Alto = lbl.Height
                Case ResourceStringDecoder.GetString(1885012694)
                    lbl.Text = Dato
                    If AlineacionHorizontal = 1 Then lbl.Left = lbl.Left - lbl.Width
                    Alto = lbl.Height
                    ' Like the image case, this label kind persists its format only when no saved
                    ' row exists.
                    If reg.Length = 0 Then
                        SaveControlFormat(lbl)
                    End If
                Case ResourceStringDecoder.GetString(1885023967)
                    With lbl
                        Select Case Elemento
                            Case ResourceStringDecoder.GetString(1885024187), ResourceStringDecoder.GetString(1885024138), ResourceStringDecoder.GetString(1885024156), ResourceStringDecoder.GetString(1885024110)
                                ' These four names use the same padding scheme but keep only 10
                                ' characters.
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 10)
                            Case ResourceStringDecoder.GetString(1885024127)
                                .Text = ResourceStringDecoder.GetString(1884993210)
                            Case ResourceStringDecoder.GetString(1885024093)
                                ' The text is whatever AppUtilities.FormatFolio returns for 0 with
                                ' True. The special font is optional: if creating it throws, the
                                ' font from CreateControlFont stays.
                                .Text = AppUtilities.FormatFolio(0, True)
                                Try
                                    .Font = New Font(ResourceStringDecoder.GetString(1885024001), 12, FontStyle.Regular, GraphicsUnit.Point, 0)
                                Catch
                                End Try
                            Case Else
                                .Text = Dato
                        End Select
                    End With
                    If AlineacionHorizontal = 1 Then lbl.Left = lbl.Left - lbl.Width
                    Alto = lbl.Height
                    ' This kind also persists its initial format only when the element had no
                    ' saved row.
                    If reg.Length = 0 Then
                        SaveControlFormat(lbl)
                    End If
                Case ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023884)
                    ' Each element name maps to one of three results: a fixed sample string, the
                    ' hyphenated Dato, or Dato padded and cut to 200, 500 or 800 characters. Names
                    ' not listed leave the label text unset.
                    With lbl
                        Select Case Elemento
                            Case ResourceStringDecoder.GetString(1885019552)
                                .Text = ResourceStringDecoder.GetString(1885019579)
                            Case ResourceStringDecoder.GetString(1885019487)
                                .Text = ResourceStringDecoder.GetString(1885024028)
                            Case ResourceStringDecoder.GetString(1885019539)
                                .Text = ResourceStringDecoder.GetString(1885023469)
                            Case ResourceStringDecoder.GetString(1885018298)
                                .Text = ResourceStringDecoder.GetString(1885023480)
                            Case ResourceStringDecoder.GetString(1885018143)
                                .Text = ResourceStringDecoder.GetString(1885023429)
                            Case ResourceStringDecoder.GetString(1885017326)
                                .Text = ResourceStringDecoder.GetString(1885023408)
                            Case ResourceStringDecoder.GetString(1885017252)
                                .Text = ResourceStringDecoder.GetString(1885023423)
                            Case ResourceStringDecoder.GetString(1885017237)
                                .Text = ResourceStringDecoder.GetString(1885023370)
                            Case ResourceStringDecoder.GetString(1885016732)
                                .Text = ResourceStringDecoder.GetString(1885023370)
                            Case ResourceStringDecoder.GetString(1885017165)
                                .Text = ResourceStringDecoder.GetString(1885023333)
                            Case ResourceStringDecoder.GetString(1885016670)
                                .Text = ResourceStringDecoder.GetString(1885023268)
                            Case ResourceStringDecoder.GetString(1885017384)
                                ' This sample string gets the same space-to-hyphen replacement
                                ' that Dato received.
                                .Text = ResourceStringDecoder.GetString(1885023716).Replace(" "c, "-"c)
                            Case ResourceStringDecoder.GetString(1885016813)
                                .Text = ResourceStringDecoder.GetString(1885023644).Replace(" "c, "-"c)
                            Case ResourceStringDecoder.GetString(1885017515)
                                .Text = ResourceStringDecoder.GetString(1885019511)
                            Case ResourceStringDecoder.GetString(1885016986)
                                .Text = ResourceStringDecoder.GetString(1885016940)
                            Case ResourceStringDecoder.GetString(1885016250)
                                .Text = ResourceStringDecoder.GetString(1885014376)
                            Case ResourceStringDecoder.GetString(1885016206)
                                .Text = ResourceStringDecoder.GetString(1885022964)
                            Case ResourceStringDecoder.GetString(1885016191)
                                .Text = ResourceStringDecoder.GetString(1885022926)
                            Case ResourceStringDecoder.GetString(1885016104)
                                .Text = ResourceStringDecoder.GetString(1885022881)
                            Case ResourceStringDecoder.GetString(1885016548)
                                .Text = ResourceStringDecoder.GetString(1885022903)
                            Case ResourceStringDecoder.GetString(1885016538)
                                .Text = ResourceStringDecoder.GetString(1885022872)
                            Case ResourceStringDecoder.GetString(1885016456)
                                .Text = ResourceStringDecoder.GetString(1885022881)
                            Case ResourceStringDecoder.GetString(1885016391)
                                .Text = ResourceStringDecoder.GetString(1885022872)
                            Case ResourceStringDecoder.GetString(1885016958)
                                .Text = ResourceStringDecoder.GetString(1885016920)
                            Case ResourceStringDecoder.GetString(1885016317)
                                .Text = ResourceStringDecoder.GetString(1885016284)
                            Case ResourceStringDecoder.GetString(1885017472)
                                .Text = ResourceStringDecoder.GetString(1885016882)
                            Case ResourceStringDecoder.GetString(1885017460)
                                .Text = ResourceStringDecoder.GetString(1885017422)
                            Case ResourceStringDecoder.GetString(1885017105)
                                ' The padding is cut at 200 characters, which gives these fields a
                                ' long placeholder whatever the length of Dato.
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885016993)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885017596)
                                ' This field gets the longest placeholder, 800 characters. With
                                ' AutoSize on, that can make the label much wider than the page.
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 800)
                            Case ResourceStringDecoder.GetString(1885017060)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 800)
                            Case ResourceStringDecoder.GetString(1885018250)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885018198)
                                .Text = ResourceStringDecoder.GetString(1885022788)
                            Case ResourceStringDecoder.GetString(1885018568)
                                .Text = ResourceStringDecoder.GetString(1885022788)
                            Case ResourceStringDecoder.GetString(1885018225)
                                .Text = ResourceStringDecoder.GetString(1885022814)
                            Case ResourceStringDecoder.GetString(1885019491)
                                ' Here Dato is shown as passed in after the hyphen replacement,
                                ' with no padding and no truncation.
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885018835)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885017833)
                                ' The 500-character width is shared by several fields in this
                                ' list.
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 500)
                            Case ResourceStringDecoder.GetString(1885019042)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 500)
                            Case ResourceStringDecoder.GetString(1885018651)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 500)
                            Case ResourceStringDecoder.GetString(1885019914)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885018708)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 500)
                            Case ResourceStringDecoder.GetString(1885017823)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885013868)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885013237)
                                .Text = Mid(Dato & StrDup(5000, ResourceStringDecoder.GetString(1885024179)).ToUpper, 1, 200)
                            Case ResourceStringDecoder.GetString(1885017758)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885018311)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012984)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012916)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012752)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012168)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012800)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019038)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012416)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885018971)
                                .Text = ResourceStringDecoder.GetString(1885022765)
                            Case ResourceStringDecoder.GetString(1885018890)
                                .Text = ResourceStringDecoder.GetString(1885022777)
                            Case ResourceStringDecoder.GetString(1885019409)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012098)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012092)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885012020)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885018505)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885018441)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885018426)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885012458)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012414)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012336)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012261)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012228)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012538)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019843)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012660)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012630)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885012548)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019777)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885019768)
                                .Text = ResourceStringDecoder.GetString(1885023202)
                            Case ResourceStringDecoder.GetString(1885019817)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019699)
                                .Text = ResourceStringDecoder.GetString(1885023480)
                            Case ResourceStringDecoder.GetString(1885019354)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019288)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885019210)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885019195)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885019626)
                                .Text = Dato
                            Case ResourceStringDecoder.GetString(1885020143)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885020120)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885020037)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885020014)
                                .Text = ResourceStringDecoder.GetString(1885022739)
                            Case ResourceStringDecoder.GetString(1885019989)
                                .Text = ResourceStringDecoder.GetString(1885023227)
                            Case ResourceStringDecoder.GetString(1885018767)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885018738)
                                .Text = ResourceStringDecoder.GetString(1885022835)
                            Case ResourceStringDecoder.GetString(1885018097)
                                .Text = ResourceStringDecoder.GetString(1885023180)
                            Case ResourceStringDecoder.GetString(1885018044)
                                .Text = ResourceStringDecoder.GetString(1885023082)
                            Case ResourceStringDecoder.GetString(1885017963)
                                .Text = ResourceStringDecoder.GetString(1885023028)
                            Case ResourceStringDecoder.GetString(1885017655)
                                .Text = ResourceStringDecoder.GetString(1885022417)
                            Case ResourceStringDecoder.GetString(1885017904)
                                .Text = ResourceStringDecoder.GetString(1885022230)
                        End Select
                    End With
                    ' As in the other label kinds, a right-aligned label is shifted by its own
                    ' width. Alto is read after the text is set, so an autosized label reports the
                    ' height that matches its text.
                    If AlineacionHorizontal = 1 Then lbl.Left = lbl.Left - lbl.Width
                    Alto = lbl.Height
            End Select

            ' Only the local references are cleared. The created controls remain owned by
            ' pnlPagina.Controls, and their handlers stay attached.
            lbl = Nothing
            pct = Nothing
            pnlCuadro = Nothing
            pnlLinea = Nothing
        Else
            ' For a control that already exists, nothing is rebuilt. Tag -1 marks that no saved
            ' format row matches the element.
            If reg.Length = 0 Then
                'No existe el formato
                ctl.Tag = -1
            Else
                ' Tag 0 marks an existing control that has a saved format row, the same value new
                ' controls receive.
                ctl.Tag = 0
            End If
        End If
    End Sub

End Class
