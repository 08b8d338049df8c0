' Control fields of frm_alServicio that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_alServicio
    Friend Function GetActionButton() As System.Windows.Forms.Button
        Return ActionButton
    End Function
    Friend Function GetActiveCheck() As System.Windows.Forms.CheckBox
        Return ActiveCheck
    End Function
    Friend Function GetBrandBox() As System.Windows.Forms.TextBox
        Return TextBox6
    End Function
    Friend WithEvents Captura1 As objCaptura.Captura
    Friend Function GetCaptura1() As objCaptura.Captura
        Return Captura1
    End Function
    Friend WithEvents Captura2 As objCaptura.Captura
    Friend Function GetCaptura2() As objCaptura.Captura
        Return Captura2
    End Function
    Friend WithEvents Captura3 As objCaptura.Captura
    Friend Function GetCaptura3() As objCaptura.Captura
        Return Captura3
    End Function
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox1() As System.Windows.Forms.CheckBox
        Return CheckBox1
    End Function
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox2() As System.Windows.Forms.CheckBox
        Return CheckBox2
    End Function
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend Function GetCodeBox() As System.Windows.Forms.TextBox
        Return CodeBox
    End Function
    Friend WithEvents CurrencyDisplay1 As DrataLor.ocxMostrarMoneda
    Friend Function GetCurrencyDisplay1() As DrataLor.ocxMostrarMoneda
        Return CurrencyDisplay1
    End Function
    Friend Function GetDefaultCheck() As System.Windows.Forms.CheckBox
        Return PrintCheck
    End Function
    Friend Function GetDepartmentBox() As System.Windows.Forms.TextBox
        Return TextBox9
    End Function
    Friend Function GetDocumentation() As DrataLor.ocxDocumentacion
        Return Documentation
    End Function
    Friend Function GetFilterPanel() As System.Windows.Forms.Panel
        Return FilterPanel
    End Function
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend Function GetLockCheck() As System.Windows.Forms.CheckBox
        Return LockCheck
    End Function
    Friend Function GetNameBox() As System.Windows.Forms.TextBox
        Return NameBox
    End Function
    Friend Function GetPackagingBox() As System.Windows.Forms.TextBox
        Return TextBox9
    End Function
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend Function GetPanel6() As System.Windows.Forms.Panel
        Return Panel6
    End Function
    Friend Function GetSalesUnitBox() As System.Windows.Forms.TextBox
        Return TextBox6
    End Function
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend Function GetTextBox1() As System.Windows.Forms.TextBox
        Return TextBox1
    End Function
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend Function GetTextBox10() As System.Windows.Forms.TextBox
        Return TextBox10
    End Function
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend Function GetTextBox11() As System.Windows.Forms.TextBox
        Return TextBox11
    End Function
    Friend Sub SetTextBox11(ByVal value As System.Windows.Forms.TextBox)
        TextBox11 = value
    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend Function GetTextBox2() As System.Windows.Forms.TextBox
        Return TextBox2
    End Function
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend Function GetTextBox3() As System.Windows.Forms.TextBox
        Return TextBox3
    End Function
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend Function GetTextBox5() As System.Windows.Forms.TextBox
        Return TextBox5
    End Function
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend Function GetTextBox7() As System.Windows.Forms.TextBox
        Return TextBox7
    End Function
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend Function GetTextBox8() As System.Windows.Forms.TextBox
        Return TextBox8
    End Function
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend Function GetTracker() As ButtonListPanel
        Return Tracker
    End Function
End Class
