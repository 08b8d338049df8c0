''' <summary>
''' Box for the concept of a document: its button opens the general selection of the company's
''' concepts (tsgTipoSeleccion.ConceptoDocumento), as ocxFormaPago does for payment forms, and keeps
''' the chosen concept's index, code and name.
''' </summary>
Public Class ocxConceptoDocumento
    Inherits UserControl

    Public Event Modificado(ByVal sender As Object, ByVal Valor As Boolean)
    Public Event GeneralHabilitado(ByVal Valor As Boolean)

    Private ReadOnly txtConcepto As New TextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = Color.White}
    Private WithEvents btnSeleccionar As New Button With {.Dock = DockStyle.Right, .Width = 22, .Text = "..."}

    Private mConexion As clsConexion
    Private mEmpresa As Long
    Private mTipoObjeto As dcTipoObjeto
    Private mTipoConcepto As dcTipoConcepto
    Private mTipoRelacion As dcTipoObjeto
    Private mIndice As Long

    Public Codigo As String = String.Empty
    Public RelacionarCliente As Byte
    Public MostrarNoAplica As Boolean
    ''' <summary>The bank account of the concept (number and the bank's RFC) that 001's payment complement reads.</summary>
    Public NumeroCuenta As String = String.Empty
    Public RFCCuenta As String = String.Empty

    Public Sub New()
        Controls.Add(txtConcepto)
        Controls.Add(btnSeleccionar)
    End Sub

    Public Sub Iniciar(ByVal Conexion As clsConexion, ByVal Aplicacion As Object, ByVal Empresa As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal Opcion As Byte, ByVal TipoConcepto As dcTipoConcepto, ByVal TipoRelacion As dcTipoObjeto)
        mConexion = Conexion
        mEmpresa = Empresa
        mTipoObjeto = TipoObjeto
        mTipoConcepto = TipoConcepto
        mTipoRelacion = TipoRelacion
    End Sub

    ''' <summary>The kind of concept given to Iniciar.</summary>
    Public ReadOnly Property TipoConcepto As dcTipoConcepto
        Get
            Return mTipoConcepto
        End Get
    End Property

    ''' <summary>Zero clears the concept; another index loads its code and name.</summary>
    Public Property IndiceConceptoDocumento As Long
        Get
            Return mIndice
        End Get
        Set(ByVal value As Long)
            mIndice = value
            If value = 0 Then
                Codigo = String.Empty
                NumeroCuenta = String.Empty
                RFCCuenta = String.Empty
                txtConcepto.Text = String.Empty
            Else
                Codigo = DataQueries.GetCodeById(mConexion, value)
                txtConcepto.Text = DataQueries.GetSecondaryValueById(mConexion, value)
            End If
        End Set
    End Property

    Public ReadOnly Property NombreConcepto As String
        Get
            Return txtConcepto.Text
        End Get
    End Property

    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        btnSeleccionar.Visible = Valor
    End Sub

    Public Sub DarFoco(ByVal CampoRequerido As Boolean)
        AppUtilities.StartFocusTimer(btnSeleccionar, CampoRequerido)
    End Sub

    Private Sub btnSeleccionar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSeleccionar.Click
        Using cp As New frmSeleccionGeneral
            cp.Cargar(tsgTipoSeleccion.ConceptoDocumento, mEmpresa, 0, mIndice, True)
            AddHandler cp.Seleccionados, AddressOf ConceptoSeleccionado
            AppUtilities.CenterFormOver(FindForm, cp)
            cp.Show(FindForm)
            RaiseEvent GeneralHabilitado(False)
            Do While cp.Abierto
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            RaiseEvent GeneralHabilitado(True)
            RemoveHandler cp.Seleccionados, AddressOf ConceptoSeleccionado
        End Using
    End Sub

    ' Only the first selected concept is taken: its index, its code (column 1) and its name (3).
    Private Sub ConceptoSeleccionado(ByVal IndiceOrigen As Long, ByVal Index As Integer, ByVal Seleccion As Collection, ByRef Cancelar As Boolean)
        If Seleccion.Count = 0 Then Exit Sub
        With CType(Seleccion.Item(1), celValores)
            mIndice = .Indice
            Codigo = .Item(1)
            txtConcepto.Text = .Item(3)
        End With
        RaiseEvent Modificado(Me, True)
    End Sub
End Class
