Namespace Estructuras

    ''' <summary>
    ''' A customer or supplier as DataQueries.LoadCustomerInfo reads it: names, address, credit
    ''' terms, sending options and decimals. A Structure, like celEmpresa.
    ''' </summary>
    Public Structure celCliente
        Dim RazonSocial As String
        Dim NombreComercial As String
        Dim RFC As String
        Dim IDTributario As String
        Dim CodigoCliente As String
        Dim Calle As String
        Dim Exterior As String
        Dim Interior As String
        Dim Colonia As String
        Dim Localidad As String
        Dim Referencia As String
        Dim Municipio As String
        Dim Estado As String
        Dim Pais As String
        Dim CodigoPostal As String
        Dim CodigoResidenciaFiscal As String
        Dim Telefono1 As String
        Dim TelefonoPrincipal As String
        Dim IndiceDireccion As Long
        Dim NombreSucursal As String
        Dim TipoCliente As dcTipoObjeto
        Dim ColorClasificacion As Integer
        Dim TipoCredito As Byte
        Dim DiasCredito As Integer
        Dim LimiteCredito As Decimal
        Dim LimiteVencido As Decimal
        Dim PermitirRebasarCredito As Byte
        Dim PermitirReprogramarPago As Byte
        Dim AvisarProgramacionPago As Byte
        Dim DiasAvisoProgramacion As Integer
        Dim DiasAtraso As Integer
        Dim EnviarDocumento As Byte
        Dim ImprimirDocumento As Byte
        Dim TieneCorreoCFD As Byte
        Dim DecimalIndependiente As Byte
        Dim DecimalCantidades As Integer
        Dim DecimalPreciosVenta As Integer
        Dim DecimalImportesVenta As Integer

        ''' <summary>The street with its outside and inside numbers, as the print formats join them.</summary>
        Public ReadOnly Property CalleCompleta As String
            Get
                Return Calle & CStr(IIf(String.IsNullOrEmpty(Exterior), String.Empty, ResourceStringDecoder.GetString(1885023831) & Exterior)) & CStr(IIf(String.IsNullOrEmpty(Interior), String.Empty, ResourceStringDecoder.GetString(1885023779) & Interior))
            End Get
        End Property

        ''' <summary>The country, Pais under the name 001's shipping request uses.</summary>
        Public ReadOnly Property CodigoPais As String
            Get
                Return Pais
            End Get
        End Property
    End Structure

End Namespace
