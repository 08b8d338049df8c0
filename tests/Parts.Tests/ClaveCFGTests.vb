Imports System.Text
Imports ClaveCFG
Imports Xunit

''' <summary>
''' ClaveCFG's own rules behind its login checks. Texts that the program keeps hidden come from
''' the StringResolver stand-in, which gives each id's own number.
''' </summary>
<Collection("ClaveCFG windows")>
Public Class ClaveCFGTests

    ''' <summary>
    ''' Password bytes are scrambled with the user id as seed: the same seed gives them back, another
    ''' seed does not.
    ''' </summary>
    <Fact>
    Public Sub ScrambleBytes_UnscrambleWithSameSeedOnly()
        Dim original As Byte() = Encoding.ASCII.GetBytes("clave-2024")
        Dim scrambled As Byte() = SessionManager.ScrambleBytes(CType(original.Clone(), Byte()), 4711)
        Assert.NotEqual(original, scrambled)
        Assert.Equal(original, SessionManager.UnscrambleBytes(CType(scrambled.Clone(), Byte()), 4711))
        Assert.NotEqual(original, SessionManager.UnscrambleBytes(CType(scrambled.Clone(), Byte()), 4712))
    End Sub

    ''' <summary>
    ''' Names are stored encoded with the key of the licence seed; decoding gives them back, and a
    ''' character outside the code's alphabet is dropped on encoding.
    ''' </summary>
    <Fact>
    Public Sub EncodeText_DecodesBackAndDropsUnknownCharacters()
        SessionManager.LicenseSeed = 2072
        SessionManager.InitializeKey()
        Dim alphabet As String = StringResolver.Decode(-2072597783)
        Dim text As String = alphabet.Substring(1, 4)
        Dim encoded As String = SessionManager.EncodeText(text)
        Assert.NotEqual(text, encoded)
        Assert.Equal(text, SessionManager.DecodeText(encoded))
        Assert.Equal(text, SessionManager.DecodeText(SessionManager.EncodeText(text.Insert(2, "x"))))
    End Sub

    ''' <summary>
    ''' A silent-login line is the Base64 of the scrambled fields (seed 12345678) joined by the
    ''' separator: user, password, database and server come back in order.
    ''' </summary>
    <Fact>
    Public Sub ParseLoginLine_GivesTheFieldsOfAnEncodedLine()
        Dim separator As String = StringResolver.Decode(-2072639648)
        Dim fields As String() = {"ana", "secreto", "base1", "servidor"}
        Dim line As String = Convert.ToBase64String(SessionManager.ScrambleBytes(Encoding.UTF8.GetBytes(String.Join(separator, fields)), 12345678))
        Assert.Equal(fields, frmEntrada.ParseLoginLine(line))
    End Sub

    ''' <summary>
    ''' The update list travels packed (each field behind its six-digit length) and transformed;
    ''' unpacking gives the same fields back.
    ''' </summary>
    <Fact>
    Public Sub PackOrUnpackFields_RoundTrip()
        Using page As New ClientUpdateForm
            Dim fields As String() = {"CLAVECFG.EXE", "2024-05-01", "ClaveFLT"}
            Dim packed As String = page.PackOrUnpackFields(fields, String.Empty, True)
            Dim unpacked As String() = Nothing
            page.PackOrUnpackFields(unpacked, packed, False)
            Assert.Equal(fields, unpacked)
        End Using
    End Sub

    ''' <summary>
    ''' A name of FormManager's table opens its record window (a sector opens the activity window);
    ''' a name outside the table opens none.
    ''' </summary>
    <Fact>
    Public Sub NewFormFor_ChoosesTheWindowOfTheName()
        Using moneda As frmDatos = FormManager.NewFormFor(ClaveCFG.My.Resources.Resources.TXT_MONEDA), sector As frmDatos = FormManager.NewFormFor(ClaveCFG.My.Resources.Resources.TXT_SECTOR)
            Assert.IsType(Of frmMoneda)(moneda)
            Assert.IsType(Of frmActividad)(sector)
        End Using
        Assert.Null(FormManager.NewFormFor("ITEMCT"))
    End Sub

End Class

''' <summary>ClaveCFG's tests create its windows, so they run alone, after the parallel tests.</summary>
<CollectionDefinition("ClaveCFG windows", DisableParallelization:=True)>
Public Class ClaveCFGWindowsCollection
End Class
