Namespace Estructuras

    Public Enum crTipoFirma As Byte
        FirmaUsuario = 1
        PlantillaPersonal = 2
        Promocion = 3
        CorreoMasivo = 4

        ' Other names the callers in 001 and 002 use, numbered on from the members above.
        dtTipoFirmaEmpresa = 5
        Electronica = 6
        c40Firm_FichaDocumento = 7
        c40Firm_FichaDocumentoArchivo = 8
        c40Firm_Fichero = 9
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
