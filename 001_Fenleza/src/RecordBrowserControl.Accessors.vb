' Control fields of RecordBrowserControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class RecordBrowserControl
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return tsComandos
    End Function
End Class
