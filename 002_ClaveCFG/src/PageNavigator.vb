''' <summary>
''' The pages of one menu section, one entry per line. LoadPages takes the section's page group, whose
''' code MainForm.ProcesarDatosObjetos reads from the first four characters of the key; page n is the
''' language catalog's text n for that code on the configuration screen. A click, or
''' SelectCurrent/SelectNext/SelectPrevious, reports the key (the group's code, then the section and
''' the item as in the section's own key) and the page number to the listeners.
''' </summary>
Public Class PageNavigator
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub PageSelectedHandler(ByVal key As String, ByVal pageId As Long)

    Private mListeners As PageSelectedHandler
    Private ReadOnly mEntries As New List(Of Label)
    Private mCurrent As Integer = -1
    Private mKey As String = String.Empty

    ''' <summary>
    ''' The page group of each section, as ProcesarDatosObjetos holds them: 1 is the main navigator's
    ''' (its pages open with no instance id), then sections 5-16, 20 and 23 in the order of their
    ''' groups there. The workflow sections (17-19, 22, 24, 25) open their page on the header click
    ''' and hold no pages.
    ''' </summary>
    Private Shared ReadOnly mGroups As New Dictionary(Of Long, Integer) From {
        {1, -2072614780}, {5, -2072614020}, {6, -2072614013}, {7, -2072614362}, {8, -2072614189},
        {9, -2072615609}, {10, -2072615863}, {11, -2072615160}, {12, -2072614975}, {13, -2072615321},
        {14, -2072615226}, {15, -2072616554}, {16, -2072616478}, {20, -2072616939}, {23, -2072616858}}

    Public Sub AddSelectionListener(ByVal handler As PageSelectedHandler)
        mListeners = CType([Delegate].Combine(mListeners, handler), PageSelectedHandler)
    End Sub

    Public Sub RemoveSelectionListener(ByVal handler As PageSelectedHandler)
        mListeners = CType([Delegate].Remove(mListeners, handler), PageSelectedHandler)
    End Sub

    ''' <summary>Builds one entry per catalog text of the section's page group, in page order.</summary>
    Public Sub LoadPages(ByVal itemId As Long, ByVal sectionId As Long)
        DisposeEntries()
        If Not mGroups.ContainsKey(sectionId) Then Return
        Dim group As String = StringResolver.Decode(mGroups(sectionId))
        mKey = group & CStr(sectionId) & "_" & CStr(itemId)
        Dim page As Integer = 1
        Dim text As String = FormManager.Languages.MensajePantallaReferencia("frmConfiguracion", group, page, String.Empty)
        Do While text <> String.Empty
            Dim entry As New Label With {.Text = StrDup(4, " "c) & text, .Tag = page, .Dock = DockStyle.Top, .Height = 22, .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft, .Font = FormManager.Variables.FuenteSistemaMenuNormal}
            AddHandler entry.Click, AddressOf Entry_Click
            mEntries.Add(entry)
            Controls.Add(entry)
            entry.BringToFront()
            page += 1
            text = FormManager.Languages.MensajePantallaReferencia("frmConfiguracion", group, page, String.Empty)
        Loop
    End Sub

    Public Sub DisposeEntries()
        For Each entry As Label In mEntries
            RemoveHandler entry.Click, AddressOf Entry_Click
            Controls.Remove(entry)
            entry.Dispose()
        Next
        mEntries.Clear()
        mCurrent = -1
    End Sub

    Public Sub SetWidth(ByVal width As Integer)
        Me.Width = width
    End Sub

    ''' <summary>Reports the current page again; the first one when none was chosen.</summary>
    Public Sub SelectCurrent()
        If mEntries.Count = 0 Then Return
        SelectEntry(Math.Max(mCurrent, 0))
    End Sub

    Public Sub SelectNext()
        If mCurrent < mEntries.Count - 1 Then SelectEntry(mCurrent + 1)
    End Sub

    Public Sub SelectPrevious()
        If mCurrent > 0 Then SelectEntry(mCurrent - 1)
    End Sub

    Private Sub SelectEntry(ByVal index As Integer)
        For i As Integer = 0 To mEntries.Count - 1
            mEntries(i).Font = If(i = index, FormManager.Variables.FuenteSistemaMenuNormalNegrita, FormManager.Variables.FuenteSistemaMenuNormal)
        Next
        mCurrent = index
        If mListeners IsNot Nothing Then mListeners(mKey, CLng(mEntries(index).Tag))
    End Sub

    Private Sub Entry_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectEntry(mEntries.IndexOf(CType(sender, Label)))
    End Sub
End Class
