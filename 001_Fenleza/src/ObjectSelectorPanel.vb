' A Windows Forms user control that shows a row or column of clickable object items, each built as
' a panel with an icon, a caption and a bold description, and raises ItemSelected with the item's
' name and type when any part of it is clicked. ApplyColors must run first: it sets the layout
' mode and colors read later by NuevoObjeto and the hover code, and it sets the flag that the item
' properties check before touching any control. Per-item data lives in the Tag of each child
' control, and every child is named with a prefix plus the item name, so handlers recover the item
' by stripping the prefix.
Imports System.Collections.Generic
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class ObjectSelectorPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Layout mode read when each item is created: 1 docks items left to right at a fixed width,
    ''' any other value stacks them top to bottom.
    ''' </summary>
    Private mvarModo As Byte = 1
    Private mvarColorDeFuente As Color = Color.Black
    Private mvarColorDeFondo As Color = Color.Transparent
    Private mvarColorDeFondoSeleccionado As Color
    Private mvarColorDeFuenteSeleccionado As Color
    ''' <summary>
    ''' Stays False until ApplyColors runs; until then the item properties return 0 or False and
    ''' their setters do nothing.
    ''' </summary>
    Private mvarInicioOK As Boolean = False

    Public Sub New()

        ' Referencia:
        '   http://msdn.microsoft.com/en-us/library/system.windows.forms.controlstyles.aspx
        SetStyle(ControlStyles.UserPaint Or _
                 ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.DoubleBuffer, True)
        ' UpdateStyles applies the double-buffered user-paint styles just set, so the control
        ' repaints without flicker.
        UpdateStyles()

        ' Esta llamada es exigida por el Diseñador.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Nombre is the item panel's name with any child prefix removed, and tipo is read back from
    ''' that panel's Tag.
    ''' </summary>
    Public Delegate Sub ItemSelectedHandler(ByVal Nombre As String, ByVal tipo As DrataLor.Estructuras.dcTipoObjeto)

    Public Event ItemSelected As ItemSelectedHandler

#Region "METODO PARA EL ESTABLECIMIENTO DE LOS PARAMETROS VISUALES"
    ''' <summary>
    ''' Call this before adding items, because mvarModo is read only at item creation, so changing
    ''' the mode later does not re-lay out existing items.
    ''' </summary>
    Public Sub ApplyColors(ByVal Modo As Byte, ByVal ColorDeFondo As Color, ByVal ColorDeFuente As Color, ByVal ColorDeFondoSeleccionado As Color, ByVal ColorDeFuenteSeleccionado As Color)
        mvarModo = Modo
        mvarColorDeFondo = ColorDeFondo
        mvarColorDeFuente = ColorDeFuente
        mvarColorDeFondoSeleccionado = ColorDeFondoSeleccionado
        mvarColorDeFuenteSeleccionado = ColorDeFuenteSeleccionado
        Me.BackColor = mvarColorDeFondo
        GetInnerPanel.BackColor = mvarColorDeFondo
        mvarInicioOK = True
    End Sub
#End Region

