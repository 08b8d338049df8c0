''' <summary>
''' Puente entre la página de mapas de un WebBrowser y el programa.
''' </summary>
Public Class clsUbicacion

    ''' <summary>
    ''' Objeto de scripting (ObjectForScripting) del WebBrowser: la página llama a sus métodos
    ''' con window.external y cada método lanza el evento del mismo nombre.
    ''' </summary>
    <ComVisible(True)>
    Public Class EventosJava

        Public Event eventoAbrirOrden(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long, ByVal Empresa As Long)
        Public Event eventoSeleccionarLinea(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long)
        Public Event eventoTerminarCarga()
        Public Event eventoObtenerUbicacion(ByVal Ubicacion As String)

        Public Sub AbrirOrden(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long, ByVal Empresa As Long)
            RaiseEvent eventoAbrirOrden(IndiceDocumento, TipoDocumento, Empresa)
        End Sub

        Public Sub SeleccionarLinea(ByVal IndiceDocumento As Long, ByVal TipoDocumento As Long)
            RaiseEvent eventoSeleccionarLinea(IndiceDocumento, TipoDocumento)
        End Sub

        Public Sub TerminarCarga()
            RaiseEvent eventoTerminarCarga()
        End Sub

        ''' <summary>
        ''' Ubicación en texto "latitud/longitud".
        ''' </summary>
        Public Sub ObtenerUbicacion(ByVal Ubicacion As String)
            RaiseEvent eventoObtenerUbicacion(Ubicacion)
        End Sub

    End Class

End Class
