' Holds one control's validation result: the control, a content index, its error kind, and whether
' it passed.
Namespace Estructuras

    Public Structure ValidacionCampo
        Dim Objeto As System.Windows.Forms.Control
        Dim IndiceContenido As Long
        Dim MensajeError As evErroresValidacion
        Dim Valido As Boolean
    End Structure

End Namespace
