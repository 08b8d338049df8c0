Imports Xunit
Imports objFichas

' Fichas' Iniciar compares the host assembly with fixed names and stops the program when they
' differ; these tests begin behind that check by setting the state it would set.
Public Class FichasTests

    Private Shared Function NuevasFichas() As Fichas
        Dim f As New Fichas()
        f.Cargado = True
        f.Botones = New Collection
        f.AgregarBoton("Uno", "b1", "", 10)
        f.AgregarBoton("Dos", "b2", "", 20)
        f.AgregarBoton("Tres", "b3", "", 30)
        Return f
    End Function

    <Fact>
    Public Sub SeleccionarYRecorrerFichas()
        Dim f = NuevasFichas()
        Dim aplicados As New List(Of String)
        AddHandler f.BotonAplicado, Sub(s, nombre, indice, ByRef cancelar, sinAccion) aplicados.Add(nombre)

        f.BotonSeleccionado = 20L
        Assert.Equal("b2", f.BotonSeleccionado)
        Assert.Equal(20L, f.BotonSeleccionado(False, True))

        Assert.True(f.FichaSiguiente())
        Assert.Equal("b3", f.BotonSeleccionado)
        Assert.False(f.FichaSiguiente(True))
        Assert.True(f.FichaSiguiente())
        Assert.Equal("b1", f.BotonSeleccionado)
        Assert.True(f.FichaAnterior())
        Assert.Equal("b3", f.BotonSeleccionado)
        Assert.Equal({"b2", "b3", "b1", "b3"}, aplicados.ToArray())
    End Sub

    <Fact>
    Public Sub NombreRepetidoYBotonesQuitados()
        Dim f = NuevasFichas()
        f.AgregarBoton("Otro", "b2", "", 99)
        Assert.Equal(3, f.TotalBotones)
        Assert.False(f.ExisteID(99))

        f.QuitarBoton("b2")
        Assert.Equal(2, f.TotalBotones)
        Assert.False(f.ExisteID(20))
        Assert.False(f.FichaSiguiente())
    End Sub

End Class
