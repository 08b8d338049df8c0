''' <summary>
''' Movement detail of a product (frm_alProducto). ChildFormClosed passes on the enabled state of
''' the product form while a child window is open.
''' </summary>
Public Class MovementDetailControl
    Inherits UserControl

    Public Delegate Sub ChildFormClosedHandler(ByVal Habilitado As Boolean)

    Private ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Private mChildClosed As ChildFormClosedHandler
    Private mEmpresa, mIndice As Long

    Public Sub New()
        Me.Controls.Add(Grid)
    End Sub

    Public Sub AddChildClosedHandler(ByVal Handler As ChildFormClosedHandler)
        mChildClosed = CType([Delegate].Combine(mChildClosed, Handler), ChildFormClosedHandler)
    End Sub

    Public Sub RemoveChildClosedHandler(ByVal Handler As ChildFormClosedHandler)
        mChildClosed = CType([Delegate].Remove(mChildClosed, Handler), ChildFormClosedHandler)
    End Sub

    ''' <summary>
    ''' Lists the product's purchase records, read with the query the product window takes its last
    ''' purchase cost from (frm_alProducto.Secciones.vb, tab 1), so the tab shows each record and its caller
    ''' sees from the row count whether the product has come from a supplier.
    ''' </summary>
    Public Sub LoadMovement(ByVal Empresa As Long, ByVal Indice As Long)
        mEmpresa = Empresa
        mIndice = Indice

        Grid.Rows.Clear()
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943648025), CStr(Indice), StringDecoder.GetString(-943645322)), True)
            ' The columns are those of the query, built on the first load.
            If Grid.ColumnCount = 0 Then
                For Each Columna As DataColumn In Tabla.Columns
                    Grid.Columns.Add(Columna.ColumnName, Columna.ColumnName)
                Next
            End If
            For Each Fila As DataRow In Tabla.Rows
                Grid.Rows.Add(Fila.ItemArray)
            Next
        End Using
    End Sub

    Public Function GetMovementGrid() As DataGridView
        Return Grid
    End Function

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Grid, False)
    End Sub

End Class
