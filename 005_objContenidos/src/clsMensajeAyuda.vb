''' <summary>
''' Help messages of one window: each control or tool strip item given a text shows it in an
''' ocxMensajeAyuda beside the pointer while the pointer is over it, as long as Activo is set.
''' NombrePropietario names the window whose setting switches the help on or off.
''' </summary>
Public Class clsMensajeAyuda
    Implements IDisposable

    Public Activo As Boolean = True
    Public NombrePropietario As String = String.Empty

    Private ReadOnly mMensajes As New Dictionary(Of Object, String)
    Private mVentana As ToolStripDropDown
    Private mContenido As ocxMensajeAyuda

    Public Sub AgregarMensaje(ByVal Objeto As Object, ByVal Mensaje As String, ByVal Titulo As String)
        If Objeto Is Nothing Then Exit Sub
        If Titulo.Length > 0 Then Mensaje = Titulo & vbCrLf & Mensaje
        If mMensajes.ContainsKey(Objeto) Then
            mMensajes(Objeto) = Mensaje
            Exit Sub
        End If
        mMensajes.Add(Objeto, Mensaje)
        If TypeOf Objeto Is Control Then
            AddHandler DirectCast(Objeto, Control).MouseEnter, AddressOf Mostrar
            AddHandler DirectCast(Objeto, Control).MouseLeave, AddressOf Ocultar
        ElseIf TypeOf Objeto Is ToolStripItem Then
            AddHandler DirectCast(Objeto, ToolStripItem).MouseEnter, AddressOf Mostrar
            AddHandler DirectCast(Objeto, ToolStripItem).MouseLeave, AddressOf Ocultar
        End If
    End Sub

    Private Sub Mostrar(ByVal sender As Object, ByVal e As EventArgs)
        If Not Activo Then Exit Sub
        If mVentana Is Nothing Then
            mContenido = New ocxMensajeAyuda
            mVentana = New ToolStripDropDown With {.AutoClose = False, .Padding = Padding.Empty}
            mVentana.Items.Add(New ToolStripControlHost(mContenido) With {.Margin = Padding.Empty, .Padding = Padding.Empty})
        End If
        mContenido.Cargar(mMensajes(sender))
        mVentana.Show(Cursor.Position + New Size(16, 16))
    End Sub

    Private Sub Ocultar(ByVal sender As Object, ByVal e As EventArgs)
        If mVentana IsNot Nothing Then mVentana.Hide()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each mObjeto As Object In mMensajes.Keys
            If TypeOf mObjeto Is Control Then
                RemoveHandler DirectCast(mObjeto, Control).MouseEnter, AddressOf Mostrar
                RemoveHandler DirectCast(mObjeto, Control).MouseLeave, AddressOf Ocultar
            ElseIf TypeOf mObjeto Is ToolStripItem Then
                RemoveHandler DirectCast(mObjeto, ToolStripItem).MouseEnter, AddressOf Mostrar
                RemoveHandler DirectCast(mObjeto, ToolStripItem).MouseLeave, AddressOf Ocultar
            End If
        Next
        mMensajes.Clear()
        If mVentana IsNot Nothing Then mVentana.Dispose()
        mVentana = Nothing
    End Sub
End Class
