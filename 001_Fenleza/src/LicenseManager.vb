Imports DrataLor
Imports DrataLor.Estructuras

Friend Module LicenseManager

    Friend LicenseOwner As String
    Friend CurrentUser As celUsuario
    Friend LicenseNumber As Long
    Friend LicenseEdition As Byte
#Region "Permisos"
    Friend Permissions As Collection
    Friend AllowReports As Boolean = True
    Friend AllowExports As Boolean = True
    Friend AllowImports As Boolean = True
    Friend AllowBackups As Boolean = True
    Friend AllowAudit As Boolean = True
    Friend ModuleEnabled As Boolean() = New Boolean() {True, True, True, True}
#End Region
#Region "Llave"
    Friend MaxUsers As Integer = 0
    Friend MaxWorkGroups As Integer = 0
    Friend MaxTerminals As Integer = 0
#End Region

    Private cipherKey As String
    Private connectionLimitType1 As Integer
    Private connectionLimitType2 As Integer

#Region "Usuario"
    Friend Function LoadUserSession(ByVal userId As Long) As Boolean
        Dim serverTime As DateTime = AppGlobals.Connection.HoraServidor
        CurrentUser.Reinicar()

        If AppGlobals.Connection.ComprobarConexionDuplicada(userId, True, False) = False Then Return False
        If HasAvailableConnections(serverTime) = False Then
            MsgBox(StringDecoder.GetString(-943495882), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        Else
            CurrentUser.ID = userId
            CurrentUser.NombreEmpresaLicencia = AppGlobals.Connection.NombreEmpresaLicencia
        End If

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943495789) & userId, True)

            With dt.Rows(0)
                CurrentUser.Nombre = DecodeCipherText(.Item(StringDecoder.GetString(-943717850)))
                CurrentUser.Administrador = 0
            End With

        End Using

        Using dtPersonal As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943495736) & userId & StringDecoder.GetString(-943660867), True)
            For Each dr As DataRow In dtPersonal.Rows
                CurrentUser.IndicePersonal(CLng(dr.Item(StringDecoder.GetString(-943716875)))) = CLng(dr.Item(StringDecoder.GetString(-943717056)))
            Next
        End Using


        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943495708) & userId, True)
            For Each dr As DataRow In dt.Rows
                CurrentUser.AgregarGrupoTrabajo(CLng(dr.Item(StringDecoder.GetString(-943717296))))
            Next
        End Using

        If Permissions IsNot Nothing Then Permissions.Clear()
        Permissions = New Collection

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943496164) & CurrentUser.ID, True)
            Dim prm As celPermiso
            For Each r As DataRow In dt.Rows
                If Permissions.Contains(r.Item(StringDecoder.GetString(-943717029)) & StringDecoder.GetString(-943716936) & r.Item(StringDecoder.GetString(-943717296))) = False Then
                    prm = New celPermiso
                    prm.Llave = r.Item(StringDecoder.GetString(-943717029)) & StringDecoder.GetString(-943716936) & r.Item(StringDecoder.GetString(-943717296))
                    prm.Permiso = CByte(r.Item(StringDecoder.GetString(-943716409))) = 1
                    Permissions.Add(prm, prm.Llave)
                Else
                    prm = Permissions.Item(r.Item(StringDecoder.GetString(-943717029)) & StringDecoder.GetString(-943716936) & r.Item(StringDecoder.GetString(-943717296)))
                    If prm.Permiso = False Then prm.Permiso = CByte(r.Item(StringDecoder.GetString(-943716409))) = 1
                End If
            Next
        End Using

        AppGlobals.Connection.AplicarUsuarioID(CurrentUser)
        AppGlobals.Connection.GuardarBitacora(CType(1001, dcTipoObjeto), 0, 0, String.Empty, 0, CType(1, grTipoBitacora))

        Return True

    End Function
    Private Function HasAvailableConnections(ByVal serverTime As DateTime) As Boolean
        If AppGlobals.Connection.ServidorImplementacion Then Return True
        If AppGlobals.Connection.TipoConexion = 0 Then Return True
        If AppGlobals.DefaultTitle <> StringDecoder.GetString(-943671248) Then Return True
        Dim zeroCount As Integer = 0, otherCount As Integer = 0
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943496041) & AppGlobals.Connection.TipoConexion & StringDecoder.GetString(-943593049), True)
            For Each dr As DataRow In dt.Rows
                Dim lastSeen As DateTime = dr.Item(StringDecoder.GetString(-943717029))
                If DateDiff(DateInterval.Second, lastSeen, serverTime) < 30 And DateDiff(DateInterval.Second, lastSeen, serverTime) > -30 Then
                    If CLng(dr.Item(StringDecoder.GetString(-943717296))) = 0 Then
                        zeroCount += 1
                    Else
                        otherCount += 1
                    End If
                End If
            Next
        End Using
        Select Case AppGlobals.Connection.TipoConexion
            Case 1
                If zeroCount >= connectionLimitType1 Or otherCount >= connectionLimitType1 Then Return False
            Case 2
                If zeroCount >= connectionLimitType2 Or otherCount >= connectionLimitType2 Then Return False
        End Select

        Return True

    End Function
    Friend Function HasPermission(ByVal permissionName As String, ByVal groupId As Long) As Boolean
        Dim permissionKey As String = permissionName & StringDecoder.GetString(-943716936) & groupId

        Return Permissions.Contains(permissionKey) AndAlso CType(Permissions.Item(permissionKey), celPermiso).Permiso

    End Function
