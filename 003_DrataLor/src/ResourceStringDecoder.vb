' Stand-in: decodes nothing. The library's hidden strings stay hidden; GetString returns the id's own decimal text.
Friend Module ResourceStringDecoder
    Public Function GetString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
