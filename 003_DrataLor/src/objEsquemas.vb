''' <summary>
''' Names of the workflow process table as clsLineaFlujoTrabajo queries it: Tabla holds the query
''' that a WHERE clause completes (also the key of its cached query) and the column names are
''' their own names.
''' </summary>
Friend NotInheritable Class objEsquemas
    Friend NotInheritable Class Tabla
        Friend Const flProcesoLineaFlujoTrabajo As String = "SELECT * FROM flProcesoLineaFlujoTrabajo"
        Friend NotInheritable Class adUsuario
            Friend Const NombreCompleto As String = "NombreCompleto"
        End Class
    End Class
    Friend NotInheritable Class flProcesoLineaFlujoTrabajo
        Friend Const Bitacora As String = "Bitacora"
        Friend Const Contador As String = "Contador"
        Friend Const Estado As String = "Estado"
        Friend Const IndiceObjeto As String = "IndiceObjeto"
        Friend Const IndiceProcesoLineaFlujoTrabajo As String = "IndiceProcesoLineaFlujoTrabajo"
        Friend Const IndiceUsuario As String = "IndiceUsuario"
        Friend Const NombreObjeto As String = "NombreObjeto"
        Friend Const NombreUsuario As String = "NombreUsuario"
        Friend Const TipoObjeto As String = "TipoObjeto"
        Friend Const TipoObjetoSeguimiento As String = "TipoObjetoSeguimiento"
    End Class
End Class
