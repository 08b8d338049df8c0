''' <summary>
''' Mail window (Ctrl+M): the message list of MessageListView and the state of the mail download.
''' </summary>
Public Class frmCorreo
    Inherits Form

    ''' <summary>
    ''' The inbox: the folder whose first load purges the list's notebooks and whose new messages show
    ''' bold (MessageListView.LoadFolder, InsertTopRow); -2 holds the messages written, -3 the deleted.
    ''' </summary>
    Private Const CarpetaEntrada As Long = -1

    Private ReadOnly Bandeja As New MessageListView With {.Dock = DockStyle.Fill}
    Private ReadOnly lblEstado As New Label With {.Dock = DockStyle.Bottom, .Height = 18, .Visible = False}

    Public Sub New()
        Me.Text = "Correo"
        Me.Size = New Size(900, 600)
        Me.Controls.Add(Bandeja)
        Me.Controls.Add(lblEstado)
    End Sub

    ''' <summary>
    ''' Loads the inbox; a later call reloads the folder shown.
    ''' </summary>
    Public Sub Cargar()
        If Bandeja._folderId = 0 Then
            Bandeja.LoadFolder(CarpetaEntrada, True)
        Else
            Bandeja.LoadFolder(Bandeja._folderId, True)
        End If
    End Sub

    ''' <summary>
    ''' Shows the download in progress (True) or hides it and refreshes the list (False).
    ''' </summary>
    Public Sub MostrarEstado(ByVal Descargando As Boolean)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Boolean)(AddressOf MostrarEstado), Descargando)
            Return
        End If
        lblEstado.Text = If(Descargando, "Descargando correo ...", String.Empty)
        lblEstado.Visible = Descargando
        If Not Descargando And Bandeja._folderId <> 0 Then Bandeja.LoadFolder(Bandeja._folderId, True)
    End Sub

    ''' <summary>The message list; Nothing until Cargar has loaded a folder.</summary>
    Friend ReadOnly Property ListaMensajes() As MessageListView
        Get
            If Not Bandeja._isLoaded Then Return Nothing
            Return Bandeja
        End Get
    End Property

    ''' <summary>Shows a folder of the mail; 0 goes back to the inbox.</summary>
    Friend Sub MostrarCarpeta(ByVal Carpeta As Long, ByVal Nombre As String)
        If Carpeta = 0 Then Carpeta = CarpetaEntrada
        Bandeja.LoadFolder(Carpeta, True)
        If Nombre.Length > 0 Then Me.Text = Nombre
    End Sub

    ''' <summary>
    ''' Empties the list before the window is disposed.
    ''' </summary>
    Public Sub BorrarTodo()
        Bandeja.ClearRows()
    End Sub

End Class
