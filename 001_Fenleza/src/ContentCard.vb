''' <summary>
''' Content of the minimum-stock report (frm_rExistenciaMinima): a grid for the company, refreshed
''' by the control tracker, with the page-break option and the build command the main window
''' uses. StateChanged tells the form whether it may be used.
''' </summary>
Public Class ContentCard
    Inherits UserControl

    Public Event StateChanged(ByVal Habilitado As Boolean)

    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Friend ReadOnly ocpCortesPaginas As New CheckBox With {.Text = "Cortes de página", .Dock = DockStyle.Top}
    Private mEmpresa As Long
    Private mAyuda As objContenidos.clsMensajeAyuda

    Public Sub New()
        Me.Controls.Add(Grid)
        Me.Controls.Add(ocpCortesPaginas)
    End Sub

    Public Sub Cargar(ByVal Empresa As Long, ByVal Ayuda As objContenidos.clsMensajeAyuda)
        If mEmpresa = 0 Then AppGlobals.RegisterControlTracker(Me, Me.Name)
        mEmpresa = Empresa
        mAyuda = Ayuda
        RaiseEvent StateChanged(True)
    End Sub

    ''' <summary>
    ''' Builds the report again; Imprimir also prints the grid (GridPrinter).
    ''' </summary>
    Public Sub cmdConstruirReporte(ByVal Imprimir As Boolean)
        RefreshCard()
        If Not Imprimir Then Exit Sub
        Using Impresion As New GridPrinter(Grid, Me.FindForm().Text, mEmpresa, True, New String() {}, New String() {}, False)
            Impresion.PrintOrPreview(AddressOf Habilitar, Me.FindForm())
        End Using
    End Sub

    Private Sub Habilitar(ByVal Valor As Boolean)
        RaiseEvent StateChanged(Valor)
    End Sub

    Public Sub RefreshCard()
        If mEmpresa <> 0 Then Cargar(mEmpresa, mAyuda)
    End Sub

End Class
