''' <summary>
''' Row of chips shown in the main window's chip panel while a ReportListControl item is selected.
''' Selecting a chip raises SelectionChanged with the chip's key and page. LoadSeries builds the series
''' of one report type: one chip per page of the type's page group, keyed like the item (the group's
''' code, which PrincipalPRIROLIX.OpenPage reads from the key's first four characters, then the type
''' and the record), titled with the report list's language text n for that code.
''' </summary>
Public NotInheritable Class ChipSelector
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub SelectionChangedHandler(ByVal eLlave As String, ByVal eTipo As Long)
    Public Event SelectionChanged As SelectionChangedHandler

    Private ReadOnly pnlFichas As New FlowLayoutPanel
    Private ReadOnly colFichas As New List(Of Label)
    Private mSeleccion As Integer = -1

    Public Sub New()
        pnlFichas.Dock = DockStyle.Top
        pnlFichas.AutoSize = True
        pnlFichas.WrapContents = True
        Me.Controls.Add(pnlFichas)
    End Sub

    ''' <summary>
    ''' The page group of each report type and its number of pages, as OpenPage holds them: types 2,
    ''' 3, 4, 6, 7, 8, 10, 11, 13 and 14 in the order of their groups there. Types 1, 5, 12 and 15 open
    ''' their own page on the item click (the item's group) and hold no chips.
    ''' </summary>
    Private Shared ReadOnly mSeries As New Dictionary(Of Integer, Integer()) From {
        {2, {-943710680, 2}}, {3, {-943710616, 9}}, {4, {-943711926, 3}}, {6, {-943711852, 3}}, {7, {-943711756, 5}},
        {8, {-943712119, 3}}, {10, {-943712025, 3}}, {11, {-943711439, 4}}, {13, {-943711303, 2}}, {14, {-943711262, 4}}}

    Public Sub LoadSeries(ByVal eCodigo As Long, ByVal eTipo As Integer)
        ClearChips()
        If Not mSeries.ContainsKey(eTipo) Then Return
        Dim eGrupo As String = StringDecoder.GetString(mSeries(eTipo)(0))
        For ePagina As Integer = 1 To mSeries(eTipo)(1)
            Dim lFicha As New Label
            With lFicha
                .AutoSize = True
                .Margin = New Padding(2)
                .Padding = New Padding(4, 2, 4, 2)
                .Font = AppGlobals.Variables.FuenteFichasNormal
                .Text = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943710860), eGrupo, ePagina, String.Empty)
                .Name = eGrupo & CStr(eTipo) & StringDecoder.GetString(-943716936) & CStr(eCodigo)
                .Tag = CLng(ePagina)
            End With
            AddHandler lFicha.Click, AddressOf Ficha_Click
            colFichas.Add(lFicha)
            pnlFichas.Controls.Add(lFicha)
        Next
    End Sub

    Public Sub ClearChips()
        For Each lFicha As Label In colFichas
            RemoveHandler lFicha.Click, AddressOf Ficha_Click
            pnlFichas.Controls.Remove(lFicha)
            lFicha.Dispose()
        Next
        colFichas.Clear()
        mSeleccion = -1
    End Sub

    Public Sub SelectChip(ByVal eIndice As Integer)
        If eIndice < 0 OrElse eIndice >= colFichas.Count Then Return
        mSeleccion = eIndice
        For i As Integer = 0 To colFichas.Count - 1
            colFichas(i).BackColor = If(i = eIndice, AppGlobals.ColorPalette.FondoSeleccionSecundaria, Color.Transparent)
            colFichas(i).ForeColor = If(i = eIndice, Color.White, Color.Black)
        Next
        RaiseEvent SelectionChanged(colFichas(eIndice).Name, CLng(colFichas(eIndice).Tag))
    End Sub

    Public Sub SelectNextChip()
        If colFichas.Count > 0 Then SelectChip((mSeleccion + 1) Mod colFichas.Count)
    End Sub

    Public Sub SelectPreviousChip()
        If colFichas.Count > 0 Then SelectChip((mSeleccion - 1 + colFichas.Count) Mod colFichas.Count)
    End Sub

    ''' <summary>Selects again the chip selected last, or the first one.</summary>
    Public Sub RestoreSelection()
        SelectChip(Math.Max(mSeleccion, 0))
    End Sub

    Public Sub ResizeChipPanel(ByVal eAncho As Integer)
        pnlFichas.MaximumSize = New Size(eAncho, 0)
        Me.Width = eAncho
    End Sub

    Private Sub Ficha_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectChip(colFichas.IndexOf(DirectCast(sender, Label)))
    End Sub

End Class
