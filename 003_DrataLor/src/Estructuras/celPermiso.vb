' Pairs a permission key with whether that permission is granted.
Namespace Estructuras

    Public Class celPermiso
        Public Llave As String
        Public Permiso As Boolean
    End Class

End Namespace
