''' <summary>
''' Panel of the documents a user or record has (main window middle area and ReportListControl).
''' </summary>
Public Class DocumentPanel
    Inherits UserControl

    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Private mIndice As Long
    Private mModulo As Byte

    Public Sub New()
        Me.Controls.Add(Grid)
    End Sub

    Public Sub Open(ByVal Indice As Long, ByVal Modulo As Byte)
        mIndice = Indice
        mModulo = Modulo
    End Sub

    Public Sub LoadDocuments(ByVal Indice As Long, ByVal Modulo As Byte)
        Open(Indice, Modulo)
    End Sub

    ''' <summary>
    ''' True when the loaded record has document reports to show.
    ''' </summary>
    Public ReadOnly Property ContieneReportes() As Boolean
        Get
            Return Grid.RowCount > 0
        End Get
    End Property

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Grid, False)
    End Sub

    Public Sub Release()
        Grid.Rows.Clear()
        mIndice = 0
    End Sub

End Class
