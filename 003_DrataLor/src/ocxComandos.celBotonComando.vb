Partial Public Class ocxComandos

    Partial Public Class celBotonComando

        ''' <summary>
        ''' A command button of the bar with the divider after it, appended to the right of the
        ''' buttons already there. A click goes to ocxComandos.Clic and the help text, when there
        ''' is one, to the bar's help messages.
        ''' </summary>
        Public Sub New(ByVal mContenedor As ocxComandos, ByVal Nombre As String, ByVal Etiqueta As String, ByVal Ancho As Integer, ByVal Mensaje As String)
            celContenedor = mContenedor
            celInstanciaAceptada = mContenedor.cntInstanciaAceptada
            Boton = New Button With {.Name = Nombre, .Text = Etiqueta, .Width = Ancho, .Dock = DockStyle.Left, .FlatStyle = FlatStyle.Flat, .BackColor = Color.White}
            Boton.FlatAppearance.BorderSize = 0
            Division = New Panel With {.Name = "Div" & Nombre, .Width = 2, .Dock = DockStyle.Left, .BorderStyle = BorderStyle.FixedSingle}
            AddHandler Boton.MouseEnter, AddressOf Encima
            AddHandler Boton.MouseLeave, AddressOf Fuera
            AddHandler Boton.Click, AddressOf celContenedor.Clic
            celContenedor.Controls.Add(Boton)
            Boton.BringToFront()
            celContenedor.Controls.Add(Division)
            Division.BringToFront()
            If Mensaje.Length > 0 AndAlso celContenedor.mayMensajeAyuda IsNot Nothing Then celContenedor.mayMensajeAyuda.AgregarMensaje(Boton, Mensaje, String.Empty)
            Visible = True
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Boton Is Nothing Then Exit Sub
            RemoveHandler Boton.MouseEnter, AddressOf Encima
            RemoveHandler Boton.MouseLeave, AddressOf Fuera
            RemoveHandler Boton.Click, AddressOf celContenedor.Clic
            If celListaComando IsNot Nothing AndAlso celEventoGenerealHabilitado IsNot Nothing Then RemoveHandler celListaComando.GeneralHabilitado, celEventoGenerealHabilitado
            Boton.Dispose()
            Division.Dispose()
            Boton = Nothing
        End Sub
    End Class
End Class
