' Partial code of the control that adds band elements to the format and clears controls from the
' page panel pnlPagina. The four Add*Block methods build an element name from a band prefix plus
' elementName and pass it, with a band code, to AddFormatElement. BorrarObjetos sweeps pnlPagina
' from its last control backward and keeps IsLocked set for the whole sweep. For each control it
' removes, it detaches the three mouse handlers, then drops the element from its command
' (GetCommandByType), from the page and from Cells.
Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region "Agregar Elemento"

    Private Sub AddHeaderBlock(ByVal elementName As String, ByVal fieldName As String, ByVal table As DataTable, ByVal formatName As String)
        AddFormatElement(ResourceStringDecoder.GetString(1885016379) & elementName, table, fieldName, ResourceStringDecoder.GetString(1885016326), formatName, 0)
    End Sub

    Private Sub AddFooterBlock(ByVal elementName As String, ByVal fieldName As String, ByVal table As DataTable, ByVal formatName As String)
        AddFormatElement(ResourceStringDecoder.GetString(1885016347) & elementName, table, fieldName, ResourceStringDecoder.GetString(1885023974), formatName, 0)
    End Sub

    Private Sub AddDetailBlock(ByVal elementName As String, ByVal fieldName As String, ByVal table As DataTable, ByVal formatName As String)
        AddFormatElement(ResourceStringDecoder.GetString(1885023996) & elementName, table, fieldName, ResourceStringDecoder.GetString(1885023943), formatName, 0)
    End Sub

    Private Sub AddSummaryBlock(ByVal elementName As String, ByVal fieldName As String, ByVal table As DataTable, ByVal formatName As String)
        AddFormatElement(ResourceStringDecoder.GetString(1885023967) & elementName, table, fieldName, ResourceStringDecoder.GetString(1885023914), formatName, 0)
    End Sub

    Public Sub BorrarObjetos(Optional ByVal Todo As Boolean = False)
        Dim ctl As Control
        Dim controlName As String
        Dim removed As Byte
        Dim index As Integer = 0
        ' IsLocked stays True from here until after the loop and is reset before memory is
        ' collected.
        IsLocked = True
        ' index counts controls kept at the end of the collection; a removal shrinks Count, so the
        ' same index then reaches the next earlier control. With five controls: item 4 is removed,
        ' Count becomes 4 and item 3 is read next; if item 3 is kept, index becomes 1 and item 2
        ' is read.
        While pnlPagina.Controls.Count > index
            ctl = pnlPagina.Controls(pnlPagina.Controls.Count - index - 1)
            controlName = ctl.Name
            removed = 0
            If CLng(ctl.Tag) = -1 Or Todo Then
                ' Names of any control reaching here need at least four characters, or Substring
                ' throws.
                Select Case controlName.Substring(0, 4)
                    Case ResourceStringDecoder.GetString(1885015353)
                        Using pic As PictureBox = CType(ctl, PictureBox)
                            With pic
                                RemoveHandler .MouseMove, AddressOf HandleMouseMove
                                RemoveHandler .MouseDown, AddressOf HandleControlClick
                                RemoveHandler .MouseUp, AddressOf HandleMouseUp
                            End With
                        End Using
                        removed = 1
                    Case ResourceStringDecoder.GetString(1885012694)
                        Using lbl As Label = CType(ctl, Label)
                            With lbl
                                RemoveHandler .MouseMove, AddressOf HandleMouseMove
                                RemoveHandler .MouseDown, AddressOf HandleControlClick
                                RemoveHandler .MouseUp, AddressOf HandleMouseUp
                            End With
                        End Using
                        removed = 1
                End Select
                ' Band labels and the two panel kinds are removed only on a full sweep.
                If Todo Then
                    Select Case controlName.Substring(0, 4)
                        Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885023884), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885023967)
                            Using lblBlock As Label = CType(ctl, Label)
                                With lblBlock
                                    RemoveHandler .MouseMove, AddressOf HandleMouseMove
                                    RemoveHandler .MouseDown, AddressOf HandleControlClick
                                    RemoveHandler .MouseUp, AddressOf HandleMouseUp
                                End With
                            End Using
                            removed = 1
                        Case ResourceStringDecoder.GetString(1885017678)
                            ' The label from GetLabelFourteen is moved to the page panel and
                            ' unhooked before this panel is disposed, which takes it out of the
                            ' panel's children and so out of its disposal.
                            GetLabelFourteen().Parent = CType(GetPagePanel(), Control)
                            RemoveHandler GetLabelFourteen().MouseMove, AddressOf HandleMouseMove
                            RemoveHandler GetLabelFourteen().MouseDown, AddressOf HandleControlClick
                            RemoveHandler GetLabelFourteen().MouseUp, AddressOf HandleMouseUp
                            Using pnlText As Panel = CType(ctl, Panel)
                                With pnlText
                                    RemoveHandler .MouseMove, AddressOf HandleMouseMove
                                    RemoveHandler .MouseDown, AddressOf HandleControlClick
                                    RemoveHandler .MouseUp, AddressOf HandleMouseUp
                                End With
                            End Using
                            removed = 1
                        Case ResourceStringDecoder.GetString(1885016750)
                            ' Same handling as the other panel kind, applied to the label from
                            ' GetLabelThirteen.
                            GetLabelThirteen().Parent = CType(GetPagePanel(), Control)
                            RemoveHandler GetLabelThirteen().MouseMove, AddressOf HandleMouseMove
                            RemoveHandler GetLabelThirteen().MouseDown, AddressOf HandleControlClick
                            RemoveHandler GetLabelThirteen().MouseUp, AddressOf HandleMouseUp
                            Using pnlMulti As Panel = CType(ctl, Panel)
                                With pnlMulti
                                    RemoveHandler .MouseMove, AddressOf HandleMouseMove
                                    RemoveHandler .MouseDown, AddressOf HandleControlClick
                                    RemoveHandler .MouseUp, AddressOf HandleMouseUp
                                End With
                            End Using
                            removed = 1
                    End Select
                End If
            End If
            ' The command is cleared by name before the control is removed and disposed, and the
            ' Cells entry is dropped last; index is not advanced because the collection shrank.
            If removed = 1 Then
                GetCommandByType(controlName).QuitarElementoManual(controlName)
                pnlPagina.Controls.Remove(ctl)
                ctl.Dispose()
                Cells.Remove(controlName)
            Else
                index += 1
            End If
        End While
        ' The summary bar is hidden only when everything was cleared.
        If Todo Then GetSummaryBar().Visible = False
        IsLocked = False
        Call AppUtilities.CollectGarbage()
    End Sub

#End Region

End Class
