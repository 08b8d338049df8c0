Imports System.Reflection

''' <summary>
''' 001's list controls start their detail timers as soon as their grid is laid out (Mono raises a
''' scroll on the first resize), and their designers leave the timers out of Dispose. A timer left
''' running after a test ticks without a connection while a later test pumps messages, so the tests
''' that create 001's windows stop them.
''' </summary>
Friend Module FormTimers

    Friend Sub StopTimers(ByVal root As Control)
        StopTimers(root, New HashSet(Of Object))
    End Sub

    Private Sub StopTimers(ByVal item As Object, ByVal seen As HashSet(Of Object))
        If item Is Nothing OrElse Not seen.Add(item) Then Return
        Dim tipo As Type = item.GetType()
        While tipo IsNot Nothing AndAlso tipo.Assembly IsNot GetType(Control).Assembly
            For Each campo In tipo.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If GetType(Timer).IsAssignableFrom(campo.FieldType) Then
                    Dim reloj = CType(campo.GetValue(item), Timer)
                    If reloj IsNot Nothing Then reloj.Stop()
                ElseIf GetType(Control).IsAssignableFrom(campo.FieldType) Then
                    StopTimers(campo.GetValue(item), seen)
                End If
            Next
            tipo = tipo.BaseType
        End While
        If TypeOf item Is Control Then
            For Each hijo As Control In CType(item, Control).Controls
                StopTimers(hijo, seen)
            Next
        End If
    End Sub

End Module
