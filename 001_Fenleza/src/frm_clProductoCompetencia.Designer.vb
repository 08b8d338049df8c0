<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_clProductoCompetencia
    Inherits Fenleza.frmDatos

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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.chkSistema = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbProveedor = New System.Windows.Forms.RadioButton
        Me.rbCliente = New System.Windows.Forms.RadioButton
        Me.lbProveedor = New System.Windows.Forms.Label
        Me.txtClave = New System.Windows.Forms.TextBox
        Me.lbClave = New System.Windows.Forms.Label
        Me.lbTipo = New System.Windows.Forms.Label
        Me.txtNomProducto = New System.Windows.Forms.TextBox
        Me.txtObservaciones = New System.Windows.Forms.TextBox
        Me.lbObservaciones = New System.Windows.Forms.Label
        Me.tsToolStrip = New System.Windows.Forms.ToolStrip
        Me.Panel1.SuspendLayout()
        Me.pnlContainer.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlContainer)
        Me.Panel1.Location = New System.Drawing.Point(25, 51)
        Me.Panel1.Name = StringDecoder.GetString(-943684543)
        Me.Panel1.Size = New System.Drawing.Size(651, 256)
        Me.Panel1.TabIndex = 8
        '
        'pnlContainer
        '
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.BackColor = System.Drawing.SystemColors.Window
        Me.pnlContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContainer.Controls.Add(Me.chkSistema)
        Me.pnlContainer.Controls.Add(Me.Panel3)
        Me.pnlContainer.Controls.Add(Me.lbProveedor)
        Me.pnlContainer.Controls.Add(Me.txtClave)
        Me.pnlContainer.Controls.Add(Me.lbClave)
        Me.pnlContainer.Controls.Add(Me.lbTipo)
        Me.pnlContainer.Controls.Add(Me.txtNomProducto)
        Me.pnlContainer.Controls.Add(Me.txtObservaciones)
        Me.pnlContainer.Controls.Add(Me.lbObservaciones)
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(651, 256)
        Me.pnlContainer.TabIndex = 3
        '
        'chkSistema
        '
        Me.chkSistema.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSistema.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSistema.Location = New System.Drawing.Point(169, 121)
        Me.chkSistema.Name = "chkSistema"
        Me.chkSistema.Size = New System.Drawing.Size(171, 22)
        Me.chkSistema.TabIndex = 3
        Me.chkSistema.Tag = "chkSistema"
        Me.chkSistema.Text = "chkSistema"
        Me.chkSistema.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSistema.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rbProveedor)
        Me.Panel3.Controls.Add(Me.rbCliente)
        Me.Panel3.Location = New System.Drawing.Point(169, 67)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(171, 48)
        Me.Panel3.TabIndex = 2
        Me.Panel3.Tag = "tipoProv"
        '
        'rbProveedor
        '
        Me.rbProveedor.AutoSize = True
        Me.rbProveedor.Location = New System.Drawing.Point(0, 26)
        Me.rbProveedor.Name = "rbProveedor"
        Me.rbProveedor.Size = New System.Drawing.Size(63, 17)
        Me.rbProveedor.TabIndex = 1
        Me.rbProveedor.TabStop = True
        Me.rbProveedor.Text = "rbProv"
        Me.rbProveedor.UseVisualStyleBackColor = True
        '
        'rbCliente
        '
        Me.rbCliente.AutoSize = True
        Me.rbCliente.Location = New System.Drawing.Point(0, 3)
        Me.rbCliente.Name = "rbCliente"
        Me.rbCliente.Size = New System.Drawing.Size(68, 17)
        Me.rbCliente.TabIndex = 0
        Me.rbCliente.TabStop = True
        Me.rbCliente.Text = "rbClient"
        Me.rbCliente.UseVisualStyleBackColor = True
        '
        'lbProveedor
        '
        Me.lbProveedor.Location = New System.Drawing.Point(3, 17)
        Me.lbProveedor.Name = "lbProveedor"
        Me.lbProveedor.Size = New System.Drawing.Size(160, 15)
        Me.lbProveedor.TabIndex = 119
        Me.lbProveedor.Text = "lbProveedor"
        Me.lbProveedor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(169, 149)
        Me.txtClave.Multiline = True
        Me.txtClave.Name = "txtClave"
        Me.txtClave.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtClave.Size = New System.Drawing.Size(442, 73)
        Me.txtClave.TabIndex = 4
        Me.txtClave.Tag = "txtClave"
        '
        'lbClave
        '
        Me.lbClave.Location = New System.Drawing.Point(3, 152)
        Me.lbClave.Name = "lbClave"
        Me.lbClave.Size = New System.Drawing.Size(160, 15)
        Me.lbClave.TabIndex = 115
        Me.lbClave.Text = "lbClave"
        Me.lbClave.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTipo
        '
        Me.lbTipo.Location = New System.Drawing.Point(3, 67)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(160, 15)
        Me.lbTipo.TabIndex = 115
        Me.lbTipo.Text = "lbTipo"
        Me.lbTipo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNomProducto
        '
        Me.txtNomProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomProducto.Location = New System.Drawing.Point(169, 15)
        Me.txtNomProducto.Name = "txtNomProducto"
        Me.txtNomProducto.Size = New System.Drawing.Size(291, 20)
        Me.txtNomProducto.TabIndex = 0
        Me.txtNomProducto.Tag = ""
        '
        'txtObservaciones
        '
        Me.txtObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservaciones.Location = New System.Drawing.Point(169, 41)
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(291, 20)
        Me.txtObservaciones.TabIndex = 1
        Me.txtObservaciones.Tag = "txtObserv"
        '
        'lbObservaciones
        '
        Me.lbObservaciones.Location = New System.Drawing.Point(3, 43)
        Me.lbObservaciones.Name = "lbObservaciones"
        Me.lbObservaciones.Size = New System.Drawing.Size(160, 15)
        Me.lbObservaciones.TabIndex = 0
        Me.lbObservaciones.Text = "lbObserv"
        Me.lbObservaciones.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tsToolStrip
        '
        Me.tsToolStrip.AccessibleName = ""
        Me.tsToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsToolStrip.Location = New System.Drawing.Point(0, 13)
        Me.tsToolStrip.Name = "tsToolStrip"
        Me.tsToolStrip.ShowItemToolTips = False
        Me.tsToolStrip.Size = New System.Drawing.Size(683, 25)
        Me.tsToolStrip.TabIndex = 23
        '
        'frm_clProductoCompetencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(683, 318)
        Me.Controls.Add(Me.tsToolStrip)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_clProductoCompetencia"
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.tsToolStrip, 0)
        Me.Panel1.ResumeLayout(False)
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlContainer.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents lbObservaciones As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lbClave As System.Windows.Forms.Label
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents txtNomProducto As System.Windows.Forms.TextBox
    Friend WithEvents chkSistema As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbCliente As System.Windows.Forms.RadioButton
    Friend WithEvents rbProveedor As System.Windows.Forms.RadioButton
    Friend WithEvents lbProveedor As System.Windows.Forms.Label
    Friend WithEvents tsToolStrip As System.Windows.Forms.ToolStrip
End Class
