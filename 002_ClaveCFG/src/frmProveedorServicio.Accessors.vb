' Control fields of frmProveedorServicio that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class frmProveedorServicio
    Friend Function GetButton1() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend Function GetButton2() As System.Windows.Forms.Button
        Return Button2
    End Function
    Friend Function GetButton4() As System.Windows.Forms.Button
        Return Button4
    End Function
    Friend Function GetButton5() As System.Windows.Forms.Button
        Return Button5
    End Function
    Friend Function GetCapture1() As objCaptura.Captura
        Return Capture1
    End Function
    Friend Function GetCapture2() As objCaptura.Captura
        Return Capture2
    End Function
    Friend Function GetCustomerCode1() As DrataLor.ocxCodigoCliente
        Return CustomerCode1
    End Function
    Friend Function GetCustomerCode2() As DrataLor.ocxCodigoCliente
        Return CustomerCode2
    End Function
    Friend Function GetCustomerCode3() As DrataLor.ocxCodigoCliente
        Return CustomerCode3
    End Function
    Friend Function GetLabel5() As System.Windows.Forms.Label
        Return Label5
    End Function
    Friend Function GetListView1() As System.Windows.Forms.ListView
        Return ListView1
    End Function
    Friend Function GetPanel3() As System.Windows.Forms.Panel
        Return Panel3
    End Function
    Friend Function GetPanel4() As System.Windows.Forms.Panel
        Return Panel4
    End Function
    Friend Function GetPanel5() As System.Windows.Forms.Panel
        Return Panel5
    End Function
    Friend Function GetPanel6() As System.Windows.Forms.Panel
        Return Panel6
    End Function
    Friend Function GetPanel7() As System.Windows.Forms.Panel
        Return Panel7
    End Function
    Friend Function GetPanel8() As System.Windows.Forms.Panel
        Return Panel8
    End Function
    Friend Function GetTextBox2() As System.Windows.Forms.TextBox
        Return TextBox2
    End Function
    Friend Function GetTextBox3() As System.Windows.Forms.TextBox
        Return TextBox3
    End Function
    Friend Function GetTextBox4() As System.Windows.Forms.TextBox
        Return TextBox4
    End Function
    Friend Function GetTextBox5() As System.Windows.Forms.TextBox
        Return TextBox5
    End Function
    Friend Function GetTextBox6() As System.Windows.Forms.TextBox
        Return TextBox6
    End Function
    Friend Function GetTextBox7() As System.Windows.Forms.TextBox
        Return TextBox7
    End Function
    Friend Function GetTextBox8() As System.Windows.Forms.TextBox
        Return TextBox8
    End Function
    Friend Function GetTextBox9() As System.Windows.Forms.TextBox
        Return TextBox9
    End Function
    Friend Function GetToolStrip1() As System.Windows.Forms.ToolStrip
        Return ToolStrip1
    End Function
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend Function GetAgentNameTextBox() As System.Windows.Forms.TextBox
        Return TextBox10
    End Function
    Friend Function GetDiscountsCapture() As objCaptura.Captura
        Return Capture2
    End Function
    Friend Function GetGrid1() As objCaptura.Captura
        Return Capture1
    End Function
    Friend _listView2 As New System.Windows.Forms.ListView
    Friend Function GetListView2() As System.Windows.Forms.ListView
        Return _listView2
    End Function
    Friend Function GetNameTextBox() As System.Windows.Forms.TextBox
        Return TextBox3
    End Function
    Friend Function GetTradeNameTextBox() As System.Windows.Forms.TextBox
        Return TextBox1
    End Function
    Friend Function GetUserTextBox() As System.Windows.Forms.TextBox
        Return TextBox10
    End Function
    Friend txtIdentificador As New System.Windows.Forms.TextBox
End Class
