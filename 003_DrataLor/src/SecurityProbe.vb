Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The library's key routines: the byte scramble, the text coding of stored names, the seed set by
''' clsConexion.Seguridad and the user of the session. The work is done by one shared RecordFileStore.
''' RecordFileStore names the two text directions the other way round (its DecodeText garbles and its
''' EncodeText restores), so EncodeText and DecodeText here call across.
''' </summary>
Friend Module SecurityProbe

    Friend CurrentUser As Estructuras.celUsuario
    Friend ScanFlag As Byte

    Private ReadOnly mStore As New RecordFileStore

    Friend Property Seed As Long
        Get
            Return mStore.Seed
        End Get
        Set(ByVal value As Long)
            mStore.Seed = value
        End Set
    End Property

    Friend Sub SetSeed(ByVal value As Long)
        mStore.SetSeed(value)
    End Sub

    Friend Function ScrambleBytes(ByVal msg As Byte(), ByVal lln As Long) As Byte()
        Return mStore.ScrambleBytes(msg, lln)
    End Function

    Friend Function UnscrambleBytes(ByVal msg As Byte(), ByVal lln As Long) As Byte()
        Return mStore.UnscrambleBytes(msg, lln)
    End Function

    Friend Function EncodeText(ByVal text As String) As String
        Return mStore.DecodeText(text)
    End Function

    Friend Function DecodeText(ByVal text As String) As String
        Return mStore.EncodeText(text)
    End Function

    ''' <summary>
    ''' Base64 SHA-1 of this machine's name (with Interna, of the machine and the Windows user), the
    ''' passphrase of the connection profile files.
    ''' </summary>
    Friend Function ComputeFingerprint(ByVal Interna As Boolean) As String
        Dim mOrigen As String = Environment.MachineName
        If Interna Then mOrigen &= Environment.UserName
        Using mHash As New SHA1CryptoServiceProvider
            Return Convert.ToBase64String(mHash.ComputeHash(Encoding.UTF8.GetBytes(mOrigen)))
        End Using
    End Function

    ''' <summary>
    ''' A connection profile: Base64 of TripleDES over the entries (key and id, Tab, value; one a line)
    ''' followed by a NUL and the Base64 SHA-1 of the entries. The key comes from the passphrase.
    ''' </summary>
    Friend NotInheritable Class EncryptedStore : Implements IDisposable

        Private mEntradas As String() = {}
        Private mClave As Byte() = {}
        Private mVector As Byte() = {}

        Friend Sub SetPassphrase(ByVal Frase As String)
            Using mHash As New SHA256Managed
                Dim mBytes As Byte() = mHash.ComputeHash(Encoding.UTF8.GetBytes(Frase))
                mClave = mBytes.Take(24).ToArray()
                mVector = mBytes.Skip(24).ToArray()
            End Using
        End Sub

        Friend Function TryLoad(ByVal sData As Byte()) As Boolean
            Try
                Dim mTexto As String
                Using TripleDES As New TripleDESCryptoServiceProvider With {.Key = mClave, .IV = mVector}
                    Using msDecrypt As New MemoryStream(Convert.FromBase64String(Encoding.UTF8.GetString(sData)))
                        Using csDecrypt As New CryptoStream(msDecrypt, TripleDES.CreateDecryptor(), CryptoStreamMode.Read)
                            Using srDecrypt As New StreamReader(csDecrypt, Encoding.UTF8)
                                mTexto = srDecrypt.ReadToEnd()
                            End Using
                        End Using
                    End Using
                End Using
                Dim oString As String() = Split(mTexto, vbNullChar)
                Using sha1Hash As New SHA1CryptoServiceProvider
                    If oString.Length <> 2 OrElse oString(1) <> Convert.ToBase64String(sha1Hash.ComputeHash(Encoding.UTF8.GetBytes(oString(0)))) Then Return False
                End Using
                mEntradas = Split(oString(0), vbLf)
            Catch
                Return False
            End Try
            Return True
        End Function

        Friend Function GetValue(ByVal key As String, ByVal defaultValue As Object, ByVal id As Long) As Object
            For Each mEntrada As String In mEntradas
                Dim parts As String() = Split(mEntrada, vbTab)
                If parts.Length = 2 AndAlso parts(0) = key & CStr(id) Then Return parts(1)
            Next
            Return defaultValue
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mEntradas = {}
        End Sub
    End Class

End Module
