' Control fields of frmSeleccionGeneral that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frmSeleccionGeneral
    Friend Function GetAvailableList() As System.Windows.Forms.ListBox
        Return _leftListBox
    End Function
    Friend WithEvents ColumnsCombo As New System.Windows.Forms.ComboBox
    Friend Function GetColumnsCombo() As System.Windows.Forms.ComboBox
        Return ColumnsCombo
    End Function
    Friend Function GetContactsList() As System.Windows.Forms.ListBox
        Return _leftListBox
    End Function
    Friend Function GetFilterTimer() As System.Windows.Forms.Timer
        Return _filterTimer
    End Function
    Friend Function GetFixedList() As System.Windows.Forms.ListBox
        Return _fixedListBox
    End Function
    Friend Function GetItemsList() As System.Windows.Forms.ListBox
        Return _leftListBox
    End Function
    Friend Function GetListPanel() As System.Windows.Forms.Panel
        Return _listPanel
    End Function
    Friend Function GetListView() As System.Windows.Forms.ListView
        Return _listView
    End Function
    Friend Sub SetListView(ByVal value As System.Windows.Forms.ListView)
        _listView = value
    End Sub
    Friend Function GetNavigationTree() As System.Windows.Forms.TreeView
        Return _navigationTree
    End Function
    Friend WithEvents OrderCombo As New System.Windows.Forms.ComboBox
    Friend Function GetOrderCombo() As System.Windows.Forms.ComboBox
        Return OrderCombo
    End Function
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return _refreshTimer
    End Function
    Friend Function GetResultList() As System.Windows.Forms.ListBox
        Return _leftListBox
    End Function
    Friend Function GetResultsGrid() As System.Windows.Forms.DataGridView
        Return _resultsGrid
    End Function
    Friend Function GetSearchBox() As System.Windows.Forms.TextBox
        Return _searchBox
    End Function
    Friend Function GetSearchList() As System.Windows.Forms.ListBox
        Return _rightListBox
    End Function
    Friend Function GetToolbar() As System.Windows.Forms.ToolStrip
        Return _toolbar
    End Function
    Friend Sub SetToolbar(ByVal value As System.Windows.Forms.ToolStrip)
        _toolbar = value
    End Sub
    Friend Function GetTopPanel() As System.Windows.Forms.Panel
        Return _topPanel
    End Function
    Friend Function GetTreePanel() As System.Windows.Forms.Panel
        Return _treePanel
    End Function
End Class
