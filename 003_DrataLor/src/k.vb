' Stand-in: decodes nothing. The library's hidden strings stay hidden; i returns the id's own decimal text.
Friend NotInheritable Class k
    Public Shared Function i(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
