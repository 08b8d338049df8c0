' Keeps the capture dashboard's counter balances, Enter-key handling and text search over the
' series grid. RecalculateBalances queries the database for each flagged counter line and each
' series line, and writes a running balance back to the counter line. The search methods read the
' text from GetSearchControl(). They test two columns of each series line and move or highlight
' capSeries.LineaSeleccionada. ProcessCmdKey turns Enter on certain controls into a different
' keystroke.
Imports DrataLor.DatosClave
Imports DrataLor
Imports objCaptura
Imports objContenidos
imports DrataLor.ModuloComun

Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl

#Region "Delegados"


    Public Delegate Sub BusyChangedHandler(ByVal p0 As Boolean)
    ''' <summary>
    ''' The second parameter is ByRef, so a handler can pass a Boolean back to the code that raised
    ''' the event.
    ''' </summary>
    Public Delegate Sub StateChangedHandler(ByVal p0 As String, ByRef p1 As Boolean)
    Public Delegate Sub ActionHandler(ByVal p0 As Date, ByVal p1 As Date)

#End Region

#Region "Funciones/Métodos Públicos"

#End Region

#Region "Funciones/Métodos Privados"

    ''' <summary>
    ''' A counter line is processed when either of its two flag columns converts to 1. Because VB's
    ''' Or does not short-circuit, both columns must convert to Byte. For each such counter, ciclo
    ''' carries across all series lines in order: query sum plus carry, minus the series value for
    ''' this counter, floored at 0. Example: the first series sums 10 and subtracts 4, giving 6. The
    ''' second adds 3, giving 9, then subtracts 12, giving -3, which is clamped to 0. So 0 is
    ''' stored.
    ''' </summary>
    Private Sub RecalculateBalances()


        Dim lca, lcl As objCaptura.Captura.capLinea
        For Each lca In capContadores.Lineas
            If CByte(lca.Valor(StringDecoder.GetString(-943419383))) = 1 Or CByte(lca.Valor(StringDecoder.GetString(-943419327))) = 1 Then
                Dim ciclo As Decimal = 0
                For Each lcl In capSeries.Lineas
                    ' The SQL text is built by joining decoded fragments with _counterId, the
                    ' series line ID and the counter line ID. The IDs are placed into the text
                    ' directly.
                    Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943417093) & _counterId & StringDecoder.GetString(-943695374) & lcl.ID & StringDecoder.GetString(-943652286) & lca.ID & StringDecoder.GetString(-943630650), True)
                        Dim dr As DataRow
                        For Each dr In dt.Rows
                            ' Rows whose column is null are skipped, so an empty result adds
                            ' nothing.
                            If Not dr.IsNull(StringDecoder.GetString(-943524481)) Then ciclo += CDec(dr.Item(StringDecoder.GetString(-943524540)))
                        Next
                        ' The series line's value is read under a decoded prefix joined to the
                        ' counter ID, so each counter has its own column on the series line.
                        ciclo -= CDec(lcl.Valor(StringDecoder.GetString(-943679553) & lca.ID))
                        If ciclo < 0 Then ciclo = 0
                    End Using
                Next
                lca.Valor(StringDecoder.GetString(-943524481)) = ciclo

            End If
        Next

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' 256 and 260 are the Win32 WM_KEYDOWN and WM_SYSKEYDOWN messages, so key-up and character
        ' messages go straight to the base class.
        If msg.Msg = 256 Or msg.Msg = 260 Then

            Select Case keyData
                Case Keys.Enter

                    If Not ActiveControl Is Nothing Then

                        If Not ActiveControl.Name.Contains(StringDecoder.GetString(-943681901)) Then

                            With ActiveControl

                                ' A name must be longer than three characters to be checked. A
                                ' name of exactly three characters is ignored even if it matches a
                                ' prefix.
                                If .Name.Length > 3 Then
                                    Select Case .Name.Substring(0, 3)
                                        Case StringDecoder.GetString(-943681857), StringDecoder.GetString(-943681847), StringDecoder.GetString(-943681853), StringDecoder.GetString(-943681827), StringDecoder.GetString(-943681833)

                                            ' Sends a decoded key sequence in place of Enter.
                                            ' Returning True consumes the original Enter so the
                                            ' base class never sees it.
                                            SendKeys.Send(StringDecoder.GetString(-943681823))
                                            Return True

                                    End Select
                                End If

                            End With
                        End If
                    End If

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Returns Nothing until _companyLoaded is set, so callers must handle a missing panel.
    ''' </summary>
    Friend Function GetHostPanel() As System.Windows.Forms.Panel

        If Not _companyLoaded Then Return Nothing

        Return GetLeftPanel()

    End Function

    Private Sub SelectPreviousMatch()

        ' An empty search text leaves the selection unchanged.
        If GetSearchControl().CadenaOriginal.Length = 0 Then Exit Sub

        Dim linea As objCaptura.Captura.capLinea

        ' Scans backward from the line before the current selection, down to index 1. It stops at
        ' the first line where either column contains the uppercased search text. If nothing
        ' matches, the selection stays where it is.
        Dim lc_indiceActual As Integer = capSeries.LineaSeleccionada - 1

        For i As Integer = lc_indiceActual To 1 Step -1
            linea = capSeries.Lineas(i)
            Dim bol_Inicio As Boolean
            If linea.Valor(StringDecoder.GetString(-943692287)) Is Nothing Then
                bol_Inicio = False
            Else
                ' Only the search text is uppercased. The stored value is compared as it is, so a
                ' match depends on the data already being upper case.
                If CStr(linea.Valor(StringDecoder.GetString(-943692287))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Inicio = True
                Else
                    bol_Inicio = False
                End If
            End If
            Dim bol_Final As Boolean
            If linea.Valor(StringDecoder.GetString(-943692250)) Is Nothing Then
                bol_Final = False
            Else
                If CStr(linea.Valor(StringDecoder.GetString(-943692250))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Final = True
                Else
                    bol_Final = False
                End If
            End If
            If bol_Inicio Or bol_Final Then
                capSeries.LineaSeleccionada = i

                Exit For
            End If
        Next

    End Sub


    ''' <summary>
    ''' Every line's two cells are reset to transparent before the empty-text check. Clearing the
    ''' search therefore also removes old highlighting.
    ''' </summary>
    Private Sub HighlightMatches(ByRef GridDataView As System.Windows.Forms.DataGridView, ByRef tloFunciones As ToolStrip)

        Dim linea As objCaptura.Captura.capLinea

        For Each linea In capSeries.Lineas
            linea.ColorFondoCelda(StringDecoder.GetString(-943692287)) = Color.Transparent
            linea.ColorFondoCelda(StringDecoder.GetString(-943692250)) = Color.Transparent
        Next

        If GetSearchControl().CadenaOriginal.Length = 0 Then Exit Sub

        Dim blnSwitch As Byte = 0

        For Each linea In capSeries.Lineas
            Dim bol_Inicio As Boolean
            If linea.Valor(StringDecoder.GetString(-943692287)) Is Nothing Then
                bol_Inicio = False
            Else
                If CStr(linea.Valor(StringDecoder.GetString(-943692287))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Inicio = True
                Else
                    bol_Inicio = False
                End If
            End If
            Dim bol_Final As Boolean
            If linea.Valor(StringDecoder.GetString(-943692250)) Is Nothing Then
                bol_Final = False
            Else
                If CStr(linea.Valor(StringDecoder.GetString(-943692250))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Final = True
                Else
                    bol_Final = False
                End If
            End If
            If bol_Inicio Or bol_Final Then
                linea.ColorFondoCelda(StringDecoder.GetString(-943692287)) = Color.Yellow
                linea.ColorFondoCelda(StringDecoder.GetString(-943692250)) = Color.Yellow
                ' blnSwitch lets only the first matching line, in grid order, become the
                ' selection. Later matches are only coloured.
                If blnSwitch = 0 Then
                    blnSwitch = 1
                    capSeries.LineaSeleccionada = linea.Index
                End If
            End If


        Next

    End Sub

    ''' <summary>
    ''' Only moves keyboard focus to the series grid. Its signature matches BusyChangedHandler.
    ''' </summary>
    Private Sub FocusSeries(ByVal vpData As Boolean)

        With Me
            .capSeries.Select()
        End With

    End Sub

    Private Sub SelectNextMatch()

        If GetSearchControl().CadenaOriginal.Length = 0 Then Exit Sub

        Dim linea As objCaptura.Captura.capLinea

        ' Scans forward from the line after the selection up to TotalLineas inclusive. The
        ' selection changes only when a match is found.
        Dim lc_indiceActual As Integer = capSeries.LineaSeleccionada + 1
        Dim lc_Total As Integer = capSeries.TotalLineas

        For i As Integer = lc_indiceActual To lc_Total
            linea = capSeries.Lineas(i)

            Dim bol_Inicio As Boolean
            If linea.Valor(StringDecoder.GetString(-943692287)) Is Nothing Then
                bol_Inicio = False
            Else
                If CStr(linea.Valor(StringDecoder.GetString(-943692287))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Inicio = True
                Else
                    bol_Inicio = False
                End If
            End If
            Dim bol_Final As Boolean
            If linea.Valor(StringDecoder.GetString(-943692250)) Is Nothing Then
                bol_Final = False
            Else
                If CStr(linea.Valor(StringDecoder.GetString(-943692250))).Contains(GetSearchControl().CadenaOriginal.ToUpper) Then
                    bol_Final = True
                Else
                    bol_Final = False
                End If
            End If

            If bol_Inicio Or bol_Final Then
                capSeries.LineaSeleccionada = i
                Exit For
            End If
        Next


    End Sub

    Private Sub OnToolItemClick(ByVal sender As Object, ByVal e As EventArgs)

        ' The sender must be a ToolStripItem, or the cast throws. Items whose names do not match
        ' are ignored.
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943643069)
                OpenDataForm()
        End Select

    End Sub


#End Region

#Region "Clases Privadas"


#End Region

End Class
