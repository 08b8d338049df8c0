''' <summary>
''' Results grid held by the main window (PrincipalPRIROLIX._clipboardHelper).
''' </summary>
Public Class ResultsGridControl
    Inherits UserControl

    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}

    Public Sub New()
        Me.Controls.Add(Grid)
    End Sub

End Class
