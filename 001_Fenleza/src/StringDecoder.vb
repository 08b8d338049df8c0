' Stand-in: decodes nothing. The program's hidden strings stay hidden; GetString returns the id's own decimal text.
Friend NotInheritable Class StringDecoder
    Public Shared Function GetString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
