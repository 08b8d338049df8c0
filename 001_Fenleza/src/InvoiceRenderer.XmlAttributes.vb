' Reads one attribute from the first element with a given tag name in an XML document.
#Region "Imports"
Imports System.Xml

Partial Public NotInheritable Class InvoiceRenderer
    Implements IDisposable

    Private Function GetFirstElementAttribute(document As XmlDocument, tagName As String, attributeName As String) As String
        Dim nodes As XmlNodeList = document.GetElementsByTagName(tagName)
        If nodes.Count > 0 Then
            Dim firstElement As XmlElement = CType(nodes(0), XmlElement)
            Return firstElement.GetAttribute(attributeName)
        End If
        ' No matching element returns the same empty string that GetAttribute gives for a missing
        ' attribute, so callers cannot tell the two cases apart.
        Return String.Empty
    End Function

End Class
#End Region
