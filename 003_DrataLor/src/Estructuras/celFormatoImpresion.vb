Namespace Estructuras
    ''' <summary>
    ''' The print settings of one element of a print format: place and size, font flags, alignment,
    ''' the value it shows and whether it came from a saved row (Guardado = 1).
    ''' </summary>
    Public Class celFormatoImpresion
        Public Nombre As String = String.Empty
        Public X As Integer
        Public Y As Integer
        Public Ancho As Integer
        Public Alto As Integer
        Public Visible As Byte
        Public Orientacion As Byte
        Public TamañoLetra As Integer
        Public Negrita As Byte
        Public Cursiva As Byte
        Public Subrayado As Byte
        Public Justificado As Byte
        Public Repetir As Byte
        Public AnchoFijo As Byte
        Public Guardado As Byte
        Public Indice As Long
        Public TipoValor As String = String.Empty
    End Class
End Namespace
