Partial Class frm_alMovimiento

    ''' <summary>
    ''' What a line selection reports back to ProcessLineAction: the number the selection was opened
    ''' with (product 1, unit 2, warehouse 4, transfer warehouse 5, location 6; 3 for the cost).
    ''' </summary>
    Private Enum Mensaje As Integer
        EnterCuadro = 1
        CambioValor = 2
        CambioCosto = 3
        Alineado = 4
        AlmacenTraspaso = 5
        Buscar = 6
    End Enum


    Private NotInheritable Class vacp
        ''' <summary>The series-folio text as stored: trimmed, and with its quotes doubled when it goes into SQL text.</summary>
        Friend Shared Function LimpiarSerieFolio(ByVal serieFolio As String, ByVal paraSql As Boolean) As String
            Dim texto As String = If(serieFolio, String.Empty).Trim()
            Return If(paraSql, texto.Replace("'", "''"), texto)
        End Function
    End Class

End Class
