Imports Xunit

Public Class FenlezaTests

    ' The launcher table (AppGlobals.OpenFormInstance / CreateOrShowForm) picks the window class for
    ' a name; the form is only created, not loaded, so no database is needed.
    <Fact>
    Public Sub LauncherTablePicksTheFormClassForAName()
        Using plantilla = Fenleza.AppGlobals.NewFormForName("frmCrPlantillaCorreo")
            Assert.IsType(Of Fenleza.frm_crPlantillaCorreo)(plantilla)
        End Using
        Using historial = Fenleza.AppGlobals.NewFormForName("frmClSeguimientoHistorial")
            Assert.IsType(Of Fenleza.frm_clSeguimientoHistorial)(historial)
        End Using
        Assert.Null(Fenleza.AppGlobals.NewFormForName("frmSinVentana"))
    End Sub

    ' The licence record's owner is stored XORed with the seeded stream; the reversed form reads it back.
    <Fact>
    Public Sub LicenseXorRoundTrip()
        Dim original = System.Text.Encoding.UTF8.GetBytes("Empresa de prueba, S.A.")
        Dim cifrado = Fenleza.LicenseManager.XorWithSeededStream(CType(original.Clone(), Byte()), 4711)
        Assert.NotEqual(original, cifrado)
        Assert.Equal(original, Fenleza.LicenseManager.XorWithSeededStreamReversed(cifrado, 4711))
    End Sub

End Class
