' Hosts a history view for one entity. Cargar applies translated window options and initializes
' the view with company, client, entity and object type, while AplicarEventoCotizacion passes a
' quote-creation handler on to it. Closing, including by Escape, releases the view's list items,
' clears memory and sets Abierto to False.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_acSeguimientoHistorial
    ''' <summary>
    ''' True from construction until FormClosing runs.
    ''' </summary>
    Public Abierto As Boolean = True
#Region "Interface"
    Public Sub Cargar(mEmpresa As Long, mIndiceCliente As Long, mIndiceEntidad As Long, mTipoObjetoEntidad As dcTipoObjeto)
        Me.DoubleBuffered = True
        AppGlobals.Languages.CargarOpcionesVentana(Me, eModulosTraduccion.Forma, Me.Nombre, False, True, Nothing, True, Nothing)
        HistoryView.InitializeWindow(mEmpresa, mIndiceCliente, mIndiceEntidad, mTipoObjetoEntidad)
    End Sub
#End Region

#Region "Constructor"
    Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Base"
    Private Sub frm_acSeguimiento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Release()
        AppGlobals.Functions.LimpiarMemoria()
        Me.Abierto = False
    End Sub
    Private Sub Release()
        Me.HistoryView.DisposeListItems()
    End Sub
    Private Sub frm_acSeguimiento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case Else
                'No hay operacion
        End Select
    End Sub
    ''' <summary>
    ''' Fixed key passed to the translation loader in Cargar; it differs from the class name.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return "frm_acSeguimiento"
        End Get
    End Property
#End Region

#Region "Procesos"
    Public Sub AplicarEventoCotizacion(mEvento As frm_acSeguimientoProducto.CrearCotizacionHandler)
        Me.HistoryView.SetQuoteCreatedHandler(mEvento)
    End Sub
#End Region

#Region "Coordinacion"
    ''' <summary>
    ''' The Boolean raised with ItemChanged enables or disables the view itself.
    ''' </summary>
    Private Sub EstablecerControles(e As Boolean) Handles HistoryView.ItemChanged
        Me.HistoryView.Enabled = e
    End Sub
#End Region

End Class
