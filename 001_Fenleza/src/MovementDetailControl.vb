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

    Public Sub LoadMovement(ByVal Empresa As Long, ByVal Indice As Long)
        mEmpresa = Empresa
        mIndice = Indice
    End Sub

    Public Function GetMovementGrid() As DataGridView
        Return Grid
    End Function

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Grid, False)
    End Sub

End Class
