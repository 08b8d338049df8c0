Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSeleccionGeneral
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ''' <summary>
    ''' Container that both timers are created in, so they share its lifetime.
    ''' </summary>
    Private _components As IContainer
    ''' <summary>
    ''' Docked to fill _listPanel, whose 414 by 183 size it matches, and it allows only one selected
    ''' row at a time in details view.
    ''' </summary>
    Friend WithEvents _listView As System.Windows.Forms.ListView
    ''' <summary>
    ''' Hidden at start; its 5-pixel padding leaves the docked tree 190 by 90 inside its 200 by 100
    ''' area.
    ''' </summary>
    Friend WithEvents _treePanel As System.Windows.Forms.Panel
    Friend WithEvents _listPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Hidden at start, it sits under the 25-pixel-high toolbar, so its location starts at y = 25.
    ''' </summary>
    Friend WithEvents _topPanel As System.Windows.Forms.Panel
    Friend WithEvents _searchBox As System.Windows.Forms.TextBox
    Friend WithEvents _searchLabel As System.Windows.Forms.Label
    Friend WithEvents _toolbar As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Its interval is 250 ms and the filter timer's is 300 ms, both set in InitializeComponents.
    ''' </summary>
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' This and _rightListBox are both Sorted, so their items show in order whatever order they are
    ''' added in, and both start hidden.
    ''' </summary>
    Friend WithEvents _leftListBox As System.Windows.Forms.ListBox
    Friend WithEvents _rightListBox As System.Windows.Forms.ListBox
    ''' <summary>
    ''' InitializeComponents sets only its visibility, with no location, size or parent.
    ''' </summary>
    Friend WithEvents _fixedListBox As System.Windows.Forms.ListBox
    Friend WithEvents _navigationTree As System.Windows.Forms.TreeView
    ''' <summary>
    ''' Read-only with single-row selection and no headers or scroll bars; a selected row shows
    ''' white text on red.
    ''' </summary>
    Friend WithEvents _resultsGrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Created in _components like _refreshTimer, and neither timer is started in
    ''' InitializeComponents.
    ''' </summary>
    Friend WithEvents _filterTimer As System.Windows.Forms.Timer
    Friend WithEvents _firstColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _secondColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Private CloseOnSelect As Boolean = False
    Private _currentId As Long
    Private _selectionType As Estructuras.tsgTipoSeleccion
    Private OwnerControlId As Integer
    Private _cityFilter As String
    Private _isLoaded As Boolean = False
    Private OwnerId As Long
    Private _currencyDecimals As Integer
    Private ClosedBySelection As Boolean = False
    Private _activityFilter As String
    Private _emptyText As String = String.Empty
    ''' <summary>
    ''' The upper bound -1 makes this an empty array rather than Nothing, so its Length starts at 0.
    ''' </summary>
    Private RemovedIds(-1) As Long
    Private ShowInactive As Boolean
    Private _closeRequested As Boolean = False
    Private _catalog As clsIdiomas.Catalogo = Nothing

    Public Abierto As Boolean = True

    Public Event Seleccionados As SeleccionadosEventHandler
    Public Event Nuevo As NuevoEventHandler
    Public Event Cancelar As CancelarEventHandler

#End Region

#Region "Inicialización"

    ''' <summary>
    ''' The styles are set before InitializeComponents, so they are in place before any child
    ''' control is created.
    ''' </summary>
    Public Sub New()
        ' AllPaintingInWmPaint is meant to be used only with UserPaint, and the three styles
        ' together draw into a back buffer to reduce flicker.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        ' Reapplies the styles just set with SetStyle.
        UpdateStyles()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponents()
        Me._components = New System.ComponentModel.Container()
        Me._listView = New System.Windows.Forms.ListView()
        Me._treePanel = New System.Windows.Forms.Panel()
        Me._navigationTree = New System.Windows.Forms.TreeView()
        Me._listPanel = New System.Windows.Forms.Panel()
        Me._leftListBox = New System.Windows.Forms.ListBox()
        Me._rightListBox = New System.Windows.Forms.ListBox()
        Me._fixedListBox = New System.Windows.Forms.ListBox()
        Me._topPanel = New System.Windows.Forms.Panel()
        Me._searchBox = New System.Windows.Forms.TextBox()
        Me._searchLabel = New System.Windows.Forms.Label()
        Me._toolbar = New System.Windows.Forms.ToolStrip()
        Me._refreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me._resultsGrid = New System.Windows.Forms.DataGridView()
        Me._filterTimer = New System.Windows.Forms.Timer(Me._components)
        Me._firstColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._secondColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._treePanel.SuspendLayout()
        Me._listPanel.SuspendLayout()
        Me._topPanel.SuspendLayout()
        CType(Me._resultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_listView
        '
        Me._listView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._listView.Dock = System.Windows.Forms.DockStyle.Fill
        Me._listView.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._listView.FullRowSelect = True
        Me._listView.HideSelection = False
        Me._listView.Location = New System.Drawing.Point(0, 0)
        Me._listView.MultiSelect = False
        Me._listView.Name = ResourceStringDecoder.GetString(1884975370)
        Me._listView.Size = New System.Drawing.Size(414, 183)
        Me._listView.TabIndex = 0
        Me._listView.UseCompatibleStateImageBehavior = False
        Me._listView.View = System.Windows.Forms.View.Details
        '
        '_treePanel
        '
        Me._treePanel.BackColor = System.Drawing.SystemColors.Window
        Me._treePanel.Controls.Add(Me._navigationTree)
        Me._treePanel.Location = New System.Drawing.Point(532, 199)
        Me._treePanel.Name = ResourceStringDecoder.GetString(1884980178)
        Me._treePanel.Padding = New System.Windows.Forms.Padding(5)
        Me._treePanel.Size = New System.Drawing.Size(200, 100)
        Me._treePanel.TabIndex = 2
        Me._treePanel.Visible = False
        '
        '_navigationTree
        '
        Me._navigationTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._navigationTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me._navigationTree.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._navigationTree.HideSelection = False
        Me._navigationTree.HotTracking = True
        Me._navigationTree.Location = New System.Drawing.Point(5, 5)
        Me._navigationTree.Name = ResourceStringDecoder.GetString(1884980129)
        Me._navigationTree.Size = New System.Drawing.Size(190, 90)
        Me._navigationTree.TabIndex = 1
        Me._navigationTree.TabStop = False
        '
        '_listPanel
        '
        Me._listPanel.Controls.Add(Me._leftListBox)
        Me._listPanel.Controls.Add(Me._rightListBox)
        Me._listPanel.Controls.Add(Me._fixedListBox)
        Me._listPanel.Controls.Add(Me._listView)
        Me._listPanel.Location = New System.Drawing.Point(12, 112)
        Me._listPanel.Name = ResourceStringDecoder.GetString(1884981433)
        Me._listPanel.Size = New System.Drawing.Size(414, 183)
        Me._listPanel.TabIndex = 1
        Me._listPanel.Visible = False
        '
        '_leftListBox
        '
        Me._leftListBox.FormattingEnabled = True
        Me._leftListBox.Location = New System.Drawing.Point(232, 40)
        Me._leftListBox.Name = ResourceStringDecoder.GetString(1884980144)
        Me._leftListBox.Size = New System.Drawing.Size(120, 95)
        Me._leftListBox.Sorted = True
        Me._leftListBox.TabIndex = 1
        Me._leftListBox.Visible = False
        '
        '_rightListBox
        '
        Me._rightListBox.FormattingEnabled = True
        Me._rightListBox.Location = New System.Drawing.Point(81, 40)
        Me._rightListBox.Name = ResourceStringDecoder.GetString(1884980159)
        Me._rightListBox.Size = New System.Drawing.Size(120, 95)
        Me._rightListBox.Sorted = True
        Me._rightListBox.TabIndex = 2
        Me._rightListBox.Visible = False
        Me._fixedListBox.Visible = False
        '
        '_topPanel
        '
        Me._topPanel.BackColor = System.Drawing.SystemColors.Window
        Me._topPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._topPanel.Controls.Add(Me._searchBox)
        Me._topPanel.Controls.Add(Me._searchLabel)
        Me._topPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._topPanel.Location = New System.Drawing.Point(0, 25)
        Me._topPanel.Name = ResourceStringDecoder.GetString(1884980114)
        Me._topPanel.Size = New System.Drawing.Size(794, 61)
        Me._topPanel.TabIndex = 2
        Me._topPanel.Visible = False
        '
        '_searchBox
        '
        Me._searchBox.Location = New System.Drawing.Point(92, 18)
        Me._searchBox.Name = ResourceStringDecoder.GetString(1884980067)
        Me._searchBox.Size = New System.Drawing.Size(689, 20)
        Me._searchBox.TabIndex = 1
        '
        '_searchLabel
        '
        Me._searchLabel.Location = New System.Drawing.Point(11, 20)
        Me._searchLabel.Name = ResourceStringDecoder.GetString(1884980084)
        Me._searchLabel.Size = New System.Drawing.Size(75, 13)
        Me._searchLabel.TabIndex = 0
        Me._searchLabel.Text = ResourceStringDecoder.GetString(1884980040)
        Me._searchLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_toolbar
        '
        Me._toolbar.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me._toolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me._toolbar.Location = New System.Drawing.Point(0, 0)
        Me._toolbar.Name = ResourceStringDecoder.GetString(1884982440)
        Me._toolbar.ShowItemToolTips = False
        Me._toolbar.Size = New System.Drawing.Size(794, 25)
        Me._toolbar.TabIndex = 6
        '
        '_refreshTimer
        '
        Me._refreshTimer.Interval = 250
        '
        '_resultsGrid
        '
        Me._resultsGrid.AllowUserToAddRows = False
        Me._resultsGrid.AllowUserToDeleteRows = False
        Me._resultsGrid.AllowUserToOrderColumns = True
        Me._resultsGrid.AllowUserToResizeColumns = False
        Me._resultsGrid.AllowUserToResizeRows = False
        Me._resultsGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me._resultsGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me._resultsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._resultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me._resultsGrid.ColumnHeadersVisible = False
        Me._resultsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._firstColumn, Me._secondColumn})
        Me._resultsGrid.Location = New System.Drawing.Point(432, 112)
        Me._resultsGrid.MultiSelect = False
        Me._resultsGrid.Name = ResourceStringDecoder.GetString(1884980054)
        Me._resultsGrid.ReadOnly = True
        Me._resultsGrid.RowHeadersVisible = False
        Me._resultsGrid.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me._resultsGrid.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font(ResourceStringDecoder.GetString(1884976266), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._resultsGrid.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me._resultsGrid.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me._resultsGrid.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Red
        Me._resultsGrid.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        Me._resultsGrid.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.False
        Me._resultsGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._resultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me._resultsGrid.ShowCellToolTips = False
        Me._resultsGrid.Size = New System.Drawing.Size(240, 39)
        Me._resultsGrid.TabIndex = 7
        Me._resultsGrid.Visible = False
        '
        '_filterTimer
        '
        Me._filterTimer.Interval = 300
        '
        '_firstColumn
        '
        Me._firstColumn.HeaderText = ResourceStringDecoder.GetString(1884975385)
        Me._firstColumn.Name = ResourceStringDecoder.GetString(1884980005)
        Me._firstColumn.ReadOnly = True
        '
        '_secondColumn
        '
        Me._secondColumn.HeaderText = ResourceStringDecoder.GetString(1884980020)
        Me._secondColumn.Name = ResourceStringDecoder.GetString(1884979970)
        Me._secondColumn.ReadOnly = True
        '
        'frmSeleccionGeneral
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(794, 472)
        Me.Controls.Add(Me._resultsGrid)
        Me.Controls.Add(Me._treePanel)
        Me.Controls.Add(Me._listPanel)
        Me.Controls.Add(Me._topPanel)
        Me.Controls.Add(Me._toolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStringDecoder.GetString(1884979985)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ResourceStringDecoder.GetString(1884979435)
        Me._treePanel.ResumeLayout(False)
        Me._listPanel.ResumeLayout(False)
        Me._topPanel.ResumeLayout(False)
        Me._topPanel.PerformLayout()
        CType(Me._resultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
