Imports System.Reflection
Imports System.Runtime.Serialization
Imports DrataLor.Estructuras
Imports Xunit

''' <summary>
''' The PAC types that the documents store reach the branches that validate, stamp
''' and cancel them.
''' </summary>
Public Class FolioPacTests

    ' CfdiStamper.Stamp picks the PAC by the stored type. With the PAC modules switched off, the first
    ' two answer 1000 from their own branch; the third's branch sets its service address first, which
    ' the stand-in decoder gives as a number, so it stops there before any call; a type without a
    ' branch answers nothing.
    <Fact>
    Public Sub EachPacTypeReachesItsStampingBranch()
        Dim modulos = CType(Fenleza.LicenseManager.ModuleEnabled.Clone(), Boolean())
        Try
            Fenleza.LicenseManager.ModuleEnabled(1) = False
            Fenleza.LicenseManager.ModuleEnabled(2) = False
            Dim xml = System.Text.Encoding.UTF8.GetBytes("<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3""/>")

            For Each tipo In {dcTipoPAC.SolucionFactible, CType(2, dcTipoPAC)}
                Dim timbrado = Timbrador(tipo)
                Assert.False(timbrado.Stamp(xml))
                Assert.Equal(1000, timbrado._resultStatus)
            Next

            Assert.Throws(Of UriFormatException)(Function() Timbrador(dcTipoPAC.EvreLor).Stamp(xml))

            Dim ninguno = Timbrador(dcTipoPAC.Ninguno)
            Assert.False(ninguno.Stamp(xml))
            Assert.Equal(0, ninguno._resultStatus)
            Assert.Equal(String.Empty, ninguno._resultMessage)
        Finally
            Fenleza.LicenseManager.ModuleEnabled = modulos
        End Try
    End Sub

    ' The complement screen stores the INE complement it builds under its first item, Personalizado;
    ' DocumentStamper reads the stored text back and looks for the INE complement to stamp it.
    <Fact>
    Public Sub TheComplementScreensFirstItemIsTheIneComplementTheStamperReads()
        Dim tipos As New clsTipoComplemento
        tipos.Agregar(dcTipoComplemento.Personalizado)
        tipos.ObtenerCadenaComplemento(dcTipoComplemento.Personalizado) = "ine"

        Dim figura = clsTipoComplemento.ObtenerObjeto(clsTipoComplemento.ObtenerCadena(tipos))
        Assert.True(figura.ExisteTipoComplemento(dcTipoComplemento.dcComplementoINE))
        Assert.Equal("ine", figura.ObtenerCadenaComplemento(dcTipoComplemento.dcComplementoINE))
        Assert.False(figura.ExisteTipoComplemento(dcTipoComplemento.dcComplementoImpuestoLocal))
    End Sub

    ' The certificate screen reads a certificate's validity and expiry through
    ' InformacionCertificado as dates; they are its start and end dates.
    <Fact>
    Public Sub TheCertificateScreensValidityAndExpiryAreTheCertificatesDates()
        Dim certificado = Convert.FromBase64String("MIIBbDCCAROgAwIBAgIUaUPedrCQNT0hH2HcBGC07HeujK0wCgYIKoZIzj0EAwIwDDEKMAgGA1UEAwwBdDAeFw0yNjEyMTQxNzI5MTRaFw0zNjEyMTExNzI5MTRaMAwxCjAIBgNVBAMMAXQwWTATBgcqhkjOPQIBBggqhkjOPQMBBwNCAAQP2FImc3UWTUCcWuGmqp00AeaiipodTLpyWH5anZYXefw+zyNq3zBEHomGR3AMMj5jzyuqlwNfEFHGtdL4UvPPo1MwUTAdBgNVHQ4EFgQUt5xYb3/SmbLa8+5Elb+HzTUCmYYwHwYDVR0jBBgwFoAUt5xYb3/SmbLa8+5Elb+HzTUCmYYwDwYDVR0TAQH/BAUwAwEB/zAKBggqhkjOPQQDAgNHADBEAiB290VZ8vhCCkC4ko4elI9+rOYXGgttHO/h0GOIYuhtqQIgL2CM5IK8RLZ9a83mpjX6qY4i+HjW4NGcCQEZg5jqaz0=")
        Dim general As New DrataLor.clsGeneral
        Dim x509 As New System.Security.Cryptography.X509Certificates.X509Certificate2(certificado)
        Assert.Equal(x509.NotBefore.Date, CDate(general.InformacionCertificado(certificado, ctTipoDato.Vigencia)).Date)
        Assert.Equal(x509.NotAfter.Date, CDate(general.InformacionCertificado(certificado, ctTipoDato.FechaVencimiento)).Date)
    End Sub

    ' ocxConfigFormaPago stores a payment form's documents under their numbers (1 the sales charge,
    ' 2 the sales advance, 5 the purchase charge, 6 the purchase advance) and ocxFormaPago reads each
    ' row into slot number - 1. The sales, CFDI import and purchase screens create their documents
    ' and check their series by the names below. The control's host check stays in force in
    ' Iniciar; the test begins behind it.
    <Fact>
    Public Sub TheInstalmentScreensReadTheirPaymentFormsDocuments()
        Using forma As New DrataLor.ocxFormaPago
            Dim campos = BindingFlags.Instance Or BindingFlags.NonPublic
            GetType(DrataLor.ocxFormaPago).GetField("_Valido", campos).SetValue(forma, True)
            Dim tipos = CType(GetType(DrataLor.ocxFormaPago).GetField("Serie", campos).GetValue(forma), dcTipoObjeto())
            Dim series = CType(GetType(DrataLor.ocxFormaPago).GetField("Serie2", campos).GetValue(forma), String())
            Dim conceptos = CType(GetType(DrataLor.ocxFormaPago).GetField("Serie3", campos).GetValue(forma), Long())
            For numero = 1 To 7
                tipos(numero - 1) = CType(300 + numero, dcTipoObjeto)
                series(numero - 1) = "S" & numero
                conceptos(numero - 1) = numero
            Next

            Dim documentos = {
                dcDocumentoAplicadoFormaPago.Anticipo, dcDocumentoAplicadoFormaPago.DocumentoUno, dcDocumentoAplicadoFormaPago.Principal,
                dcDocumentoAplicadoFormaPago.AnticipoDeParcialidades, dcDocumentoAplicadoFormaPago.DocumentoDos, dcDocumentoAplicadoFormaPago.Secundario,
                dcDocumentoAplicadoFormaPago.Parcialidades, dcDocumentoAplicadoFormaPago.cfp303, dcDocumentoAplicadoFormaPago.cfp302}
            Dim numeros = {1, 1, 1, 2, 2, 2, 5, 5, 6}
            For i = 0 To documentos.Length - 1
                Assert.Equal(CType(300 + numeros(i), dcTipoObjeto), forma.TipoDocumento(documentos(i)))
                Assert.Equal("S" & numeros(i), forma.SerieDocumento(documentos(i)))
                Assert.Equal(CLng(numeros(i)), forma.IndiceConcepto(documentos(i)))
            Next
        End Using
    End Sub

    ' The stamper's constructor reads the credentials from the database; the test sets only its PAC.
    Private Shared Function Timbrador(ByVal tipo As dcTipoPAC) As Fenleza.CfdiStamper
        Dim timbrado = CType(FormatterServices.GetUninitializedObject(GetType(Fenleza.CfdiStamper)), Fenleza.CfdiStamper)
        Dim campos = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(Fenleza.CfdiStamper).GetField("tipoPAC", campos).SetValue(timbrado, tipo)
        For Each nombre In {"usuario", "password", "strCuenta", "strClaveEmpresa", "_resultMessage"}
            GetType(Fenleza.CfdiStamper).GetField(nombre, campos).SetValue(timbrado, String.Empty)
        Next
        Return timbrado
    End Function

End Class
