' Control fields of ocxActividades that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class ocxActividades
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend Function GetActivitiesListView() As System.Windows.Forms.ListView
        Return ActivitiesListView
    End Function
End Class
