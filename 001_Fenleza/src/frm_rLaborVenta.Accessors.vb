' Control fields of frm_rLaborVenta that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rLaborVenta
    Friend WithEvents Commands01 As DrataLor.ocxComandos
    Friend Function GetCommands01() As DrataLor.ocxComandos
        Return Commands01
    End Function
    Friend WithEvents Commands02 As DrataLor.ocxComandos
    Friend Function GetCommands02() As DrataLor.ocxComandos
        Return Commands02
    End Function
    Friend WithEvents CustomerCode As DrataLor.ocxCodigoCliente
    Friend Function GetCustomerCode() As DrataLor.ocxCodigoCliente
        Return CustomerCode
    End Function
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend Function GetDataGridView() As System.Windows.Forms.DataGridView
        Return DataGridView
    End Function
    Friend Sub SetDataGridView(ByVal value As System.Windows.Forms.DataGridView)
        DataGridView = value
    End Sub
    Friend Function GetDataTabs() As System.Windows.Forms.TabControl
        Return TabControl
    End Function
    Friend WithEvents DateSelection As DrataLor.ocxSeleccionFecha
    Friend Function GetDateSelection() As DrataLor.ocxSeleccionFecha
        Return DateSelection
    End Function
    Friend Function GetFifteenthOption() As System.Windows.Forms.RadioButton
        Return FifteenthOption
    End Function
    Friend Function GetFourteenthOption() As System.Windows.Forms.RadioButton
        Return FourteenthOption
    End Function
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend Function GetListPanel() As System.Windows.Forms.Panel
        Return Panel08
    End Function
    Friend Function GetOptionsPanel() As System.Windows.Forms.Panel
        Return OptionsPanel
    End Function
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend Function GetPanel03() As System.Windows.Forms.Panel
        Return Panel03
    End Function
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return Panel06
    End Function
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend Function GetPanel07() As System.Windows.Forms.Panel
        Return Panel07
    End Function
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend Function GetPanel10() As System.Windows.Forms.Panel
        Return Panel10
    End Function
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend Function GetPanel12() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend Function GetPanel13() As System.Windows.Forms.Panel
        Return Panel13
    End Function
    Friend WithEvents RadioButton01 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton02 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton03 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton04 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton05 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton06 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton07 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton07() As System.Windows.Forms.RadioButton
        Return RadioButton07
    End Function
    Friend WithEvents RadioButton08 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton08() As System.Windows.Forms.RadioButton
        Return RadioButton08
    End Function
    Friend WithEvents RadioButton09 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton09() As System.Windows.Forms.RadioButton
        Return RadioButton09
    End Function
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton10() As System.Windows.Forms.RadioButton
        Return RadioButton10
    End Function
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton11() As System.Windows.Forms.RadioButton
        Return RadioButton11
    End Function
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton12() As System.Windows.Forms.RadioButton
        Return RadioButton12
    End Function
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend Function GetSearchControl() As DrataLor.ocxBuscar
        Return SearchControl
    End Function
    Friend Function GetSeventeenthOption() As System.Windows.Forms.RadioButton
        Return SeventeenthOption
    End Function
    Friend Function GetSixteenthOption() As System.Windows.Forms.RadioButton
        Return SixteenthOption
    End Function
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend Function GetTabControl() As System.Windows.Forms.TabControl
        Return TabControl
    End Function
    Friend WithEvents TabPage As System.Windows.Forms.TabPage
    Friend Function GetThirteenthOption() As System.Windows.Forms.RadioButton
        Return ThirteenthOption
    End Function
    Friend Property ToolStrip() As System.Windows.Forms.ToolStrip
        Get
            Return _toolStrip
        End Get
        Set(ByVal value As System.Windows.Forms.ToolStrip)
            _toolStrip = value
        End Set
    End Property
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return _toolStrip
    End Function
    Friend Sub SetToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        _toolStrip = value
    End Sub
    Friend Function GetTwelfthOption() As System.Windows.Forms.RadioButton
        Return TwelfthOption
    End Function
End Class
