' Stand-in for the two named query texts of sysVariables: they are missing from this copy; each
' holds its own name and decodes nothing.
Namespace Enumeraciones
    ''' <summary>How a document is paid, as ocxFormaPago.TipoFormaPago gives it: 1 cash, 2 credit.</summary>
    Public Enum dcFormaPago As Byte
        Crédito = 2
    End Enum

    Public NotInheritable Class sysVariables
        Public Const codInicioCASE As String = "codInicioCASE"
        Public Const codGeneralDescripcionPresentacionTipo As String = "codGeneralDescripcionPresentacionTipo"
    End Class
End Namespace
