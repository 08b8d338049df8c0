<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentacion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.ilColeccion = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlCuerpo = New System.Windows.Forms.Panel()
        Me.pnlContenedor = New System.Windows.Forms.Panel()
        Me.pnlDocumento = New System.Windows.Forms.Panel()
        Me.pctPagina = New System.Windows.Forms.PictureBox()
        Me.pnlVisorDocumento = New System.Windows.Forms.Panel()
        Me.pnlMultipagina = New System.Windows.Forms.Panel()
        Me.pnlPropiedades = New System.Windows.Forms.Panel()
        Me.pbxImagen = New System.Windows.Forms.PictureBox()
        Me.lvSecundario = New System.Windows.Forms.ListView()
        Me.pnlDetalle = New System.Windows.Forms.Panel()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombreDocumento = New System.Windows.Forms.TextBox()
        Me.tsbDoc = New System.Windows.Forms.ToolStrip()
        Me.pnlCuerpo.SuspendLayout()
        Me.pnlContenedor.SuspendLayout()
        Me.pnlDocumento.SuspendLayout()
        CType(Me.pctPagina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMultipagina.SuspendLayout()
        Me.pnlPropiedades.SuspendLayout()
        CType(Me.pbxImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetalle.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(320, 183)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 0
        Me.btnSalir.Text = "btnSalir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'ilColeccion
        '
        Me.ilColeccion.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilColeccion.ImageSize = New System.Drawing.Size(200, 200)
        Me.ilColeccion.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlCuerpo
        '
        Me.pnlCuerpo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCuerpo.Controls.Add(Me.pnlContenedor)
        Me.pnlCuerpo.Controls.Add(Me.pnlDetalle)
        Me.pnlCuerpo.Controls.Add(Me.tsbDoc)
        Me.pnlCuerpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCuerpo.Location = New System.Drawing.Point(10, 10)
        Me.pnlCuerpo.Name = "pnlCuerpo"
        Me.pnlCuerpo.Size = New System.Drawing.Size(761, 414)
        Me.pnlCuerpo.TabIndex = 0
        '
        'pnlContenedor
        '
        Me.pnlContenedor.AutoScroll = True
        Me.pnlContenedor.BackColor = System.Drawing.Color.White
        Me.pnlContenedor.Controls.Add(Me.pnlDocumento)
        Me.pnlContenedor.Controls.Add(Me.pnlVisorDocumento)
        Me.pnlContenedor.Controls.Add(Me.pnlMultipagina)
        Me.pnlContenedor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenedor.Location = New System.Drawing.Point(0, 67)
        Me.pnlContenedor.Name = "pnlContenedor"
        Me.pnlContenedor.Size = New System.Drawing.Size(759, 345)
        Me.pnlContenedor.TabIndex = 1
        '
        'pnlDocumento
        '
        Me.pnlDocumento.Controls.Add(Me.pctPagina)
        Me.pnlDocumento.Location = New System.Drawing.Point(117, 12)
        Me.pnlDocumento.Name = "pnlDocumento"
        Me.pnlDocumento.Size = New System.Drawing.Size(85, 60)
        Me.pnlDocumento.TabIndex = 2
        '
        'pctPagina
        '
        Me.pctPagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctPagina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctPagina.Location = New System.Drawing.Point(0, 0)
        Me.pctPagina.Name = "pctPagina"
        Me.pctPagina.Size = New System.Drawing.Size(85, 60)
        Me.pctPagina.TabIndex = 0
        Me.pctPagina.TabStop = False
        '
        'pnlVisorDocumento
        '
        Me.pnlVisorDocumento.Location = New System.Drawing.Point(26, 43)
        Me.pnlVisorDocumento.Name = "pnlVisorDocumento"
        Me.pnlVisorDocumento.Size = New System.Drawing.Size(85, 78)
        Me.pnlVisorDocumento.TabIndex = 2
        '
        'pnlMultipagina
        '
        Me.pnlMultipagina.AutoScroll = True
        Me.pnlMultipagina.Controls.Add(Me.pnlPropiedades)
        Me.pnlMultipagina.Controls.Add(Me.lvSecundario)
        Me.pnlMultipagina.Location = New System.Drawing.Point(233, 61)
        Me.pnlMultipagina.Name = "pnlMultipagina"
        Me.pnlMultipagina.Size = New System.Drawing.Size(416, 100)
        Me.pnlMultipagina.TabIndex = 1
        Me.pnlMultipagina.Visible = False
        '
        'pnlPropiedades
        '
        Me.pnlPropiedades.AutoScroll = True
        Me.pnlPropiedades.Controls.Add(Me.pbxImagen)
        Me.pnlPropiedades.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPropiedades.Location = New System.Drawing.Point(270, 0)
        Me.pnlPropiedades.Name = "pnlPropiedades"
        Me.pnlPropiedades.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlPropiedades.Size = New System.Drawing.Size(146, 100)
        Me.pnlPropiedades.TabIndex = 2
        '
        'pbxImagen
        '
        Me.pbxImagen.Location = New System.Drawing.Point(10, 10)
        Me.pbxImagen.Name = "pbxImagen"
        Me.pbxImagen.Size = New System.Drawing.Size(100, 50)
        Me.pbxImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxImagen.TabIndex = 0
        Me.pbxImagen.TabStop = False
        '
        'lvSecundario
        '
        Me.lvSecundario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvSecundario.Dock = System.Windows.Forms.DockStyle.Left
        Me.lvSecundario.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSecundario.HideSelection = False
        Me.lvSecundario.LargeImageList = Me.ilColeccion
        Me.lvSecundario.Location = New System.Drawing.Point(0, 0)
        Me.lvSecundario.MultiSelect = False
        Me.lvSecundario.Name = "lvSecundario"
        Me.lvSecundario.Size = New System.Drawing.Size(270, 100)
        Me.lvSecundario.TabIndex = 1
        Me.lvSecundario.UseCompatibleStateImageBehavior = False
        '
        'pnlDetalle
        '
        Me.pnlDetalle.BackColor = System.Drawing.Color.White
        Me.pnlDetalle.Controls.Add(Me.lblNombre)
        Me.pnlDetalle.Controls.Add(Me.txtNombreDocumento)
        Me.pnlDetalle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDetalle.Location = New System.Drawing.Point(0, 25)
        Me.pnlDetalle.Name = "pnlDetalle"
        Me.pnlDetalle.Size = New System.Drawing.Size(759, 42)
        Me.pnlDetalle.TabIndex = 0
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(5, 13)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(160, 15)
        Me.lblNombre.TabIndex = 121
        Me.lblNombre.Text = "lbNombre"
        Me.lblNombre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNombreDocumento
        '
        Me.txtNombreDocumento.BackColor = System.Drawing.Color.White
        Me.txtNombreDocumento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombreDocumento.Location = New System.Drawing.Point(171, 11)
        Me.txtNombreDocumento.MaxLength = 200
        Me.txtNombreDocumento.Name = "txtNombreDocumento"
        Me.txtNombreDocumento.Size = New System.Drawing.Size(291, 20)
        Me.txtNombreDocumento.TabIndex = 0
        Me.txtNombreDocumento.Tag = ""
        '
        'tsbDoc
        '
        Me.tsbDoc.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.tsbDoc.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsbDoc.Location = New System.Drawing.Point(0, 0)
        Me.tsbDoc.Name = "tsbDoc"
        Me.tsbDoc.ShowItemToolTips = False
        Me.tsbDoc.Size = New System.Drawing.Size(759, 25)
        Me.tsbDoc.TabIndex = 0
        '
        'frmDocumentacion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(781, 434)
        Me.Controls.Add(Me.pnlCuerpo)
        Me.Controls.Add(Me.btnSalir)
        Me.KeyPreview = True
        Me.Name = "frmDocumentacion"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.Text = "Documentación"
        Me.pnlCuerpo.ResumeLayout(False)
        Me.pnlCuerpo.PerformLayout()
        Me.pnlContenedor.ResumeLayout(False)
        Me.pnlDocumento.ResumeLayout(False)
        CType(Me.pctPagina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMultipagina.ResumeLayout(False)
        Me.pnlPropiedades.ResumeLayout(False)
        Me.pnlPropiedades.PerformLayout()
        CType(Me.pbxImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetalle.ResumeLayout(False)
        Me.pnlDetalle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents pnlCuerpo As System.Windows.Forms.Panel
    Friend WithEvents tsbDoc As System.Windows.Forms.ToolStrip
    Friend WithEvents ilColeccion As System.Windows.Forms.ImageList
    Friend WithEvents pnlContenedor As System.Windows.Forms.Panel
    Friend WithEvents pnlDocumento As System.Windows.Forms.Panel
    Friend WithEvents pctPagina As System.Windows.Forms.PictureBox
    Friend WithEvents pnlVisorDocumento As System.Windows.Forms.Panel
    Friend WithEvents pnlMultipagina As System.Windows.Forms.Panel
    Friend WithEvents pnlPropiedades As System.Windows.Forms.Panel
    Friend WithEvents pbxImagen As System.Windows.Forms.PictureBox
    Friend WithEvents lvSecundario As System.Windows.Forms.ListView
    Friend WithEvents pnlDetalle As System.Windows.Forms.Panel
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombreDocumento As System.Windows.Forms.TextBox
End Class
