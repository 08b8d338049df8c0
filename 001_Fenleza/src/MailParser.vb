''' <summary>
''' Parses a raw mail message string into a DrataLor.Estructuras.celMensajeCorreo, and returns
''' Nothing when no header block can be split off. ParseMessage reads the header lines into the
''' message fields, decoding values through DecodeHeaderValue and parameters through
''' GetHeaderParameter. A single-part body goes straight through DecodeContent. A -943502679 body is
''' walked part by part instead: a Collection of MimePart objects keyed by part id carries each
''' part's type, charset, encoding and file name from its header pass to its body pass. File parts
''' become attachments, text parts fill the plain and HTML bodies, and attachment bytes are then
''' inlined as base64 into the HTML.
''' </summary>
Module MailParser
    Friend Initialized As Boolean = False
    Public Function ParseMessage(ByVal textoCorreo As String) As DrataLor.Estructuras.celMensajeCorreo
        Dim correo As New DrataLor.Estructuras.celMensajeCorreo, ctxt As String = String.Empty, posHeader As Integer, cuerpo As String
        'Obtenemos el cuerpo del mensaje
        posHeader = textoCorreo.IndexOf(StringDecoder.GetString(-943712826))
        ' IndexOf gives -1 when the -943712826 string is absent, and this maps it to 0. A match at
        ' index 0 also gives 0, and both cases reach the Return Nothing branch below, because a
        ' header block must come before the first match.
        If posHeader < 0 Then posHeader = 0
        ' InStr is 1-based, so starting at posHeader lands one character before the 0-based match
        ' and finds that same match. For example, a match at index 10 gives posHeader 10 and
        ' posBody 11. The body is then taken from 0-based index 11, one character past the start
        ' of the match, while ctxt keeps the first 10 characters.
        Dim posBody As Integer = InStr(Math.Max(posHeader, 1), textoCorreo, StringDecoder.GetString(-943712826), CompareMethod.Binary)
        If posBody < 0 Then posBody = posHeader
        If posHeader > 0 And posBody > 0 Then
            ctxt = textoCorreo.Substring(0, posHeader)
            cuerpo = textoCorreo.Substring(posBody)
            correo._Body = cuerpo
        Else
            'No pudimos determinar el cuerpo del mensaje
            Return Nothing
        End If
        ' The header block is cut into lines on the -943712813 string. Split always returns at
        ' least one element, so parts(0) below always exists.
        Dim parts() As String = Split(ctxt, StringDecoder.GetString(-943712813))
        '**************************
        'Obtenemos el tamaño del mensaje original:
        If parts(0).Length > 5 And parts(0).Contains(StringDecoder.GetString(-943502340)) Then
            ' Val reads the leading number after the first four characters, skips spaces, and
            ' yields 0 when no digits come first. For example, "abcd 1234 x" gives 1234. Only the
            ' first three lines are checked, and the first line that qualifies wins.
            correo._Tamano = CLng(Val(parts(0).Substring(4)))
        ElseIf parts.Length > 1 AndAlso parts(1).Length > 5 AndAlso parts(1).Contains(StringDecoder.GetString(-943502340)) Then
            correo._Tamano = CLng(Val(parts(1).Substring(4)))
        ElseIf parts.Length > 2 AndAlso parts(2).Length > 5 AndAlso parts(2).Contains(StringDecoder.GetString(-943502340)) Then
            correo._Tamano = CLng(Val(parts(2).Substring(4)))
        End If
        '**************************
        Dim con_to As Byte = 0, con_cc As Byte = 0, con_bcc As Byte = 0, pos As Integer
        Dim linea As String, parametro As String, valor As String
        ' Each line is split at its first -943684236 into a key and a trimmed value. A line
        ' without the separator gets an empty key and its whole trimmed text as the value, because
        ' Substring(pos + 1) becomes Substring(0).
        For indice As Integer = 0 To parts.Length - 1
            linea = parts(indice)
            pos = linea.IndexOf(StringDecoder.GetString(-943684236))
            If pos >= 0 Then
                'La linea si tiene valor valido    
                parametro = linea.Substring(0, pos)
            Else
                parametro = String.Empty
            End If
            'Obtenemos el valor del header y le quitamos los espacios al principio y al final
            valor = linea.Substring(pos + 1).Trim

            ' The con_ flags let a repeated header line carry on the previous value. After a To
            ' line sets _To and con_to, a directly following line with the same key appends its
            ' decoded value with no separator. The Select case below then skips it because _To is
            ' no longer empty, so the flag stays up and a third such line appends too. Any other
            ' line clears the flag.
            If con_to = 1 And parametro.ToLower = StringDecoder.GetString(-943502346) Then
                correo._To &= DecodeHeaderValue(valor)
            Else
                'No llevamos indicios (Obvio, Commodo) de un returned value
                con_to = 0
            End If

            If con_cc = 1 And parametro.ToLower = StringDecoder.GetString(-943502847) Then
                correo._CC &= DecodeHeaderValue(valor)
            Else
                'No llevamos indicios (Obvio, Commodo) de un returned value
                con_cc = 0
            End If

            If con_bcc = 1 And parametro.ToLower = StringDecoder.GetString(-943502824) Then
                correo._BCC &= DecodeHeaderValue(valor)
            Else
                'No llevamos indicios (Obvio, Commodo) de un returned value
                con_bcc = 0
            End If

            ' The key is lowercased but not trimmed, so a space before the separator stops a
            ' match. The compared strings must be lowercase to ever match.
            Select Case parametro.ToLower
                Case StringDecoder.GetString(-943502830)
                    ' Every -943502830 line is kept, each followed by -943712813, in the order the
                    ' lines appear.
                    correo._Received &= valor & StringDecoder.GetString(-943712813)
                Case StringDecoder.GetString(-943502813)
                    If correo._From.Length = 0 Then
                        ' Only the first From line counts. Its decoded value is trimmed, stripped
                        ' of every -943700697, and trimmed again.
                        correo._From = DecodeHeaderValue(valor).Trim.Replace(StringDecoder.GetString(-943700697), String.Empty).Trim
                    End If
                Case StringDecoder.GetString(-943502346)
                    If correo._To.Length = 0 Then
                        ' Up to three following lines are appended when they lack the -943684236
                        ' separator. A line is appended only when every line before it was, so
                        ' appending stops at the first line that has it. The loop still visits the
                        ' appended lines as lines with an empty key.
                        If (indice + 1) < parts.Length AndAlso Not parts(indice + 1).Contains(StringDecoder.GetString(-943684236)) Then
                            'Parece que es una extensión de la linea
                            valor &= parts(indice + 1)
                        End If
                        If (indice + 2) < parts.Length AndAlso Not parts(indice + 1).Contains(StringDecoder.GetString(-943684236)) AndAlso Not parts(indice + 2).Contains(StringDecoder.GetString(-943684236)) Then
                            'Parece que es una extensión de la linea
                            valor &= parts(indice + 2)
                        End If
                        If (indice + 3) < parts.Length AndAlso Not parts(indice + 1).Contains(StringDecoder.GetString(-943684236)) AndAlso Not parts(indice + 2).Contains(StringDecoder.GetString(-943684236)) AndAlso Not parts(indice + 3).Contains(StringDecoder.GetString(-943684236)) Then
                            'Parece que es una extensión de la linea
                            valor &= parts(indice + 3)
                        End If
                        ' The value, extended by any continuation lines joined above, is cleaned
                        ' the same way as From. Setting con_to only after the join lets a
                        ' following line with the same key append further.
                        correo._To = DecodeHeaderValue(valor).Trim.Replace(StringDecoder.GetString(-943700697), String.Empty).Trim
                        'Lo marcamos para que en la siguiente iteración detectemos si es un valor extendido
                        con_to = 1
                    End If
                Case StringDecoder.GetString(-943502847)
                    If correo._CC.Length = 0 Then
                        ' Unlike To, the CC and BCC values are stored decoded but without trimming
                        ' or removing -943700697.
                        correo._CC = DecodeHeaderValue(valor)
                        'Lo marcamos para que en la siguiente iteración detectemos si es un valor extendido
                        con_cc = 1
                    End If
                Case StringDecoder.GetString(-943502824)
                    If correo._BCC.Length = 0 Then
                        correo._BCC = DecodeHeaderValue(valor)
                        'Lo marcamos para que en la siguiente iteración detectemos si es un valor extendido
                        con_bcc = 1
                    End If
                Case StringDecoder.GetString(-943502788)
                    If correo._Subject.Length = 0 Then
                        Dim asuntin As String = DecodeHeaderValue(valor).Trim
                        ' Each -943502774 is swapped for -943502757 before underscores become
                        ' spaces and is swapped back afterwards, which keeps -943502774 out of the
                        ' underscore-to-space step.
                        asuntin = asuntin.Trim.Replace(StringDecoder.GetString(-943502774), StringDecoder.GetString(-943502757)).Replace("_"c, " "c).Replace(StringDecoder.GetString(-943502757), StringDecoder.GetString(-943502774))
                        correo._Subject = asuntin
                        If correo._Subject = String.Empty Then
                            ' This default covers a subject line that is present but decodes to
                            ' empty. A missing subject line is handled after the loop with a
                            ' different default.
                            correo._Subject = StringDecoder.GetString(-943502744)
                        End If
                    End If
                Case StringDecoder.GetString(-943502725)
                    If correo._Date.Length = 0 Then
                        ' The date is kept raw, without header decoding, and only the first date
                        ' line counts.
                        correo._Date = valor
                    End If
                Case StringDecoder.GetString(-943502732)
                    ' The three checks run in order on the lowercased value, so a value matching
                    ' more than one string takes the first type. A value matching none leaves
                    ' _TipoContenido as it was, which sends the body to the plain fallback at the
                    ' end.
                    If valor.ToLower.Contains(StringDecoder.GetString(-943502695)) Then
                        'Probablemente es multipart
                        correo._TipoContenido = StringDecoder.GetString(-943502679)
                        ' The part delimiter is looked up as a parameter starting from this same
                        ' line, so it may sit on one of the next lines, within
                        ' GetHeaderParameter's eleven-line limit.
                        correo._BanderaCuerpo = GetHeaderParameter(StringDecoder.GetString(-943502682), parts, indice)
                    ElseIf valor.ToLower.Contains(StringDecoder.GetString(-943697261)) Then
                        'Esto no lo vamos a tomar en cuenta, a menos que se detecte contenido html
                        correo._TipoContenido = StringDecoder.GetString(-943502665)
                    ElseIf valor.ToLower.Contains(StringDecoder.GetString(-943502653)) Then
                        correo._TipoContenido = StringDecoder.GetString(-943502637)
                    End If
                    ' The charset is lowercased for DecodeContent. When it is missing, -943502384
                    ' is used, the same default MimePart gives its parts.
                    correo._TipoISO = GetHeaderParameter(StringDecoder.GetString(-943502612), parts, indice).ToLower
                    If correo._TipoISO = String.Empty Then
                        correo._TipoISO = StringDecoder.GetString(-943502384)
                    End If
                Case StringDecoder.GetString(-943502598)
                    ' The transfer encoding is stored as written. DecodeContent lowercases it
                    ' before comparing.
                    correo._Codificado = valor
                ' Only the value -943702428 is accepted without a trace warning. The header does
                ' not change any field.
                Case StringDecoder.GetString(-943491814)
                    ' An unexpected value is reported through Trace and parsing continues.
                    If valor <> StringDecoder.GetString(-943702428) Then System.Diagnostics.Trace.TraceWarning(StringDecoder.GetString(-943491793))
            End Select
        Next indice

        If correo._Date.Length = 0 Then
            ' A missing date becomes the current local time in the default string format of the
            ' current culture.
            correo._Date = Now.ToString
        End If

        If correo._From.Length = 0 Then
            correo._From = StringDecoder.GetString(-943491763)
        End If

        ' This default is reached only when no subject line exists, because an empty subject line
        ' already received -943502744 above.
        If correo._Subject.Length = 0 Then
            correo._Subject = StringDecoder.GetString(-943491759)
        End If

        If correo._Codificado = String.Empty Then
            ' An absent transfer encoding falls back to -943502365, the same default MimePart
            ' uses.
            correo._Codificado = StringDecoder.GetString(-943502365)
        End If

        ' The body is walked as parts only when the type is -943502679 and the body holds at least
        ' one -943712813. Otherwise a multipart type falls through to the final Else and is
        ' decoded whole as plain text.
        If correo._TipoContenido = StringDecoder.GetString(-943502679) And cuerpo.IndexOf(StringDecoder.GetString(-943712813)) > -1 Then
            Dim Cabeceras As New Collection, Flag As Byte = 0, objActual As MimePart
            Dim SrchADJ As String = correo._BanderaCuerpo, MsgHTML As String = String.Empty, MsgTxt As String = String.Empty

            ' The Collection is seeded with a part keyed by the raw delimiter, so the first body
            ' search uses it until a part header sets a new SrchADJ.
            Cabeceras.Add(New MimePart(SrchADJ), SrchADJ)
            CType(Cabeceras.Item(SrchADJ), MimePart).ContentType = correo._TipoContenido
            Dim Readed As Boolean = False, CargaCabecerasEmpotradas As Boolean = False, IsTrueSrch As Boolean = False, tmpTrueSwch As String, elements() As String = {}, k As Integer
            ' The loop is a two-state scanner. When Readed is False, or an embedded header set
            ' must be loaded, it reads a part header and sets up SrchADJ and the MimePart.
            ' Otherwise it reads that part's body and hands it out. IntA is moved by hand inside
            ' each pass, and Next adds one more.
            For IntA As Integer = 0 To cuerpo.Length - 1
                If Not Readed Or CargaCabecerasEmpotradas Then
                    'Si necesitamos inicializar las cabeceras empotradas lo hacermos aqui antes de leer el siguiente contenido
                    CargaCabecerasEmpotradas = False
                    Dim _header As String = String.Empty
                    k = 0
                    'Buscamos donde comienza una cabecera de un adjunto
                    k = cuerpo.IndexOf(StringDecoder.GetString(-943712826), IntA)
                    If k < 0 Then
                        'Buscamos el final de esta seccion de datos
                        k = cuerpo.IndexOf(StringDecoder.GetString(-943491715), IntA)
                        If k < 0 Then
                            'No hay mas informacion que procesar!
                            Exit For
                        End If
                    End If
                    'Si hay mas cabeceras por procesar, Obtenemos el contenido de la cabecera:
                    _header = cuerpo.Substring(IntA, (k - IntA))
                    'reubicamos la posicion de la variable cuerpo
                    IntA = IntA + _header.Length + 1
                    'Si habemos procesado una cabecera, por consecuencia tenemos el espacio de datos en blanco
                    'tenemos que verificar si no tiene mas CRLFs al principio para saltarnos toda esa seccion en blanco.
                    Dim tmpStkR As Boolean = True
                    ' One leading character is dropped each time the header starts with -943656642
                    ' or -943689360, and this repeats until neither matches, so blank space left
                    ' by the previous step is skipped.
                    While tmpStkR
                        tmpStkR = False
                        If _header.StartsWith(StringDecoder.GetString(-943656642)) Then
                            _header = _header.Substring(1)
                            tmpStkR = True
                        End If
                        If _header.StartsWith(StringDecoder.GetString(-943689360)) Then
                            _header = _header.Substring(1)
                            tmpStkR = True
                        End If
                    End While

                    'Ahora determinamos si es multipart empotrado:
                    elements = Split(_header, StringDecoder.GetString(-943712813))
                    ' A single-line header that begins with SrchADJ followed by -943491703 closes
                    ' the current level. Its part is removed, and the next pass reads headers
                    ' again under the enclosing part id.
                    If elements.Length = 1 And elements(0).StartsWith(SrchADJ & StringDecoder.GetString(-943491703)) Then
                        'SI es multipart empotrado, quitamos la instancia de este Begin
                        CargaCabecerasEmpotradas = True
                        'Quitamos de la colección de Cabeceras
                        If Cabeceras.Contains(SrchADJ) Then Cabeceras.Remove(SrchADJ)
                        ' Collection indexes start at 1, so Item(Count) is the most recently added
                        ' part still present. When the Collection is empty, SrchADJ stays as it
                        ' was.
                        If Cabeceras.Count > 0 Then SrchADJ = CType(Cabeceras.Item(Cabeceras.Count), MimePart).PartId
                    Else
                        'no es multipart empotrado. Identifiquemos la siguente cabecera y empecemos a procesar!
                        If elements(0).StartsWith(StringDecoder.GetString(-943491703)) And Not elements(0).EndsWith(StringDecoder.GetString(-943491703)) Then
                            ' The first of the first two lines that starts with -943491703 but
                            ' does not end with it becomes the part id used to key this part and
                            ' to find the end of its body.
                            SrchADJ = elements(0)
                        ElseIf elements.Length > 1 AndAlso elements(1).StartsWith(StringDecoder.GetString(-943491703)) AndAlso Not elements(1).EndsWith(StringDecoder.GetString(-943491703)) Then
                            SrchADJ = elements(1)
                        Else
                            'No se encontró ninguna cabecera. Continuamos buscando la siguientee
                            Readed = False
                            ' With no usable part id, the header is skipped and the next pass
                            ' reads headers again from past it.
                            Continue For
                        End If
                        tmpTrueSwch = GetHeaderParameter(StringDecoder.GetString(-943502732), elements, 0)
                        ' For the three nested types, a -943502682 parameter defines a deeper part
                        ' id built as -943491703 plus that value, and CargaCabecerasEmpotradas
                        ' makes the next pass read headers instead of a body.
                        If tmpTrueSwch = StringDecoder.GetString(-943491712) Or tmpTrueSwch = StringDecoder.GetString(-943491668) Or tmpTrueSwch = StringDecoder.GetString(-943491660) Then
                            Dim newsearch As String = GetHeaderParameter(StringDecoder.GetString(-943502682), elements, 0)
                            If newsearch.Length > 0 Then
                                CargaCabecerasEmpotradas = True
                                SrchADJ = StringDecoder.GetString(-943491703) & newsearch
                            End If
                        End If
                        ' VB Collection keys compare without regard to case, so ids differing only
                        ' in case share one MimePart.
                        If Not Cabeceras.Contains(SrchADJ) Then
                            Cabeceras.Add(New MimePart(SrchADJ), SrchADJ)
                        End If
                        If Cabeceras.Contains(SrchADJ) Then
                            objActual = Cabeceras.Item(SrchADJ)
                            If tmpTrueSwch.Length > 0 Then
                                objActual.ContentType = tmpTrueSwch.ToLower
                            End If
                            Dim TTCd As String
                            TTCd = GetHeaderParameter(StringDecoder.GetString(-943502612), elements, 0)
                            If TTCd.Length > 0 Then objActual.Charset = TTCd.ToLower
                            Dim tmpMSP As String
                            tmpMSP = GetHeaderParameter(StringDecoder.GetString(-943502598), elements, 0)
                            ' When there is no -943502598 parameter, the -943502732 parameter
                            ' value is used as the transfer encoding instead.
                            If tmpMSP.Length = 0 Then
                                tmpMSP = GetHeaderParameter(StringDecoder.GetString(-943502732), elements, 0)
                            End If
                            If tmpMSP.Length > 0 Then
                                'Si contiene información de que tipo de dato viene encapsulado, lo procesamos y almacenamos en la colección
                                objActual.TransferEncoding = tmpMSP.ToLower
                                ' A part counts as a file unless its type contains -943491605
                                ' without -943491622.
                                If Not objActual.ContentType.Contains(StringDecoder.GetString(-943491622)) AndAlso objActual.ContentType.Contains(StringDecoder.GetString(-943491605)) Then
                                    IsTrueSrch = False
                                Else
                                    IsTrueSrch = True
                                End If
                                'Solo los archivos que no sean los que se pueden proximamente visualizar se agregaran como adjuntos
                                If IsTrueSrch And objActual.ContentType <> StringDecoder.GetString(-943491712) And objActual.ContentType <> StringDecoder.GetString(-943491668) And objActual.ContentType <> StringDecoder.GetString(-943491660) Then
                                    ' Flag tells the next body pass to store the content as an
                                    ' attachment instead of as message text. The three nested
                                    ' types are never stored as files.
                                    Flag = 1
                                    Dim Tmp As String = String.Empty
                                    If Tmp = String.Empty Then
                                        ' The file name comes from the first non-empty of the
                                        ' -943491609 parameter (with -943491596 and -943492079
                                        ' removed), the -943492064 parameter, and the -943492035
                                        ' parameter. When all are empty, the part id is used.
                                        Tmp = DecodeHeaderValue(GetHeaderParameter(StringDecoder.GetString(-943491609), elements, 0)).Replace(StringDecoder.GetString(-943491596), String.Empty).Replace(StringDecoder.GetString(-943492079), String.Empty)
                                    End If
                                    If Tmp = String.Empty Then
                                        Tmp = DecodeHeaderValue(GetHeaderParameter(StringDecoder.GetString(-943492064), elements, 0))
                                    End If
                                    If Tmp = String.Empty Then
                                        Tmp = DecodeHeaderValue(GetHeaderParameter(StringDecoder.GetString(-943492035), elements, 0))
                                    End If
                                    If Tmp = String.Empty Then
                                        Tmp = SrchADJ
                                    End If
                                    objActual.FileName = Tmp
                                End If
                            End If
                            objActual = Nothing
                        End If
                        ' Readed switches the next pass to body reading unless
                        ' CargaCabecerasEmpotradas forces another header pass.
                        Readed = True
                    End If
                Else
                    Dim _body As String = String.Empty
                    k = 0
                    'Buscamos el proximo contenido
                    k = cuerpo.IndexOf(StringDecoder.GetString(-943712813) & SrchADJ, IntA)
                    ' Without a following -943712813 plus the part id, the body runs to the end
                    ' but leaves out the last character of cuerpo.
                    If k < 0 Then
                        'Este es el ultimo content y no tiene final preestablecido
                        k = cuerpo.Length - 1
                    End If
                    ' For example, with IntA at 100 and a match at 160, _body is the 60 characters
                    ' 100 to 159. IntA becomes 161, and Next moves it to 162 for the header pass.
                    ' A part id missing from the Collection means the body is read past but
                    ' dropped.
                    _body = cuerpo.Substring(IntA, (k - IntA))
                    'reubicamos la posicion de la variable cuerpo
                    IntA = IntA + _body.Length + 1
                    If Cabeceras.Contains(SrchADJ) Then
                        objActual = Cabeceras.Item(SrchADJ)
                        If Flag = 1 Then
                            'Buscar si es un archivo adjunto B64, QP o PLANO
                            Try
                                ' Each transfer encoding has its own byte conversion: base64 is
                                ' decoded, -943492005 escapes become bytes, -943492000 text is
                                ' stored as UTF-8, and anything else is decoded to text and stored
                                ' as ASCII bytes.
                                Select Case objActual.TransferEncoding
                                    Case StringDecoder.GetString(-943492020)
                                        correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, Convert.FromBase64String(_body), DrataLor.Estructuras.grTipoContenido.cgTCBinario, String.Empty))
                                    Case StringDecoder.GetString(-943492005)
                                        ' The escapes are turned straight into bytes, so the
                                        ' attachment keeps its original bytes, non-ASCII text
                                        ' included.
                                        correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, Byte_ArrayDecode(_body), DrataLor.Estructuras.grTipoContenido.cgTCCaracter, String.Empty))
                                    Case StringDecoder.GetString(-943492000)
                                        correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, System.Text.Encoding.UTF8.GetBytes(_body), DrataLor.Estructuras.grTipoContenido.cgTCCaracter, String.Empty))
                                    Case Else   'Aquellos que son plain
                                        correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, System.Text.Encoding.ASCII.GetBytes(DecodeContent(_body, objActual.Charset, objActual.TransferEncoding)), DrataLor.Estructuras.grTipoContenido.cgTCCaracter, String.Empty))
                                End Select
                            Catch
                                ' On any failure, such as body text that is not valid base64, the
                                ' raw body text is stored as UTF-8 bytes, and the attachment still
                                ' gets its file name.
                                If objActual.ContentType.ToLower.Contains(StringDecoder.GetString(-943491972)) Then
                                    correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, System.Text.Encoding.UTF8.GetBytes(_body), DrataLor.Estructuras.grTipoContenido.cgTCCaracter, String.Empty))
                                Else
                                    correo.Adjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(objActual.FileName, System.Text.Encoding.UTF8.GetBytes(_body), DrataLor.Estructuras.grTipoContenido.cgTCCaracter, String.Empty))
                                End If
                            End Try
                            Flag = 0
                        Else
                            ' Inline text is decoded with the part's own charset and encoding and
                            ' stripped of every -943700697 before it is sorted by type.
                            Dim mensaje As String = String.Empty
                            'Buscamos al contrario
                            Select Case objActual.TransferEncoding
                                Case StringDecoder.GetString(-943492020)
                                    mensaje = DecodeContent(_body, objActual.Charset, objActual.TransferEncoding)
                                    mensaje = mensaje.Replace(StringDecoder.GetString(-943700697), String.Empty)
                                Case StringDecoder.GetString(-943492005)
                                    ' Before -943492005 decoding, each -943491967 becomes
                                    ' -943712813 and every -943491942 is removed.
                                    mensaje = _body.Replace(StringDecoder.GetString(-943491967), StringDecoder.GetString(-943712813)).Replace(StringDecoder.GetString(-943491942), String.Empty)
                                    mensaje = DecodeContent(mensaje, objActual.Charset, objActual.TransferEncoding)
                                    mensaje = mensaje.Replace(StringDecoder.GetString(-943700697), String.Empty)
                                Case StringDecoder.GetString(-943491712)
                                    mensaje = DecodeContent(_body, objActual.Charset, objActual.TransferEncoding)
                                    mensaje = mensaje.Replace(StringDecoder.GetString(-943700697), String.Empty)
                                Case Else   'Aquellos que son plain
                                    mensaje = DecodeContent(_body, objActual.Charset, objActual.TransferEncoding)
                                    mensaje = mensaje.Replace(StringDecoder.GetString(-943700697), String.Empty)
                            End Select
                            ' A -943697261 part replaces any earlier plain text. Any other
                            ' non-HTML part fills the plain text only while it is still empty.
                            Select Case objActual.ContentType
                                Case StringDecoder.GetString(-943697261)
                                    MsgTxt = mensaje.Trim
                                Case StringDecoder.GetString(-943502653)
                                    ' The decoded HTML goes through five fixed string replacements
                                    ' in order. A later HTML part replaces an earlier one.
                                    MsgHTML = mensaje.Replace(StringDecoder.GetString(-943491948), StringDecoder.GetString(-943491936)).Replace(StringDecoder.GetString(-943491912), StringDecoder.GetString(-943704985)).Replace(StringDecoder.GetString(-943491913), StringDecoder.GetString(-943695562)).Replace(StringDecoder.GetString(-943491904), StringDecoder.GetString(-943695538)).Replace(StringDecoder.GetString(-943491875), StringDecoder.GetString(-943716401))
                                Case Else
                                    If MsgTxt.Length() = 0 Then
                                        MsgTxt = mensaje
                                    End If
                            End Select
                        End If
                        objActual = Nothing
                    End If
                    'Bajamos la bandera de lectura de objetos intermedios
                    Readed = False
                End If
            Next
            'Llenamos el cuerpo en texto plano
            correo._MensajePlano = MsgTxt.ToString.Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943689360)).Replace(StringDecoder.GetString(-943689360), StringDecoder.GetString(-943712813))
            'Llenamos el cuerpo en HTML
            correo._MensajeHTML = MsgHTML.ToString
            ' The HTML body is cleared when it lacks -943673737 but contains -943491864, both
            ' matched case-sensitively.
            If InStr(correo._MensajeHTML, StringDecoder.GetString(-943673737), CompareMethod.Binary) = 0 Then
                If InStr(correo._MensajeHTML, StringDecoder.GetString(-943491864), CompareMethod.Binary) > 0 Then correo._MensajeHTML = String.Empty
            End If
        ElseIf correo._TipoContenido = StringDecoder.GetString(-943502665) Then 'Si el tipo contenido es plano
            ' A single-part body is decoded whole with the charset and transfer encoding taken
            ' from the message headers.
            correo._MensajePlano = DecodeContent(cuerpo, correo._TipoISO, correo._Codificado)
        ElseIf correo._TipoContenido = StringDecoder.GetString(-943502637) Then 'Si el tipo contenido es HTML
            correo._MensajePlano = DecodeContent(cuerpo, correo._TipoISO, correo._Codificado)
            correo._MensajeHTML = DecodeContent(cuerpo, correo._TipoISO, correo._Codificado)
        Else 'Existio un error quiza no esperado, recurrimos a tomar todo el cuerpo como plano
            ' Any other type, including a -943502679 body without -943712813, is decoded whole as
            ' plain text.
            correo._MensajePlano = DecodeContent(cuerpo, correo._TipoISO, correo._Codificado)
        End If

        'Si el contenido del mensaje tiene imagenes a insertarse...
        If correo._MensajeHTML.Length > 0 Then
            ' Each place in the HTML where a -943491865 marker names an attachment is rewritten to
            ' carry that attachment's bytes as base64 between -943491315 and -943491285.
            Dim MensajeHTML As String = correo._MensajeHTML
            Dim conx As Integer, CursorIniciaTag As Integer, CursorTerminaTag As Integer
            Dim fnom As String, fnom2 As String, celA As DrataLor.Estructuras.celArchivoAdjunto
            ' The bound is read again on every pass, so it follows the text as embedding
            ' lengthens it.
            conx = 1
            Do While conx <= MensajeHTML.Length
                ' The marker search ignores case, while the end search, starting five characters
                ' past the marker, is case-sensitive.
                CursorIniciaTag = InStr(conx, MensajeHTML, StringDecoder.GetString(-943491865), CompareMethod.Text)
                If CursorIniciaTag > 0 Then
                    CursorTerminaTag = InStr(CursorIniciaTag + 5, MensajeHTML, StringDecoder.GetString(-943704985), CompareMethod.Binary)
                    If CursorTerminaTag - CursorIniciaTag - 3 > 0 Then
                        ' InStr positions are 1-based and Substring is 0-based. A marker at 10
                        ' with its end at 30 takes Substring(13, 17), which is 1-based characters
                        ' 14 to 30, so the ending -943704985 is included. That is why it is
                        ' removed from fnom2 next.
                        fnom = MensajeHTML.Substring(CursorIniciaTag + 3, CursorTerminaTag - CursorIniciaTag - 3)
                        ' The name is normalised to match attachment names: quotes and -943491856
                        ' removed, lowercased, and spaces and @ turned into underscores.
                        fnom2 = fnom.Replace(StringDecoder.GetString(-943704985), String.Empty).Replace(StringDecoder.GetString(-943491856), String.Empty).ToLower.Replace(" "c, "_"c).Replace("@"c, "_"c)
                        For Each celA In correo.Adjuntos
                            ' The match is a prefix test on the lowercased attachment name. An
                            ' empty fnom2 matches every attachment.
                            If celA.Nombre.ToLower.StartsWith(fnom2) Then
                                ' Replace rewrites every occurrence of fnom in the whole text, not
                                ' only the one found. Each matching attachment is applied in turn.
                                MensajeHTML = MensajeHTML.Replace(fnom, StringDecoder.GetString(-943491315) & Convert.ToBase64String(celA.Contenido.ToArray) & StringDecoder.GetString(-943491285))
                            End If
                        Next
                    End If
                    ' The loop adds one, so the next search starts one character past this marker.
                    conx = CursorIniciaTag
                End If
                ' With no marker left the scan stops. Otherwise it resumes one character past the
                ' last marker.
                If CursorIniciaTag = 0 Then Exit Do
                conx += 1
            Loop
            correo._MensajeHTML = MensajeHTML
        End If
        'Eso es todo
        Return correo
    End Function
    ''' <summary>
    ''' Decodes encoded words in a header value by finding a charset marker and its closing
    ''' -943491109, decoding the text between them with DecodeContent, and splicing the result back
    ''' until no marker remains. An empty value is returned unchanged.
    ''' </summary>
    Private Function DecodeHeaderValue(ByVal texto As String) As String
        Dim Encoding As String = String.Empty, TEncodingo As String = String.Empty, Pos As Integer
        Dim BufInt As String, lastEncoding As Integer, decodificado As Boolean
        ' Only the first marker search starts at i. The others always search from the beginning,
        ' and the first marker found in this order sets the charset and transfer encoding used for
        ' the chunk.
        For i As Integer = 1 To texto.Length
            'Buscamos Codificación IOS
            Pos = InStr(i, texto.ToLower, StringDecoder.GetString(-943491294), CompareMethod.Text)
            If Pos > 0 Then
                Encoding = StringDecoder.GetString(-943502384)
                TEncodingo = StringDecoder.GetString(-943502365)
                lastEncoding = 14
                ' Pos moves past the marker by lastEncoding, and the splice below subtracts
                ' lastEncoding + 1 to cut the text before the marker. A marker at 5 with
                ' lastEncoding 14 gives Pos 19 and keeps Substring(0, 4), the first four
                ' characters.
                Pos += 14
            Else
                'Buscamos Codificación UU
                Pos = InStr(texto.ToLower, StringDecoder.GetString(-943491256), CompareMethod.Text)
                If Pos > 0 Then
                    Encoding = StringDecoder.GetString(-943502384)
                    TEncodingo = StringDecoder.GetString(-943492020)
                    lastEncoding = 14
                    Pos += 14
                Else
                    'Buscamos codificacion UTF-8
                    Pos = InStr(texto.ToLower, StringDecoder.GetString(-943491234), CompareMethod.Text)
                    If Pos > 0 Then
                        lastEncoding = 9
                        Encoding = StringDecoder.GetString(-943492000)
                        TEncodingo = StringDecoder.GetString(-943492020)
                        Pos += 9
                    Else
                        'Buscamos codificacion plano en charset
                        Pos = InStr(texto.ToLower, StringDecoder.GetString(-943491231), CompareMethod.Text)
                        If Pos > 0 Then
                            lastEncoding = 9
                            Encoding = StringDecoder.GetString(-943492000)
                            TEncodingo = StringDecoder.GetString(-943502365)
                            Pos += 9
                        Else
                            'Buscamos codificacion a traves de uno de estos parametros
                            Pos = InStr(texto.ToLower, StringDecoder.GetString(-943491216), CompareMethod.Text)
                            If Pos > 0 Then
                                lastEncoding = 16
                                Encoding = StringDecoder.GetString(-943491176)
                                TEncodingo = StringDecoder.GetString(-943491155)
                                Pos += 16
                            Else
                                'Buscamos codificacion Western Latin
                                Pos = InStr(texto.ToLower, StringDecoder.GetString(-943491162), CompareMethod.Text)
                                If Pos > 0 Then
                                    lastEncoding = 12
                                    Encoding = StringDecoder.GetString(-943491126)
                                    TEncodingo = StringDecoder.GetString(-943492020)
                                    Pos += 12
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            If Pos > 0 Then
                ' finPos is a 1-based position searched from just past Pos. When no closing match
                ' follows, nothing is replaced in this pass.
                Dim finPos As Integer = InStr(Pos + 1, texto, StringDecoder.GetString(-943491109), CompareMethod.Text)
                If finPos > Pos Then
                    Dim bufChunk As String
                    ' With Pos 19 and finPos 30, the chunk is Substring(19, 10), 1-based
                    ' characters 20 to 29, ending just before the closing match. The tail then
                    ' resumes at 1-based 32, two characters after the start of that match.
                    bufChunk = texto.Substring(Pos, finPos - Pos - 1)
                    BufInt = String.Empty
                    If finPos > 0 Then
                        BufInt = DecodeContent(bufChunk, Encoding, TEncodingo)
                        texto = texto.Substring(0, Pos - (lastEncoding + 1)) & BufInt & texto.Substring(finPos + 1)
                        decodificado = True
                    End If
                    ' After a splice the scan restarts near the start of the rewritten text, so
                    ' further encoded words in the same value are found.
                    i = 1
                End If
            Else
                ' Reached once no marker is left. Text that held encoded words is returned as
                ' decoded; other text passes through DecodeContent once.
                If Not decodificado Then texto = DecodeContent(texto, String.Empty, String.Empty)
                Exit For
            End If
        Next
        Return texto
    End Function
    ''' <summary>
    ''' Removes every -943712813 and -943624781, trims, decodes the rest as base64, and reads the
    ''' bytes with Encoding.Default. Any failure returns the input unchanged.
    ''' </summary>
    Private Function DecodeBase64Text(ByVal texto As String) As String 'Función desechada que cura información no decodificada
        Try
            Dim encoding As System.Text.Encoding = System.Text.Encoding.Default
            Dim bytesBuf As Byte() = Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim)
            Return encoding.GetString(bytesBuf)
        Catch
            Return texto
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of a named parameter from lns, searching each line from FromLn in pieces
    ''' split on -943695554. It stops at the first piece that holds the name followed by its
    ''' separator, and returns empty when none is found within eleven lines.
    ''' </summary>
    Private Function GetHeaderParameter(ByVal SrchStr As String, ByVal lns() As String, ByVal FromLn As Integer) As String
        Dim encontrado As Integer = 0, Buf As String, chk As String
        For i As Integer = FromLn To lns.Length - 1
            For Each chk In Split(lns(i), StringDecoder.GetString(-943695554))
                Dim sig As String = String.Empty
                Select Case SrchStr
                    ' The listed names use -943684236 after the name, and every other name uses
                    ' -943491076. The choice also changes how an unquoted value is cleaned before
                    ' it is returned.
                    Case StringDecoder.GetString(-943492035), StringDecoder.GetString(-943491118), StringDecoder.GetString(-943502732), StringDecoder.GetString(-943502598), StringDecoder.GetString(-943502732)
                        sig = StringDecoder.GetString(-943684236)
                    Case Else
                        sig = StringDecoder.GetString(-943491076)
                End Select
                Dim bufff As String
                ' Only the piece is lowercased, so SrchStr must already be lowercase to match. Buf
                ' skips the name and one separator character.
                If chk.ToLower.Contains(SrchStr & sig) Then
                    Buf = chk.Substring(chk.ToLower.IndexOf(SrchStr & sig) + SrchStr.Length + 1).Trim
                    ' A value that opens with -943704985 but does not close on this piece is
                    ' completed from later lines. Pieces are joined, trimmed, until one ends with
                    ' -943704985. Pieces holding the value or the name again are left out.
                    If Buf.StartsWith(StringDecoder.GetString(-943704985)) And Not Buf.EndsWith(StringDecoder.GetString(-943704985)) Then
                        Dim bnd As Boolean = False
                        For f1 As Integer = i + 1 To lns.Length - 1
                            For Each bufff In Split(lns(f1), StringDecoder.GetString(-943695554))
                                If Not bufff.ToLower.Contains(Buf.ToLower) And Not bufff.ToLower.Contains(SrchStr & sig) Then
                                    If bufff.EndsWith(StringDecoder.GetString(-943704985)) Then bnd = True
                                    Buf &= bufff.Trim
                                End If
                                If bnd Then Exit For
                            Next
                            If bnd Then Exit For
                        Next
                    End If
                    ' A quoted value returns the text between its first character and the next
                    ' -943704985. For example, a quote at 0 and 4 returns Substring(1, 3).
                    ' Otherwise the value stops at a -943695554, or is returned with -943695562
                    ' and -943695538 removed for -943684236 names.
                    If Buf.Length > 0 AndAlso Buf.IndexOf(StringDecoder.GetString(-943704985), 1) > 0 Then
                        Return Buf.Substring(1, Buf.IndexOf(StringDecoder.GetString(-943704985), 1) - 1)
                    ElseIf Buf.IndexOf(StringDecoder.GetString(-943695554)) > 0 Then
                        Return Buf.Substring(0, Buf.IndexOf(StringDecoder.GetString(-943695554)))
                    ElseIf sig = StringDecoder.GetString(-943491076) Then
                        Return Buf
                    Else
                        Return Buf.Replace(StringDecoder.GetString(-943695562), String.Empty).Replace(StringDecoder.GetString(-943695538), String.Empty).Trim
                    End If
                End If
            Next
            encontrado += 1
            If encontrado > 10 Then
                Exit For
            End If
        Next
        Return String.Empty
    End Function
    ''' <summary>
    ''' Decodes text by charset and transfer encoding, both compared lowercased. Only the -943492000
    ''' charset reads bytes as UTF-8; the others use Encoding.Default. Base64 input first loses
    ''' every -943712813 and -943624781.
    ''' </summary>
    Private Function DecodeContent(ByVal texto As String, ByVal charfrom As String, ByVal toEncoding As String) As String
        Try
            Select Case charfrom.ToLower
                Case StringDecoder.GetString(-943502384)
                    Select Case toEncoding.ToLower
                        Case StringDecoder.GetString(-943502365)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492005)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492020)
                            Return System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim))
                    End Select
                Case StringDecoder.GetString(-943492000)
                    Select Case toEncoding.ToLower
                        Case StringDecoder.GetString(-943502365)
                            ' The UTF-8 bytes are decoded directly, so every character is kept.
                            Return System.Text.Encoding.UTF8.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492005)
                            Return System.Text.Encoding.UTF8.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492020)
                            Return System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim))
                    End Select
                Case StringDecoder.GetString(-943491126)
                    Select Case toEncoding.ToLower
                        Case StringDecoder.GetString(-943502365)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492005)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492020)
                            Return System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim))
                    End Select
                Case StringDecoder.GetString(-943491084)
                    Select Case toEncoding.ToLower
                        Case StringDecoder.GetString(-943502365)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492005)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492020)
                            Return System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim))
                    End Select
                Case Else
                    Select Case toEncoding.ToLower
                        Case StringDecoder.GetString(-943502365)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492005)
                            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
                        Case StringDecoder.GetString(-943492020)
                            Return System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(texto.Replace(StringDecoder.GetString(-943712813), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Trim))
                    End Select
            End Select
        Catch
            ' Any failure, such as invalid base64, and any transfer encoding not listed, end in
            ' the same result: escape decoding read with Encoding.Default.
            Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
        End Try
        Return System.Text.Encoding.Default.GetString(Byte_ArrayDecode(texto))
    End Function
    ''' <summary>
    ''' Turns escape sequences introduced by the -943491076 character into bytes and copies all
    ''' other characters as their system code page bytes. The array grows when a character takes
    ''' more than one byte, and is trimmed at the end.
    ''' </summary>
    Private Function Byte_ArrayDecode(ByVal texto As String) As Byte()
        ' The buffer starts with texto.Length + 1 bytes because a VB array bound is its upper
        ' index. It grows only when a character takes more than one byte.
        Dim bufarr(texto.Length) As Byte
        Dim arr() As Char = texto.ToCharArray
        Dim i As Integer, j As Integer = 0
        For i = 0 To arr.Length - 1
            If arr(i) = StringDecoder.GetString(-943491076) Then
                Dim bufCode As String = Nothing
                Dim bufx As Byte = 0
                Dim saltoIndice As Byte = 0
                ' An escape needs two characters after it. Closer to the end, the escape is
                ' dropped and the characters after it are copied as ordinary text.
                If i + 1 < arr.Length - 1 Then
                    ' After -943711661 the code is the single following character. Otherwise two
                    ' characters form the code, unless -943656642 marks a line break to skip.
                    If arr(i + 1) = StringDecoder.GetString(-943711661) Then
                        bufCode = arr(i + 2)
                        'Es el código de la combinación CR+LF
                    ElseIf arr(i + 1) = StringDecoder.GetString(-943656642) And i + 2 < arr.Length - 1 AndAlso arr(i + 2) = StringDecoder.GetString(-943689360) Then
                        saltoIndice = 2
                        'Es el código de la combinación CR+LF
                    ElseIf arr(i + 1) = StringDecoder.GetString(-943656642) Then
                        saltoIndice = 1
                        'Es el código de la combinación salto de enter
                    Else
                        bufCode = arr(i + 1) & arr(i + 2)
                    End If
                    If saltoIndice = 0 Then
                        bufx = Val(StringDecoder.GetString(-943491559) & bufCode)
                        ' Val's result is stored as a Byte, and the code is accepted only if Hex
                        ' of that byte reproduces it in upper case. For example, "4f" passes only
                        ' when Hex(bufx) is "4F". A success skips the two code characters.
                        If bufCode.ToUpper = Hex(bufx) Then
                            'Se trata de aceptar como válido solo aquellos caracteres imprimibles
                            bufarr(j) = bufx
                            i = i + 2
                        Else
                            ' A rejected code writes the escape character itself and leaves i in
                            ' place, so the code characters are copied as ordinary text on the
                            ' next passes.
                            bufarr(j) = Asc(arr(i))
                        End If
                    Else
                        ' For a line-break escape, i jumps two places whether the break took one
                        ' or two characters.
                        i = i + 2
                    End If
                Else
                    ' With j lowered here and raised again below, the escape takes no slot in the
                    ' output.
                    j = j - 1
                End If
            Else
                Dim bytesCar As Byte() = System.Text.Encoding.Default.GetBytes(arr(i).ToString)
                ' The growth adds room for every character still left. For example, with j at 8, a
                ' two-byte character and 5 characters remaining, the upper bound becomes 15.
                If j + bytesCar.Length > bufarr.Length Then ReDim Preserve bufarr(j + bytesCar.Length + arr.Length - i)
                bytesCar.CopyTo(bufarr, j)
                ' j is left on the last byte written, and the increment below moves it to the next
                ' free slot.
                j = j + bytesCar.Length - 1
            End If
            j = j + 1
        Next
        ' The array is trimmed to exactly j bytes. When nothing was written, j stays 0 and the
        ' array keeps its starting length.
        If j > 0 Then ReDim Preserve bufarr(j - 1)
        Return bufarr
    End Function
    ''' <summary>
    ''' Appends one entry to each of lstclew and lstvisu for every value in tmpField, so both arrays
    ''' grow in step and stay the same length when they start equal. Both must already be arrays,
    ''' because their Length is read before they are resized.
    ''' </summary>
    Public Sub SplitFieldPairs(ByRef lstclew As String(), ByRef lstvisu As String(), ByVal tmpField As String)
        Dim i As Integer, subValues() As String = {}
        If tmpField.Contains(StringDecoder.GetString(-943695554)) Then subValues = Split(tmpField, StringDecoder.GetString(-943695554)) 'La coma delimitante de valores en los campos
        ' A -943717017 anywhere takes precedence over -943695554 as the value separator. With
        ' neither present, the whole field is one value.
        If tmpField.Contains(StringDecoder.GetString(-943717017)) Then subValues = Split(tmpField, StringDecoder.GetString(-943717017)) 'Punto y coma delimitante de valores en los campos
        If subValues.Length = 0 Then subValues = Split(tmpField, StringDecoder.GetString(-943695554))
        For j As Integer = 0 To subValues.Length - 1
            Array.Resize(lstclew, lstclew.Length + 1)
            Array.Resize(lstvisu, lstvisu.Length + 1)
            ' Each value loses -943704985 and -943716401 and is trimmed, and every -943697939 is
            ' turned into -943695562, so both opening forms are handled by one check.
            Dim infoF As String = subValues(j).Replace(StringDecoder.GetString(-943704985), String.Empty).Replace(StringDecoder.GetString(-943716401), String.Empty).Trim.Replace(StringDecoder.GetString(-943697939), StringDecoder.GetString(-943695562))
            If infoF.Contains(StringDecoder.GetString(-943695562)) Then
                ' When -943695562 sits at index 3 or later, the first entry takes the text before
                ' it minus one character. For example, a mark at index 6 gives Substring(0, 5).
                If (infoF.IndexOf(StringDecoder.GetString(-943695562)) - 1) > 1 Then
                    lstclew(lstclew.Length - 1) = infoF.Substring(0, infoF.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                ElseIf infoF.Contains(StringDecoder.GetString(-943695538)) Then
                    ' The -943695538 must come after the -943695562, or Substring gets a negative
                    ' length and throws.
                    lstclew(lstclew.Length - 1) = infoF.Substring(infoF.IndexOf(StringDecoder.GetString(-943695562)) + 1, infoF.IndexOf(StringDecoder.GetString(-943695538)) - infoF.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                Else
                    lstclew(lstclew.Length - 1) = infoF.Substring(infoF.IndexOf(StringDecoder.GetString(-943695562)) + 1)
                End If
                ' The second entry always takes the text inside the marks when both are present,
                ' or the text after the opening mark.
                If infoF.Contains(StringDecoder.GetString(-943695562)) And infoF.Contains(StringDecoder.GetString(-943695538)) Then
                    lstvisu(lstvisu.Length - 1) = infoF.Substring(infoF.IndexOf(StringDecoder.GetString(-943695562)) + 1, infoF.IndexOf(StringDecoder.GetString(-943695538)) - infoF.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                ElseIf infoF.Contains(StringDecoder.GetString(-943695562)) Then
                    lstvisu(lstvisu.Length - 1) = infoF.Substring(infoF.IndexOf(StringDecoder.GetString(-943695562)) + 1)
                Else
                    lstvisu(lstvisu.Length - 1) = infoF
                End If
            Else
                ' A value with no -943695562 goes unchanged into both arrays.
                lstclew(lstclew.Length - 1) = infoF
                lstvisu(lstvisu.Length - 1) = infoF
            End If
        Next
    End Sub
    ''' <summary>
    ''' Holds what a part header pass learns for the next body pass of the same part id.
    ''' ParseMessage keeps these objects in a Collection keyed by PartId.
    ''' </summary>
    Private NotInheritable Class MimePart
        Friend PartId As String = String.Empty
        Friend ContentType As String = String.Empty
        Friend FileName As String = String.Empty
        Friend IsProcessed As Boolean = False
        ''' <summary>
        ''' The defaults match the message-level fallbacks for charset and transfer encoding, so a
        ''' part without its own parameters decodes like the message itself.
        ''' </summary>
        Friend Charset As String = StringDecoder.GetString(-943502384)
        Friend TransferEncoding As String = StringDecoder.GetString(-943502365)
        Friend Sub New(ByVal identificador As String)
            PartId = identificador
        End Sub
    End Class
End Module
