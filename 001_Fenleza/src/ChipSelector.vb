''' <summary>
''' Row of chips shown under a ReportListControl item while it is selected. Selecting a chip raises
''' SelectionChanged with the chip's key and report type. LoadSeries builds the series of one report
''' group: a single chip that carries the owner's key (its Name), the group's type and the group's
''' title (the text ReportListControl gives the item).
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

    Public Sub LoadSeries(ByVal eCodigo As Long, ByVal eTipo As Integer)
        ClearChips()
        Dim lFicha As New Label
        With lFicha
            .AutoSize = True
            .Margin = New Padding(2)
            .Padding = New Padding(4, 2, 4, 2)
            .Font = AppGlobals.Variables.FuenteFichasNormal
            .Text = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943710860), StringDecoder.GetString(-943710285), eTipo, String.Empty)
            .Name = Me.Name
            .Tag = CLng(eTipo)
        End With
        AddHandler lFicha.Click, AddressOf Ficha_Click
        colFichas.Add(lFicha)
        pnlFichas.Controls.Add(lFicha)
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
