' Control fields of frmFolioFiscal that its files create in InitializeComponent or reach through Get/Set accessors, with those accessors.
Partial Class frmFolioFiscal
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboNombreBanco As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend Function GetButton1() As System.Windows.Forms.Button
        Return Button1
    End Function
    Friend Function GetButton4() As System.Windows.Forms.Button
        Return Button4
    End Function
    Friend Function GetCheckBox1() As System.Windows.Forms.CheckBox
        Return CheckBox1
    End Function
    Friend Function GetCheckBox2() As System.Windows.Forms.CheckBox
        Return CheckBox2
    End Function
    Friend Function GetCheckBox3() As System.Windows.Forms.CheckBox
        Return CheckBox3
    End Function
    Friend Function GetComboBox1() As System.Windows.Forms.ComboBox
        Return ComboBox1
    End Function
    Friend Function GetDateTimePicker1() As System.Windows.Forms.DateTimePicker
        Return DateTimePicker1
    End Function
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend Function GetLabel5() As System.Windows.Forms.Label
        Return Label5
    End Function
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend Function GetLabel6() As System.Windows.Forms.Label
        Return Label6
    End Function
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend Function GetListView1() As System.Windows.Forms.ListView
        Return ListView1
    End Function
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend Function GetPanel5() As System.Windows.Forms.Panel
        Return Panel5
    End Function
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton3() As System.Windows.Forms.RadioButton
        Return RadioButton3
    End Function
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend Function GetRadioButton4() As System.Windows.Forms.RadioButton
        Return RadioButton4
    End Function
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend Function GetTextBox1() As System.Windows.Forms.TextBox
        Return TextBox1
    End Function
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend Function GetTextBox2() As System.Windows.Forms.TextBox
        Return TextBox2
    End Function
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend Function GetTextBox3() As System.Windows.Forms.TextBox
        Return TextBox3
    End Function
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend Function GetTextBox4() As System.Windows.Forms.TextBox
        Return TextBox4
    End Function
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend Function GetTextBox5() As System.Windows.Forms.TextBox
        Return TextBox5
    End Function
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend Function GetTextBox8() As System.Windows.Forms.TextBox
        Return TextBox8
    End Function
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend Function GetTextBox9() As System.Windows.Forms.TextBox
        Return TextBox9
    End Function
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label_Subtitulo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    ' The designer's Panel_Todos and rdbsBonos: their own fields, so that InitializeComponent leaves
    ' frmDatos' tab strip panel and data panel host (its Panel2 and Panel3) to frmDatos.
    Friend Shadows WithEvents Panel2 As System.Windows.Forms.Panel
    Friend Shadows WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel_Subtitulo As System.Windows.Forms.Panel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents cboConceptoDividendo As System.Windows.Forms.ComboBox
    Friend WithEvents chkDividendos As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtrasCuentas As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtrasDeudas As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtrasInversiones As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtroDeposito As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtrosPasivos As System.Windows.Forms.CheckBox
    Friend WithEvents chkRendPlazos As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeseleccionar As System.Windows.Forms.Button
    Friend WithEvents cmdQuitaSelecHistoria As System.Windows.Forms.Button
    Friend WithEvents cmdSelecTodosHistoria As System.Windows.Forms.Button
    Friend WithEvents gb_Extra_Agregar As System.Windows.Forms.Panel
    Friend WithEvents lblActFin As System.Windows.Forms.Label
    Friend WithEvents lblBanco As System.Windows.Forms.Label
    Friend WithEvents lblConceptoDividendoNombre As System.Windows.Forms.Label
    Friend WithEvents lblFechaCuentas As System.Windows.Forms.Label
    Friend WithEvents lblGenerado As System.Windows.Forms.Label
    Friend WithEvents lblNombreBanco As System.Windows.Forms.Label
    Friend WithEvents lblUsuarioCFD As System.Windows.Forms.Label
    Friend WithEvents lstHistoriaNoobra As System.Windows.Forms.ListView
    Friend WithEvents ocx_HTML_II As DrataLor.ocxHTML
    Friend WithEvents panel_Principal As System.Windows.Forms.Panel
    Friend WithEvents pnlBanco As System.Windows.Forms.Panel
    Friend WithEvents pnlConcepto As System.Windows.Forms.Panel
    Friend WithEvents pnlFichas As System.Windows.Forms.Panel
    Friend WithEvents pnlUsuarioCFD As System.Windows.Forms.Panel
    Friend WithEvents rdb_Bonos_Normal As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_d_Anuales As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_d_Meses As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_d_Quincenal As System.Windows.Forms.RadioButton
    Friend WithEvents tlbOpciones As System.Windows.Forms.ToolStrip
    Friend WithEvents txtActFin As System.Windows.Forms.TextBox
    Friend WithEvents txtUsuarioCFD As System.Windows.Forms.TextBox
    ' Where no control of the designer stands behind an accessor, it holds a control of the type its callers use.
    Friend Function GetAliasListView() As System.Windows.Forms.ListView
        Return lstHistoriaNoobra
    End Function
    Friend Function GetAlternateRadioButton() As System.Windows.Forms.RadioButton
        Return rdb_d_Meses
    End Function
    Friend WithEvents _btCertificado As New System.Windows.Forms.Button
    Friend Function GetBtCertificado() As System.Windows.Forms.Button
        Return _btCertificado
    End Function
    Friend _btCuentaContable As New System.Windows.Forms.Button
    Friend Function GetBtCuentaContable() As System.Windows.Forms.Button
        Return _btCuentaContable
    End Function
    Friend _btReferencia As New System.Windows.Forms.Button
    Friend Function GetBtReferencia() As System.Windows.Forms.Button
        Return _btReferencia
    End Function
    Friend Function GetCbFechaCertificado() As System.Windows.Forms.ComboBox
        Return ComboNombreBanco
    End Function
    Friend Function GetCbReferencia() As System.Windows.Forms.ComboBox
        Return cboConceptoDividendo
    End Function
    Friend Function GetCmListView() As System.Windows.Forms.ListView
        Return ListView1
    End Function
    Friend Function GetComboBox2() As System.Windows.Forms.ComboBox
        Return cboConceptoDividendo
    End Function
    Friend Function GetComboBox3() As System.Windows.Forms.ComboBox
        Return ComboNombreBanco
    End Function
    Friend Function GetContentEditor() As DrataLor.ocxHTML
        Return ocx_HTML_II
    End Function
    Friend Function GetContentTable() As DrataLor.ocxHTML
        Return ocx_HTML_II
    End Function
    Friend Function GetDefaultButtons() As System.Windows.Forms.ToolStrip
        Return tlbOpciones
    End Function
    Friend Function GetDeniedRadioButton() As System.Windows.Forms.RadioButton
        Return rdb_d_Quincenal
    End Function
    Friend Function GetDetailPanel() As System.Windows.Forms.Panel
        Return Panel4
    End Function
    Friend Function GetExtraPanel() As System.Windows.Forms.Panel
        Return Panel_Subtitulo
    End Function
    Friend Function GetFsDocumentoReferencia() As System.Windows.Forms.ListView
        Return ListView1
    End Function
    Friend Function GetFsDocumentoRelacionado() As System.Windows.Forms.ListView
        Return lstHistoriaNoobra
    End Function
    Friend Function GetListView2() As System.Windows.Forms.ListView
        Return lstHistoriaNoobra
    End Function
    Friend Function GetModuleTextBox() As System.Windows.Forms.TextBox
        Return TextBox7
    End Function
    Friend _newOnlyControl As New System.Windows.Forms.TextBox
    Friend Function GetNewOnlyControl() As System.Windows.Forms.TextBox
        Return _newOnlyControl
    End Function
    Friend Function GetNotApplicableRadioButton() As System.Windows.Forms.RadioButton
        Return rdb_d_Anuales
    End Function
    Friend _nuFolio As New System.Windows.Forms.TextBox
    Friend Function GetNuFolio() As System.Windows.Forms.TextBox
        Return _nuFolio
    End Function
    Friend Function GetRadioButton5() As System.Windows.Forms.RadioButton
        Return rdb_d_Meses
    End Function
    Friend _rdSerieSel As New System.Windows.Forms.RadioButton
    Friend Function GetRdSerieSel() As System.Windows.Forms.RadioButton
        Return _rdSerieSel
    End Function
    Friend _rdSerieTim As New System.Windows.Forms.RadioButton
    Friend Function GetRdSerieTim() As System.Windows.Forms.RadioButton
        Return _rdSerieTim
    End Function
    Friend _rdSerieVacia As New System.Windows.Forms.RadioButton
    Friend Function GetRdSerieVacia() As System.Windows.Forms.RadioButton
        Return _rdSerieVacia
    End Function
    Friend Function GetSecondaryPanel() As System.Windows.Forms.Panel
        Return pnlConcepto
    End Function
    Friend _statusLabel As New System.Windows.Forms.Label
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return _statusLabel
    End Function
    Friend Function GetTbCerrar() As System.Windows.Forms.Button
        Return Button3
    End Function
    Friend Function GetTbEliminar() As System.Windows.Forms.Button
        Return cmdQuitaSelecHistoria
    End Function
    Friend Function GetTbNuevo() As System.Windows.Forms.Button
        Return Button2
    End Function
    Friend Function GetTbVentana() As System.Windows.Forms.Button
        Return cmdSelecTodosHistoria
    End Function
    Friend Function GetToolbar() As DrataLor.ocxHTML
        Return ocx_HTML_II
    End Function
    Friend Function GetTxtMoneda() As System.Windows.Forms.TextBox
        Return TextBox9
    End Function
End Class
