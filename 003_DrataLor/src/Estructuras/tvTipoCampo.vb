Namespace Estructuras
''' <summary>
''' Tipos de campos
''' </summary>
Public Enum tvTipoCampo As Byte
    ''' <summary>
    ''' Campo del Sistema
    ''' </summary>
    CampoSistema = 0
    ''' <summary>
    ''' Numero con decimales
    ''' </summary>
    NumeroDoble = 1
    ''' <summary>
    ''' Texto
    ''' </summary>
    Texto = 2
    ''' <summary>
    ''' Numero entero
    ''' </summary>
    NumeroEnteroLargo = 3
    ''' <summary>
    ''' Numero Entero
    ''' </summary>
    NumeroEnteroMedio = 4
    ''' <summary>
    ''' Numero entero
    ''' </summary>
    NumeroEnteroPequeño = 5
    ''' <summary>
    ''' Moneda
    ''' </summary>
    Moneda = 6
    ''' <summary>
    ''' Fecha
    ''' </summary>
    Fecha = 7
    ''' <summary>
    ''' Numero telefónico
    ''' </summary>
    Telefono = 8
    ''' <summary>
    ''' RFC
    ''' </summary>
    RFC = 9
    ''' <summary>
    ''' Texto largo
    ''' </summary>
    CuadroTexto = 10
    ''' <summary>
    ''' Correo electrónico
    ''' </summary>
    CorreoElectronico = 11
    ''' <summary>
    ''' Hora
    ''' </summary>
    Hora = 12
    ''' <summary>
    ''' Fecha y hora
    ''' </summary>
    FechaHora = 13
    ''' <summary>
    ''' Botón de sistema
    ''' </summary>
    BotonSistema = 14
    ''' <summary>
    ''' Fecha y hora de segundos
    ''' </summary>
    FechaHoraLargo = 15
    ''' <summary>
    ''' Fecha de segundos
    ''' </summary>
    FechaLargo = 16
    ''' <summary>
    ''' Campo de checador
    ''' </summary>
    Checador = 17
    ''' <summary>
    ''' Fecha de 2 digitos
    ''' </summary>
    FechaDia = 18
    ''' <summary>
    ''' RFC de 10 caracteres
    ''' </summary>
    RFCCorto = 19
    ''' <summary>
    ''' CURP de 18 dígitos y letras
    ''' </summary>
    CURP = 20
    ''' <summary>
    ''' Imágen tipo JPG
    ''' </summary>
    Imagen = 21
    ''' <summary>
    ''' Video con extensión WMV
    ''' </summary>
    Video = 22
    ''' <summary>
    ''' Campo sólo para ayuda de pantalla
    ''' </summary>
    AyudaPantalla = 23
    ''' <summary>
    ''' Porcentaje
    ''' </summary>
    Porcentaje = 24
End Enum

End Namespace
