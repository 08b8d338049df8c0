' Control fields of frm_flPosponerActividad that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_flPosponerActividad
    Friend FormBusy As Object
    Friend Sub SetFormBusy(ByVal value As Object)
        FormBusy = value
    End Sub
End Class
