' Control fields of WorkflowLineControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class WorkflowLineControl
    Friend WithEvents _connection As DrataLor.clsConexion
End Class
