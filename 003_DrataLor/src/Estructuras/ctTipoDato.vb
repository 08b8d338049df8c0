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

        ' Other names the callers in 001 and 002 use: another member's value where the callers show
        ' the member they stand for, else numbered on from the members above.
        Vigencia = FechaIni
        FechaVencimiento = FechaFin
        AmbasLlaves = 8
        LLave = 9
        NoSerie = NumeroCertificado
    End Enum

End Namespace
