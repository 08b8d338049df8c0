' Control fields of frm_atConclusionOrdenTrabajo that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_atConclusionOrdenTrabajo
    Friend WithEvents Button01 As System.Windows.Forms.Button
    Friend Function GetButton01() As System.Windows.Forms.Button
        Return Button01
    End Function
    Friend Sub SetButton01(ByVal value As System.Windows.Forms.Button)
        Button01 = value
    End Sub
    Friend WithEvents Button02 As System.Windows.Forms.Button
    Friend Function GetButton02() As System.Windows.Forms.Button
        Return Button02
    End Function
    Friend Sub SetButton02(ByVal value As System.Windows.Forms.Button)
        Button02 = value
    End Sub
    Friend WithEvents Button03 As System.Windows.Forms.Button
    Friend Function GetButton03() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend Sub SetButton03(ByVal value As System.Windows.Forms.Button)
        Button03 = value
    End Sub
    Friend WithEvents Captura As objCaptura.Captura
    Friend Function GetCaptura() As objCaptura.Captura
        Return Captura
    End Function
    Friend Sub SetCaptura(ByVal value As objCaptura.Captura)
        Captura = value
    End Sub
    Friend Function GetConclusionControl() As DrataLor.ocxPersonal
        Return Personal
    End Function
    Friend Function GetConclusionEditor() As DateDisplay
        Return ConclusionEditor
    End Function
    Friend Sub SetConclusionEditor(ByVal value As DateDisplay)
        ConclusionEditor = value
    End Sub
    Friend Function GetConclusionTextBox() As System.Windows.Forms.TextBox
        Return ConclusionTextBox
    End Function
    Friend Sub SetConclusionTextBox(ByVal value As System.Windows.Forms.TextBox)
        ConclusionTextBox = value
    End Sub
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Sub SetDetailPanel(ByVal value As System.Windows.Forms.Panel)
        DetailPanel = value
    End Sub
    Friend WithEvents FolioDocumento As DrataLor.ocxFolioDocumento
    Friend Function GetFolioDocumento() As DrataLor.ocxFolioDocumento
        Return FolioDocumento
    End Function
    Friend Sub SetFolioDocumento(ByVal value As DrataLor.ocxFolioDocumento)
        FolioDocumento = value
    End Sub
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Sub SetFooterPanel(ByVal value As System.Windows.Forms.Panel)
        FooterPanel = value
    End Sub
    Friend Function GetInfoLabel() As System.Windows.Forms.Label
        Return InfoLabel
    End Function
    Friend Sub SetInfoLabel(ByVal value As System.Windows.Forms.Label)
        InfoLabel = value
    End Sub
    Friend Function GetInvoiceFolioTextBox() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend Function GetLabel01() As System.Windows.Forms.Label
        Return Label01
    End Function
    Friend Sub SetLabel01(ByVal value As System.Windows.Forms.Label)
        Label01 = value
    End Sub
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend Function GetLabel02() As System.Windows.Forms.Label
        Return Label02
    End Function
    Friend Sub SetLabel02(ByVal value As System.Windows.Forms.Label)
        Label02 = value
    End Sub
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend Function GetLabel03() As System.Windows.Forms.Label
        Return Label03
    End Function
    Friend Sub SetLabel03(ByVal value As System.Windows.Forms.Label)
        Label03 = value
    End Sub
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend Function GetLabel04() As System.Windows.Forms.Label
        Return Label04
    End Function
    Friend Sub SetLabel04(ByVal value As System.Windows.Forms.Label)
        Label04 = value
    End Sub
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend Function GetLabel05() As System.Windows.Forms.Label
        Return Label05
    End Function
    Friend Sub SetLabel05(ByVal value As System.Windows.Forms.Label)
        Label05 = value
    End Sub
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend Function GetLabel06() As System.Windows.Forms.Label
        Return Label06
    End Function
    Friend Sub SetLabel06(ByVal value As System.Windows.Forms.Label)
        Label06 = value
    End Sub
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend Function GetLabel07() As System.Windows.Forms.Label
        Return Label07
    End Function
    Friend Sub SetLabel07(ByVal value As System.Windows.Forms.Label)
        Label07 = value
    End Sub
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend Function GetLabel08() As System.Windows.Forms.Label
        Return Label08
    End Function
    Friend Sub SetLabel08(ByVal value As System.Windows.Forms.Label)
        Label08 = value
    End Sub
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend Function GetLabel09() As System.Windows.Forms.Label
        Return Label09
    End Function
    Friend Sub SetLabel09(ByVal value As System.Windows.Forms.Label)
        Label09 = value
    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend Function GetLabel10() As System.Windows.Forms.Label
        Return Label10
    End Function
    Friend Sub SetLabel10(ByVal value As System.Windows.Forms.Label)
        Label10 = value
    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend Function GetLabel11() As System.Windows.Forms.Label
        Return Label11
    End Function
    Friend Sub SetLabel11(ByVal value As System.Windows.Forms.Label)
        Label11 = value
    End Sub
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend Function GetLabel12() As System.Windows.Forms.Label
        Return Label12
    End Function
    Friend Sub SetLabel12(ByVal value As System.Windows.Forms.Label)
        Label12 = value
    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend Function GetLabel13() As System.Windows.Forms.Label
        Return Label13
    End Function
    Friend Sub SetLabel13(ByVal value As System.Windows.Forms.Label)
        Label13 = value
    End Sub
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend Function GetLabel14() As System.Windows.Forms.Label
        Return Label14
    End Function
    Friend Sub SetLabel14(ByVal value As System.Windows.Forms.Label)
        Label14 = value
    End Sub
    Friend Sub SetMainPanel(ByVal value As System.Windows.Forms.Panel)
        MainPanel = value
    End Sub
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend Function GetPanel01() As System.Windows.Forms.Panel
        Return Panel01
    End Function
    Friend Sub SetPanel01(ByVal value As System.Windows.Forms.Panel)
        Panel01 = value
    End Sub
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend Function GetPanel02() As System.Windows.Forms.Panel
        Return Panel02
    End Function
    Friend Sub SetPanel02(ByVal value As System.Windows.Forms.Panel)
        Panel02 = value
    End Sub
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend Function GetPanel03() As System.Windows.Forms.Panel
        Return Panel03
    End Function
    Friend Sub SetPanel03(ByVal value As System.Windows.Forms.Panel)
        Panel03 = value
    End Sub
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend Function GetPanel04() As System.Windows.Forms.Panel
        Return Panel04
    End Function
    Friend Sub SetPanel04(ByVal value As System.Windows.Forms.Panel)
        Panel04 = value
    End Sub
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend Function GetPanel05() As System.Windows.Forms.Panel
        Return Panel05
    End Function
    Friend Sub SetPanel05(ByVal value As System.Windows.Forms.Panel)
        Panel05 = value
    End Sub
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return Panel06
    End Function
    Friend Sub SetPanel06(ByVal value As System.Windows.Forms.Panel)
        Panel06 = value
    End Sub
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend Function GetPanel07() As System.Windows.Forms.Panel
        Return Panel07
    End Function
    Friend Sub SetPanel07(ByVal value As System.Windows.Forms.Panel)
        Panel07 = value
    End Sub
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend Function GetPanel08() As System.Windows.Forms.Panel
        Return Panel08
    End Function
    Friend Sub SetPanel08(ByVal value As System.Windows.Forms.Panel)
        Panel08 = value
    End Sub
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend Function GetPanel09() As System.Windows.Forms.Panel
        Return Panel09
    End Function
    Friend Sub SetPanel09(ByVal value As System.Windows.Forms.Panel)
        Panel09 = value
    End Sub
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend Function GetPanel10() As System.Windows.Forms.Panel
        Return Panel10
    End Function
    Friend Sub SetPanel10(ByVal value As System.Windows.Forms.Panel)
        Panel10 = value
    End Sub
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend Function GetPanel11() As System.Windows.Forms.Panel
        Return Panel11
    End Function
    Friend Sub SetPanel11(ByVal value As System.Windows.Forms.Panel)
        Panel11 = value
    End Sub
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend Function GetPanel12() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend Sub SetPanel12(ByVal value As System.Windows.Forms.Panel)
        Panel12 = value
    End Sub
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend Function GetPanel13() As System.Windows.Forms.Panel
        Return Panel13
    End Function
    Friend Sub SetPanel13(ByVal value As System.Windows.Forms.Panel)
        Panel13 = value
    End Sub
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend Function GetPanel14() As System.Windows.Forms.Panel
        Return Panel14
    End Function
    Friend Sub SetPanel14(ByVal value As System.Windows.Forms.Panel)
        Panel14 = value
    End Sub
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend Function GetPanel15() As System.Windows.Forms.Panel
        Return Panel15
    End Function
    Friend Sub SetPanel15(ByVal value As System.Windows.Forms.Panel)
        Panel15 = value
    End Sub
    Friend WithEvents Panel16 As New System.Windows.Forms.Panel
    Friend Function GetPanel16() As System.Windows.Forms.Panel
        Return Panel16
    End Function
    Friend WithEvents Personal As DrataLor.ocxPersonal
    Friend Function GetPersonal() As DrataLor.ocxPersonal
        Return Personal
    End Function
    Friend Sub SetPersonal(ByVal value As DrataLor.ocxPersonal)
        Personal = value
    End Sub
    Friend Function GetPrimaryDetailGrid() As ColumnSetupControl
        Return PrimaryDetailGrid
    End Function
    Friend Sub SetPrimaryDetailGrid(ByVal value As ColumnSetupControl)
        PrimaryDetailGrid = value
    End Sub
    Friend Function GetPriorityCombo() As System.Windows.Forms.ComboBox
        Return PriorityCombo
    End Function
    Friend Sub SetPriorityCombo(ByVal value As System.Windows.Forms.ComboBox)
        PriorityCombo = value
    End Sub
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return RefreshTimer
    End Function
    Friend Sub SetRefreshTimer(ByVal value As System.Windows.Forms.Timer)
        RefreshTimer = value
    End Sub
    Friend Function GetResponsibleSelector() As DrataLor.ocxPersonal
        Return Personal
    End Function
    Friend Function GetSecondaryDetailGrid() As ColumnSetupControl
        Return SecondaryDetailGrid
    End Function
    Friend Sub SetSecondaryDetailGrid(ByVal value As ColumnSetupControl)
        SecondaryDetailGrid = value
    End Sub
    Friend Function GetSecondaryPanel() As System.Windows.Forms.Panel
        Return SecondaryPanel
    End Function
    Friend Sub SetSecondaryPanel(ByVal value As System.Windows.Forms.Panel)
        SecondaryPanel = value
    End Sub
    Friend WithEvents SeleccionarHora01 As DrataLor.ocxSeleccionarHora
    Friend Function GetSeleccionarHora01() As DrataLor.ocxSeleccionarHora
        Return SeleccionarHora01
    End Function
    Friend Sub SetSeleccionarHora01(ByVal value As DrataLor.ocxSeleccionarHora)
        SeleccionarHora01 = value
    End Sub
    Friend WithEvents SeleccionarHora02 As DrataLor.ocxSeleccionarHora
    Friend Function GetSeleccionarHora02() As DrataLor.ocxSeleccionarHora
        Return SeleccionarHora02
    End Function
    Friend Sub SetSeleccionarHora02(ByVal value As DrataLor.ocxSeleccionarHora)
        SeleccionarHora02 = value
    End Sub
    Friend WithEvents SeleccionarHora03 As DrataLor.ocxSeleccionarHora
    Friend Function GetSeleccionarHora03() As DrataLor.ocxSeleccionarHora
        Return SeleccionarHora03
    End Function
    Friend Sub SetSeleccionarHora03(ByVal value As DrataLor.ocxSeleccionarHora)
        SeleccionarHora03 = value
    End Sub
    Friend Function GetSeriesCombo() As System.Windows.Forms.ComboBox
        Return SeriesCombo
    End Function
    Friend Sub SetSeriesCombo(ByVal value As System.Windows.Forms.ComboBox)
        SeriesCombo = value
    End Sub
    Friend Function GetServiceOriginCombo() As System.Windows.Forms.ComboBox
        Return SeriesCombo
    End Function
    Friend Function GetStatusCombo() As System.Windows.Forms.ComboBox
        Return StatusCombo
    End Function
    Friend Sub SetStatusCombo(ByVal value As System.Windows.Forms.ComboBox)
        StatusCombo = value
    End Sub
    Friend Function GetSubtitleLabel() As System.Windows.Forms.Label
        Return SubtitleLabel
    End Function
    Friend Sub SetSubtitleLabel(ByVal value As System.Windows.Forms.Label)
        SubtitleLabel = value
    End Sub
    Friend Function GetTertiaryDetailGrid() As ColumnSetupControl
        Return TertiaryDetailGrid
    End Function
    Friend Sub SetTertiaryDetailGrid(ByVal value As ColumnSetupControl)
        TertiaryDetailGrid = value
    End Sub
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend Function GetTextBox01() As System.Windows.Forms.TextBox
        Return TextBox01
    End Function
    Friend Sub SetTextBox01(ByVal value As System.Windows.Forms.TextBox)
        TextBox01 = value
    End Sub
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend Function GetTextBox02() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Sub SetTextBox02(ByVal value As System.Windows.Forms.TextBox)
        TextBox02 = value
    End Sub
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend Function GetTextBox03() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend Sub SetTextBox03(ByVal value As System.Windows.Forms.TextBox)
        TextBox03 = value
    End Sub
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend Function GetTextBox04() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend Sub SetTextBox04(ByVal value As System.Windows.Forms.TextBox)
        TextBox04 = value
    End Sub
    Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
    Friend Function GetTextBox05() As System.Windows.Forms.TextBox
        Return TextBox05
    End Function
    Friend Sub SetTextBox05(ByVal value As System.Windows.Forms.TextBox)
        TextBox05 = value
    End Sub
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function
    Friend Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        TitleLabel = value
    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return ToolStrip
    End Function
    Friend Sub SetToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStrip = value
    End Sub
    Friend Function GetTotalsPanel() As System.Windows.Forms.Panel
        Return TotalsPanel
    End Function
    Friend Sub SetTotalsPanel(ByVal value As System.Windows.Forms.Panel)
        TotalsPanel = value
    End Sub
    Friend Function GetTypeCombo() As System.Windows.Forms.ComboBox
        Return SeriesCombo
    End Function
End Class
