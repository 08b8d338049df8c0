Imports Xunit

Public Class FenlezaPanelsTests

    ' A step review with nothing left to save completes and tells its host through ActivityChanged,
    ' the event frm_acActividad handles (Report.ActivityChanged) to mark the step modified.
    <Fact>
    Public Sub StepReviewCompletionReachesTheHostsHandler()
        Dim avisos As New List(Of Boolean)
        Using revision As New Fenleza.ActivityReviewControl()
            AddHandler revision.ActivityChanged, Sub(valor As Boolean) avisos.Add(valor)
            Assert.True(revision.TryComplete())
        End Using
        Assert.Equal(New Boolean() {True}, avisos.ToArray())
    End Sub

End Class
