' Control fields of DocumentSender that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class DocumentSender
    Friend WithEvents objELDETOR As DrataLor.clsConexion
End Class
