' Handles the results that numbered commands return to the attachment panel. Each result carries
' its selections in a one-based Collection whose items are celValores. Depending on the command
' id, the panel records the chosen company, appends a reference row built from up to six decoded
' field values, schedules delayed work through tmrRetardo and the shared fields _pendingCount and
' _currentItemId, pastes stored rich text into the message editor, or loads stored attachments
' from the database into lvwAdjuntos. Command 9 reads _currentItemId, and only command 8 sets it
' here, so command 8 must run first. Every command that finishes without an early exit ends by
' raising the result-state event with True.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

    ' **************************************************************************************************
    ' ProcessCommand
    ' **************************************************************************************************
    Private Sub ProcessCommand(ByVal sourceId As Long, ByVal commandId As Integer, ByVal values As Collection, ByRef handled As Boolean)
        ' The shown body never reads sourceId and never sets handled. Only commandId chooses the
        ' branch, and an unmatched id falls into Case Else and still reaches the closing event.
        Select Case commandId
            Case 1
                ' Each branch returns at once when the Collection is empty. An early return also
                ' skips the closing event, so listeners get no notification for an empty result.
                If values.Count = 0 Then Exit Sub

                ' A VB Collection is one-based, so values(1) is the first selection and the only
                ' one this command uses.
                Dim celEmpresa As celValores = values(1)

                ' The Tag is updated before OnCompanyChanged is called, so the control already
                ' holds the new index while that method runs.
                txtEmpresa.Tag = celEmpresa.Indice
                OnCompanyChanged(celEmpresa.Indice)

                ' The same index is written through AppGlobals.WriteKeyValue under a fixed key,
                ' after the change handler has returned.
                AppGlobals.WriteKeyValue(StringDecoder.GetString(-943437516), celEmpresa.Indice)
            Case 2
                If values.Count = 0 Then Exit Sub

                Dim celReferencia As celValores = values(1)

                Dim strTextoRef As String = String.Empty
                ' Fetches the field definitions for the chosen reference by appending its Indice
                ' to a fixed query. Only the first row returned is read. With no rows, strTextoRef
                ' stays empty and the message below is shown.
                Using dtCampos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943441558), celReferencia.Indice), True)
                    If dtCampos.Rows.Count > 0 Then
                        Dim drCampos As DataRow = dtCampos.Rows(0)

                        ' Six numbered column pairs are checked, and the type column and value
                        ' column of a pair share the suffix s. A slot contributes only when its
                        ' type is tvTipoCampo.Referencia and its value is non-empty. Each value
                        ' goes through LicenseManager.DecodeCipherText, and a separator is placed
                        ' before every piece except the first. For example, if slots 2 and 5
                        ' qualify, the result is piece2, separator, piece5.
                        For s As Integer = 1 To 6
                            If CType(drCampos(String.Concat(StringDecoder.GetString(-943698700), s)), tvTipoCampo) = tvTipoCampo.Referencia And CStr(drCampos(String.Concat(StringDecoder.GetString(-943698161), s))).Length > 0 Then
                                If strTextoRef.Length > 0 Then strTextoRef = String.Concat(strTextoRef, StringDecoder.GetString(-943678449))
                                strTextoRef = String.Concat(strTextoRef, LicenseManager.DecodeCipherText(CStr(drCampos(String.Concat(StringDecoder.GetString(-943698161), s)))))
                            End If
                        Next s
                        drCampos = Nothing
                    End If
                End Using

                ' When no slot qualifies, no row is added. The user gets an information message
                ' built from the language resources, and the method returns without raising the
                ' closing event.
                If strTextoRef.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
                End If

                ' The new row keeps the reference Indice in Tag and shows ColN(2) as its text. The
                ' joined field text goes both into the second column and into the tooltip.
                Dim lviReferencia As New ListViewItem
                With lviReferencia
                    .Tag = celReferencia.Indice
                    .Text = celReferencia.ColN(2)
                    .SubItems.Add(strTextoRef)
                    .ToolTipText = strTextoRef

                    Me.lvwReferencias.Items.Add(lviReferencia)
                End With
                lviReferencia = Nothing
            Case 3
                If values.Count = 0 Then Exit Sub

                Dim celSeleccion As celValores = values(1)

                ' The pending value is the selection's Indice plus 100, so Indice 3 gives 103,
                ' while command 8 stores a fixed 10. For non-negative Indice values the two never
                ' coincide.
                Me._pendingCount = celSeleccion.Indice + 100
                ' Calling Stop and then Start restarts the timer's countdown. Because
                ' _pendingCount is overwritten each time, a quick series of selections leaves only
                ' the latest value when the timer finally fires.
                Me.tmrRetardo.Stop()
                Me.tmrRetardo.Start()
            Case 5
                If values.Count = 0 Then Exit Sub

                Dim celContenido As celValores = values(1)

                ' Lists the attachments for the selected content, keyed by ColN(4) and ColN(3)
                ' converted to Long. Each attachment row then drives a second query for its stored
                ' parts, which is identified by two of that row's own columns.
                Using dtAdjuntos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943437736), CLng(celContenido.ColN(4)), StringDecoder.GetString(-943673177), CLng(celContenido.ColN(3)), StringDecoder.GetString(-943670190)), True)
                    ' intParte is declared outside the attachment loop and advances only in the
                    ' non-image branch, so numbering continues across attachments. A first
                    ' two-part file gets parts 1 and 2, and a following three-part file gets 3, 4
                    ' and 5.
                    Dim intParte As Integer = 1
                    For Each drAdjunto As DataRow In dtAdjuntos.Rows
                        Using dtPartes As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943694094), drAdjunto(StringDecoder.GetString(-943714845)), StringDecoder.GetString(-943695675), CLng(drAdjunto(StringDecoder.GetString(-943717056))), StringDecoder.GetString(-943708855)), True)
                            ' An image attachment is rebuilt into one byte array by writing every
                            ' part, in the order the query returns them, into a MemoryStream. Any
                            ' other content type produces one list item per part instead.
                            If CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido) = grTipoContenido.Imagen Then
                                Dim msContenido As New System.IO.MemoryStream
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim bytParte As Byte() = CType(drParte(StringDecoder.GetString(-943717029)), Byte())
                                    msContenido.Write(bytParte, 0, bytParte.Length)
                                Next drParte

                                ' The display name is a fixed prefix followed by the attachment
                                ' row's name column.
                                Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), drAdjunto(StringDecoder.GetString(-943714849)))
                                Dim i As Integer = 1

                                Dim strCandidato As String = strNombre
                                ' Names also serve as ListView item keys, so a clash is resolved
                                ' by appending a separator and a counter that starts at 1. The
                                ' candidate is always built from the base name, not from the
                                ' previous candidate. With X and X<separator>1 already listed, the
                                ' new item becomes X<separator>2.
                                Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                    strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                    i += 1
                                Loop
                                strNombre = strCandidato

                                ' The attachment is created from the merged bytes and the row's
                                ' content type, with an empty final argument.
                                Dim adjunto As New celArchivoAdjunto(strNombre, msContenido.ToArray, CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                Dim lviAdjunto As New ListViewItem
                                lviAdjunto.Text = strNombre
                                ' The size column divides the byte count by 1024 before
                                ' formatting, so 3072 bytes yields 3 followed by a fixed suffix.
                                ' In VB, / is floating-point division, so 1536 bytes reaches the
                                ' format string as 1.5.
                                lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                ' The celArchivoAdjunto object rides on the size sub-item's Tag.
                                ' Name is set to the same unique string, so later ContainsKey
                                ' checks see this item.
                                lviAdjunto.SubItems(1).Tag = adjunto
                                lviAdjunto.Name = strNombre
                                Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                ' The stream is released only after ToArray has copied its
                                ' contents into the attachment.
                                msContenido.Close()
                                msContenido.Dispose()
                                msContenido = Nothing
                            Else
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), drAdjunto(StringDecoder.GetString(-943714849)))
                                    ' A part number is appended only when the attachment has more
                                    ' than one part, so a single-part file keeps its plain name.
                                    If dtPartes.Rows.Count > 1 Then strNombre = String.Concat(strNombre, StringDecoder.GetString(-943694319), intParte)

                                    Dim i As Integer = 1
                                    Dim strCandidato As String = strNombre
                                    Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                        strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                        i += 1
                                    Loop
                                    strNombre = strCandidato

                                    ' Each part's bytes become a separate attachment that carries
                                    ' the parent row's content type.
                                    Dim adjunto As New celArchivoAdjunto(strNombre, CType(drParte(StringDecoder.GetString(-943717029)), Byte()), CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                    Dim lviAdjunto As New ListViewItem
                                    lviAdjunto.Text = strNombre
                                    lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                    lviAdjunto.SubItems(1).Tag = adjunto
                                    lviAdjunto.Name = strNombre
                                    Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                    intParte += 1
                                Next drParte
                            End If
                        End Using
                    Next drAdjunto
                End Using
            Case 6
                If values.Count = 0 Then Exit Sub

                Dim celDocumento As celValores = values(1)

                ' Follows the same loading flow as command 5, but the attachment query combines
                ' the document's Indice, the panel's ParentId and a fixed 15.
                Using dtAdjuntos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943437657), celDocumento.Indice, StringDecoder.GetString(-943703643), Me.ParentId, StringDecoder.GetString(-943673177), 15, StringDecoder.GetString(-943670190)), True)
                    Dim intParte As Integer = 1
                    For Each drAdjunto As DataRow In dtAdjuntos.Rows
                        Using dtPartes As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943694094), drAdjunto(StringDecoder.GetString(-943714845)), StringDecoder.GetString(-943695675), CLng(drAdjunto(StringDecoder.GetString(-943717056))), StringDecoder.GetString(-943708855)), True)
                            If CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido) = grTipoContenido.Imagen Then
                                Dim msContenido As New System.IO.MemoryStream
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim bytParte As Byte() = CType(drParte(StringDecoder.GetString(-943717029)), Byte())
                                    msContenido.Write(bytParte, 0, bytParte.Length)
                                Next drParte

                                ' Every item here is named from the document's ColN(1) rather than
                                ' from the attachment row. Several attachments of one document
                                ' therefore share a base name and are told apart only by the
                                ' collision counter.
                                Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), celDocumento.ColN(1))
                                Dim i As Integer = 1

                                Dim strCandidato As String = strNombre
                                Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                    strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                    i += 1
                                Loop
                                strNombre = strCandidato

                                Dim adjunto As New celArchivoAdjunto(strNombre, msContenido.ToArray, CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                Dim lviAdjunto As New ListViewItem
                                lviAdjunto.Text = strNombre
                                lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                lviAdjunto.SubItems(1).Tag = adjunto
                                lviAdjunto.Name = strNombre
                                Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                msContenido.Close()
                                msContenido.Dispose()
                                msContenido = Nothing
                            Else
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), celDocumento.ColN(1))
                                    ' With a multi-part file, the part suffix is added before the
                                    ' collision check, so the counter only comes into play if that
                                    ' numbered name already exists.
                                    If dtPartes.Rows.Count > 1 Then strNombre = String.Concat(strNombre, StringDecoder.GetString(-943694319), intParte)

                                    Dim i As Integer = 1
                                    Dim strCandidato As String = strNombre
                                    Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                        strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                        i += 1
                                    Loop
                                    strNombre = strCandidato

                                    Dim adjunto As New celArchivoAdjunto(strNombre, CType(drParte(StringDecoder.GetString(-943717029)), Byte()), CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                    Dim lviAdjunto As New ListViewItem
                                    lviAdjunto.Text = strNombre
                                    lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                    lviAdjunto.SubItems(1).Tag = adjunto
                                    lviAdjunto.Name = strNombre
                                    Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                    intParte += 1
                                Next drParte

                            End If
                        End Using
                    Next drAdjunto
                End Using

            Case 7
                If values.Count = 0 Then Exit Sub

                Dim celTexto As celValores = values(1)

                ' Loads the stored text for the selected Indice and reads the first row. The RTF
                ' bytes are then moved into the message editor by way of a temporary ocxHTML
                ' control.
                Using dtTexto As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943698747), celTexto.Indice), True)
                    Dim drTexto As DataRow = dtTexto.Rows(0)

                    ' The Using block disposes the temporary control once the paste has been
                    ' issued.
                    Using ocxT As New ocxHTML
                        Try
                            ' Clearing the clipboard can throw while another process holds it. The
                            ' exception is swallowed so the transfer still goes ahead.
                            Clipboard.Clear()
                        Catch
                        End Try

                        ' The steps run in a fixed order: the hidden control is loaded as an
                        ' editor, filled with the RTF bytes, and its content is copied. Only then
                        ' does the message editor paste as HTML, so the paste depends on the copy
                        ' having already happened.
                        ocxT.Cargar(dcTipoObjeto.Editor)
                        ocxT.ContenidoBin(dcTipoContenido.RTF) = CType(drTexto(StringDecoder.GetString(-943716409)), Byte())
                        ocxT.CopiarContenido()
                        Me.GetMessageEditor().PegarContenido(dcTipoContenido.HTML)
                    End Using
                    drTexto = Nothing
                End Using
            Case 8
                If values.Count = 0 Then Exit Sub

                Dim celElemento As celValores = values(1)

                ' _currentItemId is stored for command 9, which builds its attachment query from
                ' it.
                Me._currentItemId = celElemento.Indice

                ' A fixed pending value of 10, unlike command 3's Indice plus 100. The same
                ' Stop/Start restart then applies.
                Me._pendingCount = 10
                Me.tmrRetardo.Stop()
                Me.tmrRetardo.Start()
            Case 9
                If values.Count = 0 Then Exit Sub

                ' Unlike the other loaders, command 9 walks every selected value, not just the
                ' first. Each value gets its own query combining _currentItemId, the value's
                ' Indice and a fixed 1.
                For Each celValor As celValores In values
                    Using dtAdjuntos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943437581), Me._currentItemId, StringDecoder.GetString(-943691163), celValor.Indice, StringDecoder.GetString(-943630670), 1, StringDecoder.GetString(-943436895)), True)
                        ' intParte restarts at 1 for each selected value but keeps counting across
                        ' that value's attachments.
                        Dim intParte As Integer = 1
                        For Each drAdjunto As DataRow In dtAdjuntos.Rows
                            Using dtPartes As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943694094), drAdjunto(StringDecoder.GetString(-943714845)), StringDecoder.GetString(-943695675), CLng(drAdjunto(StringDecoder.GetString(-943717056))), StringDecoder.GetString(-943708855)), True)
                                If CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido) = grTipoContenido.Imagen Then
                                    Dim msContenido As New System.IO.MemoryStream
                                    For Each drParte As DataRow In dtPartes.Rows
                                        Dim bytParte As Byte() = CType(drParte(StringDecoder.GetString(-943717029)), Byte())
                                        msContenido.Write(bytParte, 0, bytParte.Length)
                                    Next drParte

                                    ' Names join ColN(2) of the selected value with a column of
                                    ' the attachment row, using the same separator that the
                                    ' collision counter appends. A generated name can therefore
                                    ' look like a collision suffix.
                                    Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), celValor.ColN(2), StringDecoder.GetString(-943716936), drAdjunto(StringDecoder.GetString(-943626180)))
                                    Dim i As Integer = 1

                                    Dim strCandidato As String = strNombre
                                    Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                        strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                        i += 1
                                    Loop
                                    strNombre = strCandidato

                                    Dim adjunto As New celArchivoAdjunto(strNombre, msContenido.ToArray, CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                    Dim lviAdjunto As New ListViewItem
                                    lviAdjunto.Text = strNombre
                                    lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                    lviAdjunto.SubItems(1).Tag = adjunto
                                    lviAdjunto.Name = strNombre
                                    Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                    msContenido.Close()
                                    msContenido.Dispose()
                                    msContenido = Nothing
                                Else
                                    ' Each part becomes its own item, numbered only when the
                                    ' attachment has more than one part.
                                    For Each drParte As DataRow In dtPartes.Rows
                                        Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), celValor.ColN(2), StringDecoder.GetString(-943716936), drAdjunto(StringDecoder.GetString(-943626180)))
                                        If dtPartes.Rows.Count > 1 Then strNombre = String.Concat(strNombre, StringDecoder.GetString(-943694319), intParte)

                                        Dim i As Integer = 1
                                        Dim strCandidato As String = strNombre
                                        Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                            strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                            i += 1
                                        Loop
                                        strNombre = strCandidato

                                        Dim adjunto As New celArchivoAdjunto(strNombre, CType(drParte(StringDecoder.GetString(-943717029)), Byte()), CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                        Dim lviAdjunto As New ListViewItem
                                        ' Text is taken from adjunto.Nombre, while Name uses
                                        ' strNombre, the string passed to the constructor.
                                        lviAdjunto.Text = adjunto.Nombre
                                        lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                        lviAdjunto.SubItems(1).Tag = adjunto
                                        lviAdjunto.Name = strNombre
                                        Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                        intParte += 1
                                    Next drParte
                                End If
                            End Using
                        Next drAdjunto
                    End Using
                Next celValor
            Case 11
                If values.Count = 0 Then Exit Sub

                Dim celRegistro As celValores = values(1)

                ' Follows the same flow as command 5, with the attachment query built from the
                ' record's Indice and a fixed 56. Names come from the attachment row, as in
                ' command 5.
                Using dtAdjuntos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943448889), celRegistro.Indice, StringDecoder.GetString(-943673177), 56, StringDecoder.GetString(-943670190)), True)
                    Dim intParte As Integer = 1
                    For Each drAdjunto As DataRow In dtAdjuntos.Rows
                        Using dtPartes As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943694094), drAdjunto(StringDecoder.GetString(-943714845)), StringDecoder.GetString(-943695675), CLng(drAdjunto(StringDecoder.GetString(-943717056))), StringDecoder.GetString(-943708855)), True)
                            ' Image parts are merged into a single item. Other types produce one
                            ' item per part, with the shared intParte numbering.
                            If CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido) = grTipoContenido.Imagen Then
                                Dim msContenido As New System.IO.MemoryStream
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim bytParte As Byte() = CType(drParte(StringDecoder.GetString(-943717029)), Byte())
                                    msContenido.Write(bytParte, 0, bytParte.Length)
                                Next drParte

                                Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), drAdjunto(StringDecoder.GetString(-943714849)))
                                Dim i As Integer = 1

                                Dim strCandidato As String = strNombre
                                Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                    strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                    i += 1
                                Loop
                                strNombre = strCandidato

                                Dim adjunto As New celArchivoAdjunto(strNombre, msContenido.ToArray, CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                Dim lviAdjunto As New ListViewItem
                                lviAdjunto.Text = strNombre
                                lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                lviAdjunto.SubItems(1).Tag = adjunto
                                lviAdjunto.Name = strNombre
                                Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                msContenido.Close()
                                msContenido.Dispose()
                                msContenido = Nothing
                            Else
                                For Each drParte As DataRow In dtPartes.Rows
                                    Dim strNombre As String = String.Concat(StringDecoder.GetString(-943695035), drAdjunto(StringDecoder.GetString(-943714849)))
                                    If dtPartes.Rows.Count > 1 Then strNombre = String.Concat(strNombre, StringDecoder.GetString(-943694319), intParte)

                                    Dim i As Integer = 1
                                    Dim strCandidato As String = strNombre
                                    Do While Me.lvwAdjuntos.Items.ContainsKey(strCandidato)
                                        strCandidato = String.Concat(strNombre, StringDecoder.GetString(-943716936), i)
                                        i += 1
                                    Loop
                                    strNombre = strCandidato

                                    Dim adjunto As New celArchivoAdjunto(strNombre, CType(drParte(StringDecoder.GetString(-943717029)), Byte()), CType(drAdjunto(StringDecoder.GetString(-943717850)), grTipoContenido), String.Empty)

                                    Dim lviAdjunto As New ListViewItem
                                    lviAdjunto.Text = strNombre
                                    lviAdjunto.SubItems.Add(String.Concat(Format(adjunto.Contenido.Length / 1024, StringDecoder.GetString(-943704599)), StringDecoder.GetString(-943437798)))
                                    lviAdjunto.SubItems(1).Tag = adjunto
                                    lviAdjunto.Name = strNombre
                                    Me.lvwAdjuntos.Items.Add(lviAdjunto)

                                    intParte += 1
                                Next drParte
                            End If
                        End Using
                    Next drAdjunto
                End Using

            ' An unmatched command id does nothing here but still reaches the event below.
            Case Else
        End Select

        ' Copying the event delegate into a local before the null check means the call cannot hit
        ' a null reference if a handler is removed between the check and the invoke. True is
        ' passed after every command that completes.
        Dim handler As CompanyLoadedEventHandler = Me.ResultViewStateEvent
        If handler IsNot Nothing Then handler.Invoke(True)
    End Sub

End Class
