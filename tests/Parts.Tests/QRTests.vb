Imports objQR.QRCode.Codec
Imports Xunit
Imports ZXing

Public Class QRTests

    ''' <summary>
    ''' Settings of the CFDI verification QR (scale 3, Q, BYTE, version 8): a short text stays at
    ''' version 8 (49 modules, 147 px); the full CFDI text (123 bytes) does not fit version 8 and is
    ''' encoded in version 9 (53 modules, 159 px), the next that holds it. Both decode back to their text.
    ''' </summary>
    <Theory>
    <InlineData("?id=5", 147)>
    <InlineData("http://localhost/default.aspx?re=AAA010101AAA&rr=XAXX010101000&tt=0000001234.500000&id=6F2A1B3C-4D5E-4F60-8172-93A4B5C6D7E8", 159)>
    Public Sub Encode_CfdiSettings_DecodesBackToText(texto As String, lado As Integer)
        Dim encoder As New QRCodeEncoder()
        encoder.QRCodeScale = 3
        encoder.QRCodeErrorCorrect = QRCodeEncoder.ERROR_CORRECTION.Q
        encoder.QRCodeEncodeMode = QRCodeEncoder.ENCODE_MODE.BYTE
        encoder.QRCodeVersion = 8

        Using imagen As Bitmap = encoder.Encode(texto)
            Assert.Equal(lado, imagen.Width)
            Assert.Equal(imagen.Width, imagen.Height)
            Dim lector As New BarcodeReader()
            lector.Options.PureBarcode = True
            lector.Options.PossibleFormats = New List(Of BarcodeFormat) From {BarcodeFormat.QR_CODE}
            Dim resultado = lector.Decode(imagen)
            Assert.NotNull(resultado)
            Assert.Equal(texto, resultado.Text)
        End Using
    End Sub

End Class
