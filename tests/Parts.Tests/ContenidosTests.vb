Imports System.Reflection
Imports Xunit
Imports objContenidos

Public Class ContenidosTests

    Private Class Boton
        Inherits Button
        Public Sub Entrar()
            OnMouseEnter(EventArgs.Empty)
        End Sub
        Public Sub Salir()
            OnMouseLeave(EventArgs.Empty)
        End Sub
    End Class

    Private Shared Function Ventana(ByVal ayuda As clsMensajeAyuda) As ToolStripDropDown
        Return CType(GetType(clsMensajeAyuda).GetField("mVentana", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ayuda), ToolStripDropDown)
    End Function

    ' A control given a help text shows it, under its title, while the pointer is over it, and only
    ' while the help is active.
    <Fact>
    Public Sub MensajeDeAyudaAlPasarSobreElControl()
        Using ayuda As New clsMensajeAyuda, boton As New Boton
            ayuda.AgregarMensaje(boton, "Guarda el registro", "Guardar")
            ayuda.Activo = False
            boton.Entrar()
            Assert.Null(Ventana(ayuda))

            ayuda.Activo = True
            boton.Entrar()
            Dim popup = Ventana(ayuda)
            Assert.True(popup.Visible)
            Dim contenido = CType(CType(popup.Items(0), ToolStripControlHost).Control, ocxMensajeAyuda)
            Assert.Equal("Guardar" & vbCrLf & "Guarda el registro", contenido.Controls(0).Text)
            boton.Salir()
            Assert.False(popup.Visible)
        End Using
    End Sub

End Class
