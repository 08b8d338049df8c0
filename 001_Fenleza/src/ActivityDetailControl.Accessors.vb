' Control fields of ActivityDetailControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ActivityDetailControl
    Friend WithEvents ButtonDeclination As New System.Windows.Forms.Button
    Friend Function GetButtonDeclination() As System.Windows.Forms.Button
        Return ButtonDeclination
    End Function
    Friend Function GetButtonFirst() As System.Windows.Forms.Button
        Return buttonFirst
    End Function
    Friend Function GetButtonFourth() As System.Windows.Forms.Button
        Return buttonFourth
    End Function
    Friend Function GetButtonPrimary() As System.Windows.Forms.Button
        Return buttonPrimary
    End Function
    Friend Function GetButtonQuaternary() As System.Windows.Forms.Button
        Return buttonQuaternary
    End Function
    Friend Function GetButtonSecondary() As System.Windows.Forms.Button
        Return buttonSecondary
    End Function
    Friend Function GetButtonTertiary() As System.Windows.Forms.Button
        Return buttonTertiary
    End Function
    Friend WithEvents ButtonThird As System.Windows.Forms.Button
    Friend Function GetButtonThird() As System.Windows.Forms.Button
        Return ButtonThird
    End Function
    Friend Function GetCheckBoxEnabled() As System.Windows.Forms.CheckBox
        Return checkBoxEnabled
    End Function
    Friend Function GetControlStart() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend Function GetFollowUpControl() As ItemEditorControl
        Return session
    End Function
    Friend Function GetLabelEleventh() As System.Windows.Forms.Label
        Return labelEleventh
    End Function
    Friend Function GetLabelFifteenth() As System.Windows.Forms.Label
        Return labelFifteenth
    End Function
    Friend Function GetLabelFifth() As System.Windows.Forms.Label
        Return labelFifth
    End Function
    Friend Function GetLabelFourteenth() As System.Windows.Forms.Label
        Return labelFourteenth
    End Function
    Friend Function GetLabelFourth() As System.Windows.Forms.Label
        Return labelFourth
    End Function
    Friend Function GetLabelNinth() As System.Windows.Forms.Label
        Return labelNinth
    End Function
    Friend Function GetLabelSeventh() As System.Windows.Forms.Label
        Return labelSeventh
    End Function
    Friend Function GetLabelThirteenth() As System.Windows.Forms.Label
        Return labelThirteenth
    End Function
    Friend Function GetPanelExtra() As System.Windows.Forms.Panel
        Return panelExtra
    End Function
    Friend Function GetPanelFocus() As System.Windows.Forms.Panel
        Return panelFocus
    End Function
    Friend Function GetPanelFooter() As System.Windows.Forms.Panel
        Return panelFooter2
    End Function
    Friend Function GetPanelMiddle() As System.Windows.Forms.Panel
        Return panelMiddle
    End Function
    Friend Function GetPanelOuter() As System.Windows.Forms.Panel
        Return panelOuter
    End Function
    Friend WithEvents PanelSecond As System.Windows.Forms.Panel
    Friend Function GetPanelSecond() As System.Windows.Forms.Panel
        Return PanelSecond
    End Function
    Friend Function GetPanelTop() As System.Windows.Forms.Panel
        Return panelTop
    End Function
    Friend Function GetPanelWide() As System.Windows.Forms.Panel
        Return panelWide
    End Function
    Friend WithEvents SaveButton As New System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend Function GetTextBoxFifth() As System.Windows.Forms.TextBox
        Return textBoxFifth
    End Function
    Friend Function GetTextBoxFirst() As System.Windows.Forms.TextBox
        Return textBoxFirst
    End Function
    Friend Function GetTextBoxFourth() As System.Windows.Forms.TextBox
        Return textBoxFourth
    End Function
    Friend Function GetTextBoxSecond() As System.Windows.Forms.TextBox
        Return textBoxSecond
    End Function
    Friend Function GetTextBoxThird() As System.Windows.Forms.TextBox
        Return textBoxThird
    End Function
    Friend Function GetToolStripMain() As System.Windows.Forms.ToolStrip
        Return toolStripMain
    End Function
    Friend WithEvents buttonSecond As System.Windows.Forms.Button
    Friend WithEvents labelFifth2 As System.Windows.Forms.Label
    Friend WithEvents labelSeventeenth As System.Windows.Forms.Label
    Friend WithEvents labelSixth2 As System.Windows.Forms.Label
    Friend WithEvents labelThird2 As System.Windows.Forms.Label
    Friend WithEvents panelFifth As System.Windows.Forms.Panel
    Friend WithEvents panelThird As System.Windows.Forms.Panel
End Class
