' Entry point (MyType WindowsFormsWithCustomSubMain): the compiler starts only My.MyApplication, so Main runs MyWindowsApplication.
Partial Friend Class MyWindowsApplication
    <STAThread()> _
    Friend Shared Sub Main(ByVal args As String())
        Dim app As New MyWindowsApplication
        app.Run(args)
    End Sub
End Class

' Visual Basic's My under the name some callers use.
Friend Module MyModule
    Friend ReadOnly Property MyApplication As My.MyApplication
        Get
            Return My.Application
        End Get
    End Property
    Friend ReadOnly Property Forms As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property
End Module
