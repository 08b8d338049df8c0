' Control fields of frm_rDetalleVentasComision that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rDetalleVentasComision
    Friend WithEvents Lines As Collection
End Class
