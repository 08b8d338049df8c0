Imports DrataLor
Imports DrataLor.Estructuras
Imports Xunit

Public Class DrataLorControlsTests

    ''' <summary>
    ''' AddToolStripItem adds a button to a ToolStrip, even one whose name is shorter than five
    ''' characters, and a tab to a Fichas control.
    ''' </summary>
    <Fact>
    Public Sub AddToolStripItem_AgregaEnBarraYEnFichas()
        Dim funciones As New clsFunciones()
        Dim barra As Control = New ToolStrip With {.Name = "duz"}
        Dim fichas As Control = New objFichas.Fichas With {.Cargado = True, .Botones = New Collection}

        UiHelpers.AddToolStripItem(String.Empty, barra, "Salir", 7, "Salir", "Salir", 0, Nothing, Nothing, 1, Nothing)
        UiHelpers.AddToolStripItem(String.Empty, fichas, "b1", 1, String.Empty, "Uno", 10, Nothing, Nothing, 1, Nothing)

        Assert.Equal("Salir", Assert.Single(CType(barra, ToolStrip).Items.Cast(Of ToolStripItem)()).Name)
        Assert.Equal(1, CType(fichas, objFichas.Fichas).Botones.Count)
    End Sub

    ''' <summary>
    ''' The rows a caller adds show once: more than fifteen in a Ninguno picker, before and after a
    ''' search, and one extra row after the rows of a list picker (the ticket states).
    ''' </summary>
    <Fact>
    Public Sub SeleccionGeneral_MuestraLasFilasAgregadas()
        Dim idiomas As New clsIdiomas()
        Dim funciones As New clsFunciones()
        Dim conexion As clsConexion = AppUtilities.Connection
        AppUtilities.Connection = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsConexion)), clsConexion)
        Try
            Using picker As New frmSeleccionGeneral
                For i As Integer = 1 To 16
                    picker.dgwDatos.Items.Add(New celValores(i, "Fila " & i, String.Empty, "dato"))
                Next

                picker.Cargar(tsgTipoSeleccion.Ninguno, 1, 0, 0)
                Assert.Equal(16, picker.GetListView().Items.Count)

                picker.GetSearchBox().Text = "Fila 1"
                GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(picker.GetRefreshTimer(), {EventArgs.Empty})
                Assert.Equal(8, picker.GetListView().Items.Count)
            End Using
        Finally
            AppUtilities.Connection = conexion
        End Try
        Using picker As New frmSeleccionGeneral
            picker.dgwDatos.Items.Add(New celValores(-1, "Ninguno"))

            picker.Cargar(tsgTipoSeleccion.EstadoTicket, 1, 0, 0)

            Assert.Equal(5, picker.GetListView().Items.Count)
            Assert.Equal(-1, CType(picker.GetListView().Items(4).Tag, celValores).Indice)
        End Using
    End Sub

    ''' <summary>
    ''' The date a caller sets before Cargar is the date the picker keeps.
    ''' </summary>
    <Fact>
    Public Sub SeleccionarFechaHora_ConservaLaFechaDada()
        Using picker As New frmSeleccionarFechaHora
            picker.Fecha = New Date(2024, 3, 5)
            picker.Cargar(Date.MinValue, Date.MaxValue, True, 0, False)

            Assert.Equal(New Date(2024, 3, 5), picker.Fecha)
        End Using
    End Sub

    ''' <summary>
    ''' A command list that reloads its options through the general selection tells its host to
    ''' stand disabled during the load and enabled after it.
    ''' </summary>
    <Fact>
    Public Sub ListaComando_AvisaGeneralHabilitadoAlCargar()
        Dim idiomas As New clsIdiomas()
        Dim funciones As New clsFunciones()
        Dim avisos As New List(Of Boolean)
        Using lista As New ocxListaComando
            lista.Iniciar(Nothing, 1, tsgTipoSeleccion.TipoPago, "Pago", Nothing, String.Empty)
            AddHandler lista.GeneralHabilitado, Sub(valor) avisos.Add(valor)

            lista.Cargar(String.Empty, False, False)

            Assert.Equal({False, True}, avisos)
        End Using
    End Sub

    ''' <summary>
    ''' Summing a column into a totals row resets to 0 the Tags of the ColumnasTag cells it writes,
    ''' as it does for the Columnas cells, when the two lists name different columns.
    ''' </summary>
    <Fact>
    Public Sub ProcesarColumnaSuma_ReiniciaElTagDeLasColumnasTag()
        Dim idiomas As New clsIdiomas()
        Dim funciones As New clsFunciones()
        Using grid As New DataGridView With {.AllowUserToAddRows = False}
            For Each nombre As String In {"Suma", "Subtipo_Objeto", "Cantidad", "Total"}
                grid.Columns.Add(nombre, nombre)
            Next
            For Each total As Decimal In {5D, 7D}
                Dim fila As Integer = grid.Rows.Add("", "", 1D, total)
                grid.Rows(fila).Cells("Subtipo_Objeto").Tag = 1
                grid.Rows(fila).Cells("Total").Tag = total
            Next
            funciones.AgregarLineaSuma(grid, "Suma", 2)

            funciones.ProcesarColumnaSuma(grid, {"Cantidad"}, grid.RowCount - 1, "Subtipo_Objeto", 0, {"Total"})

            Assert.Equal(12D, grid.Rows(2).Cells("Total").Value)
            Assert.Equal(CObj(0), grid.Rows(2).Cells("Total").Tag)
        End Using
    End Sub

    ''' <summary>
    ''' A row whose search terms match only its fifth string still shows in the selection.
    ''' </summary>
    <Fact>
    Public Sub SeleccionGeneral_BuscaEnLaQuintaCadena()
        Dim idiomas As New clsIdiomas()
        Dim funciones As New clsFunciones()
        Using picker As New frmSeleccionGeneral
            Dim metodo = GetType(frmSeleccionGeneral).GetMethod("ContainsAllTerms", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim fila() As String = {"A01", "Tornillo", "3", "Ferreteria", "Grupo Norte"}

            Assert.Equal(CByte(1), CByte(metodo.Invoke(picker, {fila, New String() {"norte"}})))
        End Using
    End Sub

    ''' <summary>
    ''' A filter search over a grid with a picture column keeps the rows whose text matches.
    ''' </summary>
    <Fact>
    Public Sub Buscar_FiltraUnaRejillaConImagen()
        Dim conexion As clsConexion = AppUtilities.Connection
        AppUtilities.Connection = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsConexion)), clsConexion)
        Try
            Using buscar As New ocxBuscar, rejilla As New DataGridView With {.AllowUserToAddRows = False}, barra As New ToolStrip, imagen As New Bitmap(4, 4)
                rejilla.Columns.Add(New DataGridViewImageColumn())
                rejilla.Columns.Add("Nombre", "Nombre")
                rejilla.Rows.Add(imagen, "Tornillo")
                rejilla.Rows.Add(imagen, "Tuerca")
                AddHandler buscar.Buscar, Sub(ByRef objeto As DataGridView, ByRef mBarra As ToolStrip)
                                              objeto = rejilla
                                              mBarra = barra
                                          End Sub
                buscar.Borrar("tornillo")

                GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(buscar.timEsperar, {EventArgs.Empty})

                Assert.True(rejilla.Rows(0).Visible)
                Assert.False(rejilla.Rows(1).Visible)
            End Using
        Finally
            AppUtilities.Connection = conexion
        End Try
    End Sub

    ''' <summary>
    ''' A read-only hour picker passes Tab on to its form instead of keeping it.
    ''' </summary>
    <Fact>
    Public Sub SeleccionarHora_SoloLecturaDejaPasarTab()
        Using hora As New ocxSeleccionarHora
            Dim mensaje As Message = Message.Create(IntPtr.Zero, 256, New IntPtr(CInt(Keys.Tab)), IntPtr.Zero)
            Dim procesada As Object = GetType(ocxSeleccionarHora).GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(hora, {mensaje, Keys.Tab})

            Assert.False(CBool(procesada))
        End Using
    End Sub

End Class
