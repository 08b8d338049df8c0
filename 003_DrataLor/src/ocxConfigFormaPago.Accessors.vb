' Control fields of ocxConfigFormaPago that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class ocxConfigFormaPago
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
    Friend WithEvents Button04 As System.Windows.Forms.Button
    Friend Function GetButton04() As System.Windows.Forms.Button
        Return Button04
    End Function
    Friend Sub SetButton04(ByVal value As System.Windows.Forms.Button)
        Button04 = value
    End Sub
    Friend WithEvents Button05 As System.Windows.Forms.Button
    Friend Function GetButton05() As System.Windows.Forms.Button
        Return Button05
    End Function
    Friend Sub SetButton05(ByVal value As System.Windows.Forms.Button)
        Button05 = value
    End Sub
    Friend WithEvents ButtonSlot14 As System.Windows.Forms.Button
    Friend Function GetButtonSlot14() As System.Windows.Forms.Button
        Return ButtonSlot14
    End Function
    Friend Sub SetButtonSlot14(ByVal value As System.Windows.Forms.Button)
        ButtonSlot14 = value
    End Sub
    Friend WithEvents ButtonSlot37 As System.Windows.Forms.Button
    Friend Function GetButtonSlot37() As System.Windows.Forms.Button
        Return ButtonSlot37
    End Function
    Friend Sub SetButtonSlot37(ByVal value As System.Windows.Forms.Button)
        ButtonSlot37 = value
    End Sub
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBox01() As System.Windows.Forms.CheckBox
        Return CheckBox01
    End Function
    Friend Sub SetCheckBox01(ByVal value As System.Windows.Forms.CheckBox)
        CheckBox01 = value
    End Sub
    Friend WithEvents CheckBoxSlot21 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBoxSlot21() As System.Windows.Forms.CheckBox
        Return CheckBoxSlot21
    End Function
    Friend Sub SetCheckBoxSlot21(ByVal value As System.Windows.Forms.CheckBox)
        CheckBoxSlot21 = value
    End Sub
    Friend WithEvents CheckBoxSlot22 As System.Windows.Forms.CheckBox
    Friend Function GetCheckBoxSlot22() As System.Windows.Forms.CheckBox
        Return CheckBoxSlot22
    End Function
    Friend Sub SetCheckBoxSlot22(ByVal value As System.Windows.Forms.CheckBox)
        CheckBoxSlot22 = value
    End Sub
    Friend WithEvents ColumnHeader01 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader01() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader01
    End Function
    Friend Sub SetColumnHeader01(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader01 = value
    End Sub
    Friend WithEvents ColumnHeader02 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader02() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader02
    End Function
    Friend Sub SetColumnHeader02(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader02 = value
    End Sub
    Friend WithEvents ColumnHeader03 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader03() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader03
    End Function
    Friend Sub SetColumnHeader03(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader03 = value
    End Sub
    Friend WithEvents ColumnHeader04 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader04() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader04
    End Function
    Friend Sub SetColumnHeader04(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader04 = value
    End Sub
    Friend WithEvents ColumnHeader05 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader05() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader05
    End Function
    Friend Sub SetColumnHeader05(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader05 = value
    End Sub
    Friend WithEvents ColumnHeader06 As New System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader06() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader06
    End Function
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend Function GetColumnHeader15() As System.Windows.Forms.ColumnHeader
        Return ColumnHeader15
    End Function
    Friend Sub SetColumnHeader15(ByVal value As System.Windows.Forms.ColumnHeader)
        ColumnHeader15 = value
    End Sub
    Friend Function GetDocInterestRadio() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot8
    End Function
    Friend Function GetDoctorsListView() As System.Windows.Forms.ListView
        Return ListView05
    End Function
    Friend WithEvents Document20 As ocxConceptoDocumento
    Friend Function GetDocument20() As ocxConceptoDocumento
        Return Document20
    End Function
    Friend Sub SetDocument20(ByVal value As ocxConceptoDocumento)
        Document20 = value
    End Sub
    Friend WithEvents Document24 As ocxConceptoDocumento
    Friend Function GetDocument24() As ocxConceptoDocumento
        Return Document24
    End Function
    Friend Sub SetDocument24(ByVal value As ocxConceptoDocumento)
        Document24 = value
    End Sub
    Friend WithEvents Document34 As ocxConceptoDocumento
    Friend Function GetDocument34() As ocxConceptoDocumento
        Return Document34
    End Function
    Friend Sub SetDocument34(ByVal value As ocxConceptoDocumento)
        Document34 = value
    End Sub
    Friend WithEvents Document37 As ocxConceptoDocumento
    Friend Function GetDocument37() As ocxConceptoDocumento
        Return Document37
    End Function
    Friend Sub SetDocument37(ByVal value As ocxConceptoDocumento)
        Document37 = value
    End Sub
    Friend WithEvents Document41 As ocxConceptoDocumento
    Friend Function GetDocument41() As ocxConceptoDocumento
        Return Document41
    End Function
    Friend Sub SetDocument41(ByVal value As ocxConceptoDocumento)
        Document41 = value
    End Sub
    Friend Function GetDocumentsListView1() As System.Windows.Forms.ListView
        Return ListView02
    End Function
    Friend Function GetDocumentsListView2() As System.Windows.Forms.ListView
        Return ListView04
    End Function
    Friend Function GetEditButton() As System.Windows.Forms.Button
        Return ButtonSlot37
    End Function
    Friend Function GetEntryTaxList() As System.Windows.Forms.ListView
        Return ListView02
    End Function
    Friend Function GetExitTaxList() As System.Windows.Forms.ListView
        Return ListView04
    End Function
    Friend Function GetFirstListView() As System.Windows.Forms.ListView
        Return ListView02
    End Function
    Friend Sub SetHeaderColumn(ByVal value As System.Windows.Forms.ColumnHeader)
        headerColumn = value
    End Sub
    Friend Function GetIncludePurchasesOption() As System.Windows.Forms.CheckBox
        Return CheckBoxSlot21
    End Function
    Friend Function GetInterestLabel() As System.Windows.Forms.Label
        Return LabelSlot26
    End Function
    Friend Function GetInterestPanel() As System.Windows.Forms.Panel
        Return PanelSlot24
    End Function
    Friend Function GetInterestRadio() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot28
    End Function
    Friend Function GetInterestThreePanel() As System.Windows.Forms.Panel
        Return PanelSlot17
    End Function
    Friend Function GetInvoiceSourceBox() As System.Windows.Forms.TextBox
        Return TextBox32
    End Function
    Friend WithEvents Label01 As New System.Windows.Forms.Label
    Friend Function GetLabel01() As System.Windows.Forms.Label
        Return Label01
    End Function
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend Function GetLabel02() As System.Windows.Forms.Label
        Return Label02
    End Function
    Friend Sub SetLabel02(ByVal value As System.Windows.Forms.Label)
        Label02 = value
    End Sub
    Friend WithEvents Label022 As System.Windows.Forms.Label
    Friend Function GetLabel022() As System.Windows.Forms.Label
        Return Label022
    End Function
    Friend Sub SetLabel022(ByVal value As System.Windows.Forms.Label)
        Label022 = value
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
    Friend WithEvents Label052 As System.Windows.Forms.Label
    Friend Function GetLabel052() As System.Windows.Forms.Label
        Return Label052
    End Function
    Friend Sub SetLabel052(ByVal value As System.Windows.Forms.Label)
        Label052 = value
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
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend Function GetLabel112() As System.Windows.Forms.Label
        Return Label112
    End Function
    Friend Sub SetLabel112(ByVal value As System.Windows.Forms.Label)
        Label112 = value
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
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend Function GetLabel132() As System.Windows.Forms.Label
        Return Label132
    End Function
    Friend Sub SetLabel132(ByVal value As System.Windows.Forms.Label)
        Label132 = value
    End Sub
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend Function GetLabel14() As System.Windows.Forms.Label
        Return Label14
    End Function
    Friend Sub SetLabel14(ByVal value As System.Windows.Forms.Label)
        Label14 = value
    End Sub
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend Function GetLabel15() As System.Windows.Forms.Label
        Return Label15
    End Function
    Friend Sub SetLabel15(ByVal value As System.Windows.Forms.Label)
        Label15 = value
    End Sub
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend Function GetLabel16() As System.Windows.Forms.Label
        Return Label16
    End Function
    Friend Sub SetLabel16(ByVal value As System.Windows.Forms.Label)
        Label16 = value
    End Sub
    Friend WithEvents Label162 As System.Windows.Forms.Label
    Friend Function GetLabel162() As System.Windows.Forms.Label
        Return Label162
    End Function
    Friend Sub SetLabel162(ByVal value As System.Windows.Forms.Label)
        Label162 = value
    End Sub
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend Function GetLabel17() As System.Windows.Forms.Label
        Return Label17
    End Function
    Friend Sub SetLabel17(ByVal value As System.Windows.Forms.Label)
        Label17 = value
    End Sub
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend Function GetLabel18() As System.Windows.Forms.Label
        Return Label18
    End Function
    Friend Sub SetLabel18(ByVal value As System.Windows.Forms.Label)
        Label18 = value
    End Sub
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend Function GetLabel19() As System.Windows.Forms.Label
        Return Label19
    End Function
    Friend Sub SetLabel19(ByVal value As System.Windows.Forms.Label)
        Label19 = value
    End Sub
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend Function GetLabel21() As System.Windows.Forms.Label
        Return Label21
    End Function
    Friend Sub SetLabel21(ByVal value As System.Windows.Forms.Label)
        Label21 = value
    End Sub
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend Function GetLabel25() As System.Windows.Forms.Label
        Return Label25
    End Function
    Friend Sub SetLabel25(ByVal value As System.Windows.Forms.Label)
        Label25 = value
    End Sub
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend Function GetLabel27() As System.Windows.Forms.Label
        Return Label27
    End Function
    Friend Sub SetLabel27(ByVal value As System.Windows.Forms.Label)
        Label27 = value
    End Sub
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend Function GetLabel33() As System.Windows.Forms.Label
        Return Label33
    End Function
    Friend Sub SetLabel33(ByVal value As System.Windows.Forms.Label)
        Label33 = value
    End Sub
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend Function GetLabel35() As System.Windows.Forms.Label
        Return Label35
    End Function
    Friend Sub SetLabel35(ByVal value As System.Windows.Forms.Label)
        Label35 = value
    End Sub
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend Function GetLabel38() As System.Windows.Forms.Label
        Return Label38
    End Function
    Friend Sub SetLabel38(ByVal value As System.Windows.Forms.Label)
        Label38 = value
    End Sub
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend Function GetLabel42() As System.Windows.Forms.Label
        Return Label42
    End Function
    Friend Sub SetLabel42(ByVal value As System.Windows.Forms.Label)
        Label42 = value
    End Sub
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend Function GetLabel44() As System.Windows.Forms.Label
        Return Label44
    End Function
    Friend Sub SetLabel44(ByVal value As System.Windows.Forms.Label)
        Label44 = value
    End Sub
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend Function GetLabel47() As System.Windows.Forms.Label
        Return Label47
    End Function
    Friend Sub SetLabel47(ByVal value As System.Windows.Forms.Label)
        Label47 = value
    End Sub
    Friend WithEvents LabelSlot10 As System.Windows.Forms.Label
    Friend Function GetLabelSlot10() As System.Windows.Forms.Label
        Return LabelSlot10
    End Function
    Friend Sub SetLabelSlot10(ByVal value As System.Windows.Forms.Label)
        LabelSlot10 = value
    End Sub
    Friend WithEvents LabelSlot11 As System.Windows.Forms.Label
    Friend Function GetLabelSlot11() As System.Windows.Forms.Label
        Return LabelSlot11
    End Function
    Friend Sub SetLabelSlot11(ByVal value As System.Windows.Forms.Label)
        LabelSlot11 = value
    End Sub
    Friend WithEvents LabelSlot12 As System.Windows.Forms.Label
    Friend Function GetLabelSlot12() As System.Windows.Forms.Label
        Return LabelSlot12
    End Function
    Friend Sub SetLabelSlot12(ByVal value As System.Windows.Forms.Label)
        LabelSlot12 = value
    End Sub
    Friend WithEvents LabelSlot15 As System.Windows.Forms.Label
    Friend Function GetLabelSlot15() As System.Windows.Forms.Label
        Return LabelSlot15
    End Function
    Friend Sub SetLabelSlot15(ByVal value As System.Windows.Forms.Label)
        LabelSlot15 = value
    End Sub
    Friend WithEvents LabelSlot18 As System.Windows.Forms.Label
    Friend Function GetLabelSlot18() As System.Windows.Forms.Label
        Return LabelSlot18
    End Function
    Friend Sub SetLabelSlot18(ByVal value As System.Windows.Forms.Label)
        LabelSlot18 = value
    End Sub
    Friend WithEvents LabelSlot19 As System.Windows.Forms.Label
    Friend Sub SetLabelSlot19(ByVal value As System.Windows.Forms.Label)
        LabelSlot19 = value
    End Sub
    Friend WithEvents LabelSlot20 As System.Windows.Forms.Label
    Friend Function GetLabelSlot20() As System.Windows.Forms.Label
        Return LabelSlot20
    End Function
    Friend Sub SetLabelSlot20(ByVal value As System.Windows.Forms.Label)
        LabelSlot20 = value
    End Sub
    Friend WithEvents LabelSlot26 As System.Windows.Forms.Label
    Friend Function GetLabelSlot26() As System.Windows.Forms.Label
        Return LabelSlot26
    End Function
    Friend Sub SetLabelSlot26(ByVal value As System.Windows.Forms.Label)
        LabelSlot26 = value
    End Sub
    Friend WithEvents LabelSlot3 As System.Windows.Forms.Label
    Friend Function GetLabelSlot3() As System.Windows.Forms.Label
        Return LabelSlot3
    End Function
    Friend Sub SetLabelSlot3(ByVal value As System.Windows.Forms.Label)
        LabelSlot3 = value
    End Sub
    Friend WithEvents LabelSlot31 As System.Windows.Forms.Label
    Friend Function GetLabelSlot31() As System.Windows.Forms.Label
        Return LabelSlot31
    End Function
    Friend Sub SetLabelSlot31(ByVal value As System.Windows.Forms.Label)
        LabelSlot31 = value
    End Sub
    Friend WithEvents LabelSlot32 As System.Windows.Forms.Label
    Friend Function GetLabelSlot32() As System.Windows.Forms.Label
        Return LabelSlot32
    End Function
    Friend Sub SetLabelSlot32(ByVal value As System.Windows.Forms.Label)
        LabelSlot32 = value
    End Sub
    Friend WithEvents LabelSlot33 As System.Windows.Forms.Label
    Friend Function GetLabelSlot33() As System.Windows.Forms.Label
        Return LabelSlot33
    End Function
    Friend Sub SetLabelSlot33(ByVal value As System.Windows.Forms.Label)
        LabelSlot33 = value
    End Sub
    Friend WithEvents LabelSlot34 As System.Windows.Forms.Label
    Friend Function GetLabelSlot34() As System.Windows.Forms.Label
        Return LabelSlot34
    End Function
    Friend Sub SetLabelSlot34(ByVal value As System.Windows.Forms.Label)
        LabelSlot34 = value
    End Sub
    Friend WithEvents LabelSlot35 As System.Windows.Forms.Label
    Friend Function GetLabelSlot35() As System.Windows.Forms.Label
        Return LabelSlot35
    End Function
    Friend Sub SetLabelSlot35(ByVal value As System.Windows.Forms.Label)
        LabelSlot35 = value
    End Sub
    Friend WithEvents ListView01 As System.Windows.Forms.ListView
    Friend Function GetListView01() As System.Windows.Forms.ListView
        Return ListView05
    End Function
    Friend Sub SetListView01(ByVal value As System.Windows.Forms.ListView)
        ListView01 = value
    End Sub
    Friend WithEvents ListView02 As New System.Windows.Forms.ListView
    Friend Function GetListView02() As System.Windows.Forms.ListView
        Return ListView02
    End Function
    Friend WithEvents ListView03 As System.Windows.Forms.ListView
    Friend Function GetListView03() As System.Windows.Forms.ListView
        Return ListView03
    End Function
    Friend Sub SetListView03(ByVal value As System.Windows.Forms.ListView)
        ListView03 = value
    End Sub
    Friend WithEvents ListView04 As System.Windows.Forms.ListView
    Friend Function GetListView04() As System.Windows.Forms.ListView
        Return ListView04
    End Function
    Friend Sub SetListView04(ByVal value As System.Windows.Forms.ListView)
        ListView04 = value
    End Sub
    Friend WithEvents ListView05 As System.Windows.Forms.ListView
    Friend Function GetListView05() As System.Windows.Forms.ListView
        Return ListView05
    End Function
    Friend Sub SetListView05(ByVal value As System.Windows.Forms.ListView)
        ListView05 = value
    End Sub
    Friend WithEvents ListView14 As System.Windows.Forms.ListView
    Friend Function GetListView14() As System.Windows.Forms.ListView
        Return ListView14
    End Function
    Friend Sub SetListView14(ByVal value As System.Windows.Forms.ListView)
        ListView14 = value
    End Sub
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend Function GetPanel01() As System.Windows.Forms.Panel
        Return Panel01
    End Function
    Friend Sub SetPanel01(ByVal value As System.Windows.Forms.Panel)
        Panel01 = value
    End Sub
    Friend WithEvents Panel02 As New System.Windows.Forms.Panel
    Friend Function GetPanel02() As System.Windows.Forms.Panel
        Return Panel02
    End Function
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend Function GetPanel03() As System.Windows.Forms.Panel
        Return Panel03
    End Function
    Friend Sub SetPanel03(ByVal value As System.Windows.Forms.Panel)
        Panel03 = value
    End Sub
    Friend WithEvents Panel032 As New System.Windows.Forms.Panel
    Friend Function GetPanel032() As System.Windows.Forms.Panel
        Return Panel032
    End Function
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend Function GetPanel04() As System.Windows.Forms.Panel
        Return Panel04
    End Function
    Friend Sub SetPanel04(ByVal value As System.Windows.Forms.Panel)
        Panel04 = value
    End Sub
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return Panel06
    End Function
    Friend Sub SetPanel06(ByVal value As System.Windows.Forms.Panel)
        Panel06 = value
    End Sub
    Friend WithEvents Panel09 As New System.Windows.Forms.Panel
    Friend Function GetPanel09() As System.Windows.Forms.Panel
        Return Panel09
    End Function
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend Function GetPanel10() As System.Windows.Forms.Panel
        Return Panel10
    End Function
    Friend Sub SetPanel10(ByVal value As System.Windows.Forms.Panel)
        Panel10 = value
    End Sub
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend Function GetPanel12() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend Sub SetPanel12(ByVal value As System.Windows.Forms.Panel)
        Panel12 = value
    End Sub
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend Sub SetPanel16(ByVal value As System.Windows.Forms.Panel)
        Panel16 = value
    End Sub
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend Function GetPanel17() As System.Windows.Forms.Panel
        Return Panel17
    End Function
    Friend Sub SetPanel17(ByVal value As System.Windows.Forms.Panel)
        Panel17 = value
    End Sub
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend Function GetPanel18() As System.Windows.Forms.Panel
        Return Panel18
    End Function
    Friend Sub SetPanel18(ByVal value As System.Windows.Forms.Panel)
        Panel18 = value
    End Sub
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend Function GetPanel19() As System.Windows.Forms.Panel
        Return Panel19
    End Function
    Friend Sub SetPanel19(ByVal value As System.Windows.Forms.Panel)
        Panel19 = value
    End Sub
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend Function GetPanel23() As System.Windows.Forms.Panel
        Return Panel23
    End Function
    Friend Sub SetPanel23(ByVal value As System.Windows.Forms.Panel)
        Panel23 = value
    End Sub
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend Function GetPanel28() As System.Windows.Forms.Panel
        Return Panel28
    End Function
    Friend Sub SetPanel28(ByVal value As System.Windows.Forms.Panel)
        Panel28 = value
    End Sub
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend Function GetPanel29() As System.Windows.Forms.Panel
        Return Panel29
    End Function
    Friend Sub SetPanel29(ByVal value As System.Windows.Forms.Panel)
        Panel29 = value
    End Sub
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend Function GetPanel30() As System.Windows.Forms.Panel
        Return Panel30
    End Function
    Friend Sub SetPanel30(ByVal value As System.Windows.Forms.Panel)
        Panel30 = value
    End Sub
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend Function GetPanel31() As System.Windows.Forms.Panel
        Return Panel31
    End Function
    Friend Sub SetPanel31(ByVal value As System.Windows.Forms.Panel)
        Panel31 = value
    End Sub
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend Function GetPanel36() As System.Windows.Forms.Panel
        Return Panel36
    End Function
    Friend Sub SetPanel36(ByVal value As System.Windows.Forms.Panel)
        Panel36 = value
    End Sub
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend Function GetPanel40() As System.Windows.Forms.Panel
        Return Panel40
    End Function
    Friend Sub SetPanel40(ByVal value As System.Windows.Forms.Panel)
        Panel40 = value
    End Sub
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend Function GetPanel45() As System.Windows.Forms.Panel
        Return Panel45
    End Function
    Friend Sub SetPanel45(ByVal value As System.Windows.Forms.Panel)
        Panel45 = value
    End Sub
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend Function GetPanel46() As System.Windows.Forms.Panel
        Return Panel46
    End Function
    Friend Sub SetPanel46(ByVal value As System.Windows.Forms.Panel)
        Panel46 = value
    End Sub
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend Function GetPanel48() As System.Windows.Forms.Panel
        Return Panel48
    End Function
    Friend Sub SetPanel48(ByVal value As System.Windows.Forms.Panel)
        Panel48 = value
    End Sub
    Friend WithEvents PanelSlot1 As System.Windows.Forms.Panel
    Friend Sub SetPanelSlot1(ByVal value As System.Windows.Forms.Panel)
        PanelSlot1 = value
    End Sub
    Friend WithEvents PanelSlot13 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot13() As System.Windows.Forms.Panel
        Return PanelSlot13
    End Function
    Friend Sub SetPanelSlot13(ByVal value As System.Windows.Forms.Panel)
        PanelSlot13 = value
    End Sub
    Friend WithEvents PanelSlot14 As System.Windows.Forms.Panel
    Friend Sub SetPanelSlot14(ByVal value As System.Windows.Forms.Panel)
        PanelSlot14 = value
    End Sub
    Friend WithEvents PanelSlot16 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot16() As System.Windows.Forms.Panel
        Return PanelSlot16
    End Function
    Friend Sub SetPanelSlot16(ByVal value As System.Windows.Forms.Panel)
        PanelSlot16 = value
    End Sub
    Friend WithEvents PanelSlot17 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot17() As System.Windows.Forms.Panel
        Return PanelSlot17
    End Function
    Friend Sub SetPanelSlot17(ByVal value As System.Windows.Forms.Panel)
        PanelSlot17 = value
    End Sub
    Friend WithEvents PanelSlot19 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot19() As System.Windows.Forms.Panel
        Return PanelSlot19
    End Function
    Friend Sub SetPanelSlot19(ByVal value As System.Windows.Forms.Panel)
        PanelSlot19 = value
    End Sub
    Friend WithEvents PanelSlot2 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot2() As System.Windows.Forms.Panel
        Return PanelSlot2
    End Function
    Friend Sub SetPanelSlot2(ByVal value As System.Windows.Forms.Panel)
        PanelSlot2 = value
    End Sub
    Friend WithEvents PanelSlot23 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot23() As System.Windows.Forms.Panel
        Return PanelSlot23
    End Function
    Friend Sub SetPanelSlot23(ByVal value As System.Windows.Forms.Panel)
        PanelSlot23 = value
    End Sub
    Friend WithEvents PanelSlot24 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot24() As System.Windows.Forms.Panel
        Return PanelSlot24
    End Function
    Friend Sub SetPanelSlot24(ByVal value As System.Windows.Forms.Panel)
        PanelSlot24 = value
    End Sub
    Friend WithEvents PanelSlot36 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot36() As System.Windows.Forms.Panel
        Return PanelSlot36
    End Function
    Friend Sub SetPanelSlot36(ByVal value As System.Windows.Forms.Panel)
        PanelSlot36 = value
    End Sub
    Friend WithEvents PanelSlot38 As System.Windows.Forms.Panel
    Friend Function GetPanelSlot38() As System.Windows.Forms.Panel
        Return PanelSlot38
    End Function
    Friend Sub SetPanelSlot38(ByVal value As System.Windows.Forms.Panel)
        PanelSlot38 = value
    End Sub
    Friend WithEvents PrimaryLabel As System.Windows.Forms.Label
    Friend ReadOnly Property _interestLabelA As System.Windows.Forms.Label
        Get
            Return PrimaryLabel
        End Get
    End Property
    Friend ReadOnly Property _interestLabelB As System.Windows.Forms.Label
        Get
            Return SecondaryLabel
        End Get
    End Property
    Friend Function GetPrimaryLabel() As System.Windows.Forms.Label
        Return PrimaryLabel
    End Function
    Friend Sub SetPrimaryLabel(ByVal value As System.Windows.Forms.Label)
        PrimaryLabel = value
    End Sub
    Friend WithEvents RadioButton07 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton07() As System.Windows.Forms.RadioButton
        Return RadioButton07
    End Function
    Friend Sub SetRadioButton07(ByVal value As System.Windows.Forms.RadioButton)
        RadioButton07 = value
    End Sub
    Friend WithEvents RadioButton08 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton08() As System.Windows.Forms.RadioButton
        Return RadioButton08
    End Function
    Friend Sub SetRadioButton08(ByVal value As System.Windows.Forms.RadioButton)
        RadioButton08 = value
    End Sub
    Friend WithEvents RadioButtonSlot27 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot27() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot27
    End Function
    Friend Sub SetRadioButtonSlot27(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot27 = value
    End Sub
    Friend WithEvents RadioButtonSlot28 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot28() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot28
    End Function
    Friend Sub SetRadioButtonSlot28(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot28 = value
    End Sub
    Friend WithEvents RadioButtonSlot29 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot29() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot29
    End Function
    Friend Sub SetRadioButtonSlot29(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot29 = value
    End Sub
    Friend WithEvents RadioButtonSlot30 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot30() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot30
    End Function
    Friend Sub SetRadioButtonSlot30(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot30 = value
    End Sub
    Friend Function GetRadioButtonSlot4() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot8
    End Function
    Friend WithEvents RadioButtonSlot5 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot5() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot5
    End Function
    Friend Sub SetRadioButtonSlot5(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot5 = value
    End Sub
    Friend WithEvents RadioButtonSlot6 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot6() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot6
    End Function
    Friend Sub SetRadioButtonSlot6(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot6 = value
    End Sub
    Friend WithEvents RadioButtonSlot7 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot7() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot7
    End Function
    Friend Sub SetRadioButtonSlot7(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot7 = value
    End Sub
    Friend WithEvents RadioButtonSlot8 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButtonSlot8() As System.Windows.Forms.RadioButton
        Return RadioButtonSlot8
    End Function
    Friend Sub SetRadioButtonSlot8(ByVal value As System.Windows.Forms.RadioButton)
        RadioButtonSlot8 = value
    End Sub
    Friend WithEvents SearchPanel As New System.Windows.Forms.Panel
    Friend Function GetSearchPanel() As System.Windows.Forms.Panel
        Return SearchPanel
    End Function
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend Function GetSecondaryLabel() As System.Windows.Forms.Label
        Return SecondaryLabel
    End Function
    Friend Sub SetSecondaryLabel(ByVal value As System.Windows.Forms.Label)
        SecondaryLabel = value
    End Sub
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend Function GetTextBox01() As System.Windows.Forms.TextBox
        Return TextBox01
    End Function
    Friend Sub SetTextBox01(ByVal value As System.Windows.Forms.TextBox)
        TextBox01 = value
    End Sub
    Friend WithEvents TextBox012 As System.Windows.Forms.TextBox
    Friend Function GetTextBox012() As System.Windows.Forms.TextBox
        Return TextBox012
    End Function
    Friend Sub SetTextBox012(ByVal value As System.Windows.Forms.TextBox)
        TextBox012 = value
    End Sub
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend Function GetTextBox22() As System.Windows.Forms.TextBox
        Return TextBox22
    End Function
    Friend Sub SetTextBox22(ByVal value As System.Windows.Forms.TextBox)
        TextBox22 = value
    End Sub
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend Function GetTextBox26() As System.Windows.Forms.TextBox
        Return TextBox26
    End Function
    Friend Sub SetTextBox26(ByVal value As System.Windows.Forms.TextBox)
        TextBox26 = value
    End Sub
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend Function GetTextBox32() As System.Windows.Forms.TextBox
        Return TextBox32
    End Function
    Friend Sub SetTextBox32(ByVal value As System.Windows.Forms.TextBox)
        TextBox32 = value
    End Sub
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend Function GetTextBox39() As System.Windows.Forms.TextBox
        Return TextBox39
    End Function
    Friend Sub SetTextBox39(ByVal value As System.Windows.Forms.TextBox)
        TextBox39 = value
    End Sub
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend Function GetTextBox43() As System.Windows.Forms.TextBox
        Return TextBox43
    End Function
    Friend Sub SetTextBox43(ByVal value As System.Windows.Forms.TextBox)
        TextBox43 = value
    End Sub
    Friend WithEvents TextBoxSlot25 As System.Windows.Forms.TextBox
    Friend Function GetTextBoxSlot25() As System.Windows.Forms.TextBox
        Return TextBoxSlot25
    End Function
    Friend Sub SetTextBoxSlot25(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSlot25 = value
    End Sub
    Friend WithEvents TextBoxSlot4 As System.Windows.Forms.TextBox
    Friend Function GetTextBoxSlot4() As System.Windows.Forms.TextBox
        Return TextBoxSlot4
    End Function
    Friend Sub SetTextBoxSlot4(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSlot4 = value
    End Sub
    Friend WithEvents TextBoxSlot9 As System.Windows.Forms.TextBox
    Friend Function GetTextBoxSlot9() As System.Windows.Forms.TextBox
        Return TextBoxSlot9
    End Function
    Friend Sub SetTextBoxSlot9(ByVal value As System.Windows.Forms.TextBox)
        TextBoxSlot9 = value
    End Sub
    Friend Function GetThirdListView() As System.Windows.Forms.ListView
        Return ListView04
    End Function
    ' The boxes named txtCampo_5 and txtCampo_6 (down-payment percentage and term), under the names 002's payment test reads.
    Public ReadOnly Property txtCampo_5 As System.Windows.Forms.TextBox
        Get
            Return FieldText5
        End Get
    End Property
    Public ReadOnly Property txtCampo_6 As System.Windows.Forms.TextBox
        Get
            Return FieldText6
        End Get
    End Property
    ' The rate boxes txtCampo_8, txtCampo_9 and txtCampo_19 (fixed, global and levelled interest) and
    ' the four interest options opcTipoInteres_1..4, under the names 002's payment test reads.
    Public ReadOnly Property txtCampo_8 As System.Windows.Forms.TextBox
        Get
            Return FieldText8
        End Get
    End Property
    Public ReadOnly Property txtCampo_9 As System.Windows.Forms.TextBox
        Get
            Return FieldText9
        End Get
    End Property
    Public ReadOnly Property txtCampo_19 As System.Windows.Forms.TextBox
        Get
            Return PaymentTextBox19
        End Get
    End Property
    Public ReadOnly Property opcTipoInteres_1 As System.Windows.Forms.RadioButton
        Get
            Return InterestOptionOne
        End Get
    End Property
    Public ReadOnly Property opcTipoInteres_2 As System.Windows.Forms.RadioButton
        Get
            Return InterestOptionTwo
        End Get
    End Property
    Public ReadOnly Property opcTipoInteres_3 As System.Windows.Forms.RadioButton
        Get
            Return InterestOptionThree
        End Get
    End Property
    Public ReadOnly Property opcTipoInteres_4 As System.Windows.Forms.RadioButton
        Get
            Return InterestOptionFour
        End Get
    End Property
End Class
