' Stand-in: decodes nothing. The program's hidden strings stay hidden; Decode returns the id's own decimal text.
Friend Module StringResolver
    Public Function Decode(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
