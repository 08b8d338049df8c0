Imports Xunit
Imports objCaptura
Imports objCaptura.Captura

' The grid is placed on a shown form, as the designers do, so the inner DataGridView can edit.
Public Class CapturaTests
    Implements IDisposable

    Private ReadOnly mForma As New Form()
    Private ReadOnly cap As New Captura()
    Private ReadOnly grid As DataGridView

    Public Sub New()
        cap.Dock = DockStyle.Fill
        mForma.Controls.Add(cap)
        mForma.Show()
        cap.Dibujar = False
        cap.AgregarColumna("Codigo", "Codigo", 80, celTipoCampo.Texto, celEditable.Siempre, 10, HorizontalAlignment.Left, celOpcional.Requerido, 0)
        cap.AgregarColumna("Descripcion", "Descripcion", 150, celTipoCampo.Texto, celEditable.NoEditable)
        cap.AgregarColumna("Cantidad", "Cantidad", 60, celTipoCampo.Numero, celEditable.Variable, 2, HorizontalAlignment.Right, celOpcional.NoCero, 0)
        cap.AgregarColumna("Serie", "Serie", 80, celTipoCampo.Texto, celEditable.Oculta, 0, HorizontalAlignment.Left, celOpcional.Requerido, 0)
        cap.Dibujar = True
        grid = cap.Controls.OfType(Of DataGridView)().Single()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mForma.Dispose()
    End Sub

    Private Function PuedeEditar(ByVal columna As String, ByVal linea As Integer) As Boolean
        grid.CurrentCell = grid(columna, linea - 1)
        Dim editando As Boolean = grid.BeginEdit(False)
        grid.CancelEdit()
        grid.EndEdit()
        Return editando
    End Function

    Private Sub DobleClic(ByVal columna As String, ByVal linea As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns(columna).Index, linea - 1)})
    End Sub

    Private Sub Capturar(ByVal columna As String, ByVal linea As Integer, ByVal texto As String)
        grid.CurrentCell = grid(columna, linea - 1)
        Assert.True(grid.BeginEdit(True))
        grid.EditingControl.Text = texto
        grid.NotifyCurrentCellDirty(True)
        cap.AplicarUltimoValor()
    End Sub

    ''' <summary>
    ''' Lines are numbered from 1 in grid order (a line inserted at a position shifts the rest);
    ''' values, extra data, ID and object set through the grid or the line read back through both.
    ''' </summary>
    <Fact>
    Public Sub AgregarLinea_GuardaValoresPorLinea()
        Dim primera As capLinea = cap.AgregarLinea(7, False, "obj", False, 0)
        Dim segunda As capLinea = cap.AgregarLinea()
        Dim arriba As capLinea = cap.AgregarLinea(0, False, Nothing, False, 1)

        cap.Valor("Codigo", 2) = "A1"
        segunda.Valor("Cantidad") = 3D
        cap.Adicional("Codigo", 3) = 55L
        cap.LineaID(3) = 9

        Assert.Equal(3, cap.TotalLineas())
        Assert.Equal({1, 2, 3}, {arriba.Index, primera.Index, segunda.Index})
        Assert.Same(segunda, cap.Lineas(3))
        Assert.Equal("A1", primera.Valor("Codigo"))
        Assert.Equal(3D, cap.Valor("Cantidad", 3))
        Assert.Equal(55L, segunda.Adicional("Codigo"))
        Assert.Equal("obj", cap.Objeto(2))
        Assert.Equal(7L, cap.LineaID(2))
        Assert.True(cap.ExisteID(9))
        Assert.False(cap.ExisteID(8))
        Assert.True(cap.ExisteAdicional(55L, "Codigo"))
        Assert.True(cap.Columnas.Contains("serie"))
    End Sub

    ''' <summary>
    ''' A cell edits by its column's mode unless the line sets its own; Bloqueado refuses every
    ''' edit until it is lifted; an Oculta column is hidden until it gets another mode.
    ''' </summary>
    <Fact>
    Public Sub Editables_CeldaColumnaYBloqueo()
        cap.AgregarLinea()
        Dim segunda As capLinea = cap.AgregarLinea()

        Assert.True(PuedeEditar("Codigo", 1))
        Assert.False(PuedeEditar("Descripcion", 1))
        segunda.CeldaEditable("Descripcion") = celEditable.Editable
        segunda.CeldaEditable("Codigo") = celEditable.Bloqueada
        Assert.True(PuedeEditar("Descripcion", 2))
        Assert.False(PuedeEditar("Descripcion", 1))
        Assert.False(PuedeEditar("Codigo", 2))
        Assert.Equal(celEditable.NoEditable, cap.CeldaEditable("Descripcion", 1))

        cap.Bloqueado = True
        Assert.False(PuedeEditar("Codigo", 1))
        cap.Bloqueado(True) = False
        Assert.True(PuedeEditar("Codigo", 1))

        Assert.False(grid.Columns("Serie").Visible)
        cap.ColumnaEditable("Serie") = CType(1, celEditable)
        Assert.True(grid.Columns("Serie").Visible)
    End Sub

    ''' <summary>
    ''' A typed number goes through CampoProcesando (which may change it), is stored as a
    ''' number, reported by CampoAplicado, and completes the line when it is the line's last
    ''' editable column; text that is not a number raises Errores and leaves the value as it was.
    ''' </summary>
    <Fact>
    Public Sub Capturar_ConvierteAplicaYCompletaLinea()
        cap.AgregarLinea()
        Dim aplicados As New List(Of String)
        Dim errores As New List(Of celError)
        Dim completas As New List(Of Integer)
        AddHandler cap.CampoProcesando, Sub(s As Captura, columna As String, linea As Integer, ByRef valor As Object, ByRef cancelar As Boolean)
                                            If columna = "Codigo" Then valor = CStr(valor).ToUpper()
                                        End Sub
        AddHandler cap.CampoAplicado, Sub(s, columna, linea, valor) aplicados.Add(columna & "=" & CStr(valor))
        AddHandler cap.Errores, Sub(s As Captura, columna As String, linea As Integer, ByRef valor As Object, e As celError) errores.Add(e)
        AddHandler cap.LineaCompleta, Sub(s As Captura, linea As Integer, ByRef cancelar As Boolean) completas.Add(linea)

        Capturar("Codigo", 1, "ab")
        Assert.Empty(completas)
        Capturar("Cantidad", 1, (2.5D).ToString())

        Assert.Equal("AB", cap.Valor("Codigo", 1))
        Assert.Equal(2.5D, cap.Valor("Cantidad", 1))
        Assert.Equal({"Codigo=AB", "Cantidad=" & CStr(2.5D)}, aplicados)
        Assert.Equal({1}, completas)

        Capturar("Cantidad", 1, "xyz")
        grid.CancelEdit()
        Assert.Equal(celError.ValorNoValido, Assert.Single(errores))
        Assert.Equal(2.5D, cap.Valor("Cantidad", 1))
    End Sub

    ''' <summary>
    ''' BotonAplicado comes from every cell the user captures (Si, celManual, Variable and
    ''' CeldaLectura, the code read with its lookup) and not from a NoEditable or celDeshabilitada
    ''' cell; turning a CeldaLectura cell into CeldaNoEditable takes its lookup away.
    ''' </summary>
    <Fact>
    Public Sub BotonAplicado_EnLasCeldasQueSeCapturan()
        cap.AgregarColumna("Producto", "Producto", 80, celTipoCampo.Texto, celEditable.CeldaLectura)
        cap.AgregarColumna("Almacen", "Almacen", 80, celTipoCampo.Texto, celEditable.celDeshabilitada)
        cap.AgregarColumna("Ubicacion", "Ubicacion", 80, celTipoCampo.Texto, celEditable.celManual)
        cap.AgregarLinea()
        Dim avisos As New List(Of String)
        AddHandler cap.BotonAplicado, Sub(s As Captura, columna As String, linea As Integer, valor As Object, ByRef cancelar As Boolean, ByRef manejado As Boolean, teclado As Boolean)
                                          avisos.Add(columna)
                                          manejado = True
                                      End Sub

        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Producto", "Almacen", "Ubicacion"}
            DobleClic(columna, 1)
        Next
        Assert.Equal({"Codigo", "Cantidad", "Producto", "Ubicacion"}, avisos)

        cap.CeldaEditable("Producto", 1) = celEditable.CeldaNoEditable
        DobleClic("Producto", 1)
        Assert.Equal(4, avisos.Count)
    End Sub

    ''' <summary>
    ''' EliminarLinea removes the line, renumbers those below and raises LineaEliminada with the
    ''' removed number; passing False removes it without the event.
    ''' </summary>
    <Fact>
    Public Sub EliminarLinea_QuitaYAvisa()
        cap.AgregarLinea(1)
        cap.AgregarLinea(2)
        Dim tercera As capLinea = cap.AgregarLinea(3)
        Dim eliminadas As New List(Of Integer)
        AddHandler cap.LineaEliminada, Sub(s, linea) eliminadas.Add(linea)

        cap.EliminarLinea(2, True)
        Assert.Equal({2}, eliminadas)
        Assert.Equal(2, cap.TotalLineas())
        Assert.Equal(2, tercera.Index)
        Assert.False(cap.ExisteID(2))

        cap.EliminarLinea(1, False)
        Assert.Equal({2}, eliminadas)
        Assert.Equal(3L, cap.LineaID(1))
    End Sub

    ''' <summary>
    ''' An untouched line is Vacia; a required column left empty or a NoCero column at 0 makes it
    ''' Incompleta and, when asked, raises Errores on that column; a hidden column is not checked;
    ''' every required value present makes it Completa.
    ''' </summary>
    <Fact>
    Public Sub ValidarLinea_CompletaIncompletaYVacia()
        Dim lin As capLinea = cap.AgregarLinea()
        Dim errores As New List(Of String)
        AddHandler cap.Errores, Sub(s As Captura, columna As String, linea As Integer, ByRef valor As Object, e As celError) errores.Add(columna & ":" & e.ToString())

        Assert.Equal(celEstadoLinea.Vacia, cap.ValidarLinea(1, True))

        lin.Valor("Codigo") = "A1"
        Assert.Equal(celEstadoLinea.Incompleta, cap.ValidarLinea(1, False))
        Assert.Empty(errores)
        Assert.Equal(celEstadoLinea.Incompleta, cap.ValidarLinea(lin, True))
        lin.Valor("Cantidad") = 0D
        Assert.Equal(celEstadoLinea.Incompleta, cap.ValidarLinea(1, True))
        Assert.Equal({"Cantidad:ValorRequerido", "Cantidad:ValorNoValido"}, errores)

        lin.Valor("Cantidad") = 4D
        Assert.Equal(celEstadoLinea.Completa, cap.ValidarLinea(1, True))
    End Sub

End Class
