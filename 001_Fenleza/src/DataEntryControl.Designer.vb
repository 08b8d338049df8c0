<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataEntryControl
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataPanel = New System.Windows.Forms.Panel
        Me.ObservationsPanel = New System.Windows.Forms.Panel
        Me.ObservationsBox = New System.Windows.Forms.TextBox
        Me.ObservationsLabel = New System.Windows.Forms.Label
        Me.RowPanel6 = New System.Windows.Forms.Panel
        Me.RowBox6 = New System.Windows.Forms.TextBox
        Me.RowLabel6 = New System.Windows.Forms.Label
        Me.RowPanel5 = New System.Windows.Forms.Panel
        Me.RowBox5 = New System.Windows.Forms.TextBox
        Me.RowLabel5 = New System.Windows.Forms.Label
        Me.RowPanel4 = New System.Windows.Forms.Panel
        Me.RowBox4 = New System.Windows.Forms.TextBox
        Me.RowLabel4 = New System.Windows.Forms.Label
        Me.RowPanel3 = New System.Windows.Forms.Panel
        Me.RowBox3 = New System.Windows.Forms.TextBox
        Me.RowLabel3 = New System.Windows.Forms.Label
        Me.RowPanel2 = New System.Windows.Forms.Panel
        Me.RowBox2 = New System.Windows.Forms.TextBox
        Me.RowLabel2 = New System.Windows.Forms.Label
        Me.RowPanel1 = New System.Windows.Forms.Panel
        Me.RowBox1 = New System.Windows.Forms.TextBox
        Me.RowLabel1 = New System.Windows.Forms.Label
        Me.DataPanel.SuspendLayout()
        Me.ObservationsPanel.SuspendLayout()
        Me.RowPanel6.SuspendLayout()
        Me.RowPanel5.SuspendLayout()
        Me.RowPanel4.SuspendLayout()
        Me.RowPanel3.SuspendLayout()
        Me.RowPanel2.SuspendLayout()
        Me.RowPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataPanel
        '
        Me.DataPanel.BackColor = System.Drawing.Color.White
        Me.DataPanel.Controls.Add(Me.ObservationsPanel)
        Me.DataPanel.Controls.Add(Me.RowPanel6)
        Me.DataPanel.Controls.Add(Me.RowPanel5)
        Me.DataPanel.Controls.Add(Me.RowPanel4)
        Me.DataPanel.Controls.Add(Me.RowPanel3)
        Me.DataPanel.Controls.Add(Me.RowPanel2)
        Me.DataPanel.Controls.Add(Me.RowPanel1)
        Me.DataPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataPanel.Location = New System.Drawing.Point(0, 0)
        Me.DataPanel.Name = "pnlDatos_1"
        Me.DataPanel.Size = New System.Drawing.Size(730, 441)
        Me.DataPanel.TabIndex = 0
        '
        'ObservationsPanel
        '
        Me.ObservationsPanel.AutoSize = True
        Me.ObservationsPanel.Controls.Add(Me.ObservationsBox)
        Me.ObservationsPanel.Controls.Add(Me.ObservationsLabel)
        Me.ObservationsPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ObservationsPanel.Location = New System.Drawing.Point(0, 162)
        Me.ObservationsPanel.Name = "Panel4"
        Me.ObservationsPanel.Size = New System.Drawing.Size(730, 82)
        Me.ObservationsPanel.TabIndex = 100007
        '
        'ObservationsBox
        '
        Me.ObservationsBox.Location = New System.Drawing.Point(169, 6)
        Me.ObservationsBox.Multiline = True
        Me.ObservationsBox.Name = "TextBox7"
        Me.ObservationsBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ObservationsBox.Size = New System.Drawing.Size(425, 73)
        Me.ObservationsBox.TabIndex = 0
        Me.ObservationsBox.Tag = String.Empty
        '
        'ObservationsLabel
        '
        Me.ObservationsLabel.Location = New System.Drawing.Point(3, 9)
        Me.ObservationsLabel.Name = "lblDescripcion"
        Me.ObservationsLabel.Size = New System.Drawing.Size(160, 15)
        Me.ObservationsLabel.TabIndex = 113
        Me.ObservationsLabel.Text = "Descripción de la tarea:"
        Me.ObservationsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel6
        '
        Me.RowPanel6.Controls.Add(Me.RowBox6)
        Me.RowPanel6.Controls.Add(Me.RowLabel6)
        Me.RowPanel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel6.Location = New System.Drawing.Point(0, 135)
        Me.RowPanel6.Name = "Panel5"
        Me.RowPanel6.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel6.TabIndex = 100005
        '
        'RowBox6
        '
        Me.RowBox6.Location = New System.Drawing.Point(169, 6)
        Me.RowBox6.Name = "TextBox6"
        Me.RowBox6.Size = New System.Drawing.Size(425, 20)
        Me.RowBox6.TabIndex = 0
        Me.RowBox6.Tag = String.Empty
        '
        'RowLabel6
        '
        Me.RowLabel6.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel6.Name = "Label5"
        Me.RowLabel6.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel6.TabIndex = 113
        Me.RowLabel6.Text = "Compromiso de la tarea:"
        Me.RowLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel5
        '
        Me.RowPanel5.Controls.Add(Me.RowBox5)
        Me.RowPanel5.Controls.Add(Me.RowLabel5)
        Me.RowPanel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel5.Location = New System.Drawing.Point(0, 108)
        Me.RowPanel5.Name = "Panel6"
        Me.RowPanel5.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel5.TabIndex = 100004
        '
        'RowBox5
        '
        Me.RowBox5.Location = New System.Drawing.Point(169, 6)
        Me.RowBox5.Name = "TextBox5"
        Me.RowBox5.Size = New System.Drawing.Size(425, 20)
        Me.RowBox5.TabIndex = 0
        Me.RowBox5.Tag = String.Empty
        '
        'RowLabel5
        '
        Me.RowLabel5.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel5.Name = "Label4"
        Me.RowLabel5.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel5.TabIndex = 113
        Me.RowLabel5.Text = "Celula"
        Me.RowLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel4
        '
        Me.RowPanel4.Controls.Add(Me.RowBox4)
        Me.RowPanel4.Controls.Add(Me.RowLabel4)
        Me.RowPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel4.Location = New System.Drawing.Point(0, 81)
        Me.RowPanel4.Name = "Panel2"
        Me.RowPanel4.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel4.TabIndex = 100003
        '
        'RowBox4
        '
        Me.RowBox4.Location = New System.Drawing.Point(169, 6)
        Me.RowBox4.Name = "TextBox4"
        Me.RowBox4.Size = New System.Drawing.Size(425, 20)
        Me.RowBox4.TabIndex = 0
        Me.RowBox4.Tag = String.Empty
        '
        'RowLabel4
        '
        Me.RowLabel4.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel4.Name = "Label3"
        Me.RowLabel4.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel4.TabIndex = 113
        Me.RowLabel4.Text = "Líder de la tarea:"
        Me.RowLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel3
        '
        Me.RowPanel3.Controls.Add(Me.RowBox3)
        Me.RowPanel3.Controls.Add(Me.RowLabel3)
        Me.RowPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel3.Location = New System.Drawing.Point(0, 54)
        Me.RowPanel3.Name = "Panel1"
        Me.RowPanel3.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel3.TabIndex = 100002
        '
        'RowBox3
        '
        Me.RowBox3.Location = New System.Drawing.Point(169, 6)
        Me.RowBox3.Name = "TextBox3"
        Me.RowBox3.Size = New System.Drawing.Size(425, 20)
        Me.RowBox3.TabIndex = 0
        Me.RowBox3.Tag = String.Empty
        '
        'RowLabel3
        '
        Me.RowLabel3.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel3.Name = "Label2"
        Me.RowLabel3.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel3.TabIndex = 113
        Me.RowLabel3.Text = "Fecha de Solicitud:"
        Me.RowLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel2
        '
        Me.RowPanel2.Controls.Add(Me.RowBox2)
        Me.RowPanel2.Controls.Add(Me.RowLabel2)
        Me.RowPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel2.Location = New System.Drawing.Point(0, 27)
        Me.RowPanel2.Name = "pnlTitulo"
        Me.RowPanel2.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel2.TabIndex = 100001
        '
        'RowBox2
        '
        Me.RowBox2.Location = New System.Drawing.Point(169, 6)
        Me.RowBox2.Name = "TextBox8"
        Me.RowBox2.Size = New System.Drawing.Size(425, 20)
        Me.RowBox2.TabIndex = 0
        Me.RowBox2.Tag = String.Empty
        '
        'RowLabel2
        '
        Me.RowLabel2.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel2.Name = "Label12"
        Me.RowLabel2.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel2.TabIndex = 113
        Me.RowLabel2.Text = "Solicitante:"
        Me.RowLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowPanel1
        '
        Me.RowPanel1.Controls.Add(Me.RowBox1)
        Me.RowPanel1.Controls.Add(Me.RowLabel1)
        Me.RowPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RowPanel1.Location = New System.Drawing.Point(0, 0)
        Me.RowPanel1.Name = StringDecoder.GetString(-943440158)
        Me.RowPanel1.Size = New System.Drawing.Size(730, 27)
        Me.RowPanel1.TabIndex = 100000
        '
        'RowBox1
        '
        Me.RowBox1.Location = New System.Drawing.Point(169, 6)
        Me.RowBox1.Name = "TextBox1"
        Me.RowBox1.Size = New System.Drawing.Size(425, 20)
        Me.RowBox1.TabIndex = 0
        Me.RowBox1.Tag = String.Empty
        '
        'RowLabel1
        '
        Me.RowLabel1.Location = New System.Drawing.Point(3, 9)
        Me.RowLabel1.Name = "Label1"
        Me.RowLabel1.Size = New System.Drawing.Size(160, 15)
        Me.RowLabel1.TabIndex = 113
        Me.RowLabel1.Text = "Origen:"
        Me.RowLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataEntryControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.DataPanel)
        Me.Name = "NuevoSolicitudes"
        Me.Size = New System.Drawing.Size(730, 441)
        Me.DataPanel.ResumeLayout(False)
        Me.DataPanel.PerformLayout()
        Me.ObservationsPanel.ResumeLayout(False)
        Me.ObservationsPanel.PerformLayout()
        Me.RowPanel6.ResumeLayout(False)
        Me.RowPanel6.PerformLayout()
        Me.RowPanel5.ResumeLayout(False)
        Me.RowPanel5.PerformLayout()
        Me.RowPanel4.ResumeLayout(False)
        Me.RowPanel4.PerformLayout()
        Me.RowPanel3.ResumeLayout(False)
        Me.RowPanel3.PerformLayout()
        Me.RowPanel2.ResumeLayout(False)
        Me.RowPanel2.PerformLayout()
        Me.RowPanel1.ResumeLayout(False)
        Me.RowPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents DataPanel As System.Windows.Forms.Panel
    Friend WithEvents RowPanel6 As System.Windows.Forms.Panel
    Friend WithEvents RowBox6 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel6 As System.Windows.Forms.Label
    Friend WithEvents RowPanel5 As System.Windows.Forms.Panel
    Friend WithEvents RowBox5 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel5 As System.Windows.Forms.Label
    Friend WithEvents RowPanel4 As System.Windows.Forms.Panel
    Friend WithEvents RowBox4 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel4 As System.Windows.Forms.Label
    Friend WithEvents RowPanel3 As System.Windows.Forms.Panel
    Friend WithEvents RowBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel3 As System.Windows.Forms.Label
    Friend WithEvents RowPanel2 As System.Windows.Forms.Panel
    Friend WithEvents RowBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel2 As System.Windows.Forms.Label
    Friend WithEvents RowPanel1 As System.Windows.Forms.Panel
    Friend WithEvents RowBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RowLabel1 As System.Windows.Forms.Label
    Friend WithEvents ObservationsPanel As System.Windows.Forms.Panel
    Friend WithEvents ObservationsBox As System.Windows.Forms.TextBox
    Friend WithEvents ObservationsLabel As System.Windows.Forms.Label
End Class
