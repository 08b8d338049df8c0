Imports System.Runtime.InteropServices

Partial Public Class frmDocumentacion

    ' Closing without saving gives the changes up: the document's pages go back to stored.
    Private Sub frmDocumentacion_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If _modificado Then RaiseEvent Cancelar(_documento)
    End Sub

    ' A click on a thumbnail shows its page.
    Private Sub lvSecundario_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lvSecundario.SelectedItems.Count = 0 Then Exit Sub
        Dim mPagina As ScannedPage = DirectCast(_miniaturas.Item(lvSecundario.SelectedItems(0).Name), ScannedPage)
        If mPagina._image Is Nothing Then Exit Sub
        If pbxImagen.Image IsNot Nothing Then pbxImagen.Image.Dispose()
        pbxImagen.Image = New Bitmap(mPagina._image)
    End Sub

    ''' <summary>
    ''' Reads the header of the packed DIB at the pointer into _cabeceraDib and _areaImagen, and
    ''' returns the pointer to its pixels, past the header and the colour table.
    ''' </summary>
    Private Function GetPixelInfo(ByVal mPuntero As IntPtr) As IntPtr
        _cabeceraDib = New DibHeader
        Marshal.PtrToStructure(mPuntero, _cabeceraDib)
        _areaImagen = New Rectangle(0, 0, _cabeceraDib._width, _cabeceraDib._height)
        If _cabeceraDib._imageSize = 0 Then _cabeceraDib._imageSize = ((((_areaImagen.Width * _cabeceraDib._bitCount) + 31) And Not 31) >> 3) * _areaImagen.Height
        Dim mColores As Integer = _cabeceraDib._colorsUsed
        If mColores = 0 AndAlso _cabeceraDib._bitCount <= 8 Then mColores = 1 << _cabeceraDib._bitCount
        Return New IntPtr(mPuntero.ToInt64() + _cabeceraDib._headerSize + mColores * 4)
    End Function
End Class
