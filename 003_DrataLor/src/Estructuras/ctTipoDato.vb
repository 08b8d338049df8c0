Namespace Estructuras

    ''' <summary>
    ''' Starts at 1, so an unset field (0) names no member.
    ''' </summary>
    Public Enum ctTipoDato As Integer
        NumeroCertificado = 1
        Sujeto = 2
        FechaIni = 3
        FechaFin = 4
        ClavePublica = 5
    End Enum

End Namespace
