' A data form with one tab whose content view opens only on the first click of that tab, and which
' will not close unless that view confirms and saves. Cargar stores the client type, builds the
' tab and finishes loading. FichaClick loads the tab's content, focuses it, then calls the base
' handler.
Partial Public Class frm_rCobranza
    Inherits frmDatos

    Private mEsPerComercial As DrataLor.Estructuras.dcTipoObjeto


    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The client type is kept as an object type and later passed to ContentView.Open when tab
        ' 1 first loads.
        mEsPerComercial = mTipoCliente
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        BotonCargar_FichaTablero(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        OcultarConfig()

    End Sub
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)


        ' Content is loaded before focusing, so ContentView is open when DarFoco runs.
        BotonCargar_CntTablero(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                AppGlobals.Functions.DarFoco(ContentView, False)

        End Select

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub
    Private Sub BotonCargar_FichaTablero(ByVal IndiceBoton As Long)

        Select Case IndiceBoton

            Case 0

                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                ' The tab is registered with index 1, the index that FichaClick and
                ' BotonCargar_CntTablero act on.
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, "fcn_BTD_0", 1, "fcn_BTD_0", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)


        End Select

    End Sub
    Private Sub BotonCargar_CntTablero(ByVal IndiceBoton As Long)

        ' After a tab's first load, later clicks on it return here without reopening the view.
        If ObtenerFichas().BotonCargado(IndiceBoton) Then Exit Sub

        Select Case IndiceBoton

            Case 1
                ContentView.Open(Indice, Empresa, mEsPerComercial, 0, 0, tltAyuda, True)

        End Select

        ' The flag is set even for indexes that have no case, so those are skipped next time too.
        ObtenerFichas().BotonCargado(IndiceBoton) = True

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Cobranza"
        End Get
    End Property

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' A False result cancels closing and skips the base closing logic.
        If Not ContentView.ConfirmAndSave() Then
            e.Cancel = True
            Exit Sub
        End If

        MyBase.frmDatos_FormClosing(sender, e)

    End Sub
End Class
