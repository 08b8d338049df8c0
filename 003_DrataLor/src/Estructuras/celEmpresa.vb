' Carries one company's identity, address, fiscal data, and decimal counts and flags for
' quantities, rates, prices, costs and amounts. It is a value type, so assigning it copies every
' field.
Namespace Estructuras

    Public Structure celEmpresa
#Region "Declaraciones Publicas"
        Dim Sucursal As String
        Dim RazonSocial As String
        Dim RFC As String
        Dim NombreComercial As String
        Dim DecimalCantidades As Integer
        Dim DecimalTipoCambio As Integer
        Dim DecimalPreciosVenta As Integer
        Dim DecimalCostosCompra As Integer
        Dim DecimalImportesVenta As Integer
        Dim DecimalImportesCompra As Integer
        Dim ManejoExistenciaNegativa As Byte
        Dim ImpedirExistenciaNegativa As Byte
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
        Dim RegimenFiscal As String
        Dim LugarExpedicion As String
        Dim RegistroPatronal As String
        ''' <summary>
        ''' Regimenes is Nothing until it is assigned. Copies of the structure share the same array,
        ''' so a change to its elements shows in every copy.
        ''' </summary>
        Dim Regimenes() As String
        Dim CostoTraspasoAlmacen As Byte
        Dim TecnicoAlmacen As Byte
        Dim CodigoRegimenFiscal As String
#End Region

    End Structure

End Namespace
