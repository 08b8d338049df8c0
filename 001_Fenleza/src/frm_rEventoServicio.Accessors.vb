' Control fields of frm_rEventoServicio that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rEventoServicio
    Friend WithEvents PanelValue As System.Windows.Forms.Panel
    Friend Sub SetPanelValue(ByVal value As System.Windows.Forms.Panel)
        PanelValue = value
    End Sub
End Class
