' A comparison dialog. Cargar sets the title, fills the comparison view for a company and type,
' filters it by search text and client index, and keeps the calling client form. A selection
' cancels that form's edits and closes the dialog, so Cargar must run first. Callers read Abierto
' and Cancelado afterwards.
Imports DrataLor.Estructuras

Partial Public Class frm_clComparar

    Private _clientForm As frm_clCliente = Nothing

    ''' <summary>
    ''' Abierto turns false once closing begins; Cancelado stays true unless a selection was made.
    ''' </summary>
    Public Abierto As Boolean = True
    Public Cancelado As Boolean = True

    Public Sub New()
        ' Painting styles are set before InitializeComponent builds the controls.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()
        InitializeComponent()
    End Sub

    Public Overloads Sub Cargar(ByVal mEmpresa As Long, ByVal mTipoCliente As dcTipoObjeto, ByVal CadenaBuscar As String, ByVal mIndiceCliente As Long, ByVal mVentanCliente As frm_clCliente)

        With AppGlobals.Languages

            Call .CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)

            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661079), 1, String.Empty)

            Me.GetComparisonView.ShowForCompany(mEmpresa, mTipoCliente, dcTipoObjeto.Clientes)
            Me.GetComparisonView.FilterRows(CadenaBuscar, mIndiceCliente)

            _clientForm = mVentanCliente
        End With
    End Sub

    Private Sub GetComparisonView_SelectionChanged() Handles GetComparisonView.SelectionChanged

        Me.Cancelado = False

        Call _clientForm.CancelarTodo()

        Me.Close()
    End Sub

    Private Sub frm_clComparar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

    ''' <summary>
    ''' Nombre is the key that Cargar passes for the window options and the title text.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943669383)
        End Get
    End Property
End Class
