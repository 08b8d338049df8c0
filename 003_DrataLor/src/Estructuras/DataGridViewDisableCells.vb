Namespace Estructuras
    ''' <summary>
    ''' A grid button cell that can be hidden: with Mostrado False it draws only its background and
    ''' border, and a click on it is not passed on.
    ''' </summary>
    Public Class DataGridViewDisableButtonCell
        Inherits DataGridViewButtonCell

        Public Mostrado As Boolean = True

        Public Overrides Function Clone() As Object
            Dim mCelda As DataGridViewDisableButtonCell = CType(MyBase.Clone(), DataGridViewDisableButtonCell)
            mCelda.Mostrado = Mostrado
            Return mCelda
        End Function

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            If Not Mostrado Then paintParts = paintParts And (DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            If Mostrado Then MyBase.OnMouseClick(e)
        End Sub
    End Class

    ''' <summary>
    ''' A grid check box cell that can be hidden the same way: with Mostrado False it draws only its
    ''' background and border and cannot be ticked.
    ''' </summary>
    Public Class DataGridViewDisableCheckBoxCell
        Inherits DataGridViewCheckBoxCell

        Public Mostrado As Boolean = True

        Public Overrides Function Clone() As Object
            Dim mCelda As DataGridViewDisableCheckBoxCell = CType(MyBase.Clone(), DataGridViewDisableCheckBoxCell)
            mCelda.Mostrado = Mostrado
            Return mCelda
        End Function

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            If Not Mostrado Then paintParts = paintParts And (DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End Sub

        Protected Overrides Sub OnContentClick(ByVal e As DataGridViewCellEventArgs)
            If Mostrado Then MyBase.OnContentClick(e)
        End Sub
    End Class
End Namespace
