' Control fields of frm_rExistenciaMinima that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rExistenciaMinima
    Friend Function GetContentCard() As ContentCard
        Return atbTexto1
    End Function
End Class
