''' <summary>
''' Shows a help message in its label and resizes itself to fit: it measures the text wrapped at the
''' label's width, then adds 5 pixels plus 15 for each CRLF break.
''' </summary>
Public Class ocxMensajeAyuda

    Public Sub Cargar(ByVal Mensaje As String)
        Me.lblContenido.Text = Mensaje

        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(Me.Handle)

        Dim vsData As New System.Drawing.StringFormat

        Dim fSize As SizeF = New Size(Me.lblContenido.Width, 8000)

        Dim fMedida As SizeF = g.MeasureString(Mensaje, Me.lblContenido.Font, fSize)
        g.Dispose()
        Me.Size = New Size(Me.lblContenido.Width, CInt(fMedida.Height) + 5 + (Split(Mensaje, vbCrLf).Length - 1) * 15)
    End Sub
End Class
