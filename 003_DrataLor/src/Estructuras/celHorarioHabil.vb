Namespace Estructuras
    ''' <summary>
    ''' Working hours of one weekday. The count is ClaveCYDAREL40's WorkScheduleRule.CountWorkTicks.
    ''' </summary>
    Public Class celHorarioHabil
        Implements IDisposable

        Private ReadOnly mRegla As ModelTypes.WorkScheduleRule

        Public Sub New(ByVal mDia As Integer, ByVal mDesde As TimeSpan, ByVal mHasta As TimeSpan)
            mRegla = New ModelTypes.WorkScheduleRule(mDia, mDesde, mHasta)
        End Sub

        ''' <summary>Working time between the two dates, in ticks.</summary>
        Public Function SumarTiempo(ByVal mFechaInicio As Date, ByVal mFechaFin As Date) As Long
            Return mRegla.CountWorkTicks(mFechaInicio, mFechaFin)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mRegla.Dispose()
        End Sub
    End Class
End Namespace