#Region "METODOS PARA EL MANEJO DE LOS OBJETOS"
    ''' <summary>
    ''' The caption falls back to the MostrarTipoObjeto text when Etiqueta is empty; the type text
    ''' is used as the icon tooltip only when MostrarEtiquetaTipo is True. Descripcion becomes the
    ''' bold description label.
    ''' </summary>
    Public Sub AddObjectItem(ByVal Nombre As String, ByVal tipo As DrataLor.Estructuras.dcTipoObjeto, ByVal Etiqueta As String, ByVal MostrarEtiquetaTipo As Boolean, ByVal Descripcion As String, ByVal IndiceAdicional As Long, ByVal IndiceAdicional2 As Long)
        Dim etq As String = String.Empty
        If MostrarEtiquetaTipo Then
            etq = AppGlobals.Variables.MostrarTipoObjeto(tipo)
        End If
        If Etiqueta.Length = 0 Then
            NuevoObjeto(Nombre, AppGlobals.Variables.MostrarTipoObjeto(tipo), tipo, etq, Descripcion, IndiceAdicional, IndiceAdicional2)
        Else
            NuevoObjeto(Nombre, Etiqueta, tipo, etq, Descripcion, IndiceAdicional, IndiceAdicional2)
        End If
    End Sub
    ''' <summary>
    ''' Default property, so panel("x") = False disables item "x"; Nombre must name an added item.
    ''' </summary>
    Default Public Property BotonHabilitado(ByVal Nombre As String) As Boolean
        Get
            If Not mvarInicioOK Then Return False
            Return GetInnerPanel.Controls(Nombre).Enabled
        End Get
        Set(value As Boolean)
            If Not mvarInicioOK Then Exit Property
            GetInnerPanel.Controls(Nombre).Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' The active flag is kept as 1 or 0 in the Tag of the item's PIC_ picture box, which starts at
    ''' 1 when the item is created.
    ''' </summary>
    Public Property BotonActivo(ByVal Nombre As String) As Boolean
        Get
            If Not mvarInicioOK Then Return False
            Return CByte(GetInnerPanel.Controls(Nombre).Controls("PIC_" & Nombre).Tag) = 1
        End Get
        Set(value As Boolean)
            If Not mvarInicioOK Then Exit Property
            If value Then
                GetInnerPanel.Controls(Nombre).Controls("PIC_" & Nombre).Tag = 1
            Else
                GetInnerPanel.Controls(Nombre).Controls("PIC_" & Nombre).Tag = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reads the Tag of the DSC_ label, where NuevoObjeto stored IndiceAdicional; Option Strict off
    ''' converts the Object to Long.
    ''' </summary>
    Public ReadOnly Property IndiceAdicional(ByVal Nombre As String) As Long
        Get
            If Not mvarInicioOK Then Return 0
            Return GetInnerPanel.Controls(Nombre).Controls("DSC_" & Nombre).Tag
        End Get
    End Property
    ''' <summary>
    ''' Reads the Tag of the CPT_ caption label, where NuevoObjeto stored IndiceAdicional2.
    ''' </summary>
    Public ReadOnly Property IndiceAdicional2(ByVal Nombre As String) As Long
        Get
            If Not mvarInicioOK Then Return 0
            Return GetInnerPanel.Controls(Nombre).Controls("CPT_" & Nombre).Tag
        End Get
    End Property
#End Region

#Region "METODOS PARA LA CREACION DEL CONTROL DE LOS OBJETOS"
    ''' <summary>
    ''' Builds one item: a panel named Nombre whose Tag is the type, holding PIC_, CPT_, DSC_ and a
    ''' hidden LBI_ label. Texto1 becomes the icon tooltip and Texto2 the bold description.
    ''' </summary>
    Private Sub NuevoObjeto(ByVal Nombre As String, ByVal Etiqueta As String, ByVal Tipo As DrataLor.Estructuras.dcTipoObjeto, ByVal Texto1 As String, ByVal Texto2 As String, ByVal IndiceAdicional As Long, ByVal IndiceAdicional2 As Long)
        Dim oTT As System.Windows.Forms.ToolTip = Nothing
        Dim PIC As System.Windows.Forms.PictureBox
        Dim LBL1 As System.Windows.Forms.Label
        Dim LBL2 As System.Windows.Forms.Label = Nothing
        Dim LBI As System.Windows.Forms.Label
        Dim PNL As System.Windows.Forms.Panel

        PIC = New PictureBox
        With PIC
            .Image = AppGlobals.Functions.ImagenTipoObjeto48(Tipo)
            If Not .Image Is Nothing Then
                .SizeMode = PictureBoxSizeMode.CenterImage
                ' Fits the picture box to the icon plus 5 pixels; without an image it keeps the
                ' default PictureBox height.
                .Height = .Image.Height + 5
            End If
            .Dock = DockStyle.Top
            .BackColor = Color.Transparent
            .Name = "PIC_" & Nombre
            .Tag = 1
            .Cursor = Cursors.Hand
        End With

        oTT = New ToolTip
        LBI = New Label
        With LBI
            ' The hidden LBI_ label exists only to hold the ToolTip in its Tag, so ClearItems can
            ' find and dispose it.
            .Tag = oTT
            .Hide()
            .Name = "LBI_" & Nombre
            .Cursor = Cursors.Hand
        End With

        If Texto1.Length > 0 Then
            oTT.SetToolTip(PIC, Texto1)
        End If

        PNL = New System.Windows.Forms.Panel
        With PNL
            .Padding = New Padding(5)
            ' For example, in mode 2 with a caption the panel is 96 high; with an empty caption it
            ' is 76 and the caption label collapses to 0.
            If mvarModo = 1 Then
                .Dock = DockStyle.Left
                .Width = 110
            Else
                .Dock = DockStyle.Top
                If Etiqueta.Length = 0 Then
                    .Height = 76
                Else
                    .Height = 96
                End If
            End If
            .Cursor = Cursors.Hand
            .BackColor = Color.Transparent
            .Name = Nombre
            .Tag = Tipo
        End With

        LBL1 = New System.Windows.Forms.Label
        With LBL1
            .AutoSize = False
            If Etiqueta.Length = 0 Then
                .Height = 0
            ElseIf mvarModo = 1 Then
                .Height = 32
            Else
                .Height = 42
            End If
            .TextAlign = ContentAlignment.TopCenter
            .Text = Etiqueta
            .Dock = DockStyle.Top
            .Name = "CPT_" & Nombre
            .BackColor = Color.Transparent
            .Tag = IndiceAdicional2
            .Font = AppGlobals.Variables.FuenteSistemaNormal
            .Cursor = Cursors.Hand
        End With

        LBL2 = New System.Windows.Forms.Label
        With LBL2
            .AutoSize = False
            If Texto2.Length = 0 Then
                .Height = 0
            Else
                .Height = 32
            End If
            .TextAlign = ContentAlignment.TopCenter
            .Text = Texto2
            .Dock = DockStyle.Top
            .Name = "DSC_" & Nombre
            .BackColor = Color.Transparent
            .Tag = IndiceAdicional
            ' Creates a new bold Font per item; ClearItems gathers these through the DSC_ labels
            ' and disposes them.
            .Font = New Font(.Font, FontStyle.Bold)
            .Cursor = Cursors.Hand
        End With

        ' With Dock Top, the control added last is docked first and lands on top, so the order
        ' gives picture, caption, then description.
        PNL.Controls.Add(LBL2)
        PNL.Controls.Add(LBL1)
        PNL.Controls.Add(PIC)
        PNL.Controls.Add(LBI)
        GetInnerPanel.Controls.Add(PNL)

        ' Moves the new panel to the front of the z-order, so it is docked after the existing
        ' items and appears after them.
        PNL.BringToFront()

        ' The same three handlers serve the panel and three of its children, so the whole item
        ' reacts as one target.
        AddHandler LBL1.Click, AddressOf Objeto_Click
        AddHandler PNL.Click, AddressOf Objeto_Click
        AddHandler PIC.Click, AddressOf Objeto_Click
        AddHandler LBL2.Click, AddressOf Objeto_Click
        AddHandler LBL1.MouseEnter, AddressOf Objeto_MouseEnter
        AddHandler PNL.MouseEnter, AddressOf Objeto_MouseEnter
        AddHandler PIC.MouseEnter, AddressOf Objeto_MouseEnter
        AddHandler LBL2.MouseEnter, AddressOf Objeto_MouseEnter
        AddHandler LBL1.MouseLeave, AddressOf Objeto_MouseLeave
        AddHandler PNL.MouseLeave, AddressOf Objeto_MouseLeave
        AddHandler PIC.MouseLeave, AddressOf Objeto_MouseLeave
        AddHandler LBL2.MouseLeave, AddressOf Objeto_MouseLeave
    End Sub
#End Region

#Region "METODOS PARA EL EVENTO DE LOS OBJETOS"
    Private Sub Objeto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Strips the child prefix to get the item name, e.g. "PIC_Clientes" becomes "Clientes".
        Objeto_Evento_Seleccion(DirectCast(sender, Control).Name.Replace("CPT_", String.Empty).Replace("PIC_", String.Empty).Replace("DSC_", String.Empty).Replace("LBI_", String.Empty))
    End Sub
    Private Sub Objeto_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Objeto_MouseEnterLeave(DirectCast(sender, Control).Name.Replace("CPT_", String.Empty).Replace("PIC_", String.Empty).Replace("DSC_", String.Empty).Replace("LBI_", String.Empty))
    End Sub
    Private Sub Objeto_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Objeto_MouseEnterLeave(String.Empty)
    End Sub
    ''' <summary>
    ''' Highlights the item panel named Nombre and gives the others the normal colors; the children
    ''' are transparent, so the panel color shows through.
    ''' </summary>
    Private Sub Objeto_MouseEnterLeave(ByVal Nombre As String)
        Dim CTL As Control

        For Each CTL In GetInnerPanel.Controls
            If CTL.Name = Nombre Then
                CTL.BackColor = mvarColorDeFondoSeleccionado
                CTL.ForeColor = mvarColorDeFuenteSeleccionado
            Else
                CTL.BackColor = mvarColorDeFondo
                CTL.ForeColor = mvarColorDeFuente
            End If
        Next
    End Sub
#End Region

#Region "DESTRUCTOR DEL CONTROL"
    ''' <summary>
    ''' Assumes every child of the inner panel is an item panel with CPT_, PIC_, DSC_ and LBI_
    ''' children; a missing child makes the lookup return Nothing and the loop fails.
    ''' </summary>
    Public Sub ClearItems()
        Dim CTL0 As Control
        Dim Fuentes As New List(Of Font)

        Me.SuspendLayout()
        ' Hiding the inner panel and suspending layout keeps the removal from redrawing item by
        ' item.
        GetInnerPanel.Hide()

        For Each CTL0 In GetInnerPanel.Controls
            RemoveHandler CTL0.Click, AddressOf Objeto_Click
            RemoveHandler CTL0.Controls("CPT_" & CTL0.Name).Click, AddressOf Objeto_Click
            RemoveHandler CTL0.Controls("PIC_" & CTL0.Name).Click, AddressOf Objeto_Click
            RemoveHandler CTL0.Controls("DSC_" & CTL0.Name).Click, AddressOf Objeto_Click
            RemoveHandler CTL0.MouseEnter, AddressOf Objeto_MouseEnter
            RemoveHandler CTL0.Controls("CPT_" & CTL0.Name).MouseEnter, AddressOf Objeto_MouseEnter
            RemoveHandler CTL0.Controls("PIC_" & CTL0.Name).MouseEnter, AddressOf Objeto_MouseEnter
            RemoveHandler CTL0.Controls("DSC_" & CTL0.Name).MouseEnter, AddressOf Objeto_MouseEnter
            RemoveHandler CTL0.MouseLeave, AddressOf Objeto_MouseLeave
            RemoveHandler CTL0.Controls("CPT_" & CTL0.Name).MouseLeave, AddressOf Objeto_MouseLeave
            RemoveHandler CTL0.Controls("PIC_" & CTL0.Name).MouseLeave, AddressOf Objeto_MouseLeave
            RemoveHandler CTL0.Controls("DSC_" & CTL0.Name).MouseLeave, AddressOf Objeto_MouseLeave
            DirectCast(CTL0.Controls("LBI_" & CTL0.Name).Tag, ToolTip).Dispose()
            Fuentes.Add(CTL0.Controls("DSC_" & CTL0.Name).Font)
        Next

        AppGlobals.Functions.DescargarObjetos(GetInnerPanel)
        ' The bold fonts are disposed only after DescargarObjetos has run on the inner panel.
        For Each F As Font In Fuentes
            F.Dispose()
        Next
        Me.ResumeLayout()
        GetInnerPanel.Show()
    End Sub
#End Region

#Region "EVENTO DE LA CLASE"
    Private Sub Objeto_Evento_Seleccion(ByVal Nombre As String)
        RaiseEvent ItemSelected(Nombre, CType(GetInnerPanel.Controls(Nombre).Tag, dcTipoObjeto))
    End Sub
#End Region

    ''' <summary>
    ''' Sums the panel widths, e.g. three items in mode 1 give 3 × 110 = 330; the loop variable is a
    ''' Panel, so every child must be one.
    ''' </summary>
    Public ReadOnly Property Ancho As Integer
        Get
            If mvarInicioOK = False Then Return 0
            Dim Ret As Integer = 0
            Dim p As Panel

            For Each p In GetInnerPanel.Controls
                Ret += p.Width
            Next

            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' Unlike HasItem, this returns False before ApplyColors runs and for items hidden with
    ''' SetItemVisible.
    ''' </summary>
    Friend Function ContainsItem(ByVal Llave As String) As Boolean
        If Not mvarInicioOK Then Return False
        If Not GetInnerPanel.Controls.ContainsKey(Llave) Then Return False
        Return GetInnerPanel.Controls(Llave).Visible
    End Function

    ''' <summary>
    ''' Unknown keys are ignored, and it does not check mvarInicioOK.
    ''' </summary>
    Friend Sub SetItemVisible(ByVal Llave As String, ByVal Estado As Boolean)
        If GetInnerPanel.Controls.ContainsKey(Llave) Then
            GetInnerPanel.Controls(Llave).Visible = Estado
        End If
    End Sub

    ''' <summary>
    ''' True for any added item, whether visible or hidden.
    ''' </summary>
    Public Function HasItem(ByVal Llave As String) As Boolean
        Return GetInnerPanel.Controls.ContainsKey(Llave)
    End Function
End Class
