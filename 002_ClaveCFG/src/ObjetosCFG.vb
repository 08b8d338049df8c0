''' <summary>Configuration objects of ClaveCFG by kind, with the table that keeps each.</summary>
Friend NotInheritable Class edcObjetoCFG
    Friend Enum dcCFGPreguntasSPs
        dcPregunta
    End Enum
End Class

Friend Module ObjetosCFG
    ''' <summary>Questions are kept in Pregunta, the table frmPregunta loads, checks and saves.</summary>
    Friend Function ObjetoCFG(ByVal objeto As edcObjetoCFG.dcCFGPreguntasSPs) As String
        Select Case objeto
            Case edcObjetoCFG.dcCFGPreguntasSPs.dcPregunta : Return "Pregunta"
        End Select
        Return String.Empty
    End Function
End Module
