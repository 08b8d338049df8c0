Imports Fenleza
Imports Xunit

''' <summary>
''' The check QueryRepository.CheckStatus applies to the stored XML of a document inside its period:
''' a CFDI 3.3 or 4.0 with Emisor and Receptor RFC, Conceptos and the SAT stamp.
''' </summary>
Public Class CfdiTests

    Private Const Uuid As String = "6F2A1B3C-4D5E-4F60-8172-93A4B5C6D7E8"

    Private Shared Function Cfdi(ByVal Version As String, ByVal EspacioCfd As String,
                                 Optional ByVal Receptor As String = "<cfdi:Receptor Rfc=""XAXX010101000"" Nombre=""PUBLICO EN GENERAL""/>",
                                 Optional ByVal Conceptos As String = "<cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""01010101"" Cantidad=""1"" Descripcion=""Venta"" ValorUnitario=""100.00"" Importe=""100.00""/></cfdi:Conceptos>",
                                 Optional ByVal Timbre As String = "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2024-01-15T10:00:00""/></cfdi:Complemento>") As Byte()
        Dim Texto As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/" & EspacioCfd & """ xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital""" &
            " Version=""" & Version & """ Serie=""A"" Folio=""15"" Fecha=""2024-01-15T09:58:00"" SubTotal=""100.00"" Moneda=""MXN"" Total=""116.00"" TipoDeComprobante=""I"">" &
            "<cfdi:Emisor Rfc=""AAA010101AAA"" Nombre=""EMISOR SA"" RegimenFiscal=""601""/>" & Receptor & Conceptos &
            "<cfdi:Impuestos TotalImpuestosTrasladados=""16.00""/>" & Timbre & "</cfdi:Comprobante>"
        Return System.Text.Encoding.UTF8.GetBytes(Texto)
    End Function

    <Fact>
    Public Sub Cfdi40Timbrado_Valido()
        Assert.True(QueryRepository.EsComprobanteTimbrado(Cfdi("4.0", "4")))
    End Sub

    <Fact>
    Public Sub Cfdi33Timbrado_Valido()
        Assert.True(QueryRepository.EsComprobanteTimbrado(Cfdi("3.3", "3")))
    End Sub

    <Fact>
    Public Sub VersionDistintaDelEspacio_Rechazado()
        Assert.False(QueryRepository.EsComprobanteTimbrado(Cfdi("4.0", "3")))
    End Sub

    <Fact>
    Public Sub SinTimbreFiscalDigital_Rechazado()
        Assert.False(QueryRepository.EsComprobanteTimbrado(Cfdi("4.0", "4", Timbre:=String.Empty)))
    End Sub

    <Fact>
    Public Sub UuidQueNoEsGuid_Rechazado()
        Dim Timbre As String = "<cfdi:Complemento><tfd:TimbreFiscalDigital Version=""1.1"" UUID=""SIN-UUID""/></cfdi:Complemento>"
        Assert.False(QueryRepository.EsComprobanteTimbrado(Cfdi("3.3", "3", Timbre:=Timbre)))
    End Sub

    <Fact>
    Public Sub SinRfcReceptor_Rechazado()
        Assert.False(QueryRepository.EsComprobanteTimbrado(Cfdi("4.0", "4", Receptor:="<cfdi:Receptor Nombre=""SIN RFC""/>")))
    End Sub

    <Fact>
    Public Sub SinConceptos_Rechazado()
        Assert.False(QueryRepository.EsComprobanteTimbrado(Cfdi("4.0", "4", Conceptos:="<cfdi:Conceptos/>")))
    End Sub

    <Fact>
    Public Sub ContenidoQueNoEsXml_Rechazado()
        Assert.False(QueryRepository.EsComprobanteTimbrado(System.Text.Encoding.UTF8.GetBytes("%PDF-1.4")))
    End Sub

End Class
