Partial Class frmDatos

    ''' <summary>Hook for the forms that set their own caption after loading; the base keeps the caption as loaded.</summary>
    Protected Overridable Sub TituloVentana()
    End Sub

    ''' <summary>Shows the record's description after the window's own title.</summary>
    Protected Overridable Sub TituloVentana(ByVal descripcion As Object)
        Me.Text = Me.Text.Split("-"c)(0).Trim() & " - " & CStr(descripcion)
    End Sub

    ''' <summary>Shows the content panel of one tab and hides the others.</summary>
    Protected Sub MostrarContenido(ByVal IndiceContenido As Long)
        ActulizacionVisibleDetener(IndiceContenido)
    End Sub

End Class
