' Control fields of frm_rOrdenesTrabajo that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_rOrdenesTrabajo
    Friend Function GetCheckBox01() As System.Windows.Forms.CheckBox
        Return ckSoloActivas
    End Function
    Friend Function GetCheckBox02() As System.Windows.Forms.CheckBox
        Return ckPlantaEsp
    End Function
    Friend Function GetClientCodeEditor() As DrataLor.ocxCodigoCliente
        Return OcxCodigoCliente1
    End Function
    Friend Function GetCommandBar01() As DrataLor.ocxComandos
        Return OcxComandos1
    End Function
    Friend Function GetCommandBar02() As DrataLor.ocxComandos
        Return OcxComandos2
    End Function
    Friend Function GetDateSelector() As DrataLor.ocxSeleccionFecha
        Return ocxFecha
    End Function
    Friend Function GetGrid() As System.Windows.Forms.DataGridView
        Return dgvArchivos
    End Function
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OcxBuscar1 As DrataLor.ocxBuscar
    Friend WithEvents OcxCodigoCliente1 As DrataLor.ocxCodigoCliente
    Friend WithEvents OcxComandos1 As DrataLor.ocxComandos
    Friend WithEvents OcxComandos2 As DrataLor.ocxComandos
    Friend Function GetPanel02() As System.Windows.Forms.Panel
        Return Panel4
    End Function
    Friend Function GetPanel05() As System.Windows.Forms.Panel
        Return Panel8
    End Function
    Friend Function GetPanel06() As System.Windows.Forms.Panel
        Return meses
    End Function
    Friend Function GetPanel09() As System.Windows.Forms.Panel
        Return Panel7
    End Function
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend Function GetPanel10() As System.Windows.Forms.Panel
        Return Panel40
    End Function
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton04 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton06 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton07 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton08 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend Function GetSearchBox() As DrataLor.ocxBuscar
        Return OcxBuscar1
    End Function
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend Function GetTabHost() As System.Windows.Forms.TabControl
        Return TabControl1
    End Function
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend Function GetToolStrip() As System.Windows.Forms.ToolStrip
        Return ToolStrip1
    End Function
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ckPlantaEsp As System.Windows.Forms.CheckBox
    Friend WithEvents ckSoloActivas As System.Windows.Forms.CheckBox
    Friend WithEvents dgvArchivos As System.Windows.Forms.DataGridView
    Friend WithEvents meses As System.Windows.Forms.Panel
    Friend WithEvents ocxFecha As DrataLor.ocxSeleccionFecha
    Friend WithEvents opABR As System.Windows.Forms.RadioButton
    Friend WithEvents opAGO As System.Windows.Forms.RadioButton
    Friend WithEvents opActivosCentral As System.Windows.Forms.RadioButton
    Friend WithEvents opActivosPlataformas As System.Windows.Forms.RadioButton
    Friend WithEvents opActivosRemotas As System.Windows.Forms.RadioButton
    Friend WithEvents opActivosTablets As System.Windows.Forms.RadioButton
    Friend WithEvents opActivosTerminal As System.Windows.Forms.RadioButton
    Friend WithEvents opDIC As System.Windows.Forms.RadioButton
    Friend WithEvents opENE As System.Windows.Forms.RadioButton
    Friend WithEvents opFEB As System.Windows.Forms.RadioButton
    Friend WithEvents opJUL As System.Windows.Forms.RadioButton
    Friend WithEvents opJUN As System.Windows.Forms.RadioButton
    Friend WithEvents opMAR As System.Windows.Forms.RadioButton
    Friend WithEvents opMAY As System.Windows.Forms.RadioButton
    Friend WithEvents opNOV As System.Windows.Forms.RadioButton
    Friend WithEvents opOCT As System.Windows.Forms.RadioButton
    Friend WithEvents opSEP As System.Windows.Forms.RadioButton
End Class
