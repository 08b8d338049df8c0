Partial Class frmDatos

    ''' <summary>Hook for the forms that set their own caption after loading; the base keeps the caption as loaded.</summary>
    Protected Overridable Sub TituloVentana()
    End Sub

    ''' <summary>Shows the record's description after the window's own title.</summary>
    Protected Overridable Sub TituloVentana(ByVal descripcion As String)
        Me.Text = Me.Text.Split("-"c)(0).Trim() & " - " & descripcion
    End Sub

End Class
