''' <summary>
''' One document found by WorkflowControl's alert worker; StepStatus 1 means it has pending steps.
''' </summary>
Friend NotInheritable Class ItemRecord
    Friend DocumentId As Long
    Friend DocumentTitle As String = String.Empty
    Friend StepStatus As Byte
End Class
