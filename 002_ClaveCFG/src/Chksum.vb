''' <summary>
''' Builds two string fingerprints of the application folder, for comparison with values produced
''' the same way elsewhere. One fingerprint encodes only how many files sit in the Licencia
''' subfolder. The other takes the last-write time of a fixed list of program files, joins them with
''' two constant flags, strips colons and hashes the result. The methods share no state, so they can
''' be called in any order and repeatedly. Each call reads the file system afresh.
''' </summary>
Public Class Chksum

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' The result depends only on the number of files, not their names or contents. Each file adds
    ''' its position as two digits, so three files give "010203" and an empty folder gives "".
    ''' </summary>
    Public Function CalculaChksumLicencias() As String
        Dim consecutivo As String = ""
        Dim directorio As String = My.Application.Info.DirectoryPath & "\" & "Licencia"
        Dim directoryInf As New System.IO.DirectoryInfo(directorio)
        ' GetFiles throws if the Licencia folder does not exist, and nothing here catches it. From
        ' the hundredth file on, "{0:00}" writes three digits.
        Dim archivos As System.IO.FileInfo() = directoryInf.GetFiles()
        Dim tempInt As Integer = 1

        For Each archivo As System.IO.FileInfo In archivos
            consecutivo &= String.Format("{0:00}", tempInt)
            tempInt += 1
        Next
        Return consecutivo
    End Function

    ''' <summary>
    ''' Each file's time is read on its own, so one failing read only changes that file's part. The
    ''' order of concatenation is part of the fingerprint, and reordering the reads changes the
    ''' hash.
    ''' </summary>
    Public Function CalculaChksumTodos() As String
        Dim exe As String = ""
        Try
            ' ToShortTimeString keeps only hours and minutes in the current culture, so the date
            ' and seconds never count. For example, 10:35 becomes "10:35", or "10:35 AM" in some
            ' cultures. A missing file does not throw; it yields the placeholder time for a
            ' nonexistent file. FIRMA_ERROR appears only when the call itself fails.
            exe &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "clave.exe").ToShortTimeString
        Catch
            exe &= "FIRMA_ERROR"
        End Try
        Dim jqx As String = ""
        Try
            jqx &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "jqxa2.dll").ToShortTimeString
        Catch
            jqx &= "FIRMA_ERROR"
        End Try
        Dim prozz As String = ""
        Try
            prozz &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "prozz.dll").ToShortTimeString
        Catch
            prozz &= "FIRMA_ERROR"
        End Try
        Dim pdfa As String = ""
        Try
            pdfa &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "pdfa.dll").ToShortTimeString
        Catch
            pdfa &= "FIRMA_ERROR"
        End Try
        Dim pectes As String = ""
        Try
            pectes &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "pectes.dll").ToShortTimeString
        Catch
            pectes &= "FIRMA_ERROR"
        End Try
        Dim exe2 As String = ""
        Try
            exe2 &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "depuraclave.exe").ToShortTimeString
        Catch
            exe2 &= "FIRMA_ERROR"
        End Try
        Dim exe3 As String = ""
        Try
            exe3 &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "depuraclaveindexa.exe").ToShortTimeString
        Catch
            exe3 &= "FIRMA_ERROR"
        End Try
        Dim dllcontenidos As String = ""
        Try
            dllcontenidos &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "contenidos.dll").ToShortTimeString
        Catch
            dllcontenidos &= "FIRMA_ERROR"
        End Try

        Dim dllfichas As String = ""
        Try
            dllfichas &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "fichas.dll").ToShortTimeString
        Catch
            dllfichas &= "FIRMA_ERROR"
        End Try

        Dim dllcaptura As String = ""
        Try
            dllcaptura &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "captura.dll").ToShortTimeString
        Catch
            dllcaptura &= "FIRMA_ERROR"
        End Try
        Dim dlldratalor As String = ""
        Try
            dlldratalor &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "DrataLor.dll").ToShortTimeString
        Catch
            dlldratalor &= "FIRMA_ERROR"
        End Try

        Dim dllclavecfg As String = ""
        Try
            dllclavecfg &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "ClaveCFG.dll").ToShortTimeString
        Catch
            dllclavecfg &= "FIRMA_ERROR"
        End Try

        Dim clavealarma As String = ""
        Try
            clavealarma &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "clavealarma.exe").ToShortTimeString
        Catch
            clavealarma &= "FIRMA_ERROR"
        End Try

        Dim bart As String = ""
        Try
            bart &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "bart.exe").ToShortTimeString
        Catch
            bart &= "FIRMA_ERROR"
        End Try

        Dim bartw As String = ""
        Try
            bartw &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "bart.exe").ToShortTimeString
        Catch
            bartw &= "FIRMA_ERROR"
        End Try

        Dim tccnvu As String = ""
        Try
            tccnvu &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "etiquetascnvu.exe").ToShortTimeString
        Catch
            tccnvu &= "FIRMA_ERROR"
        End Try

        Dim jqxi As String = ""
        Try
            jqxi &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "jqxi.dll").ToShortTimeString
        Catch
            jqxi &= "FIRMA_ERROR"
        End Try

        Dim fcltst As String = ""
        Try
            fcltst &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "fcltst.dll").ToShortTimeString
        Catch
            fcltst &= "FIRMA_ERROR"
        End Try

        Dim frmxfa2 As String = ""
        Try
            frmxfa2 &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "frmxfa2.exe").ToShortTimeString
        Catch
            frmxfa2 &= "FIRMA_ERROR"
        End Try

        Dim frmx As String = ""
        Try
            frmx &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "frmx.dll").ToShortTimeString
        Catch
            frmx &= "FIRMA_ERROR"
        End Try

        Dim frmxa As String = ""
        Try
            frmxa &= System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath & "\" & "frmxa.exe").ToShortTimeString
        Catch
            frmxa &= "FIRMA_ERROR"
        End Try

        ' These two constants are appended last, so changing either one changes every fingerprint.
        Dim entorno As String = "0"
        Dim prefijobase As String = "1"
        Dim chksumver As String = exe & jqx & prozz & pdfa & pectes & exe2 & exe3 & dllcontenidos & dllfichas & dllcaptura & dlldratalor & dllclavecfg & clavealarma & bart & bartw & tccnvu & jqxi & fcltst & frmxfa2 & frmx & frmxa & entorno & prefijobase
        ' With colons removed, "10:35" contributes "1035". The hash comes from String.GetHashCode,
        ' so values are only comparable with ones made by the same runtime's string hashing.
        Return Replace(chksumver, ":", "").GetHashCode().ToString
    End Function

End Class
