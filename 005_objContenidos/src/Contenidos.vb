''' <summary>
''' Column and key names that the screens use to fill rows, grouped by the table or object they name.
''' Each constant is the name itself without the p_ prefix.
''' </summary>
Public NotInheritable Class Contenidos

    Public NotInheritable Class csxDocumento
        Public Const p_IndiceEmpresa As String = "IndiceEmpresa"
        Public Const p_IndiceEntidad As String = "IndiceEntidad"
        Public Const p_TipoEntidad As String = "TipoEntidad"
        Public Const p_IndiceTipoDocumento As String = "IndiceTipoDocumento"
        Public Const p_SerieFolio As String = "SerieFolio"
        Public Const p_FolioDocumento As String = "FolioDocumento"
        Public Const p_IndiceFormaPago As String = "IndiceFormaPago"
        Public Const p_TipoFormaPago As String = "TipoFormaPago"
        Public Const p_TipoCredito As String = "TipoCredito"
        Public Const p_FechaAplicacion As String = "FechaAplicacion"
        Public Const p_FechaDocumento As String = "FechaDocumento"
        Public Const p_UnidadInversion As String = "UnidadInversion"
        Public Const p_IndiceMoneda As String = "IndiceMoneda"
        Public Const p_TipoCambio As String = "TipoCambio"
        Public Const p_Importe As String = "Importe"
        Public Const p_ImporteDocumento As String = "ImporteDocumento"
        Public Const p_IndiceEstadoDocumento As String = "IndiceEstadoDocumento"
        Public Const p_Saldo As String = "Saldo"
        Public Const p_CodigoEntidad As String = "CodigoEntidad"
        Public Const p_IndiceUsuario As String = "IndiceUsuario"
        Public Const p_FechaCaptura As String = "FechaCaptura"
        Public Const p_FechaCancelacion As String = "FechaCancelacion"
        Public Const p_IndiceAlmacen As String = "IndiceAlmacen"
        Public Const p_IndiceUsuarioCancelacion As String = "IndiceUsuarioCancelacion"
        Public Const p_IndiceCondicionesTasas As String = "IndiceCondicionesTasas"
        Public Const p_IndiceReferencia As String = "IndiceReferencia"
        Public Const p_IdReferencia As String = "IdReferencia"
        Public Const p_IdDestinoTransaccion As String = "IdDestinoTransaccion"
        Public Const p_NombreDestinoTransaccion As String = "NombreDestinoTransaccion"
        Public Const p_AsociadoTransaccion As String = "AsociadoTransaccion"
    End Class

    Public NotInheritable Class csxFormaPago
        Public Const p_IndiceCliente As String = "IndiceCliente"
    End Class

    Public NotInheritable Class DocumentosEntidades
        Public Const p_Documento As String = "Documento"
    End Class

    Public NotInheritable Class dcEmpresa
        Public Const p_pRegistrarEntradasAutomaticas As String = "pRegistrarEntradasAutomaticas"
        Public Const p_PreciosActualizablesVerdadero As String = "PreciosActualizablesVerdadero"
        Public Const p_RegistrarEntradasConServicio As String = "RegistrarEntradasConServicio"
    End Class

End Class
