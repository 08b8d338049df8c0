Imports System.Reflection
Imports System.Runtime.Serialization
Imports ClaveCYDAREL40
Imports Xunit

Public Class ClaveCYDAREL40Tests

    ''' <summary>
    ''' One Monday 9:00-18:00: only the part of the range inside the working hours counts, and a
    ''' range before the hours, on another weekday or ending before it starts counts nothing.
    ''' </summary>
    <Theory>
    <InlineData("2026-12-14 08:00", "2026-12-14 12:30", 3.5)>
    <InlineData("2026-12-14 10:00", "2026-12-14 20:00", 8.0)>
    <InlineData("2026-12-14 07:00", "2026-12-14 08:30", 0.0)>
    <InlineData("2026-12-15 10:00", "2026-12-15 12:00", 0.0)>
    <InlineData("2026-12-14 12:00", "2026-12-14 10:00", 0.0)>
    Public Sub CountWorkTicks_OneDay_CountsHoursInsideSchedule(desde As String, hasta As String, horas As Double)
        Using regla As New WorkScheduleRule(DayOfWeek.Monday, New TimeSpan(9, 0, 0), New TimeSpan(18, 0, 0))
            Assert.Equal(TimeSpan.FromHours(horas).Ticks, regla.CountWorkTicks(Date.Parse(desde), Date.Parse(hasta)))
        End Using
    End Sub

    ''' <summary>
    ''' Wednesdays 9:00-17:00 across weeks: every whole Wednesday between the ends counts 8 hours,
    ''' plus the worked part of the first and last day when they fall on a Wednesday
    ''' (Mon 14 to Wed 30: 16th and 23rd whole, 3 h on the 30th; Wed 16 15:00 to Wed 30 20:00:
    ''' 2 h, the 23rd whole, the 30th whole).
    ''' </summary>
    <Theory>
    <InlineData("2026-12-14 10:00", "2026-12-30 12:00", 19.0)>
    <InlineData("2026-12-16 15:00", "2026-12-30 20:00", 18.0)>
    Public Sub CountWorkTicks_AcrossWeeks_AddsEachScheduledDay(desde As String, hasta As String, horas As Double)
        Using regla As New WorkScheduleRule(DayOfWeek.Wednesday, New TimeSpan(9, 0, 0), New TimeSpan(17, 0, 0))
            Assert.Equal(TimeSpan.FromHours(horas).Ticks, regla.CountWorkTicks(Date.Parse(desde), Date.Parse(hasta)))
        End Using
    End Sub

    ''' <summary>
    ''' Amounts are summed per kind and rate (rates equal to six decimals share a group), kind 2
    ''' at rate 0 is left out, and kind 1 at rate 0 is kept.
    ''' </summary>
    <Fact>
    Public Sub AddEntry_GroupsByKindAndRate_SkipsKindTwoAtRateZero()
        ' The constructor reads the document's rows from the database; the test starts past it
        ' with an empty list of entries.
        Dim sincronizador = CType(FormatterServices.GetUninitializedObject(GetType(RowSynchronizer)), RowSynchronizer)
        Dim campo = GetType(RowSynchronizer).GetField("entries", BindingFlags.NonPublic Or BindingFlags.Instance)
        campo.SetValue(sincronizador, New Collection())

        sincronizador.AddEntry(1, 16.0000001D, 100D)
        sincronizador.AddEntry(1, 16.0000004D, 50D)
        sincronizador.AddEntry(1, 8D, 10D)
        sincronizador.AddEntry(2, 16D, 5D)
        sincronizador.AddEntry(2, 0D, 99D)
        sincronizador.AddEntry(1, 0D, 7D)

        Dim grupos = CType(campo.GetValue(sincronizador), Collection).Cast(Of RowSynchronizer.GroupEntry)() _
            .Select(Function(g) String.Format("{0}|{1:0.######}|{2:0.######}", g.Kind, g.Rate, g.Total)).ToArray()
        Assert.Equal({"1|16|150", "1|8|10", "2|16|5", "1|0|7"}, grupos)
    End Sub

    ''' <summary>
    ''' In percentage mode a step below one still advances the bar: a step of 0.4 over a total of 4
    ''' fills a quarter with each call.
    ''' </summary>
    <Fact>
    Public Sub Progress_PercentageWithFractionalStep_Advances()
        Using progreso As New frmProgreso
            progreso.PorPorcentaje(0.4) = 4
            progreso.Avanzar()
            Assert.Equal(25, progreso.Progreso.Value)
        End Using
    End Sub

End Class
