Namespace ServidorActual

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub ServidorActualCompletedEventHandler(ByVal sender As Object, ByVal e As ServidorActualCompletedEventArgs)

End Namespace
