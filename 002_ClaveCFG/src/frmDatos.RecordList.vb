Partial Public Class frmDatos
    ''' <summary>The window's tab strip (Opciones), which the record forms mark and select.</summary>
    Friend Function GetRecordList() As ChipSelector
        Return Me.Opciones
    End Function

    Protected ReadOnly Property RecordList() As ChipSelector
        Get
            Return Me.Opciones
        End Get
    End Property
End Class

''' <summary>Kinds of window whose texts and placement the language tables keep.</summary>
Friend Enum TextoIdioma As Byte
    TextoVentana = 1
End Enum
