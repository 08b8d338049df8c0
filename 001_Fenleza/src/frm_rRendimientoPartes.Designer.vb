<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_rRendimientoPartes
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelFiltros = New System.Windows.Forms.Panel()
        Me.PanelCliente = New System.Windows.Forms.Panel()
        Me.TextBoxOculto = New System.Windows.Forms.TextBox()
        Me.CustomerCodeControl = New DrataLor.ocxCodigoCliente()
        Me.PanelDireccion = New System.Windows.Forms.Panel()
        Me.RadioEtiquetaA = New System.Windows.Forms.RadioButton()
        Me.RadioDireccionNueva = New System.Windows.Forms.RadioButton()
        Me.RadioDireccionDefecto = New System.Windows.Forms.RadioButton()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.PanelOpcionesInterior = New System.Windows.Forms.Panel()
        Me.PanelTiposRendimiento = New System.Windows.Forms.Panel()
        Me.RadioEtiquetaN = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaL = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaM = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaE = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaF = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaG = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaH = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaI = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaJ = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaK = New System.Windows.Forms.RadioButton()
        Me.RadioTipoPrimero = New System.Windows.Forms.RadioButton()
        Me.LabelTituloTipo = New System.Windows.Forms.Label()
        Me.PanelGrupoSecundario = New System.Windows.Forms.Panel()
        Me.RadioEtiquetaC = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaD = New System.Windows.Forms.RadioButton()
        Me.RadioEtiquetaB = New System.Windows.Forms.RadioButton()
        Me.RadioGrupoSecundario = New System.Windows.Forms.RadioButton()
        Me.LabelTituloSecundario = New System.Windows.Forms.Label()
        Me.PanelResultados = New System.Windows.Forms.Panel()
        Me.TabControlPrincipal = New System.Windows.Forms.TabControl()
        Me.TabPageDatos = New System.Windows.Forms.TabPage()
        Me.GridResultados = New System.Windows.Forms.DataGridView()
        Me.Buscador = New DrataLor.ocxBuscar()
        Me.ComandosPrincipales = New DrataLor.ocxComandos()
        Me.ComandosSecundarios = New DrataLor.ocxComandos()
        Me.ToolStripBarra = New System.Windows.Forms.ToolStrip()
        Me.PanelVisor = New System.Windows.Forms.Panel()
        Me.SelectorFechas = New DrataLor.ocxSeleccionFecha()
        Me.PanelFiltros.SuspendLayout()
        Me.PanelCliente.SuspendLayout()
        Me.PanelDireccion.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        Me.PanelOpcionesInterior.SuspendLayout()
        Me.PanelTiposRendimiento.SuspendLayout()
        Me.PanelGrupoSecundario.SuspendLayout()
        Me.PanelResultados.SuspendLayout()
        Me.TabControlPrincipal.SuspendLayout()
        Me.TabPageDatos.SuspendLayout()
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelVisor.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFiltros
        '
        Me.PanelFiltros.Controls.Add(Me.PanelCliente)
        Me.PanelFiltros.Location = New System.Drawing.Point(12, 300)
        Me.PanelFiltros.Name = StringDecoder.GetString(-943585474)
        Me.PanelFiltros.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelFiltros.Size = New System.Drawing.Size(347, 129)
        Me.PanelFiltros.TabIndex = 41
        '
        'PanelCliente
        '
        Me.PanelCliente.AutoSize = True
        Me.PanelCliente.BackColor = System.Drawing.Color.White
        Me.PanelCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCliente.Controls.Add(Me.TextBoxOculto)
        Me.PanelCliente.Controls.Add(Me.CustomerCodeControl)
        Me.PanelCliente.Controls.Add(Me.PanelDireccion)
        Me.PanelCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCliente.Location = New System.Drawing.Point(3, 3)
        Me.PanelCliente.Name = StringDecoder.GetString(-943585455)
        Me.PanelCliente.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelCliente.Size = New System.Drawing.Size(341, 123)
        Me.PanelCliente.TabIndex = 3
        '
        'TextBoxOculto
        '
        Me.TextBoxOculto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxOculto.Location = New System.Drawing.Point(5, 92)
        Me.TextBoxOculto.Name = StringDecoder.GetString(-943524407)
        Me.TextBoxOculto.Size = New System.Drawing.Size(329, 20)
        Me.TextBoxOculto.TabIndex = 2
        Me.TextBoxOculto.Visible = False
        '
        'CustomerCodeControl
        '
        Me.CustomerCodeControl.AutoScroll = True
        Me.CustomerCodeControl.BackColor = System.Drawing.SystemColors.Window
        Me.CustomerCodeControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.CustomerCodeControl.IndiceCliente = CType(0, Long)
        Me.CustomerCodeControl.IndiceDireccion = CType(0, Long)
        Me.CustomerCodeControl.Location = New System.Drawing.Point(5, 66)
        Me.CustomerCodeControl.Name = StringDecoder.GetString(-943654538)
        Me.CustomerCodeControl.Size = New System.Drawing.Size(620, 20)
        Me.CustomerCodeControl.TabIndex = 1
        '
        'PanelDireccion
        '
        Me.PanelDireccion.AutoSize = True
        Me.PanelDireccion.Controls.Add(Me.RadioEtiquetaA)
        Me.PanelDireccion.Controls.Add(Me.RadioDireccionNueva)
        Me.PanelDireccion.Controls.Add(Me.RadioDireccionDefecto)
        Me.PanelDireccion.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDireccion.Location = New System.Drawing.Point(5, 5)
        Me.PanelDireccion.Name = StringDecoder.GetString(-943585416)
        Me.PanelDireccion.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelDireccion.Size = New System.Drawing.Size(329, 61)
        Me.PanelDireccion.TabIndex = 0
        Me.PanelDireccion.Tag = StringDecoder.GetString(-943585393)
        '
        'RadioEtiquetaA
        '
        Me.RadioEtiquetaA.AutoSize = True
        Me.RadioEtiquetaA.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaA.Location = New System.Drawing.Point(0, 34)
        Me.RadioEtiquetaA.Name = StringDecoder.GetString(-943524388)
        Me.RadioEtiquetaA.Size = New System.Drawing.Size(329, 17)
        Me.RadioEtiquetaA.TabIndex = 3
        Me.RadioEtiquetaA.TabStop = True
        Me.RadioEtiquetaA.Tag = StringDecoder.GetString(-943598433)
        Me.RadioEtiquetaA.Text = StringDecoder.GetString(-943679639)
        Me.RadioEtiquetaA.UseVisualStyleBackColor = True
        Me.RadioEtiquetaA.Visible = False
        '
        'RadioDireccionNueva
        '
        Me.RadioDireccionNueva.AutoSize = True
        Me.RadioDireccionNueva.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDireccionNueva.Location = New System.Drawing.Point(0, 17)
        Me.RadioDireccionNueva.Name = StringDecoder.GetString(-943585385)
        Me.RadioDireccionNueva.Size = New System.Drawing.Size(329, 17)
        Me.RadioDireccionNueva.TabIndex = 1
        Me.RadioDireccionNueva.TabStop = True
        Me.RadioDireccionNueva.Tag = StringDecoder.GetString(-943598407)
        Me.RadioDireccionNueva.Text = StringDecoder.GetString(-943585358)
        Me.RadioDireccionNueva.UseVisualStyleBackColor = True
        '
        'RadioDireccionDefecto
        '
        Me.RadioDireccionDefecto.AutoSize = True
        Me.RadioDireccionDefecto.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioDireccionDefecto.Location = New System.Drawing.Point(0, 0)
        Me.RadioDireccionDefecto.Name = StringDecoder.GetString(-943585328)
        Me.RadioDireccionDefecto.Size = New System.Drawing.Size(329, 17)
        Me.RadioDireccionDefecto.TabIndex = 0
        Me.RadioDireccionDefecto.TabStop = True
        Me.RadioDireccionDefecto.Tag = StringDecoder.GetString(-943702969)
        Me.RadioDireccionDefecto.Text = StringDecoder.GetString(-943598359)
        Me.RadioDireccionDefecto.UseVisualStyleBackColor = True
        '
        'PanelOpciones
        '
        Me.PanelOpciones.Controls.Add(Me.PanelOpcionesInterior)
        Me.PanelOpciones.Location = New System.Drawing.Point(458, 62)
        Me.PanelOpciones.Name = StringDecoder.GetString(-943598537)
        Me.PanelOpciones.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelOpciones.Size = New System.Drawing.Size(260, 300)
        Me.PanelOpciones.TabIndex = 40
        '
        'PanelOpcionesInterior
        '
        Me.PanelOpcionesInterior.AutoScroll = True
        Me.PanelOpcionesInterior.BackColor = System.Drawing.Color.White
        Me.PanelOpcionesInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOpcionesInterior.Controls.Add(Me.PanelTiposRendimiento)
        Me.PanelOpcionesInterior.Controls.Add(Me.PanelGrupoSecundario)
        Me.PanelOpcionesInterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOpcionesInterior.Location = New System.Drawing.Point(3, 3)
        Me.PanelOpcionesInterior.Name = StringDecoder.GetString(-943598497)
        Me.PanelOpcionesInterior.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelOpcionesInterior.Size = New System.Drawing.Size(254, 294)
        Me.PanelOpcionesInterior.TabIndex = 3
        '
        'PanelTiposRendimiento
        '
        Me.PanelTiposRendimiento.AutoSize = True
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaN)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaL)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaM)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaE)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaF)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaG)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaH)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaI)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaJ)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioEtiquetaK)
        Me.PanelTiposRendimiento.Controls.Add(Me.RadioTipoPrimero)
        Me.PanelTiposRendimiento.Controls.Add(Me.LabelTituloTipo)
        Me.PanelTiposRendimiento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTiposRendimiento.Location = New System.Drawing.Point(5, 99)
        Me.PanelTiposRendimiento.Name = StringDecoder.GetString(-943585281)
        Me.PanelTiposRendimiento.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelTiposRendimiento.Size = New System.Drawing.Size(225, 213)
        Me.PanelTiposRendimiento.TabIndex = 11
        Me.PanelTiposRendimiento.Tag = StringDecoder.GetString(-943585778)
        '
        'RadioEtiquetaN
        '
        Me.RadioEtiquetaN.AccessibleDescription = ""
        Me.RadioEtiquetaN.AutoSize = True
        Me.RadioEtiquetaN.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaN.Location = New System.Drawing.Point(0, 186)
        Me.RadioEtiquetaN.Name = StringDecoder.GetString(-943576880)
        Me.RadioEtiquetaN.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaN.TabIndex = 11
        Me.RadioEtiquetaN.TabStop = True
        Me.RadioEtiquetaN.Tag = StringDecoder.GetString(-943576860)
        Me.RadioEtiquetaN.Text = StringDecoder.GetString(-943652459)
        Me.RadioEtiquetaN.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaL
        '
        Me.RadioEtiquetaL.AutoSize = True
        Me.RadioEtiquetaL.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaL.Location = New System.Drawing.Point(0, 169)
        Me.RadioEtiquetaL.Name = StringDecoder.GetString(-943579128)
        Me.RadioEtiquetaL.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaL.TabIndex = 9
        Me.RadioEtiquetaL.TabStop = True
        Me.RadioEtiquetaL.Tag = StringDecoder.GetString(-943598370)
        Me.RadioEtiquetaL.Text = StringDecoder.GetString(-943679639)
        Me.RadioEtiquetaL.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaM
        '
        Me.RadioEtiquetaM.AutoSize = True
        Me.RadioEtiquetaM.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaM.Location = New System.Drawing.Point(0, 152)
        Me.RadioEtiquetaM.Name = StringDecoder.GetString(-943585735)
        Me.RadioEtiquetaM.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaM.TabIndex = 8
        Me.RadioEtiquetaM.TabStop = True
        Me.RadioEtiquetaM.Tag = StringDecoder.GetString(-943585718)
        Me.RadioEtiquetaM.Text = StringDecoder.GetString(-943692250)
        Me.RadioEtiquetaM.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaE
        '
        Me.RadioEtiquetaE.AutoSize = True
        Me.RadioEtiquetaE.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaE.Location = New System.Drawing.Point(0, 135)
        Me.RadioEtiquetaE.Name = StringDecoder.GetString(-943585764)
        Me.RadioEtiquetaE.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaE.TabIndex = 7
        Me.RadioEtiquetaE.TabStop = True
        Me.RadioEtiquetaE.Tag = StringDecoder.GetString(-943585759)
        Me.RadioEtiquetaE.Text = StringDecoder.GetString(-943655407)
        Me.RadioEtiquetaE.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaF
        '
        Me.RadioEtiquetaF.AutoSize = True
        Me.RadioEtiquetaF.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaF.Location = New System.Drawing.Point(0, 118)
        Me.RadioEtiquetaF.Name = StringDecoder.GetString(-943585683)
        Me.RadioEtiquetaF.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaF.TabIndex = 6
        Me.RadioEtiquetaF.TabStop = True
        Me.RadioEtiquetaF.Tag = StringDecoder.GetString(-943598433)
        Me.RadioEtiquetaF.Text = StringDecoder.GetString(-943706139)
        Me.RadioEtiquetaF.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaG
        '
        Me.RadioEtiquetaG.AutoSize = True
        Me.RadioEtiquetaG.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaG.Location = New System.Drawing.Point(0, 101)
        Me.RadioEtiquetaG.Name = StringDecoder.GetString(-943585666)
        Me.RadioEtiquetaG.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaG.TabIndex = 5
        Me.RadioEtiquetaG.TabStop = True
        Me.RadioEtiquetaG.Tag = StringDecoder.GetString(-943585661)
        Me.RadioEtiquetaG.Text = StringDecoder.GetString(-943585571)
        Me.RadioEtiquetaG.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaH
        '
        Me.RadioEtiquetaH.AutoSize = True
        Me.RadioEtiquetaH.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaH.Location = New System.Drawing.Point(0, 84)
        Me.RadioEtiquetaH.Name = StringDecoder.GetString(-943585637)
        Me.RadioEtiquetaH.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaH.TabIndex = 4
        Me.RadioEtiquetaH.TabStop = True
        Me.RadioEtiquetaH.Tag = StringDecoder.GetString(-943624215)
        Me.RadioEtiquetaH.Text = StringDecoder.GetString(-943655702)
        Me.RadioEtiquetaH.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaI
        '
        Me.RadioEtiquetaI.AutoSize = True
        Me.RadioEtiquetaI.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaI.Location = New System.Drawing.Point(0, 67)
        Me.RadioEtiquetaI.Name = StringDecoder.GetString(-943585616)
        Me.RadioEtiquetaI.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaI.TabIndex = 3
        Me.RadioEtiquetaI.TabStop = True
        Me.RadioEtiquetaI.Tag = StringDecoder.GetString(-943585595)
        Me.RadioEtiquetaI.Text = StringDecoder.GetString(-943635802)
        Me.RadioEtiquetaI.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaJ
        '
        Me.RadioEtiquetaJ.AutoSize = True
        Me.RadioEtiquetaJ.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaJ.Location = New System.Drawing.Point(0, 50)
        Me.RadioEtiquetaJ.Name = StringDecoder.GetString(-943585577)
        Me.RadioEtiquetaJ.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaJ.TabIndex = 2
        Me.RadioEtiquetaJ.TabStop = True
        Me.RadioEtiquetaJ.Tag = StringDecoder.GetString(-943598475)
        Me.RadioEtiquetaJ.Text = StringDecoder.GetString(-943639282)
        Me.RadioEtiquetaJ.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaK
        '
        Me.RadioEtiquetaK.AutoSize = True
        Me.RadioEtiquetaK.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaK.Location = New System.Drawing.Point(0, 33)
        Me.RadioEtiquetaK.Name = StringDecoder.GetString(-943585544)
        Me.RadioEtiquetaK.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaK.TabIndex = 1
        Me.RadioEtiquetaK.TabStop = True
        Me.RadioEtiquetaK.Tag = StringDecoder.GetString(-943598407)
        Me.RadioEtiquetaK.Text = StringDecoder.GetString(-943576833)
        Me.RadioEtiquetaK.UseVisualStyleBackColor = True
        '
        'RadioTipoPrimero
        '
        Me.RadioTipoPrimero.AutoSize = True
        Me.RadioTipoPrimero.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioTipoPrimero.Location = New System.Drawing.Point(0, 16)
        Me.RadioTipoPrimero.Name = StringDecoder.GetString(-943587056)
        Me.RadioTipoPrimero.Size = New System.Drawing.Size(225, 17)
        Me.RadioTipoPrimero.TabIndex = 0
        Me.RadioTipoPrimero.TabStop = True
        Me.RadioTipoPrimero.Tag = StringDecoder.GetString(-943702969)
        Me.RadioTipoPrimero.Text = StringDecoder.GetString(-943587035)
        Me.RadioTipoPrimero.UseVisualStyleBackColor = True
        '
        'LabelTituloTipo
        '
        Me.LabelTituloTipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTituloTipo.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTituloTipo.Location = New System.Drawing.Point(0, 0)
        Me.LabelTituloTipo.Name = StringDecoder.GetString(-943667754)
        Me.LabelTituloTipo.Size = New System.Drawing.Size(225, 16)
        Me.LabelTituloTipo.TabIndex = 10
        Me.LabelTituloTipo.Text = StringDecoder.GetString(-943586999)
        '
        'PanelGrupoSecundario
        '
        Me.PanelGrupoSecundario.AutoSize = True
        Me.PanelGrupoSecundario.Controls.Add(Me.RadioEtiquetaC)
        Me.PanelGrupoSecundario.Controls.Add(Me.RadioEtiquetaD)
        Me.PanelGrupoSecundario.Controls.Add(Me.RadioEtiquetaB)
        Me.PanelGrupoSecundario.Controls.Add(Me.RadioGrupoSecundario)
        Me.PanelGrupoSecundario.Controls.Add(Me.LabelTituloSecundario)
        Me.PanelGrupoSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGrupoSecundario.Location = New System.Drawing.Point(5, 5)
        Me.PanelGrupoSecundario.Name = StringDecoder.GetString(-943598491)
        Me.PanelGrupoSecundario.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelGrupoSecundario.Size = New System.Drawing.Size(225, 94)
        Me.PanelGrupoSecundario.TabIndex = 1
        Me.PanelGrupoSecundario.Tag = StringDecoder.GetString(-943587267)
        '
        'RadioEtiquetaC
        '
        Me.RadioEtiquetaC.AutoSize = True
        Me.RadioEtiquetaC.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaC.Location = New System.Drawing.Point(0, 67)
        Me.RadioEtiquetaC.Name = StringDecoder.GetString(-943613411)
        Me.RadioEtiquetaC.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaC.TabIndex = 12
        Me.RadioEtiquetaC.TabStop = True
        Me.RadioEtiquetaC.Tag = StringDecoder.GetString(-943598475)
        Me.RadioEtiquetaC.Text = StringDecoder.GetString(-943524357)
        Me.RadioEtiquetaC.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaD
        '
        Me.RadioEtiquetaD.AutoSize = True
        Me.RadioEtiquetaD.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaD.Location = New System.Drawing.Point(0, 50)
        Me.RadioEtiquetaD.Name = StringDecoder.GetString(-943612274)
        Me.RadioEtiquetaD.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaD.TabIndex = 13
        Me.RadioEtiquetaD.TabStop = True
        Me.RadioEtiquetaD.Tag = StringDecoder.GetString(-943598433)
        Me.RadioEtiquetaD.Text = StringDecoder.GetString(-943524864)
        Me.RadioEtiquetaD.UseVisualStyleBackColor = True
        '
        'RadioEtiquetaB
        '
        Me.RadioEtiquetaB.AutoSize = True
        Me.RadioEtiquetaB.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioEtiquetaB.Location = New System.Drawing.Point(0, 33)
        Me.RadioEtiquetaB.Name = StringDecoder.GetString(-943613619)
        Me.RadioEtiquetaB.Size = New System.Drawing.Size(225, 17)
        Me.RadioEtiquetaB.TabIndex = 11
        Me.RadioEtiquetaB.TabStop = True
        Me.RadioEtiquetaB.Tag = StringDecoder.GetString(-943598407)
        Me.RadioEtiquetaB.Text = StringDecoder.GetString(-943524833)
        Me.RadioEtiquetaB.UseVisualStyleBackColor = True
        '
        'RadioGrupoSecundario
        '
        Me.RadioGrupoSecundario.AutoSize = True
        Me.RadioGrupoSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioGrupoSecundario.Location = New System.Drawing.Point(0, 16)
        Me.RadioGrupoSecundario.Name = StringDecoder.GetString(-943613656)
        Me.RadioGrupoSecundario.Size = New System.Drawing.Size(225, 17)
        Me.RadioGrupoSecundario.TabIndex = 0
        Me.RadioGrupoSecundario.TabStop = True
        Me.RadioGrupoSecundario.Tag = StringDecoder.GetString(-943702969)
        Me.RadioGrupoSecundario.Text = StringDecoder.GetString(-943524825)
        Me.RadioGrupoSecundario.UseVisualStyleBackColor = True
        '
        'LabelTituloSecundario
        '
        Me.LabelTituloSecundario.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTituloSecundario.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTituloSecundario.Location = New System.Drawing.Point(0, 0)
        Me.LabelTituloSecundario.Name = StringDecoder.GetString(-943676299)
        Me.LabelTituloSecundario.Size = New System.Drawing.Size(225, 16)
        Me.LabelTituloSecundario.TabIndex = 10
        Me.LabelTituloSecundario.Text = StringDecoder.GetString(-943598366)
        '
        'PanelResultados
        '
        Me.PanelResultados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelResultados.Controls.Add(Me.TabControlPrincipal)
        Me.PanelResultados.Controls.Add(Me.Buscador)
        Me.PanelResultados.Controls.Add(Me.ComandosPrincipales)
        Me.PanelResultados.Controls.Add(Me.ComandosSecundarios)
        Me.PanelResultados.Controls.Add(Me.ToolStripBarra)
        Me.PanelResultados.Location = New System.Drawing.Point(33, 98)
        Me.PanelResultados.Name = StringDecoder.GetString(-943684543)
        Me.PanelResultados.Size = New System.Drawing.Size(364, 255)
        Me.PanelResultados.TabIndex = 38
        '
        'TabControlPrincipal
        '
        Me.TabControlPrincipal.Controls.Add(Me.TabPageDatos)
        Me.TabControlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPrincipal.Location = New System.Drawing.Point(0, 130)
        Me.TabControlPrincipal.Name = StringDecoder.GetString(-943586072)
        Me.TabControlPrincipal.SelectedIndex = 0
        Me.TabControlPrincipal.Size = New System.Drawing.Size(362, 123)
        Me.TabControlPrincipal.TabIndex = 20
        '
        'TabPageDatos
        '
        Me.TabPageDatos.Controls.Add(Me.GridResultados)
        Me.TabPageDatos.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDatos.Name = StringDecoder.GetString(-943586056)
        Me.TabPageDatos.Size = New System.Drawing.Size(354, 97)
        Me.TabPageDatos.TabIndex = 1
        Me.TabPageDatos.Text = StringDecoder.GetString(-943585536)
        Me.TabPageDatos.UseVisualStyleBackColor = True
        '
        'GridResultados
        '
        Me.GridResultados.AllowUserToAddRows = False
        Me.GridResultados.AllowUserToDeleteRows = False
        Me.GridResultados.AllowUserToResizeRows = False
        Me.GridResultados.BackgroundColor = System.Drawing.Color.White
        Me.GridResultados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridResultados.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.[SingleVertical]
        Me.GridResultados.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.GetString(-943681790), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridResultados.ColumnHeadersHeight = 33
        Me.GridResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GridResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridResultados.EnableHeadersVisualStyles = False
        Me.GridResultados.Location = New System.Drawing.Point(0, 0)
        Me.GridResultados.Margin = New System.Windows.Forms.Padding(10)
        Me.GridResultados.Name = StringDecoder.GetString(-943585506)
        Me.GridResultados.RowHeadersVisible = False
        Me.GridResultados.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.GetString(-943671913), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridResultados.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridResultados.RowTemplate.Height = 18
        Me.GridResultados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridResultados.ShowCellToolTips = False
        Me.GridResultados.ShowEditingIcon = False
        Me.GridResultados.Size = New System.Drawing.Size(354, 97)
        Me.GridResultados.TabIndex = 0
        Me.GridResultados.Tag = StringDecoder.GetString(-943711661)
        '
        'Buscador
        '
        Me.Buscador.BackColor = System.Drawing.Color.White
        Me.Buscador.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buscador.Location = New System.Drawing.Point(0, 95)
        Me.Buscador.Name = StringDecoder.GetString(-943671880)
        Me.Buscador.Size = New System.Drawing.Size(362, 35)
        Me.Buscador.TabIndex = 22
        Me.Buscador.TabStop = False
        '
        'ComandosPrincipales
        '
        Me.ComandosPrincipales.BackColor = System.Drawing.Color.White
        Me.ComandosPrincipales.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosPrincipales.Location = New System.Drawing.Point(0, 60)
        Me.ComandosPrincipales.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosPrincipales.Name = StringDecoder.GetString(-943572832)
        Me.ComandosPrincipales.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosPrincipales.Size = New System.Drawing.Size(362, 35)
        Me.ComandosPrincipales.TabIndex = 21
        Me.ComandosPrincipales.TabStop = False
        '
        'ComandosSecundarios
        '
        Me.ComandosSecundarios.BackColor = System.Drawing.Color.White
        Me.ComandosSecundarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComandosSecundarios.Location = New System.Drawing.Point(0, 25)
        Me.ComandosSecundarios.MaximumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.MinimumSize = New System.Drawing.Size(0, 35)
        Me.ComandosSecundarios.Name = StringDecoder.GetString(-943585490)
        Me.ComandosSecundarios.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.ComandosSecundarios.Size = New System.Drawing.Size(362, 35)
        Me.ComandosSecundarios.TabIndex = 1
        Me.ComandosSecundarios.TabStop = False
        '
        'ToolStripBarra
        '
        Me.ToolStripBarra.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.ToolStripBarra.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripBarra.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripBarra.Name = StringDecoder.GetString(-943681590)
        Me.ToolStripBarra.ShowItemToolTips = False
        Me.ToolStripBarra.Size = New System.Drawing.Size(362, 25)
        Me.ToolStripBarra.TabIndex = 19
        '
        'PanelVisor
        '
        Me.PanelVisor.Controls.Add(Me.SelectorFechas)
        Me.PanelVisor.Location = New System.Drawing.Point(749, 29)
        Me.PanelVisor.Name = StringDecoder.GetString(-943587211)
        Me.PanelVisor.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelVisor.Size = New System.Drawing.Size(245, 243)
        Me.PanelVisor.TabIndex = 39
        Me.PanelVisor.Visible = False
        '
        'SelectorFechas
        '
        Me.SelectorFechas.AutoSize = True
        Me.SelectorFechas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectorFechas.FechaIni = New Date(2012, 11, 28, 16, 0, 1, 497)
        Me.SelectorFechas.Location = New System.Drawing.Point(3, 3)
        Me.SelectorFechas.Name = StringDecoder.GetString(-943587173)
        Me.SelectorFechas.Size = New System.Drawing.Size(239, 237)
        Me.SelectorFechas.TabIndex = 0
        Me.SelectorFechas.TipoFecha = CType(0, Byte)
        '
        'frm_rRendimientoPartes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(798, 465)
        Me.Controls.Add(Me.PanelFiltros)
        Me.Controls.Add(Me.PanelOpciones)
        Me.Controls.Add(Me.PanelResultados)
        Me.Controls.Add(Me.PanelVisor)
        Me.Name = StringDecoder.GetString(-943524785)
        Me.Controls.SetChildIndex(Me.accBoton, 0)
        Me.Controls.SetChildIndex(Me.PanelVisor, 0)
        Me.Controls.SetChildIndex(Me.PanelResultados, 0)
        Me.Controls.SetChildIndex(Me.PanelOpciones, 0)
        Me.Controls.SetChildIndex(Me.PanelFiltros, 0)
        Me.PanelFiltros.ResumeLayout(False)
        Me.PanelFiltros.PerformLayout()
        Me.PanelCliente.ResumeLayout(False)
        Me.PanelCliente.PerformLayout()
        Me.PanelDireccion.ResumeLayout(False)
        Me.PanelDireccion.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        Me.PanelOpcionesInterior.ResumeLayout(False)
        Me.PanelOpcionesInterior.PerformLayout()
        Me.PanelTiposRendimiento.ResumeLayout(False)
        Me.PanelTiposRendimiento.PerformLayout()
        Me.PanelGrupoSecundario.ResumeLayout(False)
        Me.PanelGrupoSecundario.PerformLayout()
        Me.PanelResultados.ResumeLayout(False)
        Me.PanelResultados.PerformLayout()
        Me.TabControlPrincipal.ResumeLayout(False)
        Me.TabPageDatos.ResumeLayout(False)
        CType(Me.GridResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelVisor.ResumeLayout(False)
        Me.PanelVisor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFiltros As System.Windows.Forms.Panel
    Friend WithEvents PanelCliente As System.Windows.Forms.Panel
    Friend WithEvents CustomerCodeControl As DrataLor.ocxCodigoCliente
    Friend WithEvents PanelDireccion As System.Windows.Forms.Panel
    Friend WithEvents RadioDireccionNueva As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDireccionDefecto As System.Windows.Forms.RadioButton
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents PanelOpcionesInterior As System.Windows.Forms.Panel
    Friend WithEvents PanelTiposRendimiento As System.Windows.Forms.Panel
    Friend WithEvents RadioTipoPrimero As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTituloTipo As System.Windows.Forms.Label
    Friend WithEvents PanelGrupoSecundario As System.Windows.Forms.Panel
    Friend WithEvents RadioGrupoSecundario As System.Windows.Forms.RadioButton
    Friend WithEvents LabelTituloSecundario As System.Windows.Forms.Label
    Friend WithEvents PanelResultados As System.Windows.Forms.Panel
    Friend WithEvents TabControlPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDatos As System.Windows.Forms.TabPage
    Friend WithEvents GridResultados As System.Windows.Forms.DataGridView
    Friend WithEvents ComandosPrincipales As DrataLor.ocxComandos
    Friend WithEvents ComandosSecundarios As DrataLor.ocxComandos
    Friend WithEvents ToolStripBarra As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelVisor As System.Windows.Forms.Panel
    Friend WithEvents SelectorFechas As DrataLor.ocxSeleccionFecha
    Friend WithEvents RadioEtiquetaA As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxOculto As System.Windows.Forms.TextBox
    Friend WithEvents RadioEtiquetaB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaD As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaE As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaF As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaG As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaH As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaI As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaJ As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaK As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaL As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEtiquetaM As System.Windows.Forms.RadioButton
    Friend WithEvents Buscador As DrataLor.ocxBuscar
    Friend WithEvents RadioEtiquetaN As System.Windows.Forms.RadioButton
End Class
