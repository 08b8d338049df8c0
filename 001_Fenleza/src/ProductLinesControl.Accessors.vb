' Control fields of ProductLinesControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ProductLinesControl
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return DescriptionBox
    End Function
    Friend Function GetDiscountCheck() As System.Windows.Forms.CheckBox
        Return DiscountCheck
    End Function
    Friend Function GetLineGrid() As objCaptura.Captura
        Return LineGrid
    End Function
    Friend Function GetNoInterestCheck() As System.Windows.Forms.CheckBox
        Return NoInterestCheck
    End Function
    Friend Function GetNotesBox() As System.Windows.Forms.TextBox
        Return NotesBox
    End Function
    Friend Function GetShowCustomerCheck() As System.Windows.Forms.CheckBox
        Return ShowCustomerCheck
    End Function
End Class
