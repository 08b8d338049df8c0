<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolioDocumento
    Inherits ClaveCFG.frmDatos

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Principal = New System.Windows.Forms.Panel()
        Me.Panel_Barra = New System.Windows.Forms.Panel()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.lblSerie = New System.Windows.Forms.Label()
        Me.lstDocumentoConceptos = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.lblConcepto = New System.Windows.Forms.Label()
        Me.lblMetodosPago = New System.Windows.Forms.Label()
        Me.lblFolios = New System.Windows.Forms.Label()
        Me.Panel_Barra1 = New System.Windows.Forms.Panel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.toolbarControles = New System.Windows.Forms.ToolStrip()
        Me.Panel_Contenedor = New System.Windows.Forms.Panel()
        Me.List_Contenedor = New System.Windows.Forms.ListView()
        Me.toolbarControles2 = New System.Windows.Forms.ToolStrip()
        Me.Toolbar_Principal = New System.Windows.Forms.ToolStrip()
        Me.Panel_Principal.SuspendLayout()
        Me.Panel_Barra.SuspendLayout()
        Me.Panel_Barra1.SuspendLayout()
        Me.Panel_Contenedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Principal
        '
        Me.Panel_Principal.BackColor = System.Drawing.SystemColors.Window
        Me.Panel_Principal.Controls.Add(Me.Panel_Barra)
        Me.Panel_Principal.Location = New System.Drawing.Point(5, 83)
        Me.Panel_Principal.Name = StringResolver.Decode(-2072616424)
        Me.Panel_Principal.Size = New System.Drawing.Size(573, 202)
        Me.Panel_Principal.TabIndex = 2
        '
        'Panel_Barra
        '
        Me.Panel_Barra.AutoScroll = True
        Me.Panel_Barra.BackColor = System.Drawing.SystemColors.Window
        Me.Panel_Barra.Controls.Add(Me.txtFolio)
        Me.Panel_Barra.Controls.Add(Me.lblSerie)
        Me.Panel_Barra.Controls.Add(Me.lstDocumentoConceptos)
        Me.Panel_Barra.Controls.Add(Me.lblConcepto)
        Me.Panel_Barra.Controls.Add(Me.lblMetodosPago)
        Me.Panel_Barra.Controls.Add(Me.lblFolios)
        Me.Panel_Barra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Barra.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Barra.Name = "Panel_Barra"
        Me.Panel_Barra.Size = New System.Drawing.Size(573, 202)
        Me.Panel_Barra.TabIndex = 0
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(172, 142)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(101, 20)
        Me.txtFolio.TabIndex = 1
        Me.txtFolio.Tag = "N_SERIE"
        '
        'lblSerie
        '
        Me.lblSerie.AutoSize = True
        Me.lblSerie.Location = New System.Drawing.Point(90, 145)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(73, 13)
        Me.lblSerie.TabIndex = 12
        Me.lblSerie.Text = "Serie - Folio:"
        '
        'lstDocumentoConceptos
        '
        Me.lstDocumentoConceptos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstDocumentoConceptos.FullRowSelect = True
        Me.lstDocumentoConceptos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstDocumentoConceptos.HideSelection = False
        Me.lstDocumentoConceptos.Location = New System.Drawing.Point(172, 40)
        Me.lstDocumentoConceptos.MultiSelect = False
        Me.lstDocumentoConceptos.Name = "lstDocumentoConceptos"
        Me.lstDocumentoConceptos.Size = New System.Drawing.Size(339, 96)
        Me.lstDocumentoConceptos.TabIndex = 0
        Me.lstDocumentoConceptos.UseCompatibleStateImageBehavior = False
        Me.lstDocumentoConceptos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'lblConcepto
        '
        Me.lblConcepto.Location = New System.Drawing.Point(6, 40)
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Size = New System.Drawing.Size(160, 67)
        Me.lblConcepto.TabIndex = 11
        Me.lblConcepto.Text = "Conceptos:"
        Me.lblConcepto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMetodosPago
        '
        Me.lblMetodosPago.AutoSize = True
        Me.lblMetodosPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetodosPago.Location = New System.Drawing.Point(169, 15)
        Me.lblMetodosPago.Name = "lblMetodosPago"
        Me.lblMetodosPago.Size = New System.Drawing.Size(50, 13)
        Me.lblMetodosPago.TabIndex = 0
        Me.lblMetodosPago.Text = "Folio(s)"
        '
        'lblFolios
        '
        Me.lblFolios.Location = New System.Drawing.Point(3, 15)
        Me.lblFolios.Name = "TituloVentana"
        Me.lblFolios.Size = New System.Drawing.Size(160, 15)
        Me.lblFolios.TabIndex = 0
        Me.lblFolios.Text = "Folio(s):"
        Me.lblFolios.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel_Barra1
        '
        Me.Panel_Barra1.Controls.Add(Me.ListView1)
        Me.Panel_Barra1.Controls.Add(Me.toolbarControles)
        Me.Panel_Barra1.Location = New System.Drawing.Point(651, 45)
        Me.Panel_Barra1.Name = StringResolver.Decode(-2072617860)
        Me.Panel_Barra1.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel_Barra1.Size = New System.Drawing.Size(587, 100)
        Me.Panel_Barra1.TabIndex = 3
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(10, 35)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(567, 55)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'toolbarControles
        '
        Me.toolbarControles.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.toolbarControles.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarControles.Location = New System.Drawing.Point(10, 10)
        Me.toolbarControles.Name = "toolbarControles"
        Me.toolbarControles.ShowItemToolTips = False
        Me.toolbarControles.Size = New System.Drawing.Size(567, 25)
        Me.toolbarControles.TabIndex = 2
        '
        'Panel_Contenedor
        '
        Me.Panel_Contenedor.Controls.Add(Me.List_Contenedor)
        Me.Panel_Contenedor.Controls.Add(Me.toolbarControles2)
        Me.Panel_Contenedor.Location = New System.Drawing.Point(641, 180)
        Me.Panel_Contenedor.Name = StringResolver.Decode(-2072617476)
        Me.Panel_Contenedor.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel_Contenedor.Size = New System.Drawing.Size(587, 100)
        Me.Panel_Contenedor.TabIndex = 4
        '
        'List_Contenedor
        '
        Me.List_Contenedor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.List_Contenedor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_Contenedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List_Contenedor.FullRowSelect = True
        Me.List_Contenedor.HideSelection = False
        Me.List_Contenedor.Location = New System.Drawing.Point(10, 35)
        Me.List_Contenedor.MultiSelect = False
        Me.List_Contenedor.Name = "List_Contenedor"
        Me.List_Contenedor.Size = New System.Drawing.Size(567, 55)
        Me.List_Contenedor.TabIndex = 1
        Me.List_Contenedor.UseCompatibleStateImageBehavior = False
        Me.List_Contenedor.View = System.Windows.Forms.View.Details
        '
        'toolbarControles2
        '
        Me.toolbarControles2.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.toolbarControles2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarControles2.Location = New System.Drawing.Point(10, 10)
        Me.toolbarControles2.Name = "toolbarControles2"
        Me.toolbarControles2.ShowItemToolTips = False
        Me.toolbarControles2.Size = New System.Drawing.Size(567, 25)
        Me.toolbarControles2.TabIndex = 2
        '
        'Toolbar_Principal
        '
        Me.Toolbar_Principal.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Toolbar_Principal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Toolbar_Principal.Location = New System.Drawing.Point(0, 27)
        Me.Toolbar_Principal.Name = "Toolbar_Principal"
        Me.Toolbar_Principal.ShowItemToolTips = False
        Me.Toolbar_Principal.Size = New System.Drawing.Size(630, 25)
        Me.Toolbar_Principal.TabIndex = 5
        '
        'frmFolioDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(630, 287)
        Me.Controls.Add(Me.Toolbar_Principal)
        Me.Controls.Add(Me.Panel_Contenedor)
        Me.Controls.Add(Me.Panel_Principal)
        Me.Controls.Add(Me.Panel_Barra1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFolioDocumento"
        Me.Controls.SetChildIndex(Me.Panel_Barra1, 0)
        Me.Controls.SetChildIndex(Me.Panel_Principal, 0)
        Me.Controls.SetChildIndex(Me.Panel_Contenedor, 0)
        Me.Controls.SetChildIndex(Me.Toolbar_Principal, 0)
        Me.Panel_Principal.ResumeLayout(False)
        Me.Panel_Barra.ResumeLayout(False)
        Me.Panel_Barra.PerformLayout()
        Me.Panel_Barra1.ResumeLayout(False)
        Me.Panel_Barra1.PerformLayout()
        Me.Panel_Contenedor.ResumeLayout(False)
        Me.Panel_Contenedor.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel_Principal As System.Windows.Forms.Panel
    Friend WithEvents Panel_Barra As System.Windows.Forms.Panel
    Friend WithEvents lblMetodosPago As System.Windows.Forms.Label
    Friend WithEvents lblFolios As System.Windows.Forms.Label
    Friend WithEvents Panel_Barra1 As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents toolbarControles As System.Windows.Forms.ToolStrip
    Friend WithEvents lstDocumentoConceptos As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblConcepto As System.Windows.Forms.Label
    Friend WithEvents Panel_Contenedor As System.Windows.Forms.Panel
    Friend WithEvents List_Contenedor As System.Windows.Forms.ListView
    Friend WithEvents toolbarControles2 As System.Windows.Forms.ToolStrip
    Friend WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents lblSerie As System.Windows.Forms.Label
    Friend WithEvents Toolbar_Principal As System.Windows.Forms.ToolStrip
End Class
