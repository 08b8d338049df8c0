''' <summary>
''' List of one SAT fiscal catalogue (clsIdiomas.ObtenerCatalogoFiscal): each entry shows as
''' "code.- name", as MostrarCatalogoFiscal writes it. CodigoFiscal is the chosen code (empty for
''' none) and NombreConcepto its name.
''' </summary>
Public Class ocxCatalogoFiscal
    Inherits UserControl

    Public Event Modificado(ByVal Objeto As Object, ByVal bTamaño As Boolean)
    Public Event GeneralHabilitado(ByVal Valor As Boolean)

    Private WithEvents cboCatalogo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList, .FormattingEnabled = True}

    Public Sub New()
        Controls.Add(cboCatalogo)
        Height = cboCatalogo.Height
    End Sub

    Public Sub Iniciar(ByVal Conexion As clsConexion, ByVal Tabla As String)
        cboCatalogo.Items.Clear()
        For Each mEntrada As celValores In clsIdiomas.ObtenerCatalogoFiscal(Conexion, Tabla).Coleccion.Values
            cboCatalogo.Items.Add(mEntrada)
        Next
    End Sub

    Public Property CodigoFiscal As String
        Get
            Return clsIdiomas.CodigoFiscalSeleccionado(cboCatalogo)
        End Get
        Set(ByVal value As String)
            cboCatalogo.SelectedIndex = -1
            For Each mEntrada As celValores In cboCatalogo.Items
                If mEntrada.Codigo = value Then cboCatalogo.SelectedItem = mEntrada
            Next
        End Set
    End Property

    Public ReadOnly Property NombreConcepto As String
        Get
            If cboCatalogo.SelectedItem Is Nothing Then Return String.Empty
            Return CType(cboCatalogo.SelectedItem, celValores).Item(2)
        End Get
    End Property

    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        cboCatalogo.Enabled = Valor
    End Sub

    Public Sub DarFoco(ByVal CampoRequerido As Boolean)
        AppUtilities.StartFocusTimer(cboCatalogo, CampoRequerido)
    End Sub

    Private Sub cboCatalogo_Format(ByVal sender As Object, ByVal e As ListControlConvertEventArgs) Handles cboCatalogo.Format
        Dim mEntrada As celValores = TryCast(e.ListItem, celValores)
        If mEntrada IsNot Nothing Then e.Value = mEntrada.Item(1) & ".- " & mEntrada.Item(2)
    End Sub

    Private Sub cboCatalogo_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cboCatalogo.DropDown
        RaiseEvent GeneralHabilitado(False)
    End Sub

    Private Sub cboCatalogo_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboCatalogo.DropDownClosed
        RaiseEvent GeneralHabilitado(True)
    End Sub

    Private Sub cboCatalogo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboCatalogo.SelectionChangeCommitted
        RaiseEvent Modificado(Me, False)
    End Sub
End Class