#End Region
#Region "Cifrado"
    Friend Function ValidateLicense() As Boolean
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943495998), True)
            If dt.Rows.Count = 0 Then
                MsgBox(StringDecoder.GetString(-943495419), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return False
            End If
            With dt.Rows(0)
                LicenseNumber = .Item(StringDecoder.GetString(-943717850))
                LicenseEdition = .Item(StringDecoder.GetString(-943715989))
                MaxUsers = .Item(StringDecoder.GetString(-943717442))
                MaxWorkGroups = .Item(StringDecoder.GetString(-943714819))
                MaxTerminals = .Item(StringDecoder.GetString(-943714825))
                If LicenseOwner.Length > 0 And CStr(.Item(StringDecoder.GetString(-943717035))).Length > 0 And Command.ToLower.Contains(StringDecoder.GetString(-943671168)) Then
                    If Convert.ToBase64String(XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(LicenseOwner), LicenseNumber)) <> CStr(.Item(StringDecoder.GetString(-943717035))) Then
                        MsgBox(StringDecoder.GetString(-943495365), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End If
            End With
        End Using

        BuildCipherKey()
        Return True

    End Function
    Friend Function XorWithSeededStream(ByVal data() As Byte, ByVal seed As Long) As Byte()
        Dim table(254) As Byte
        Rnd(-1)
        Randomize(seed)
        For i As Byte = 0 To 254
            table(i) = CByte(Int((Rnd() * 254) + 1))
        Next
        For i As Integer = 0 To data.Length - 1
            Dim t As Byte = CByte(Int((Rnd() * 254)))
            data(i) = data(i) Xor table(t)
        Next

        Return data

    End Function
    Friend Function XorWithSeededStreamReversed(ByVal data() As Byte, ByVal seed As Long) As Byte()
        Dim table(254) As Byte
        Rnd(-1)
        Randomize(seed)
        For i As Byte = 0 To 254
            table(i) = CByte(Int((Rnd() * 254) + 1))
        Next
        For i As Integer = 0 To data.Length - 1
            Dim t As Byte = CByte(Int((Rnd() * 254)))
            data(i) = table(t) Xor data(i)
        Next
        Return data
    End Function
    Friend Sub BuildCipherKey()
        cipherKey = Hex(Val(Oct(LicenseNumber)))
    End Sub
    Friend Function DecodeCipherText(ByVal text As String) As String
        Dim position, keyIndex, code As Integer
        position = text.Length - 1
        keyIndex = 0
        Dim result As String = String.Empty
        Do While position >= 0
            code = Asc(text.Chars(position))
            If code = 255 Then code = 32
            If code = 254 Then code = 0
            If code = 253 Then code = 92
            If code = 252 Then code = 39
            If code = 251 Then code = 180
            Dim keyCode As Integer = Asc(cipherKey.Chars(keyIndex))
            Dim symbolIndex As Integer = keyCode Xor code
            If symbolIndex > 0 And symbolIndex <= 113 Then
                result &= StringDecoder.GetString(-943490370).Chars(symbolIndex - 1)
            End If
            position -= 1
            keyIndex += 1
            If keyIndex > cipherKey.Length - 1 Then keyIndex = 0
        Loop
        Return result

    End Function
    Friend Function EncodeCipherText(ByVal text As String) As String
        Dim code, symbolIndex As Integer, position As Integer = 0, keyIndex As Integer = 0, result As String = String.Empty
        Do While position < text.Length
            symbolIndex = 0
            Do While symbolIndex = 0
                symbolIndex = InStr(StringDecoder.GetString(-943490370), text.Chars(position), CompareMethod.Binary)
                If symbolIndex = 0 Then text = text.Substring(0, position) + Mid(text, position + 2)
                If text.Length = 0 Or position >= text.Length Then Return result
            Loop
            Dim keyCode As Integer = Asc(cipherKey.Chars(keyIndex))
            code = symbolIndex Xor keyCode
            If code = 254 Then
                MsgBox(StringDecoder.GetString(-943495285))
                System.Diagnostics.Debugger.Break()
            End If
            If code = 253 Then
                MsgBox(StringDecoder.GetString(-943495285))
                System.Diagnostics.Debugger.Break()
            End If
            If code = 252 Then
                MsgBox(StringDecoder.GetString(-943495285))
                System.Diagnostics.Debugger.Break()
            End If
            If code = 32 Then code = 255
            If code = 0 Then code = 254
            If code = 92 Then code = 253
            If code = 39 Then code = 252
            If code = 180 Then code = 251
            result = Chr(code) & result
            position += 1
            keyIndex += 1
            If keyIndex > cipherKey.Length - 1 Then keyIndex = 0
        Loop

        Return result

    End Function
#End Region
#Region "Hash"
    Friend Function IsLicenseFileValid(ByVal eldetor As clsConexion) As Boolean
        If eldetor.ServidorImplementacion Then Return True
        If AppGlobals.DefaultTitle <> StringDecoder.GetString(-943671248) Then Return True
        If AppGlobals.Connection.TipoConexion = 0 Then Return True
        If AppGlobals.Connection.EsServidor = False Then
            Using dt As DataTable = eldetor.Consultar(StringDecoder.GetString(-943495269) & AppGlobals.Variables.HashSistema & StringDecoder.GetString(-943495191) & AppGlobals.Connection.TipoConexion, True)
                If CLng(dt.Rows(0).Item(StringDecoder.GetString(-943711212))) = 0 Then
                    With New SecureStore
                        .InitializeKeys(AppGlobals.Variables.HashSistema)
                        If .TryDecryptAndVerify(IO.File.ReadAllBytes(AppGlobals.Connection.RutaConexion)) Then
                            If Not (CByte(.GetValue(StringDecoder.GetString(-943495174), 0, 0)) = 1 AndAlso CDate(.GetValue(StringDecoder.GetString(-943495680), Now, 0)).Date > Now.Date) Then
                                Return False
                            End If
                        End If
                    End With
                End If
            End Using

        End If

        Dim serverTime As DateTime = eldetor.HoraServidor
        Dim stampDate As DateTime = DateTime.MinValue, stampOwner As String = String.Empty
        Using dt As DataTable = eldetor.Consultar(StringDecoder.GetString(-943495637), True)
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).IsNull(StringDecoder.GetString(-943717035)) = False AndAlso CStr(dt.Rows(0).Item(StringDecoder.GetString(-943717035))).Length > 5 Then
                    Dim licenseData As Byte() = New Byte() {}
                    Try
                        licenseData = Convert.FromBase64String(dt.Rows(0).Item(StringDecoder.GetString(-943717035)))
                    Catch ex As Exception
                        Return False
                    End Try

                    Using store As New SecureStore
                        With store
                            .InitializeKeys(HashLicenseNumber(LicenseNumber))
                            If .TryDecryptAndVerify(licenseData) Then
                                AllowReports = CByte(.GetValue(StringDecoder.GetString(-943495613), 0, 0)) = 1
                                AllowExports = CByte(.GetValue(StringDecoder.GetString(-943495599), 0, 0)) = 1
                                AllowImports = CByte(.GetValue(StringDecoder.GetString(-943495569), 0, 0)) = 1
                                ModuleEnabled(1) = CByte(.GetValue(StringDecoder.GetString(-943495555), 0, 0)) = 1
                                ModuleEnabled(2) = CByte(.GetValue(StringDecoder.GetString(-943495541), 0, 0)) = 1
                                ModuleEnabled(3) = True
                                AllowBackups = CByte(.GetValue(StringDecoder.GetString(-943495527), 0, 0)) = 1
                                AllowAudit = CByte(.GetValue(StringDecoder.GetString(-943495529), 0, 0)) = 1
                                If eldetor.EsServidor Then
                                    connectionLimitType1 = CInt(.GetValue(StringDecoder.GetString(-943495515), 0, 0)) + 1
                                    connectionLimitType2 = CInt(.GetValue(StringDecoder.GetString(-943495475), 0, 0)) + 1
                                Else
                                    connectionLimitType1 = CInt(.GetValue(StringDecoder.GetString(-943495515), 0, 0))
                                    connectionLimitType2 = CInt(.GetValue(StringDecoder.GetString(-943495475), 0, 0))
                                End If
                                stampDate = CDate(.GetValue(StringDecoder.GetString(-943495468), DateTime.MinValue, 0))
                                stampOwner = CStr(.GetValue(StringDecoder.GetString(-943692287), String.Empty, 0))
                                If stampOwner.ToLower = LicenseOwner.ToLower Then

                                    If Not (DateDiff(DateInterval.Minute, stampDate, serverTime) > 1 Or DateDiff(DateInterval.Minute, stampDate, serverTime) < -1) Then
                                        Return True
                                    End If
                                End If
                            End If
                        End With
                    End Using

                End If
            End If
        End Using
        Return False

    End Function
    Private Function HashLicenseNumber(ByVal number As Long) As String
        Dim sha As New Security.Cryptography.SHA1CryptoServiceProvider
        sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Hex(Val(Oct(number)))))

        Return Convert.ToBase64String(sha.Hash)

    End Function
