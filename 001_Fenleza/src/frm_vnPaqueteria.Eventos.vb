' Add/Remove methods that callers use to attach to the events of frm_vnPaqueteria.
Partial Class frm_vnPaqueteria
    Friend Sub AddSaveCompletedListener(ByVal handler As LabelsGeneratedHandler)
        AddHandler GeneroGuia, handler
    End Sub
    Friend Sub RemoveSaveCompletedListener(ByVal handler As LabelsGeneratedHandler)
        RemoveHandler GeneroGuia, handler
    End Sub
End Class
