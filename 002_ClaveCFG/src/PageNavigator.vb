''' <summary>
''' The pages of one menu section, one entry per line. Page n of a section is the language
''' catalog's text n for the navigator's Name (the section key) on the configuration screen; a
''' click, or SelectCurrent/SelectNext/SelectPrevious, reports the Name and the page number to the
''' listeners.
''' </summary>
Public Class PageNavigator
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub PageSelectedHandler(ByVal key As String, ByVal pageId As Long)

    Private mListeners As PageSelectedHandler
    Private ReadOnly mEntries As New List(Of Label)
    Private mCurrent As Integer = -1

    Public Sub AddSelectionListener(ByVal handler As PageSelectedHandler)
        mListeners = CType([Delegate].Combine(mListeners, handler), PageSelectedHandler)
    End Sub

    Public Sub RemoveSelectionListener(ByVal handler As PageSelectedHandler)
        mListeners = CType([Delegate].Remove(mListeners, handler), PageSelectedHandler)
    End Sub

    ''' <summary>Builds one entry per catalog text of the section, in page order.</summary>
    Public Sub LoadPages(ByVal itemId As Long, ByVal sectionId As Long)
        DisposeEntries()
        Dim page As Integer = 1
        Dim text As String = FormManager.Languages.MensajePantallaReferencia("frmConfiguracion", Me.Name, page, String.Empty)
        Do While text <> String.Empty
            Dim entry As New Label With {.Text = StrDup(4, " "c) & text, .Tag = page, .Dock = DockStyle.Top, .Height = 22, .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft, .Font = FormManager.Variables.FuenteSistemaMenuNormal}
            AddHandler entry.Click, AddressOf Entry_Click
            mEntries.Add(entry)
            Controls.Add(entry)
            entry.BringToFront()
            page += 1
            text = FormManager.Languages.MensajePantallaReferencia("frmConfiguracion", Me.Name, page, String.Empty)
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
        If mListeners IsNot Nothing Then mListeners(Me.Name, CLng(mEntries(index).Tag))
    End Sub

    Private Sub Entry_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectEntry(mEntries.IndexOf(CType(sender, Label)))
    End Sub
End Class
