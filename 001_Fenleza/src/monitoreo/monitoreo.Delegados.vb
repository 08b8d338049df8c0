Namespace monitoreo

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ObtenerConsumibleCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenerConsumibleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ObtenerConsumibleBajoCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenerConsumibleBajoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ActualizarIndiceEventoCompletedEventHandler(ByVal sender As Object, ByVal e As ActualizarIndiceEventoCompletedEventArgs)

End Namespace
