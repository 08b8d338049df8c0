Imports DrataLor.Estructuras

''' <summary>
''' Dispatch request of a workflow step: the same window as ActivityForm, opened for one document.
''' </summary>
Public Class DocumentForm
    Inherits ActivityForm

    Public Sub EjecutarDespacho(ByVal Empresa As Long, ByVal IndiceCliente As Long, ByVal IndiceProceso As Long, ByVal TipoObjeto As dcTipoObjeto,
                                ByVal IndiceActividad As Long, ByVal Etiqueta As String, ByVal IndiceRevision As Long, ByVal TipoDocumentoModelo As dcTipoObjeto,
                                ByVal TipoObjetoMostrar As dcTipoObjeto, ByVal IndiceDocumentoModelo As Long, ByVal Padre As Form)
        Me.Text = AppGlobals.Variables.MostrarTipoObjeto(TipoObjeto)
        lblEtiqueta.Text = Etiqueta
        dtpFecha.Value = AppGlobals.Connection.HoraServidor()
    End Sub

End Class
