' Control fields of frmEmpresa that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class frmEmpresa
    Friend Function GetAddressTextBox() As System.Windows.Forms.TextBox
        Return AddressTextBox
    End Function
    Friend Function GetButtonPanel() As System.Windows.Forms.Panel
        Return ButtonPanel
    End Function
    Friend Function GetCatalogPanel() As System.Windows.Forms.Panel
        Return CatalogPanel
    End Function
    Friend Function GetCheckBox33() As System.Windows.Forms.CheckBox
        Return CheckBox33
    End Function
    Friend Function GetDatePicker() As System.Windows.Forms.DateTimePicker
        Return DatePicker
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Function GetDocumentation47() As DrataLor.ocxDocumentacion
        Return Documentation47
    End Function
    Friend Function GetFiscalCatalog() As DrataLor.ocxCatalogoFiscal
        Return FiscalCatalog
    End Function
    Friend Function GetGridPanel() As System.Windows.Forms.Panel
        Return GridPanel
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return HeaderPanel
    End Function
    Friend Function GetHtmlViewer() As DrataLor.ocxHTML
        Return HtmlViewer
    End Function
    Friend Function GetLabel4() As System.Windows.Forms.Label
        Return Label4
    End Function
    Friend Function GetNameTextBox() As System.Windows.Forms.TextBox
        Return NameTextBox
    End Function
    Friend Function GetNoteTextBox() As System.Windows.Forms.TextBox
        Return NoteTextBox
    End Function
    Friend Function GetPanel2() As System.Windows.Forms.Panel
        Return Panel2
    End Function
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend Function GetRefreshTimer2() As System.Windows.Forms.Timer
        Return RefreshTimer2
    End Function
    Friend Function GetResultGrid() As System.Windows.Forms.DataGridView
        Return ResultGrid
    End Function
    Friend Function GetResultList() As System.Windows.Forms.ListBox
        Return ResultList
    End Function
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend Function GetTextBox10() As System.Windows.Forms.TextBox
        Return TextBox10
    End Function
    Friend Function GetTextBox11() As System.Windows.Forms.TextBox
        Return TextBox11
    End Function
    Friend Function GetTextBox12() As System.Windows.Forms.TextBox
        Return TextBox12
    End Function
    Friend Function GetTextBox16() As System.Windows.Forms.TextBox
        Return TextBox16
    End Function
    Friend Function GetTextBox29() As System.Windows.Forms.TextBox
        Return TextBox29
    End Function
    Friend Function GetTextBox3() As System.Windows.Forms.TextBox
        Return TextBox3
    End Function
    Friend Function GetTextBox38() As System.Windows.Forms.TextBox
        Return TextBox38
    End Function
    Friend Function GetTextBox42() As System.Windows.Forms.TextBox
        Return TextBox42
    End Function
    Friend Function GetTextBox44() As System.Windows.Forms.TextBox
        Return TextBox44
    End Function
    Friend Function GetTextBox5() As System.Windows.Forms.TextBox
        Return TextBox5
    End Function
    Friend Function GetTextBox7() As System.Windows.Forms.TextBox
        Return TextBox7
    End Function
    Friend Function GetTextBox8() As System.Windows.Forms.TextBox
        Return TextBox8
    End Function
    Friend Function GetThirdOptionRadio() As System.Windows.Forms.RadioButton
        Return ThirdOptionRadio
    End Function
    Friend Sub SetResultGrid(ByVal value As System.Windows.Forms.DataGridView)
        ResultGrid = value
    End Sub
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend Function GetCityTextBox() As System.Windows.Forms.TextBox
        Return TextBox15
    End Function
    Friend Function GetDefaultCheckBox() As System.Windows.Forms.CheckBox
        Return CheckBox33
    End Function
    Friend Function GetFourthTextBox() As System.Windows.Forms.TextBox
        Return TextBox40
    End Function
    Friend Function GetGeneralButtons() As System.Windows.Forms.ToolStrip
        Return ToolStrip
    End Function
    Friend Function GetRegionTextBox() As System.Windows.Forms.TextBox
        Return TextBox13
    End Function
    Friend _startDateControl As New System.Windows.Forms.TextBox
    Friend Function GetStartDateControl() As System.Windows.Forms.TextBox
        Return _startDateControl
    End Function
End Class
