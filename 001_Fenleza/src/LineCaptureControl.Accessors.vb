' Control fields of LineCaptureControl that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class LineCaptureControl
    Friend Function GetAccountControl() As DrataLor.ocxPersonal
        Return ContactControl
    End Function
    Friend WithEvents AllOption As New System.Windows.Forms.RadioButton
    Friend Function GetAllOption() As System.Windows.Forms.RadioButton
        Return AllOption
    End Function
    Friend WithEvents BreakdownOption As New System.Windows.Forms.RadioButton
    Friend Function GetBreakdownOption() As System.Windows.Forms.RadioButton
        Return BreakdownOption
    End Function
    Friend Function GetButton01() As System.Windows.Forms.Button
        Return Button01
    End Function
    Friend Function GetButton03() As System.Windows.Forms.Button
        Return Button03
    End Function
    Friend Function GetButton04() As System.Windows.Forms.Button
        Return Button04
    End Function
    Friend Function GetButton05() As System.Windows.Forms.Button
        Return Button05
    End Function
    Friend Function GetButton06() As System.Windows.Forms.Button
        Return Button06
    End Function
    Friend Function GetCheckBox01() As System.Windows.Forms.CheckBox
        Return CheckBox01
    End Function
    Friend Function GetCheckBox02() As System.Windows.Forms.CheckBox
        Return CheckBox02
    End Function
    Friend Function GetCodeTextBox() As System.Windows.Forms.TextBox
        Return CodeTextBox
    End Function
    Friend Sub SetCodeTextBox(ByVal value As System.Windows.Forms.TextBox)
        CodeTextBox = value
    End Sub
    Friend Function GetCurrencyControl() As DrataLor.ocxMostrarMoneda
        Return CurrencyControl
    End Function
    Friend Function GetCurrencyPanel() As System.Windows.Forms.Panel
        Return CurrencyPanel
    End Function
    Friend Function GetDataGridView01() As System.Windows.Forms.DataGridView
        Return DataGridView01
    End Function
    Friend Sub SetDataGridView01(ByVal value As System.Windows.Forms.DataGridView)
        DataGridView01 = value
    End Sub
    Friend Function GetDeliveryPersonControl() As DrataLor.ocxPersonal
        Return ContactControl
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return DetailPanel
    End Function
    Friend Function GetFiscalCatalogControl() As DrataLor.ocxCatalogoFiscal
        Return FiscalCatalogControl
    End Function
    Friend Function GetFreeRadio() As System.Windows.Forms.RadioButton
        Return RadioButton02
    End Function
    Friend Function GetHeaderPanel() As System.Windows.Forms.Panel
        Return HeaderPanel
    End Function
    Friend Function GetLabel02() As System.Windows.Forms.Label
        Return Label02
    End Function
    Friend Function GetLabel03() As System.Windows.Forms.Label
        Return Label03
    End Function
    Friend Function GetMaxDifferenceTextBox() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend WithEvents MergeOption As New System.Windows.Forms.RadioButton
    Friend Function GetMergeOption() As System.Windows.Forms.RadioButton
        Return MergeOption
    End Function
    Friend Function GetMoneyDisplay01() As DrataLor.ocxMostrarMoneda
        Return MoneyDisplay01
    End Function
    Friend WithEvents MultiplyRadioButton As New System.Windows.Forms.RadioButton
    Friend Function GetMultiplyRadioButton() As System.Windows.Forms.RadioButton
        Return MultiplyRadioButton
    End Function
    Friend Function GetNameTextBox() As System.Windows.Forms.TextBox
        Return NameTextBox
    End Function
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return Panel06
    End Function
    Friend Function GetPanel08() As System.Windows.Forms.Panel
        Return Panel08
    End Function
    Friend Function GetPanel09() As System.Windows.Forms.Panel
        Return Panel09
    End Function
    Friend Function GetPanel10() As System.Windows.Forms.Panel
        Return Panel10
    End Function
    Friend Function GetPanel11() As System.Windows.Forms.Panel
        Return Panel11
    End Function
    Friend Function GetPanel15() As System.Windows.Forms.Panel
        Return Panel15
    End Function
    Friend Function GetPartNumberButton() As System.Windows.Forms.Button
        Return Button04
    End Function
    Friend Function GetPaymentMethodControl() As DrataLor.ocxFormaPago
        Return PaymentMethodControl
    End Function
    Friend Function GetPersonControl() As DrataLor.ocxPersonal
        Return PersonControl
    End Function
    Friend Function GetPrimaryRadio() As System.Windows.Forms.RadioButton
        Return PrimaryRadio
    End Function
    Friend WithEvents ProductivityGroup As New System.Windows.Forms.GroupBox
    Friend Function GetProductivityGroup() As System.Windows.Forms.GroupBox
        Return ProductivityGroup
    End Function
    Friend Function GetQuantityField() As System.Windows.Forms.TextBox
        Return SearchTextBox
    End Function
    Friend Function GetRadioButton01() As System.Windows.Forms.RadioButton
        Return RadioButton01
    End Function
    Friend Function GetRadioButton02() As System.Windows.Forms.RadioButton
        Return RadioButton02
    End Function
    Friend Function GetRadioButton03() As System.Windows.Forms.RadioButton
        Return RadioButton03
    End Function
    Friend Function GetRadioButton04() As System.Windows.Forms.RadioButton
        Return RadioButton04
    End Function
    Friend Function GetReceivablesCheckBox() As System.Windows.Forms.RadioButton
        Return RadioButton02
    End Function
    Friend WithEvents ReviewNotesButton As New System.Windows.Forms.Button
    Friend Function GetReviewNotesButton() As System.Windows.Forms.Button
        Return ReviewNotesButton
    End Function
    Friend Function GetSecondPersonControl() As DrataLor.ocxPersonal
        Return ContactControl
    End Function
    Friend Function GetSecondaryRadio() As System.Windows.Forms.RadioButton
        Return SecondaryRadio
    End Function
    Friend Function GetSidePanel() As System.Windows.Forms.Panel
        Return SidePanel
    End Function
    Friend Function GetStatusControl() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend Function GetTertiaryRadio() As System.Windows.Forms.RadioButton
        Return TertiaryRadio
    End Function
    Friend Function GetTextBox01() As System.Windows.Forms.TextBox
        Return TextBox01
    End Function
    Friend Function GetTextBox02() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend Function GetTextBox03() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend Function GetTextBox04() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend Function GetTypeComboBox() As System.Windows.Forms.ComboBox
        Return TypeComboBox
    End Function
    Friend WithEvents UrgentRadio As New System.Windows.Forms.RadioButton
    Friend Function GetUrgentRadio() As System.Windows.Forms.RadioButton
        Return UrgentRadio
    End Function
    Friend Function GetValueTextBox() As System.Windows.Forms.TextBox
        Return ValueTextBox
    End Function
    Friend Function GetWarehouseButton() As System.Windows.Forms.Button
        Return Button06
    End Function
End Class
