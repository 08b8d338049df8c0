''' <summary>
''' Shows a workflow authorization history and reports back once a step changes. Cargar, called
''' after construction, applies window options, binds HistoryView to the given workflow line, owner
''' type and reference, then sets the logo. A StepChanged from the view raises Autorizado and closes
''' the form. Any close, including Escape, unbinds and disposes the view.
''' </summary>
Public Class frm_acAutorizacionHistorial

    Public Delegate Sub AuthorizedHandler()

    Public Event Autorizado As AuthorizedHandler
    ''' <summary>
    ''' Set to False only in FormClosing, so callers can check whether this window is still open.
    ''' </summary>
    Public Abierto As Boolean = True

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub Cargar(ByRef mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mNumeroReferencia As Long)
        Me.DoubleBuffered = True
        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
        Me.HistoryView.InitializeWorkflow(False, mLineaFlujoTrabajo, mTipoObjetoPropietario, mNumeroReferencia)
        Call Me.LogoTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.AutorizacionHistorialWF)
    End Sub

    Protected Sub LogoTipoObjeto(ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        Call AppGlobals.LogoTipoObjeto(Me, mTipoObjeto)
    End Sub
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_acAutorizacionHistorial"
        End Get
    End Property
    Private Sub frm_acAutorizacionHistorial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Terminar()
        AppGlobals.Functions.LimpiarMemoria()
        Abierto = False
    End Sub

    Private Sub Terminar()
        Me.HistoryView.UnbindAndDispose()
    End Sub

    Private Sub frm_acAutorizacionHistorial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub


    ''' <summary>
    ''' Subscribers run before Close while the view is still bound; Close then triggers the
    ''' FormClosing cleanup.
    ''' </summary>
    Private Sub HistoryView_StepChanged() Handles HistoryView.StepChanged
        RaiseEvent Autorizado()
        Me.Close()
    End Sub
End Class
