Namespace QRCode.Codec

    ''' <summary>
    ''' Codificador de códigos QR: el paquete QRCoder calcula la matriz de módulos y esta clase la
    ''' dibuja en un Bitmap, QRCodeScale píxeles por módulo, sin zona de silencio.
    ''' </summary>
    Public Class QRCodeEncoder

        Public Enum ERROR_CORRECTION
            L = 0
            M = 1
            Q = 2
            H = 3
        End Enum

        Public Enum ENCODE_MODE
            ALPHA_NUMERIC = 0
            NUMERIC = 1
            [BYTE] = 2
        End Enum

        Public Property QRCodeScale As Integer = 4
        Public Property QRCodeErrorCorrect As ERROR_CORRECTION = ERROR_CORRECTION.M
        Public Property QRCodeEncodeMode As ENCODE_MODE = ENCODE_MODE.BYTE
        ''' <summary>Versión (1 a 40); 0 toma la menor en que caben los datos.</summary>
        Public Property QRCodeVersion As Integer = 0

        Private Const ZonaSilencio As Integer = 4

        ''' <summary>
        ''' Devuelve el código QR del texto. Si el texto no cabe en QRCodeVersion se usa la menor
        ''' versión en que cabe. En BYTE el texto va en modo byte (UTF-8); en los otros modos
        ''' QRCoder elige el modo más compacto que admite el texto.
        ''' </summary>
        Public Function Encode(ByVal Contenido As String) As Bitmap
            Dim Nivel As QRCodeGenerator.ECCLevel = CType([Enum].Parse(GetType(QRCodeGenerator.ECCLevel), QRCodeErrorCorrect.ToString()), QRCodeGenerator.ECCLevel)
            Dim Utf8 As Boolean = (QRCodeEncodeMode = ENCODE_MODE.BYTE)
            Dim Datos As QRCodeData
            Dim Version As Integer = If(QRCodeVersion > 0, QRCodeVersion, -1)

            Using Generador As New QRCodeGenerator()
                Try
                    Datos = Generador.CreateQrCode(Contenido, Nivel, Utf8, False, QRCodeGenerator.EciMode.Default, Version)
                Catch ex As DataTooLongException When Version > 0
                    Datos = Generador.CreateQrCode(Contenido, Nivel, Utf8, False, QRCodeGenerator.EciMode.Default, -1)
                End Try
            End Using

            Using Datos
                Dim Matriz = Datos.ModuleMatrix
                Dim Modulos As Integer = Matriz.Count - 2 * ZonaSilencio
                Dim Escala As Integer = Math.Max(1, QRCodeScale)
                Dim Imagen As New Bitmap(Modulos * Escala, Modulos * Escala, PixelFormat.Format24bppRgb)

                Using g As Graphics = Graphics.FromImage(Imagen)
                    g.Clear(Color.White)
                    For Fila As Integer = 0 To Modulos - 1
                        For Columna As Integer = 0 To Modulos - 1
                            If Matriz(Fila + ZonaSilencio)(Columna + ZonaSilencio) Then
                                g.FillRectangle(Brushes.Black, Columna * Escala, Fila * Escala, Escala, Escala)
                            End If
                        Next
                    Next
                End Using

                Return Imagen
            End Using
        End Function

    End Class

End Namespace
