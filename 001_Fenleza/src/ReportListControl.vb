''' <summary>
''' Builds a vertical list of report entries for one code, creating an entry only for each report
''' type the current permissions allow, and reports the user's choice through StatusListener.
''' LoadItems stores the code and creates the entries. Each nested ReportItem adds its own panel to
''' GetItemsPanel, registers itself in colItems under ItemKey, and owns a ChipSelector that sits in
''' the main form's MenuPanel only while its entry is selected. The public selection and navigation
''' methods walk colItems to find the selected entry.
''' </summary>
Public NotInheritable Class ReportListControl

    ''' <summary>
    ''' Keyed by ItemKey and filled by the ReportItem constructor. It stays Nothing until LoadItems
    ''' runs, so ClearItems and the selection methods need LoadItems to be called first.
    ''' </summary>
    Private colItems As Collection
    ''' <summary>
    ''' Set by LoadItems; it is part of every ItemKey and is passed with every StatusListener event.
    ''' </summary>
    Public Code As Long
    Public Description As String
    Public Category As String
    ''' <summary>
    ''' Set when at least one permission-based entry is created; the document and fixed entries
    ''' (types 12 and 15) leave it unchanged.
    ''' </summary>
    Public HasReports As Boolean = False
    ''' <summary>
    ''' Grows by 26, the title label height, for each entry created.
    ''' </summary>
    Public ItemsHeight As Integer = 0
    ''' <summary>
    ''' Set only when entry type 1 is created.
    ''' </summary>
    Public HasWarnings As Boolean = False

    Public Event StatusListener As StatusHandler

    ''' <summary>
    ''' Receives the item key, the report type and the list's Code; ProcessSelection also raises it
    ''' with type 0 when nothing is selected.
    ''' </summary>
    Public Delegate Sub StatusHandler(ByVal eLlave As String, ByVal eTipo As Long, ByVal eCodigo As Long)

    Public Sub New()
        ' User painting with double buffering lets the control redraw without flicker as entries
        ' are added and restyled.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    Public Sub LoadItems(ByVal eCodigo As Long, ByVal eDescripcion As String, ByVal eCategoria As String)
        Code = eCodigo
        Description = eDescripcion
        Category = eCategoria
        ' A fresh collection keeps keys from an earlier load from clashing, since Collection.Add
        ' throws on a duplicate key.
        colItems = New Collection
        ' Layout is suspended so the panels added by CrearElementos are laid out once at
        ' ResumeLayout rather than after each addition.
        GetItemsPanel.SuspendLayout()
        CrearElementos()
        GetItemsPanel.ResumeLayout()
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943710860)
        End Get
    End Property

    Public Sub ClearItems()
        GetItemsPanel.SuspendLayout()
        ' Each Dispose removes the entry from colItems, so the count drops by one per pass; the
        ' last entry (Collection is 1-based) is taken each time.
        Do While colItems.Count > 0
            CType(colItems(colItems.Count), ReportItem).Dispose()
        Loop
        GetItemsPanel.ResumeLayout()
    End Sub

    Private Sub CrearElementos()
        Dim eElemento As ReportItem
        ' Each ReportItem constructor adds itself to colItems and to the panel, so eElemento only
        ' holds the latest one. Creation order is the display order from top to bottom. Or
        ' evaluates both checks.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943470022), Code) Or TienePermisosConsulta(Code) Then
            eElemento = New ReportItem(1, Me, String.Empty)
            HasWarnings = True
            HasReports = True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620716), Code) Then
            eElemento = New ReportItem(2, Me, String.Empty)
            HasReports = True
        End If
        ' Type 3 can appear together with type 1, which accepts the same consult permissions.
        If TienePermisosConsulta(Code) Then
            eElemento = New ReportItem(3, Me, String.Empty)
            HasReports = True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469991), Code) Then
            eElemento = New ReportItem(4, Me, String.Empty)
            HasReports = True
        End If
        ' Example: a user holding only one capture permission gets types 5 and 14 here, plus type
        ' 15 and possibly type 12 below.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469957), Code) Or TienePermisosCaptura(Code) Then
            eElemento = New ReportItem(5, Me, String.Empty)
            HasReports = True
        End If
        If TienePermisosCaptura(Code) Then
            eElemento = New ReportItem(14, Me, String.Empty)
            HasReports = True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469925), Code) Then
            eElemento = New ReportItem(6, Me, String.Empty)
            HasReports = True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469894), Code) Then
            eElemento = New ReportItem(7, Me, String.Empty)
            HasReports = True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469869), Code) Then
            eElemento = New ReportItem(10, Me, String.Empty)
            HasReports = True
        End If
        ' And evaluates both sides; the entry needs an export permission and
        ' LicenseManager.AllowExports.
        If TienePermisosExportacion(Code) And LicenseManager.AllowExports Then
            eElemento = New ReportItem(11, Me, String.Empty)
            HasReports = True
        End If
        ' A temporary DocumentPanel is loaded only to ask whether the code has reports, and it is
        ' disposed straight away.
        Dim ePanelDocumentos As New DocumentPanel
        ePanelDocumentos.LoadDocuments(Code, 0)
        If ePanelDocumentos.ContieneReportes Then
            eElemento = New ReportItem(12, Me, String.Empty)
        End If
        ePanelDocumentos.Dispose()
        ePanelDocumentos = Nothing
        ' Type 15 is created for every code, with no permission check.
        eElemento = New ReportItem(15, Me, String.Empty)
        If TienePermisosAnalisis(Code) Then
            eElemento = New ReportItem(13, Me, String.Empty)
            HasReports = True
        End If
        If TienePermisosAdministracion(Code) Then
            eElemento = New ReportItem(8, Me, String.Empty)
            HasReports = True
        End If
    End Sub

    Private Sub NotificarSeleccion(ByVal eLlave As String, ByVal eTipo As Long)
        ' Pending messages are processed first so the new selection styling paints before the wait
        ' cursor and the event handler run.
        Application.DoEvents()
        If Me.FindForm() IsNot Nothing Then
            Me.FindForm().Cursor = Cursors.WaitCursor
        End If
        ' The wait cursor is shown on the hosting form, if there is one, while the handler runs.
        RaiseEvent StatusListener(eLlave, eTipo, Code)
        If Me.FindForm() IsNot Nothing Then
            Me.FindForm().Cursor = Cursors.Default
        End If
    End Sub

    Private Function TienePermisosConsulta(ByVal eCodigo As Long) As Boolean
        ' Returns True on the first permission found and skips the later checks, so the order only
        ' affects how many lookups run.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620304), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620251), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620150), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943459059), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620138), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620605), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620533), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620508), eCodigo) Then
            Return True
        End If
        Return False
    End Function

    Private Function TienePermisosCaptura(ByVal eCodigo As Long) As Boolean
        ' Same first-match pattern over the capture permissions used by types 5 and 14.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620444), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943459030), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620376), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943621885), eCodigo) Then
            Return True
        End If
        Return False
    End Function

    Private Function TienePermisosAnalisis(ByVal eCodigo As Long) As Boolean
        ' First-match check that gates type 13.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943459007), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943469082), eCodigo) Then
            Return True
        End If
        Return False
    End Function

    Private Function TienePermisosAdministracion(ByVal eCodigo As Long) As Boolean
        ' First-match check that gates type 8.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943458976), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943458941), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943458907), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943618330), eCodigo) Then
            Return True
        End If
        Return False
    End Function

    Private Function TienePermisosExportacion(ByVal eCodigo As Long) As Boolean
        ' First-match check combined with LicenseManager.AllowExports for type 11.
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620666), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943620610), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943458863), eCodigo) Then
            Return True
        End If
        If LicenseManager.HasPermission(StringDecoder.GetString(-943458827), eCodigo) Then
            Return True
        End If
        Return False
    End Function

    Public Sub DeselectAll()
        Dim eElemento As ReportItem
        ' Setting False also removes each entry's selector from MenuPanel if it is there.
        For Each eElemento In colItems
            eElemento.Seleccionado = False
        Next
    End Sub

    Public Sub ProcessSelection()
        Dim eElemento As ReportItem
        Dim eHaySeleccion As Boolean = False
        For Each eElemento In colItems
            ' Reassigning True re-adds the selected entry's selector to MenuPanel and sizes it
            ' again to the panel's current width.
            If eElemento.Seleccionado Then
                eElemento.Seleccionado = True
                ' Raised directly, without the wait cursor that NotificarSeleccion sets.
                RaiseEvent StatusListener(eElemento.ItemKey, eElemento.ReportType, Code)
                eElemento.Detail.RestoreSelection()
                eHaySeleccion = True
            Else
                eElemento.Seleccionado = False
            End If
        Next
        If Not eHaySeleccion Then
            ' With no selected entry, the event carries type 0 and a fixed key from StringDecoder.
            RaiseEvent StatusListener(StringDecoder.GetString(-943459284), 0, Code)
        End If
    End Sub

    Public Sub RunSelectedAction()
        Dim eElemento As ReportItem
        ' Only the first selected entry moves to its next chip; nothing happens if no entry is
        ' selected.
        For Each eElemento In colItems
            If eElemento.Seleccionado Then
                eElemento.Detail.SelectNextChip()
                Return
            End If
        Next
    End Sub

    Public Sub RunSelectedAlternateAction()
        Dim eElemento As ReportItem
        ' Mirror of RunSelectedAction, stepping the first selected entry to its previous chip.
        For Each eElemento In colItems
            If eElemento.Seleccionado Then
                eElemento.Detail.SelectPreviousChip()
                Return
            End If
        Next
    End Sub

    Public Sub SelectItem(ByVal eTipoReporte As Integer, ByVal eIndice As Integer)
        Dim eElemento As ReportItem
        For Each eElemento In colItems
            ' Report types are unique within one load, so at most one entry matches. If none
            ' matches, every entry ends up deselected and no event is raised.
            If eElemento.ReportType = eTipoReporte Then
                eElemento.Seleccionado = True
                ' The notification runs before the chip at eIndice is selected in the entry's
                ' selector.
                NotificarSeleccion(eElemento.ItemKey, eElemento.ReportType)
                eElemento.Detail.SelectChip(eIndice)
            Else
                eElemento.Seleccionado = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' One entry in the list: a clickable title panel in GetItemsPanel, plus a ChipSelector that
    ''' stays outside the list until the entry is selected.
    ''' </summary>
    Private NotInheritable Class ReportItem
        Implements IDisposable

        Private mPadre As ReportListControl
        Private disposedValue As Boolean = False
        Private pnlElemento As Panel
        Private lblTitulo As Label
        Private mSeleccionado As Boolean
        Public Detail As ChipSelector
        Public ReportType As Integer
        Public ItemKey As String

        Public Sub New(ByVal eTipo As Integer, ByVal ePadre As ReportListControl, Optional ByVal eTitulo As String = "")
            ReportType = eTipo
            mPadre = ePadre
            ' One key serves as the collection key and as the Name of the label, panel and
            ' selector. Seleccionado relies on the selector's Name to find it in the chip panel.
            ItemKey = StringDecoder.GetString(-943710285) & CStr(ReportType) & StringDecoder.GetString(-943716936) & CStr(mPadre.Code)
            ' Every call in CrearElementos passes an empty title, so the text comes from the
            ' language lookup keyed by the parent's Nombre and the report type.
            If eTitulo.Length = 0 Then
                eTitulo = AppGlobals.Languages.MensajePantallaReferencia(mPadre.Nombre, StringDecoder.GetString(-943710285), eTipo, String.Empty)
            End If

            Dim eAltura As Integer = 26
            pnlElemento = New Panel
            lblTitulo = New Label
            With lblTitulo
                .Dock = DockStyle.Top
                .Font = AppGlobals.Variables.FuenteSistemaMenuNormal
                ' Two leading spaces indent the title inside the label.
                .Text = StrDup(2, " "c) & eTitulo
                .TextAlign = ContentAlignment.MiddleLeft
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Height = eAltura
                .Name = ItemKey
                .Padding = New Padding(0, 2, 0, 2)
                .AutoEllipsis = True
            End With
            pnlElemento.Controls.Add(lblTitulo)
            With pnlElemento
                .Padding = New Padding(10, 0, 0, 0)
                .BackColor = Color.Transparent
                .Dock = DockStyle.Top
                .Name = ItemKey
                .AutoSize = True
            End With
            ' BringToFront gives the new panel the front z-order position, which Top docking
            ' handles last. The panel is therefore placed below the entries already added.
            mPadre.GetItemsPanel.Controls.Add(pnlElemento)
            pnlElemento.BringToFront()
            AddHandler lblTitulo.Click, AddressOf Elemento_Click
            AddHandler pnlElemento.Click, AddressOf Elemento_Click
            ' Registered under ItemKey; a second entry with the same type and code would make
            ' Collection.Add throw.
            mPadre.colItems.Add(Me, ItemKey)
            mPadre.ItemsHeight += eAltura
            ' The selector is filled for this code and type but not added to any container here;
            ' Seleccionado puts it into MenuPanel.
            Detail = New ChipSelector
            With Detail
                .Name = ItemKey
                CType(Detail, UserControl).AutoSize = True
                .LoadSeries(mPadre.Code, ReportType)
                .Dock = DockStyle.Top
            End With
            AddHandler Detail.SelectionChanged, AddressOf Detalle_SelectionChanged
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            ' Runs once, because later calls find disposedValue set and do nothing.
            If Not disposedValue AndAlso pnlElemento IsNot Nothing Then
                ' Removing the entry from colItems first is what lets the ClearItems loop end.
                mPadre.colItems.Remove(ItemKey)
                RemoveHandler lblTitulo.Click, AddressOf Elemento_Click
                RemoveHandler pnlElemento.Click, AddressOf Elemento_Click
                pnlElemento.SuspendLayout()
                pnlElemento.Controls.Remove(lblTitulo)
                lblTitulo.Dispose()
                lblTitulo = Nothing
                mPadre.GetItemsPanel.Controls.Remove(pnlElemento)
                pnlElemento.Dispose()
                pnlElemento = Nothing
                RemoveHandler Detail.SelectionChanged, AddressOf Detalle_SelectionChanged
                Detail.ClearChips()
                ' Disposing the selector also removes it from MenuPanel if it is shown there.
                Detail.Dispose()
                Detail = Nothing
            End If
            disposedValue = True
        End Sub

        Private Sub Detalle_SelectionChanged(ByVal eLlave As String, ByVal eTipo As Long)
            ' Chip changes in the selector reach StatusListener through the parent, with the wait
            ' cursor shown.
            mPadre.NotificarSeleccion(eLlave, eTipo)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub Elemento_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim eElemento As ReportItem
            For Each eElemento In mPadre.colItems
                ' Keys are unique, so exactly the clicked entry is selected, and every other
                ' entry's selector is removed from MenuPanel.
                If eElemento.ItemKey = ItemKey Then
                    eElemento.Seleccionado = True
                Else
                    eElemento.Seleccionado = False
                End If
            Next
            mPadre.NotificarSeleccion(ItemKey, ReportType)
            ' Restored after notifying, so the listener first sees the entry and then the
            ' selector's own selection.
            Detail.RestoreSelection()
        End Sub

        Public Property Seleccionado() As Boolean
            Get
                Return mSeleccionado
            End Get
            Set(ByVal value As Boolean)
                mSeleccionado = value
                If value Then
                    ' Bold white text on the secondary selection colour marks the selected entry.
                    lblTitulo.BackColor = AppGlobals.ColorPalette.FondoSeleccionSecundaria
                    lblTitulo.Font = AppGlobals.Variables.FuenteSistemaMenuNormalNegrita
                    lblTitulo.ForeColor = Color.White
                    AppGlobals.MainForm.MenuPanel.Controls.Add(Detail)
                    ' The selector is docked Top, so chips are laid out for the chip panel's
                    ' current width.
                    Detail.ResizeChipPanel(AppGlobals.MainForm.MenuPanel.Width)
                Else
                    lblTitulo.BackColor = Color.White
                    lblTitulo.Font = AppGlobals.Variables.FuenteSistemaMenuNormal
                    lblTitulo.ForeColor = Color.Black
                    ' Checked by key because Detail is only in MenuPanel after a True assignment,
                    ' so deselecting an entry that was never shown does nothing.
                    If AppGlobals.MainForm.MenuPanel.Controls.ContainsKey(ItemKey) Then
                        AppGlobals.MainForm.MenuPanel.Controls.Remove(Detail)
                    End If
                End If
            End Set
        End Property
    End Class

End Class
