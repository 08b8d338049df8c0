Imports DrataLor.Estructuras

''' <summary>
''' List of the configuration page (ConfigurationControl's ocxFirma) for one object type, refreshed
''' by the control tracker.
''' </summary>
Public Class ObjectListControl
    Inherits UserControl

    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Private mTipoObjeto As dcTipoObjeto
    Private mCargado As Boolean

    Public Sub New()
        Me.Controls.Add(Grid)
    End Sub

    Public Sub LoadForObjectType(ByVal TipoObjeto As dcTipoObjeto)
        If Not mCargado Then AppGlobals.RegisterControlTracker(Me, Me.Name)
        mCargado = True
        mTipoObjeto = TipoObjeto
    End Sub

    Public Sub RefreshRows()
        If mCargado Then LoadForObjectType(mTipoObjeto)
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Grid, False)
    End Sub

End Class
