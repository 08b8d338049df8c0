' Stand-in: decodes nothing. The part's texts are hidden behind LookupString(id); this module
' returns the id's own decimal text, so the same id always gives the same value.
Friend Module ResourceStrings
    Friend Function LookupString(ByVal id As Integer) As String
        Return CStr(id)
    End Function
End Module
