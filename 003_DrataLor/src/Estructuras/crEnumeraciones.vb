Namespace Estructuras

    Public Enum crTipoFirma As Byte
        FirmaUsuario = 1
        PlantillaPersonal = 2
        Promocion = 3
        CorreoMasivo = 4
    End Enum

    ''' <summary>
    ''' Starts at 1, so an unset field (0) is not a send state.
    ''' </summary>
    Public Enum crEstadoEnvio As Byte
        SinEnviar = 1
        Enviado = 2
        ErrorEnvio = 3
        SinContactos = 4
    End Enum

End Namespace
