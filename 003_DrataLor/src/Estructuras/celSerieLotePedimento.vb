Namespace Estructuras
    Partial Public Class celSerieLotePedimento
        ''' <summary>
        ''' A serial, lot or customs element of a line, with the three flags of what the line
        ''' handles (1 = it does).
        ''' </summary>
        Public Sub New(ByVal mManejaNumeroSerie As Byte, ByVal mManejaLote As Byte, ByVal mManejaPedimento As Byte)
            pbManejaNumeroSerie = mManejaNumeroSerie
            pbManejaLote = mManejaLote
            pbManejaPedimento = mManejaPedimento
        End Sub
    End Class
End Namespace
