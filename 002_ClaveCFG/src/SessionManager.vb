Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports DrataLor.Estructuras
Imports DrataLor

Module SessionManager

#Region "Variables de Ambiente"

    Private reservedFlag As Boolean = False

    Friend ShowWelcome As Boolean = True
    Friend EnableAudit As Boolean = True
    Friend AllowExport As Boolean = True
    Friend UseCache As Boolean = True
    Friend CheckLicense As Boolean = True
    Friend FeatureFlags() As Boolean = {True, True, True, True}

    Friend ValidityDays As Integer = 0
    Friend MaxConnections As Integer = 0
    Friend GracePeriod As Integer = 0
    Private keyText As String
    Private reservedValue1 As Integer
    Private reservedValue2 As Integer
#End Region

#Region "Variables Públicas"

    Friend LicenseKey As String
    Friend LicenseSeed As Long
    Friend LicenseLevel As Byte
    Friend CurrentUser As celUsuario
    Friend Permissions As Collection
#End Region

#Region "Validaciones"

    Friend Function LoadUser(ByVal userId As Long) As Boolean
        FormManager.Connection.HoraServidor()

        CurrentUser.Reinicar()

        If Not FormManager.Connection.ComprobarConexionDuplicada(userId, False, False) Then
            Return False
        End If

        CurrentUser.ID = userId
        CurrentUser.NombreEmpresaLicencia = FormManager.Connection.NombreEmpresaLicencia

        Using dtUsuario As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599199) & userId, True)
            With dtUsuario.Rows(0)
                CurrentUser.Nombre = DecodeText(CStr(.Item(StringResolver.Decode(-2072623971))))
                CurrentUser.Administrador = CByte(IIf(CByte(.Item(StringResolver.Decode(-2072623977))) = 2, 1, 0))
                If CurrentUser.Administrador = 1 Then
                    CurrentUser.Nombre = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072640310), 0)
                End If
            End With
        End Using

        Using dtPerfil As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599106) & userId & StringResolver.Decode(-2072618137), True)
            For Each drPerfil As DataRow In dtPerfil.Rows
                CurrentUser.IndicePersonal(drPerfil(StringResolver.Decode(-2072622661))) = drPerfil(StringResolver.Decode(-2072614484))
            Next
        End Using

        Using dtGrupos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599158) & userId, True)
            For Each drGrupo As DataRow In dtGrupos.Rows
                CurrentUser.AgregarGrupoTrabajo(drGrupo(StringResolver.Decode(-2072623281)))
            Next
        End Using

        If Permissions IsNot Nothing Then Permissions.Clear()

        Permissions = New Collection

        Using dtPermiso As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599070) & CurrentUser.ID, True)
            Dim drPermiso As DataRow
            Dim oPermiso As celPermiso

            For Each drPermiso In dtPermiso.Rows
                If Permissions.Contains(CStr(drPermiso(StringResolver.Decode(-2072614497))) & StringResolver.Decode(-2072616817) & CStr(drPermiso(StringResolver.Decode(-2072623281)))) = False Then
                    oPermiso = New celPermiso

                    With oPermiso
                        .Llave = CStr(drPermiso(StringResolver.Decode(-2072614497))) & StringResolver.Decode(-2072616817) & CStr(drPermiso(StringResolver.Decode(-2072623281)))
                        .Permiso = CByte(drPermiso(StringResolver.Decode(-2072616119))) = 1
                    End With

                    Permissions.Add(oPermiso, oPermiso.Llave)
                Else
                    oPermiso = CType(Permissions(CStr(drPermiso(StringResolver.Decode(-2072614497))) & StringResolver.Decode(-2072616817) & CStr(drPermiso(StringResolver.Decode(-2072623281)))), celPermiso)

                    If oPermiso.Permiso = False Then
                        oPermiso.Permiso = CByte(drPermiso(StringResolver.Decode(-2072616119))) = 1
                    End If
                End If
            Next
        End Using

        If CurrentUser.Administrador = 0 Then
            Dim oInt As Byte = 0

            Using dtLogistica As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599459), True)
                For Each drLogistica As DataRow In dtLogistica.Rows
                    If HasPermission(StringResolver.Decode(-2072614582), drLogistica(StringResolver.Decode(-2072614484))) = True Then
                        oInt = 1
                    End If
                Next
            End Using

            If oInt = 0 Then
                MsgBox(StringResolver.Decode(-2072599370), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                Return False
            End If
        End If

        FormManager.Connection.AplicarUsuarioID(CurrentUser)

        FormManager.Connection.GuardarBitacora(dcTipoObjeto.Login, 0, 0, String.Empty, 0, grTipoBitacora.Login)

        Return True

    End Function

    Friend Function HasPermission(ByVal permissionKey As String, ByVal id As Long) As Boolean
        Dim oLlave As String = permissionKey & StringResolver.Decode(-2072616817) & id

        Return (Permissions.Contains(oLlave) = True AndAlso CType(Permissions(oLlave), celPermiso).Permiso = True)

    End Function

    Friend Function ValidateLicense() As Boolean
        Using dtSist As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072599297), True)
            If dtSist.Rows.Count = 0 Then
                MsgBox(StringResolver.Decode(-2072598722), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                Return False
            End If

            With dtSist.Rows(0)
                LicenseSeed = .Item(StringResolver.Decode(-2072623971))
                LicenseLevel = .Item(StringResolver.Decode(-2072621564))
                ValidityDays = .Item(StringResolver.Decode(-2072630114))
                MaxConnections = .Item(StringResolver.Decode(-2072588911))
                GracePeriod = .Item(StringResolver.Decode(-2072637304))

                If LicenseKey.Length > 0 And CStr(.Item(StringResolver.Decode(-2072614519))).Length > 0 And Command().ToLower().Contains(StringResolver.Decode(-2072639625)) Then
                    If Convert.ToBase64String(ScrambleBytes(Encoding.UTF8.GetBytes(LicenseKey), LicenseSeed)) <> CStr(.Item(StringResolver.Decode(-2072614519))) Then
                        MsgBox(StringResolver.Decode(-2072598764), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        Return False
                    End If
                End If
            End With
        End Using

        InitializeKey()

        Return True
    End Function

    Friend Function ScrambleBytes(ByVal sData As Byte(), ByVal seed As Long) As Byte()

        Dim acKey(254) As Byte
        Dim iPos As Byte

        Rnd(-1)

        Randomize(seed)

        For iPos = 0 To 254
            acKey(iPos) = Int(Rnd() * 254) + 1
        Next

        ' Encriptar
        For i As Integer = 0 To sData.Length - 1
            iPos = Int(Rnd() * 254)
            sData(i) = sData(i) Xor acKey(iPos)
        Next

        Return sData

    End Function

    Friend Function UnscrambleBytes(ByVal sData As Byte(), ByVal seed As Long) As Byte()

        Dim acKey(254) As Byte
        Dim iPos As Byte

        Rnd(-1)

        Randomize(seed)

        For iPos = 0 To 254
            acKey(iPos) = Int(Rnd() * 254) + 1
        Next

        ' Desencriptar
        For i As Integer = 0 To sData.Length - 1
            iPos = Int(Rnd() * 254)
            sData(i) = acKey(iPos) Xor sData(i)
        Next

        Return sData
    End Function

    Friend Sub InitializeKey()
        keyText = Hex(Val(Oct(LicenseSeed)))
    End Sub

    Friend Function DecodeText(ByVal text As String) As String
        Dim charCode, sourceIndex, keyIndex As Int32
        Dim result As String = String.Empty

        sourceIndex = text.Length - 1
        keyIndex = 0

        Do While sourceIndex >= 0
            charCode = Asc(text.Chars(sourceIndex))

            If charCode = 255 Then charCode = 32
            If charCode = 254 Then charCode = 0
            If charCode = 253 Then charCode = 92
            If charCode = 252 Then charCode = 39
            If charCode = 251 Then charCode = 180

            charCode = Asc(keyText.Chars(keyIndex)) Xor charCode

            If charCode > 0 And charCode <= 113 Then result &= StringResolver.Decode(-2072597783).Chars(charCode - 1)

            sourceIndex -= 1
            keyIndex += 1

            If keyIndex > keyText.Length - 1 Then keyIndex = 0

        Loop

        Return result

    End Function

    Friend Function EncodeText(ByVal text As String) As String
        Dim charCode, position As Integer
        Dim result As String = String.Empty

        Dim sourceIndex As Integer
        Dim keyIndex As Integer

        text = text.Replace(StringResolver.Decode(-2072616111), String.Empty)

        sourceIndex = 0
        keyIndex = 0

        While sourceIndex < text.Length
            position = 0

            While position = 0
                position = InStr(StringResolver.Decode(-2072597783), text.Chars(sourceIndex))
                If position = 0 Then text = text.Substring(0, sourceIndex) & Mid(text, sourceIndex + 2)
                If text.Length = 0 Or sourceIndex >= text.Length Then GoTo L0
            End While

            charCode = position Xor Asc(keyText.Chars(keyIndex))

            If charCode = 254 Then
                MsgBox(StringResolver.Decode(-2072598716))
                Stop
            End If

            If charCode = 253 Then
                MsgBox(StringResolver.Decode(-2072598716))
                Stop
            End If

            If charCode = 252 Then
                MsgBox(StringResolver.Decode(-2072598716))
                Stop
            End If

            If charCode = 32 Then charCode = 255
            If charCode = 0 Then charCode = 254
            If charCode = 92 Then charCode = 253
            If charCode = 39 Then charCode = 252
            If charCode = 180 Then charCode = 251

            result = Chr(charCode) & result

            sourceIndex += 1
            keyIndex += 1

            If keyIndex > keyText.Length - 1 Then keyIndex = 0
        End While

L0:
        Return result
    End Function

    Friend Function IsConnectionOk() As Boolean
        Return FormManager.Connection.TipoConexion <> DrataLor.enTipoConexion.Local OrElse True
    End Function

    Friend Function HashId(ByVal id As Long) As String

        Dim sha1Hash As SHA1CryptoServiceProvider

        sha1Hash = New SHA1CryptoServiceProvider

        sha1Hash.ComputeHash(Encoding.UTF8.GetBytes(Hex(Val(Oct(id)))))

        Return Convert.ToBase64String(sha1Hash.Hash)
    End Function

    Friend Function HashText(ByVal text As String) As String

        Dim sha1Hash As SHA1CryptoServiceProvider

        sha1Hash = New SHA1CryptoServiceProvider

        sha1Hash.ComputeHash(Encoding.UTF8.GetBytes(text))

        Return Convert.ToBase64String(sha1Hash.Hash)
    End Function

#End Region

#Region "Clase de Datos"

    Friend NotInheritable Class EncryptedStore : Implements IDisposable

        Private disposedValue As Boolean = False
        Private reservedText As String = String.Empty

        Private entries As String() = {}
        Private keyBytes As Byte() = {}
        Private ivBytes As Byte() = {}
        Private sourceKeyText As String = String.Empty

        Friend Sub New()
            SetDefaultKeys()
        End Sub

        Friend Sub SetKeySource(ByVal source As String)
            If source.Length = 0 Then
                SetDefaultKeys()
            Else
                sourceKeyText = source
                keyBytes = System.Text.Encoding.ASCII.GetBytes(EncodeKeyText(source))
                ivBytes = System.Text.Encoding.ASCII.GetBytes(EncodeKeyText(source))

                ReDim Preserve keyBytes(15)
                ReDim Preserve ivBytes(7)
            End If
        End Sub

        Private Sub SetDefaultKeys()
            keyBytes = System.Text.Encoding.ASCII.GetBytes(StringResolver.Decode(-2072597959))
            ivBytes = System.Text.Encoding.ASCII.GetBytes(StringResolver.Decode(-2072597970))
            sourceKeyText = Hex(Val(Oct(StringResolver.Decode(-2072597985))))
        End Sub

        Friend Function TryLoad(ByVal sData As Byte()) As Boolean
            Try
                Dim sDataB64 As Byte() = Convert.FromBase64String(Encoding.UTF8.GetString(sData))

                Dim TripleDES As New TripleDESCryptoServiceProvider

                TripleDES.Key = keyBytes
                TripleDES.IV = ivBytes

                ' Open a MemoryStream that you can use to read the data.
                Dim msDecrypt As New MemoryStream(sDataB64)

                ' Create a CryptoStream, pass it the MemoryStream to read,
                ' and indicate that we want to decrypt.
                Dim csDecrypt As New CryptoStream(msDecrypt, TripleDES.CreateDecryptor(), CryptoStreamMode.Read)

                ' Create a BinaryReader and read the decrypted data from
                ' the MemoryStream by using the CryptoStream.
                Dim brDecrypt As New BinaryReader(csDecrypt)

                Dim decrypted As Byte() = brDecrypt.ReadBytes(msDecrypt.Length)

                Dim oString As String() = Split(Encoding.UTF8.GetString(decrypted), StringResolver.Decode(-2072598004))

                Dim sha1Hash As SHA1CryptoServiceProvider

                sha1Hash = New SHA1CryptoServiceProvider

                sha1Hash.ComputeHash(Encoding.UTF8.GetBytes(oString(0)))

                If oString(1) <> Convert.ToBase64String(sha1Hash.Hash) Then
                    Return False
                End If

                ReDim entries(-1)

                entries = Split(DecodeKeyText(oString(0)), StringResolver.Decode(-2072598010))

                brDecrypt.Close()
                csDecrypt.Close()
                msDecrypt.Close()

                csDecrypt.Dispose()
                msDecrypt.Dispose()

            Catch
                Return False
            End Try

            Return True
        End Function

        Friend Function ToEncryptedBytes() As Byte()
            Dim parts(1) As String

            Dim sData As Byte()

            Dim sha1Hash As SHA1CryptoServiceProvider

            parts(0) = EncodeKeyText(Join(entries, StringResolver.Decode(-2072598010)))

            sha1Hash = New SHA1CryptoServiceProvider

            sha1Hash.ComputeHash(Encoding.UTF8.GetBytes(parts(0)))

            parts(1) = Convert.ToBase64String(sha1Hash.Hash)

            sData = Encoding.UTF8.GetBytes(Join(parts, StringResolver.Decode(-2072598004)))

            Dim TripleDES As New TripleDESCryptoServiceProvider

            TripleDES.Key = keyBytes
            TripleDES.IV = ivBytes

            ' Create a MemoryStream that will hold the encrypted data.
            Dim msEncrypt As New MemoryStream

            ' Create a CryptoStream that will be used to write the protected data
            ' to the MemoryStream.
            Dim csEncrypt As New CryptoStream(msEncrypt, TripleDES.CreateEncryptor(), CryptoStreamMode.Write)

            ' Create a BinaryWriter that will be used to write the protected data
            ' to the CryptoStream.
            Dim bwEncrypt As New BinaryWriter(csEncrypt)

            ' Using the BinaryWriter, write the protected data to the
            ' CryptoStream.  The protected data is written to the MemoryStream.
            bwEncrypt.Write(sData, 0, sData.Length)

            bwEncrypt.Close()
            csEncrypt.Close()

            Dim sDataB64 As Byte()

            ' Return the protected data in a byte array.
            sDataB64 = Encoding.UTF8.GetBytes(Convert.ToBase64String(msEncrypt.ToArray()))

            msEncrypt.Close()

            msEncrypt.Dispose()
            csEncrypt.Dispose()

            Return sDataB64

        End Function

        Friend Function GetValue(ByVal key As String, ByVal defaultValue As Object, ByVal id As Long) As Object
            Dim parts As String()

            For Each entry As String In entries
                parts = Split(entry, StringResolver.Decode(-2072639648))

                If parts(0) = key & StringResolver.Decode(-2072616817) & id Then
                    Select Case parts(1)
                        Case StringResolver.Decode(-2072597904)
                            Return parts(2)
                        Case StringResolver.Decode(-2072597905)
                            Return CLng(parts(2))
                        Case StringResolver.Decode(-2072597928)
                            Return CULng(parts(2))
                        Case StringResolver.Decode(-2072597932)
                            Return CDbl(parts(2))
                        Case StringResolver.Decode(-2072597949)
                            Return CDate(parts(2).Trim)
                        Case StringResolver.Decode(-2072597828)
                            Return CByte(parts(2))
                        Case StringResolver.Decode(-2072597847)
                            Return CInt(parts(2))
                        Case StringResolver.Decode(-2072597849)
                            Return CUInt(parts(2))
                        Case StringResolver.Decode(-2072597868)
                            Return CSng(parts(2))
                        Case StringResolver.Decode(-2072597928)
                            Return CULng(parts(2))
                        Case Else
                            Return parts(2)
                    End Select
                End If
            Next

            Return defaultValue
        End Function

        Friend Sub RemoveEntry(ByVal key As String, ByVal id As Long)
            Dim oldEntries As String() = entries

            ReDim entries(-1)

            Dim count As Integer = 0

            Dim oString As String()

            For n As Integer = 0 To oldEntries.Length - 1
                oString = Split(oldEntries(n), StringResolver.Decode(-2072639648))

                If oString(0) = key & StringResolver.Decode(-2072616817) & id Then
                    Continue For
                End If

                ReDim Preserve entries(count)
                entries(count) = oldEntries(n)
                count += 1
            Next
        End Sub

        Friend Sub SetValue(ByVal key As String, ByVal value As Object, ByVal id As Long)
            Dim oString As String()

            Dim iPos As Integer = 0
            Dim i As Integer

            For i = 0 To entries.Length - 1
                oString = Split(entries(i), StringResolver.Decode(-2072639648))
                If oString(0) = key & StringResolver.Decode(-2072616817) & id Then
                    iPos = i
                    Exit For
                End If
            Next i

            If i > entries.Length - 1 Then
                iPos = entries.Length
                ReDim Preserve entries(iPos)
            End If

            Dim vTemp(2) As String
            vTemp(0) = key & StringResolver.Decode(-2072616817) & id

            Select Case True
                Case TypeOf value Is String : vTemp(1) = StringResolver.Decode(-2072597904)
                Case TypeOf value Is Long : vTemp(1) = StringResolver.Decode(-2072597905)
                Case TypeOf value Is Double : vTemp(1) = StringResolver.Decode(-2072597932)
                Case TypeOf value Is Date : vTemp(1) = StringResolver.Decode(-2072597949)
                Case TypeOf value Is Byte : vTemp(1) = StringResolver.Decode(-2072597828)
                Case TypeOf value Is Integer : vTemp(1) = StringResolver.Decode(-2072597847)
                Case TypeOf value Is Single : vTemp(1) = StringResolver.Decode(-2072597868)
                Case TypeOf value Is UInteger : vTemp(1) = StringResolver.Decode(-2072597849)
                Case TypeOf value Is ULong : vTemp(1) = StringResolver.Decode(-2072597928)
                Case Else : MsgBox(StringResolver.Decode(-2072597885)) : Stop
            End Select

            vTemp(2) = value

            entries(iPos) = Join(vTemp, StringResolver.Decode(-2072639648))
        End Sub

        Private Function DecodeKeyText(ByVal text As String) As String

            Dim charCode, sourceIndex, keyIndex As Int32
            Dim result As String = String.Empty

            sourceIndex = text.Length - 1
            keyIndex = 0

            Do While sourceIndex >= 0
                charCode = Asc(text.Chars(sourceIndex))

                If charCode = 255 Then charCode = 32
                If charCode = 254 Then charCode = 0
                If charCode = 253 Then charCode = 92
                If charCode = 252 Then charCode = 39
                If charCode = 251 Then charCode = 180

                charCode = Asc(sourceKeyText.Chars(keyIndex)) Xor charCode

                If charCode > 0 And charCode <= 113 Then result &= StringResolver.Decode(-2072597783).Chars(charCode - 1)

                sourceIndex -= 1
                keyIndex += 1

                If keyIndex > sourceKeyText.Length - 1 Then keyIndex = 0

            Loop

            Return result
        End Function

        Private Function EncodeKeyText(ByVal text As String) As String
            Dim charCode, position As Integer
            Dim result As String = String.Empty

            Dim sourceIndex As Integer
            Dim keyIndex As Integer

            text = text.Replace(StringResolver.Decode(-2072616111), String.Empty)

            sourceIndex = 0
            keyIndex = 0

            While sourceIndex < text.Length
                position = 0

                While position = 0
                    position = InStr(StringResolver.Decode(-2072597783), text.Chars(sourceIndex))
                    If position = 0 Then text = text.Substring(0, sourceIndex) & Mid(text, sourceIndex + 2)
                    If text.Length = 0 Or sourceIndex >= text.Length Then GoTo L0
                End While

                charCode = position Xor Asc(sourceKeyText.Chars(keyIndex))

                If charCode = 254 Then
                    MsgBox(StringResolver.Decode(-2072599183))
                    Stop
                End If

                If charCode = 253 Then
                    MsgBox(StringResolver.Decode(-2072599183))
                    Stop
                End If

                If charCode = 252 Then
                    MsgBox(StringResolver.Decode(-2072599183))
                    Stop
                End If

                If charCode = 32 Then charCode = 255
                If charCode = 0 Then charCode = 254
                If charCode = 92 Then charCode = 253
                If charCode = 39 Then charCode = 252
                If charCode = 180 Then charCode = 251

                result = Chr(charCode) & result

                sourceIndex += 1
                keyIndex += 1

                If keyIndex > sourceKeyText.Length - 1 Then keyIndex = 0

            End While

L0:
            Return result
        End Function

        Friend Function GetKeys() As String()
            Dim n As Integer
            Dim keys(entries.Length - 1) As String

            For n = 0 To entries.Length - 1
                keys(n) = Split(entries(n), StringResolver.Decode(-2072639648))(0)
            Next

            Return keys
        End Function

#Region " IDisposable Support "

        Protected Sub MarkDisposed(ByVal disposing As Boolean)
            disposedValue = True
        End Sub

        Friend Sub Dispose() Implements IDisposable.Dispose
            MarkDisposed(True)
            System.GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

#End Region

End Module
