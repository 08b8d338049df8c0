''' <summary>
''' Launches an external program named by AppGlobals.UserMessageText plus a fixed suffix from
''' StringDecoder. It passes that program a single encoded argument. Dispose only sets a flag,
''' because the instance holds nothing to release.
''' </summary>
Public NotInheritable Class ProgramLauncher
    Implements IDisposable

    Public IsActive As Boolean = True

    Public Sub LaunchProgram(ByVal eCajaDeGuerra As Long, ByVal eFormularioQLlama As Form, ByVal fTipoGeneracion As Byte)
        Dim CadenaEncriptada As String
        Dim eCanonSinTimbre As String = String.Empty
        eCanonSinTimbre = AppGlobals.UserMessageText & StringDecoder.GetString(-943679424)

        ' The four values are joined with dots, so 5, 2, "ext" and 1 give "5.2.ext.1". That text
        ' is ASCII-encoded, passed through LicenseManager.XorWithSeededStream with argument 0, and
        ' Base64-encoded into plain text.
        CadenaEncriptada = System.Convert.ToBase64String(LicenseManager.XorWithSeededStream(System.Text.Encoding.ASCII.GetBytes(CStr(eCajaDeGuerra) & "." & CStr(AppGlobals.Connection.IndiceConexion) & "." & AppGlobals.Connection.Extension & "." & CStr(fTipoGeneracion)), 0))

        AppGlobals.Functions.EjecutarPrograma(eCanonSinTimbre, CadenaEncriptada, True)
    End Sub

    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Sub ReleaseResources(ByVal disposing As Boolean)
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ReleaseResources(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
