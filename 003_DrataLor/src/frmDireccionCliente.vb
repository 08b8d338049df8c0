''' <summary>
''' Shows one address of a customer, read through DataQueries.LoadCustomerInfo. Abierto stays True
''' until the window closes, for callers that wait on it.
''' </summary>
Public Class frmDireccionCliente
    Inherits Form

    Public Abierto As Boolean = False
    Private ReadOnly txtDireccion As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True}

    Public Sub New()
        Size = New Size(360, 200)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Controls.Add(txtDireccion)
    End Sub

    Public Sub Cargar(ByVal IndiceCliente As Long, ByVal IndiceDireccion As Long, ByVal Empresa As Long)
        Dim mCliente As New Estructuras.celCliente
        DataQueries.LoadCustomerInfo(AppUtilities.Connection, mCliente, IndiceCliente, True, 0, IndiceDireccion)
        With mCliente
            Text = .NombreSucursal
            txtDireccion.Lines = New String() {.RazonSocial, (.Calle & " " & .Exterior & " " & .Interior).Trim, .Colonia, .Localidad, .Referencia, .Municipio & ", " & .Estado & ", " & .Pais, .CodigoPostal, .Telefono1}
        End With
        Abierto = True
    End Sub

    Private Sub frmDireccionCliente_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Abierto = False
    End Sub

    Private Sub frmDireccionCliente_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        Close()
    End Sub
End Class
