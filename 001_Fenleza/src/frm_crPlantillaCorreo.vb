Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Mail template record, opened from the launcher table as "frmCrPlantillaCorreo".
''' </summary>
Public Class frm_crPlantillaCorreo
    Inherits frmDatos

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frmCrPlantillaCorreo"
        End Get
    End Property

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long,
                                ByVal Opcion3 As Long, ByVal Opcion4 As Long,
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        TerminarCarga(False)
    End Sub

End Class
