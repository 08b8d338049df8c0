''' <summary>
''' One workflow line kept by its order in the keyed list of WorkflowControl.
''' </summary>
Friend NotInheritable Class ItemKey
    Friend LineIndex As Long
    Friend Order As Integer
End Class
