<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")>

' Entry point (MyType WindowsFormsWithCustomSubMain): the compiler starts only My.MyApplication, so Main runs MyWindowsApplication.
Partial Friend Class MyWindowsApplication
    Friend Shared Current As MyWindowsApplication

    <STAThread()> _
    Friend Shared Sub Main(ByVal args As String())
        Current = New MyWindowsApplication
        Current.Run(args)
    End Sub

    ''' <summary>Title of the program's messages.</summary>
    Friend ReadOnly Property Titulo As String
        Get
            Return Info.Title
        End Get
    End Property

    ''' <summary>Writes out pending trace output before the error window shows the exception.</summary>
    Private Sub LogErrores()
        Trace.Flush()
    End Sub
End Class

' Visual Basic's My under the name some callers use: the running application and its forms.
Friend Module MyModule
    Friend ReadOnly Property MyApplication As MyWindowsApplication
        Get
            Return MyWindowsApplication.Current
        End Get
    End Property
    Friend ReadOnly Property Forms As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property
    Friend ReadOnly Property msgCFG As String
        Get
            Return MyWindowsApplication.Current.Titulo
        End Get
    End Property
End Module
