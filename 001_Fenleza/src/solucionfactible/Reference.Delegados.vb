Namespace solucionfactible

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub cancelarPorNotaCreditoCompletedEventHandler(ByVal sender As Object, ByVal e As cancelarPorNotaCreditoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub cancelarViaCSDAlmacenadoCompletedEventHandler(ByVal sender As Object, ByVal e As cancelarViaCSDAlmacenadoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub cancelarCompletedEventHandler(ByVal sender As Object, ByVal e As cancelarCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub enviarSolicitudCancelacionCompletedEventHandler(ByVal sender As Object, ByVal e As enviarSolicitudCancelacionCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub timbrarBase64CompletedEventHandler(ByVal sender As Object, ByVal e As timbrarBase64CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub timbrarCompletedEventHandler(ByVal sender As Object, ByVal e As timbrarCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub cancelarBase64CompletedEventHandler(ByVal sender As Object, ByVal e As cancelarBase64CompletedEventArgs)

End Namespace
