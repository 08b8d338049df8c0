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

    ' The event entry's action button tells its schedule through Closed, the event EventScheduler
    ' connects (AddHandler ctlEvento.Closed) to remove that entry.
    <Fact>
    Public Sub EventEntryActionButtonReachesTheSchedulesHandler()
        Dim avisos As New List(Of Fenleza.LineCaptureControl)
        Using evento As New Fenleza.LineCaptureControl()
            AddHandler evento.Closed, Sub(origen As Fenleza.LineCaptureControl) avisos.Add(origen)
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(evento.ActionButton, {EventArgs.Empty})
            Assert.Same(evento, Assert.Single(avisos))
        End Using
    End Sub

End Class