#End Region
    Friend NotInheritable Class SecureStore : Implements IDisposable
        Private disposedValue As Boolean = False
        Private label As String = String.Empty
        Private entries() As String = New String() {}
        Private key(-1) As Byte
        Private iv(-1) As Byte
        Private textKey As String = String.Empty
        Friend Sub New()
            LoadDefaultKeys()
        End Sub
        Friend Sub InitializeKeys(ByVal seedText As String)
            If seedText.Length = 0 Then
                LoadDefaultKeys()
            Else
                textKey = seedText
                key = System.Text.Encoding.ASCII.GetBytes(Encode(seedText))
                iv = System.Text.Encoding.ASCII.GetBytes(Encode(seedText))
                ReDim Preserve key(15)
                ReDim Preserve iv(7)
            End If
        End Sub
        Private Sub LoadDefaultKeys()
            key = System.Text.Encoding.ASCII.GetBytes(StringDecoder.GetString(-943490079))
            iv = System.Text.Encoding.ASCII.GetBytes(StringDecoder.GetString(-943490058))
            textKey = Hex(Val(Oct(StringDecoder.GetString(-943490553))))
        End Sub
        Friend Function TryDecryptAndVerify(ByVal data() As Byte) As Boolean
            Dim stream As IO.MemoryStream
            Dim provider As Security.Cryptography.TripleDESCryptoServiceProvider
            Dim decryptStream As Security.Cryptography.CryptoStream
            Try
                Dim cipherBytes() As Byte = Convert.FromBase64String(System.Text.Encoding.UTF8.GetString(data))
                Dim newProvider As New Security.Cryptography.TripleDESCryptoServiceProvider
                provider = newProvider
                provider.Key = key
                provider.IV = iv
                Dim newStream As New IO.MemoryStream(cipherBytes)
                stream = newStream
                decryptStream = New Security.Cryptography.CryptoStream(stream, provider.CreateDecryptor, Security.Cryptography.CryptoStreamMode.Read)
                Dim br As New IO.BinaryReader(decryptStream)
                Dim plainBytes As Byte() = br.ReadBytes(CInt(stream.Length))
                Dim parts() As String = Split(System.Text.Encoding.UTF8.GetString(plainBytes), StringDecoder.GetString(-943490540))
                Dim sha As New Security.Cryptography.SHA1CryptoServiceProvider
                sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(parts(0)))
                If parts(1) <> Convert.ToBase64String(sha.Hash) Then
                    Return False
                Else
                    entries = {}
                    entries = Split(Decode(parts(0)), StringDecoder.GetString(-943490514))
                    br.Close()
                    decryptStream.Close()
                    stream.Close()
                    decryptStream.Dispose()
                    stream.Dispose()
                End If
            Catch ex As Exception
                Return False
            End Try

            Return True

        End Function
        Friend Function EncryptAndSign() As Byte()
            Dim parts(1) As String
            parts(0) = Encode(Join(entries, StringDecoder.GetString(-943490514)))

            Dim sha As New Security.Cryptography.SHA1CryptoServiceProvider
            sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(parts(0)))
            parts(1) = Convert.ToBase64String(sha.Hash)

            Dim plainBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Join(parts, StringDecoder.GetString(-943490540)))

            With New Security.Cryptography.TripleDESCryptoServiceProvider

                .Key = key
                .IV = iv

                Dim output As New IO.MemoryStream
                Dim encryptStream As New Security.Cryptography.CryptoStream(output, .CreateEncryptor, Security.Cryptography.CryptoStreamMode.Write)

                Dim bw As New IO.BinaryWriter(encryptStream)
                bw.Write(plainBytes, 0, plainBytes.Length)
                bw.Close()
                encryptStream.Close()
                Dim result() As Byte = System.Text.Encoding.UTF8.GetBytes(Convert.ToBase64String(output.ToArray))

                output.Close()
                output.Dispose()
                encryptStream.Dispose()
                Return result
            End With
        End Function

        Friend Function GetValue(ByVal name As String, ByVal defaultValue As Object, ByVal index As Long) As Object
            Dim fields() As String, typeCode As String
            For Each entry As String In entries
                fields = Split(entry, StringDecoder.GetString(-943671128))
                If fields(0) = name & StringDecoder.GetString(-943716936) & index Then
                    typeCode = fields(1)
                    Select Case typeCode
                        Case StringDecoder.GetString(-943490504)
                            Return fields(2)
                        Case StringDecoder.GetString(-943490505)
                            Return CLng(fields(2))
                        Case StringDecoder.GetString(-943490496)
                            Return CULng(fields(2))
                        Case StringDecoder.GetString(-943490468)
                            Return CDbl(fields(2))
                        Case StringDecoder.GetString(-943490453)
                            Dim x As Date = CDate(fields(2).Trim)
                            Return x
                        Case StringDecoder.GetString(-943490460)
                            Return CByte(fields(2))
                        Case StringDecoder.GetString(-943490447)
                            Return CInt(fields(2))
                        Case StringDecoder.GetString(-943490417)
                            Return CUInt(fields(2))
                        Case StringDecoder.GetString(-943490404)
                            Return CSng(fields(2))
                        Case StringDecoder.GetString(-943490496)
                            Return CULng(fields(2))
                        Case Else
                            Return fields(2)

                    End Select
                End If
            Next
            Return defaultValue
        End Function
        Friend Sub RemoveValue(ByVal name As String, ByVal index As Long)
            Dim previous() As String = entries
            ReDim entries(-1)
            Dim count As Integer = 0
            Dim fields() As String
            For i As Integer = 0 To previous.Length - 1
                fields = Split(previous(i), StringDecoder.GetString(-943671128))
                If fields(0) = name & StringDecoder.GetString(-943716936) & index Then
                    Continue For
                End If
                ReDim Preserve entries(count)
                entries(count) = previous(i)
                count += 1
            Next

        End Sub
        Friend Sub SetValue(ByVal name As String, ByVal value As Object, ByVal index As Long)
            Dim position As Integer = 0
            Dim i As Integer
            For i = 0 To entries.Length - 1
                Dim existing As String() = Split(entries(i), StringDecoder.GetString(-943671128))
                If existing(0) = name & StringDecoder.GetString(-943716936) & index Then
                    position = i
                    Exit For
                End If
            Next

            If i > entries.Length - 1 Then
                position = entries.Length
                ReDim Preserve entries(position)
            End If

            Dim fields(2) As String
            fields(0) = name & StringDecoder.GetString(-943716936) & index
            If TypeOf (value) Is String Then
                fields(1) = StringDecoder.GetString(-943490504)
            ElseIf TypeOf (value) Is Long Then
                fields(1) = StringDecoder.GetString(-943490505)
            ElseIf TypeOf (value) Is Double Then
                fields(1) = StringDecoder.GetString(-943490468)
            ElseIf TypeOf (value) Is Date Then
                fields(1) = StringDecoder.GetString(-943490453)
            ElseIf TypeOf (value) Is Byte Then
                fields(1) = StringDecoder.GetString(-943490460)
            ElseIf TypeOf (value) Is Integer Then
                fields(1) = StringDecoder.GetString(-943490447)
            ElseIf TypeOf (value) Is Single Then
                fields(1) = StringDecoder.GetString(-943490404)
            ElseIf TypeOf (value) Is UInteger Then
                fields(1) = StringDecoder.GetString(-943490417)
            ElseIf TypeOf (value) Is ULong Then
                fields(1) = StringDecoder.GetString(-943490496)
            Else
                MsgBox(StringDecoder.GetString(-943490389))
                System.Diagnostics.Debugger.Break()
            End If


            fields(2) = CStr(value)

            entries(position) = Join(fields, StringDecoder.GetString(-943671128))

        End Sub
        Private Function Decode(ByVal text As String) As String
            Dim position, keyIndex As Integer
            position = text.Length - 1
            keyIndex = 0
            Dim result As String = String.Empty
            Do While position >= 0
                Dim code As Integer = Asc(text.Chars(position))
                If code = 255 Then code = 32
                If code = 254 Then code = 0
                If code = 253 Then code = 92
                If code = 252 Then code = 39
                If code = 251 Then code = 180
                Dim keyCode As Integer = Asc(textKey.Chars(keyIndex))
                Dim symbolIndex As Integer = keyCode Xor code
                If symbolIndex > 0 And symbolIndex <= 113 Then
                    result &= StringDecoder.GetString(-943490370).Chars(symbolIndex - 1)
                End If
                position -= 1
                keyIndex += 1
                If keyIndex > textKey.Length - 1 Then keyIndex = 0
            Loop
            Return result
        End Function
        Private Function Encode(ByVal text As String) As String
            Dim code, symbolIndex As Integer, position As Integer = 0, keyIndex As Integer = 0, result As String = String.Empty
            Do While position < text.Length
                symbolIndex = 0
                Do While symbolIndex = 0
                    symbolIndex = InStr(StringDecoder.GetString(-943490370), text.Chars(position), CompareMethod.Binary)
                    If symbolIndex = 0 Then text = text.Substring(0, position) + Mid(text, position + 2)
                    If text.Length = 0 Or position >= text.Length Then Return result
                Loop
                Dim keyCode As Integer = Asc(textKey.Chars(keyIndex))
                code = symbolIndex Xor keyCode
                If code = 254 Then
                    MsgBox(StringDecoder.GetString(-943495898))
                    Diagnostics.Debugger.Break()
                End If
                If code = 253 Then
                    MsgBox(StringDecoder.GetString(-943495898))
                    Diagnostics.Debugger.Break()
                End If
                If code = 252 Then
                    MsgBox(StringDecoder.GetString(-943495898))
                    Diagnostics.Debugger.Break()
                End If
                If code = 32 Then code = 255
                If code = 0 Then code = 254
                If code = 92 Then code = 253
                If code = 39 Then code = 252
                If code = 180 Then code = 251
                result = Chr(code) & result
                position += 1
                keyIndex += 1
                If keyIndex > textKey.Length - 1 Then keyIndex = 0
            Loop
            Return result
        End Function
        Friend Function GetKeys() As String()
            Dim names(entries.Length - 1) As String

            For i As Integer = 0 To entries.Length - 1
                names(i) = Split(entries(i), StringDecoder.GetString(-943671128))(0)
            Next
            Return names

        End Function

        Friend Sub Dispose() Implements IDisposable.Dispose
            MarkDisposed(True)
            GC.SuppressFinalize(Me)

        End Sub
        Protected Sub MarkDisposed(ByVal disposing As Boolean)
            disposedValue = True

        End Sub
    End Class
End Module
