<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rDescargarCFD
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.DatedFolderCheckBox = New System.Windows.Forms.CheckBox
        Me.DownloadButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.lblEtiDestino = New System.Windows.Forms.Label
        Me.IncludeFirstFileCheckBox = New System.Windows.Forms.CheckBox
        Me.IncludeSecondFileCheckBox = New System.Windows.Forms.CheckBox
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.IncludeSecondFileCheckBox)
        Me.MainPanel.Controls.Add(Me.IncludeFirstFileCheckBox)
        Me.MainPanel.Controls.Add(Me.DatedFolderCheckBox)
        Me.MainPanel.Controls.Add(Me.DownloadButton)
        Me.MainPanel.Controls.Add(Me.CancelButton)
        Me.MainPanel.Controls.Add(Me.BrowseButton)
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Controls.Add(Me.lblEtiDestino)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(10, 10)
        Me.MainPanel.Name = "Pnl_opciones"
        Me.MainPanel.Size = New System.Drawing.Size(440, 171)
        Me.MainPanel.TabIndex = 0
        '
        'DatedFolderCheckBox
        '
        Me.DatedFolderCheckBox.AutoSize = True
        Me.DatedFolderCheckBox.Location = New System.Drawing.Point(128, 54)
        Me.DatedFolderCheckBox.Name = "rbo_iCFDPDF"
        Me.DatedFolderCheckBox.Size = New System.Drawing.Size(220, 17)
        Me.DatedFolderCheckBox.TabIndex = 1
        Me.DatedFolderCheckBox.Text = "CFDs PDF"
        Me.DatedFolderCheckBox.UseVisualStyleBackColor = True
        '
        'DownloadButton
        '
        Me.DownloadButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DownloadButton.Location = New System.Drawing.Point(128, 133)
        Me.DownloadButton.Name = "btn_iGuardar"
        Me.DownloadButton.Size = New System.Drawing.Size(110, 23)
        Me.DownloadButton.TabIndex = 4
        Me.DownloadButton.Text = "2. &Guardar"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelButton.Location = New System.Drawing.Point(244, 133)
        Me.CancelButton.Name = "btn_iListar"
        Me.CancelButton.Size = New System.Drawing.Size(110, 23)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "1. &Listar"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BrowseButton.Location = New System.Drawing.Point(128, 25)
        Me.BrowseButton.Name = "btn_iCarpetaDestino"
        Me.BrowseButton.Size = New System.Drawing.Size(149, 23)
        Me.BrowseButton.TabIndex = 0
        Me.BrowseButton.Text = "Cambiar &Destino..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(125, 9)
        Me.TitleLabel.Name = "lblDestino"
        Me.TitleLabel.Size = New System.Drawing.Size(34, 13)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Label"
        '
        'lblEtiDestino
        '
        Me.lblEtiDestino.Location = New System.Drawing.Point(-31, 9)
        Me.lblEtiDestino.Name = "lblEtiDestino"
        Me.lblEtiDestino.Size = New System.Drawing.Size(150, 15)
        Me.lblEtiDestino.TabIndex = 0
        Me.lblEtiDestino.Text = "Carpeta Destino:"
        Me.lblEtiDestino.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'IncludeFirstFileCheckBox
        '
        Me.IncludeFirstFileCheckBox.AutoSize = True
        Me.IncludeFirstFileCheckBox.Location = New System.Drawing.Point(128, 77)
        Me.IncludeFirstFileCheckBox.Name = "rbo_iTxtsAncoForTipoCliente"
        Me.IncludeFirstFileCheckBox.Size = New System.Drawing.Size(75, 17)
        Me.IncludeFirstFileCheckBox.TabIndex = 2
        Me.IncludeFirstFileCheckBox.Text = "a) Bajar Archivos de TipoCliente (CLIENTE_A)"
        Me.IncludeFirstFileCheckBox.UseVisualStyleBackColor = True
        '
        'IncludeSecondFileCheckBox
        '
        Me.IncludeSecondFileCheckBox.AutoSize = True
        Me.IncludeSecondFileCheckBox.Location = New System.Drawing.Point(128, 100)
        Me.IncludeSecondFileCheckBox.Name = "rbo_iTxtsAncoForAddendaTarjeta"
        Me.IncludeSecondFileCheckBox.Size = New System.Drawing.Size(77, 17)
        Me.IncludeSecondFileCheckBox.TabIndex = 3
        Me.IncludeSecondFileCheckBox.Text = "b) Bajar Archivos de AddendaTarjeta (CLIENTE_B)"
        Me.IncludeSecondFileCheckBox.UseVisualStyleBackColor = True
        '
        'frm_rDescargarCFD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(460, 191)
        Me.Controls.Add(Me.MainPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_rDescargarCFD"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents lblEtiDestino As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DatedFolderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents IncludeSecondFileCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IncludeFirstFileCheckBox As System.Windows.Forms.CheckBox
End Class
