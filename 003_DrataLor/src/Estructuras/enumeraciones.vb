Namespace Estructuras

    ''' <summary>
    ''' All numbering starts at 1, so an unset field (0) names no member.
    ''' </summary>
    Public Enum grTipoBaseOrigen As Byte
        Clave30 = 1
        SAE46 = 2
        AdminPAQ4 = 3
        SAE50 = 4
        Excel = 5
        AdminPAQ5 = 6
        Access = 7
    End Enum

    Public Enum grTipoBitacora As Integer
        InicioSesion = 1
        CierreSesion = 2
        Nuevo = 3
        Modificado = 4
        Cancelado = 5
        Eliminado = 6
        Consultado = 7
        Impresion = 8
        InicioSesionCFG = 9
        CierreSesionCFG = 10
        IniAppMovil = 11
        FinAppMovil = 12
        IniIntermedioAppMovil = 13
        FinIntermedioAppMovil = 14
    End Enum

    Public Enum evErroresValidacion As Byte
        FechaInvalida = 1
        CampoRequerido = 2
        ValorInvalido = 3
        RFCInvalido = 4
        SeleccionarOpcion = 5
        CorreoElectronicoInvalido = 6
    End Enum

    Public Enum grTipoNotificacion As Byte
        Ninguno = 1
        Iusacell = 2
        CorreoElectronico = 3
    End Enum

    ''' <summary>
    ''' Explicit numbers with gaps (5 to 9, 11 to 20). Add members without reusing or shifting
    ''' existing numbers.
    ''' </summary>
    Public Enum grTipoPeriodo As Byte
        Diario = 1
        Semanal = 2
        Quincenal = 3
        Mensual = 4
        Personalizado = 10
        Volumen = 21
        Requerimiento = 22
    End Enum

    Public Enum grTipoTiempo As Byte
        DiasHoras = 1
        HorasMinutos = 2
        MinutosSegundos = 3
        HorasMinutosSegundos = 4
        Dias = 5
        DiasMeses = 6
    End Enum

End Namespace
