' Designer-managed part of a product form that, when disposed, releases its component container
' and then runs the base form's cleanup.
<CompilerServices.DesignerGenerated()>
Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _searchPanel As System.Windows.Forms.Panel
    Private _inventoryIndex As Byte

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, and only if the container
        ' was ever created.
        If disposing AndAlso Not _components Is Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
