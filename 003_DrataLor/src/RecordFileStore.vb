''' <summary>
''' Stores named, typed values in a file of fixed 400-character records and also offers a reversible
''' text cipher keyed by Clave. WriteRecord builds each record as a 40-character key (name plus
''' index), a type tag and a 250-character value. It XOR-scrambles the record's bytes with a
''' generator seeded by the record number, then Base64-encodes the result. ReadRecord reverses those
''' steps while scanning records from the start. SetSeed must run before EncodeText or DecodeText,
''' since Clave is only assigned there.
''' </summary>
Friend NotInheritable Class RecordFileStore : Implements IDisposable

#Region " Objetos y Variables locales para control de la CLAVE "

    ''' <summary>
    ''' Key string for EncodeText and DecodeText, derived from Seed by SetSeed; its characters are
    ''' used in turn, wrapping at the end.
    ''' </summary>
    Private Clave As String
    Friend Seed As Long
    Private disposedValue As Boolean

#End Region

#Region " Metodos locales – Dar de Alta desde este Módulo las funciones que necesite la CLAVE "

    ''' <summary>
    ''' XORs each byte in place with a table entry picked by the seeded generator, so the same seed
    ''' always gives the same byte stream. Applying it twice with one seed restores the input.
    ''' </summary>
    Friend Function ScrambleBytes(ByVal msg As Byte(), ByVal lln As Long) As Byte()

        Dim table(254) As Byte
        Dim index As Byte
        Dim position As Integer

        ' Rnd(-1) followed by Randomize resets the generator, so the sequence depends only on lln
        ' and not on earlier calls.
        Rnd(-1)
        Randomize(lln)
        For index = 0 To 254
            ' Int(Rnd()*254)+1 lies in 1..254, so no table entry is zero and every XOR changes its
            ' byte.
            table(index) = CByte(Int(Rnd() * 254) + 1)
        Next index

        For position = 0 To msg.Length - 1
            ' Picks indexes 0..253 from the same continuing sequence, so the byte order must match
            ' between scrambling and unscrambling.
            index = CByte(Int(Rnd() * 254))
            msg(position) = msg(position) Xor table(index)
        Next position

        Return msg

    End Function

    ''' <summary>
    ''' Same generator steps as ScrambleBytes; because XOR is its own inverse, the same seed
    ''' restores the original bytes.
    ''' </summary>
    Friend Function UnscrambleBytes(ByVal msg As Byte(), ByVal lln As Long) As Byte()

        Dim table(254) As Byte
        Dim index As Byte
        Dim position As Integer

        Rnd(-1)
        Randomize(lln)
        For index = 0 To 254
            table(index) = CByte(Int(Rnd() * 254) + 1)
        Next index

        For position = 0 To msg.Length - 1
            index = CByte(Int(Rnd() * 254))
            msg(position) = table(index) Xor msg(position)
        Next position

        Return msg

    End Function

    Friend Sub SetSeed(ByVal value As Long)

        Seed = value
        ' The octal digits are read back as decimal, then shown in hex: Seed 100 gives Oct "144",
        ' Val 144, Hex "90".
        Clave = Hex(Val(Oct(Seed)))

    End Sub

    ''' <summary>
    ''' Walks the text from its last character to its first, so the output comes out reversed;
    ''' DecodeText prepends to restore the order.
    ''' </summary>
    Friend Function EncodeText(ByVal text As String) As String

        Dim code As Integer
        Dim position As Integer
        Dim keyIndex As Integer

        position = text.Length - 1
        keyIndex = 0

        Dim result As String = String.Empty
        Dim symbol As Integer

        Do While position >= 0

            code = Asc(text.Chars(position))

            ' Folds codes 251 to 255 onto other codes before the XOR; DecodeText maps them back.
            If code = 255 Then code = 32
            If code = 254 Then code = 0
            If code = 253 Then code = 92
            If code = 252 Then code = 39
            If code = 251 Then code = 180

            symbol = (Asc(Clave.Chars(keyIndex)) Xor code)

            ' Only symbols 1 to 113 produce output, indexing the 0-based alphabet string; other
            ' characters are dropped. With Clave "90", 'a' (97) Xor '9' (57) gives 88, which
            ' appends alphabet character 88.
            If symbol > 0 And symbol < 114 Then
                result = result + ResourceStringDecoder.GetString(1884976996)(symbol - 1)
            End If

            position -= 1
            keyIndex += 1

            If keyIndex > Clave.Length - 1 Then keyIndex = 0

        Loop

        EncodeText = result

    End Function

    ''' <summary>
    ''' Each encoded character's 1-based position in the alphabet is XORed with the key character,
    ''' which inverts EncodeText when the same Clave is used.
    ''' </summary>
    Friend Function DecodeText(ByVal text As String) As String

        Dim keyIndex As Integer
        Dim code As Integer
        Dim position As Integer

        keyIndex = 0
        position = 0

        Dim result As String = String.Empty
        Dim symbol As Integer

        Do While position < text.Length

            symbol = 0
            Do While symbol = 0
                symbol = InStr(ResourceStringDecoder.GetString(1884976996), text.Chars(position))
                If symbol = 0 Then
                    ' Removes the character at position: Mid is 1-based, so position+2 starts just
                    ' after it. For "aXb" at position 1, the result is "ab", and the same position
                    ' is tried again.
                    text = text.Substring(0, position) + Mid(text, position + 2)
                End If
                ' When characters are removed at the end of the text, the result built so far is
                ' returned.
                If text.Length = 0 Or position >= text.Length Then Return result
            Loop

            code = (symbol Xor Asc(Clave.Chars(keyIndex)))
            If code = 254 Then Stop
            If code = 253 Then Stop
            If code = 252 Then Stop
            If code = 32 Then code = 255
            If code = 0 Then code = 254
            If code = 92 Then code = 253
            If code = 39 Then code = 252
            If code = 180 Then code = 251
            result = Chr(code) + result

            position += 1
            keyIndex += 1
            If keyIndex > Clave.Length - 1 Then keyIndex = 0

        Loop

        DecodeText = result

    End Function

    ''' <summary>
    ''' Returns the stored value converted to the type named by its tag, or defValue when no record
    ''' has the key. A matching record with an unrecognised tag is also skipped.
    ''' </summary>
    Friend Function ReadRecord(ByVal name As String, ByVal index As Long, ByVal defValue As Object) As Object

        Dim typeName As String
        Dim record As String

        FileOpen(1, AppUtilities.ReportFolder + ResourceStringDecoder.GetString(1884976924), OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 400)

        Do While EOF(1) = False

            record = StrDup(400, ResourceStringDecoder.GetString(1884948380))
            FileGet(1, record, -1, True)
            ' After FileGet reads the next record, Seek gives the following record number, so
            ' Seek-1 is the number of the record just read. That is the seed WriteRecord scrambled
            ' it with.
            record = System.Text.Encoding.ASCII.GetString(UnscrambleBytes(System.Convert.FromBase64String(record.Trim), Seek(1) - 1))

            ' Keys are name followed by index, such as "Width" and 2 giving "Width2", in the first
            ' 40 characters.
            If record.Substring(0, 40).Trim = name + CStr(index) Then

                FileClose(1)
                ' The file is already closed here because every recognised tag returns at once.
                typeName = record.Substring(40, 10).Trim

                If typeName = ResourceStringDecoder.GetString(1884953851) Then
                    Return record.Substring(50).Trim
                ElseIf typeName = ResourceStringDecoder.GetString(1884953800) Then
                    Return CLng(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953811) Then
                    Return CULng(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953823) Then
                    Return CDbl(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953772) Then

                    Dim dateValue As Date

                    dateValue = CDate(record.Substring(50).Trim)
                    Return dateValue

                ElseIf typeName = ResourceStringDecoder.GetString(1884953783) Then
                    Return CByte(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953730) Then
                    Return CInt(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953744) Then
                    Return CUInt(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953759) Then
                    Return CSng(record.Substring(50).Trim)
                ElseIf typeName = ResourceStringDecoder.GetString(1884953811) Then
                    Return CULng(record.Substring(50).Trim)
                End If

            End If

        Loop

        FileClose(1)
        Return defValue

    End Function

    ''' <summary>
    ''' Overwrites the record whose key matches, or appends a new one.
    ''' </summary>
    Friend Sub WriteRecord(ByVal name As String, ByVal index As Long, ByVal value As Object)

        Dim position As Long
        Dim entry As String

        FileOpen(1, AppUtilities.ReportFolder + ResourceStringDecoder.GetString(1884976924), OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 400)

        ' Defaults to the slot after the last record: a 1200-byte file holds 3 records, so the
        ' default is record 4.
        position = CLng(LOF(1) / 400) + 1

        Dim record As String

        Do While EOF(1) = False

            record = StrDup(400, ResourceStringDecoder.GetString(1884948380))
            FileGet(1, record, -1, True)
            record = System.Text.Encoding.ASCII.GetString(UnscrambleBytes(System.Convert.FromBase64String(record.Trim), Seek(1) - 1))

            If record.Substring(0, 40).Trim = name + CStr(index) Then

                position = Seek(1) - 1
                Exit Do

            End If

        Loop

        ' The key is padded and cut to exactly 40 characters, matching ReadRecord's Substring(0,
        ' 40).
        entry = (name + CStr(index) + StrDup(40, ResourceStringDecoder.GetString(1884948380))).Substring(0, 40)

        ' ReadRecord expects the tag in characters 40 to 49; values of other types get no tag.
        If TypeOf (value) Is String Then
            entry = entry + ResourceStringDecoder.GetString(1884953708)
        ElseIf TypeOf (value) Is Int64 Then
            entry = entry + ResourceStringDecoder.GetString(1884953725)
        ElseIf TypeOf (value) Is Double Then
            entry = entry + ResourceStringDecoder.GetString(1884953678)
        ElseIf TypeOf (value) Is Date Then
            entry = entry + ResourceStringDecoder.GetString(1884953695)
        ElseIf TypeOf (value) Is Byte Then
            entry = entry + ResourceStringDecoder.GetString(1884953648)
        ElseIf TypeOf (value) Is Int32 Then
            entry = entry + ResourceStringDecoder.GetString(1884953601)
        ElseIf TypeOf (value) Is Single Then
            entry = entry + ResourceStringDecoder.GetString(1884953618)
        ElseIf TypeOf (value) Is UInt32 Then
            entry = entry + ResourceStringDecoder.GetString(1884954083)
        ElseIf TypeOf (value) Is UInt64 Then
            entry = entry + ResourceStringDecoder.GetString(1884954100)
        End If

        ' The value text is padded or cut to 250 characters, so longer values are truncated.
        entry = entry + ((CStr(value) + StrDup(250, ResourceStringDecoder.GetString(1884948380)))).Substring(0, 250)

        ' The record number is the scramble seed, so a record only decodes correctly in the slot
        ' where it was written.
        entry = (System.Convert.ToBase64String(ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(entry), position)) + StrDup(400, ResourceStringDecoder.GetString(1884948380))).Substring(0, 400)

        FilePut(1, entry, position, True)
        FileClose(1)

    End Sub

#End Region

#Region " To support IDisposable "

    Sub New()

        disposedValue = False

    End Sub

    ''' <summary>
    ''' Only records that disposal happened; no file is held open between calls, since each method
    ''' closes file number 1 before it returns.
    ''' </summary>
    Protected Sub OnDispose(ByVal disposing As Boolean)

        disposedValue = True

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        OnDispose(True)
        GC.SuppressFinalize(Me)

    End Sub

#End Region
End Class
