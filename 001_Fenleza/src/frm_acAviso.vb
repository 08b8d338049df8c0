' Shows a notice for a workflow entity inside NoticeView and records on the server when it is
' closed. Cargar runs the base load, moves the view's access toolbar onto the form and sets up the
' non-saving layout. It then calls CargarIndice, which looks up the company and parent object type
' before loading the view. When the view reports the notice closed, the entity's row is stamped as
' closed with server time and the form closes. Both lookups act only for ClienteWF entities.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_acAviso

    Private mTipoObjetoEntidad As dcTipoObjeto
    ''' <summary>
    ''' Filled only by CargarIndice for ClienteWF. For any other entity type it keeps its default
    ''' value, which still drives the title and NoticeView.
    ''' </summary>
    Private mTipoObjetoPadre As dcTipoObjeto
    Private mNumeroBusqueda As Long

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoObjetoEntidad As Long, ByVal mIndiceRevision As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        Call MyBase.Cargar(mIndice, mEmpresa, mTipoObjetoEntidad, mIndiceRevision, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Me.NoticeView.pnlMenuAcceso.Parent = Me

        Me.BarraPrincipal = Me.NoticeView.pnlMenuAcceso
        Me.mTipoObjetoEntidad = CType(mTipoObjetoEntidad, dcTipoObjeto)

        ' The revision index argument is kept as the search number that is later passed to
        ' NoticeView.
        Me.mNumeroBusqueda = mIndiceRevision
        Call FijarOpcionGuardar(False)
        Me.TerminarCarga(False)
        Call Me.TituloVentana()
        Call AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 3)
        Me.ObtenerFichas().Visible = False

        Call CargarIndice()
    End Sub

    ''' <summary>
    ''' The parameter is Long, so Case False matches 0. The False passed from Cargar becomes 0, and
    ''' any nonzero value falls through with no change.
    ''' </summary>
    Private Sub FijarOpcionGuardar(ByVal mHabilitarGuardar As Long)
        Select Case mHabilitarGuardar
            Case False
                Me.MostrarGuardar(False)
                Me.accBoton.Tag = String.Empty
                Me.Text = Me.Text.Replace(AppGlobals.cMarcaTituloModificado, String.Empty)

                ' Adds a single Guardar tab only when none exists, so repeated calls do not
                ' duplicate it.
                If Me.ObtenerFichas().TotalBotones = 0 Then
                    Call Me.ObtenerFichas().AgregarBoton(String.Empty, "Guardar", String.Empty, 1, Nothing, String.Empty)
                End If
                Me.ObtenerPanelPrincipal().Show()
                Me.Panel.Show()
                Call Me.LogoTipoObjeto(dcTipoObjeto.AvisoDeSaldo, 2)
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
        Me.NoticeView.Terminar()
    End Sub


    Private Sub CargarIndice()
        ' When Cargado is already set, the main session is reset before the query runs again.
        If Me.Cargado Then AppGlobals.ResetMainSession()

        Dim mDatos As DataTable

        Select Case Me.mTipoObjetoEntidad
            Case dcTipoObjeto.ClienteWF
                mDatos = AppGlobals.Connection.Consultar("SELECT cClienteWF.IdEmpresa, cClienteWF.IdTipoObjeto FROM cClienteWF WHERE cClienteWF.IdClienteWF = " & CStr(Me.Indice), True)
                Try
                    ' Rows(0) assumes the id exists. With no row it throws, and Finally still
                    ' disposes the table.
                    With mDatos.Rows(0)
                        Me.Empresa = CLng(.Item("IdEmpresa"))
                        mTipoObjetoPadre = CType(.Item("IdTipoObjeto"), dcTipoObjeto)
                    End With
                Finally
                    If mDatos IsNot Nothing Then mDatos.Dispose()
                End Try

        End Select

        Me.Text = AppGlobals.Variables.MostrarTipoObjeto(Me.mTipoObjetoPadre)
        Me.NoticeView.Cargar(Me.Empresa, 0, Me.Indice, Me.mTipoObjetoEntidad, 0, AppGlobals.Variables.MostrarTipoObjeto(Me.mTipoObjetoPadre), Me.mNumeroBusqueda, Me.mTipoObjetoPadre, dcTipoObjeto.Desarrollador, Me.Indice, Nothing)

        Call AppGlobals.Functions.DarFoco(Me.NoticeView, False)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cancelar = True
    End Sub

    Private Sub NoticeView_AvisoCerrado() Handles NoticeView.AvisoCerrado
        ' One server-time value feeds all three closed columns, so they always agree with each
        ' other.
        Dim mFechaHoraServidor As Date = AppGlobals.Connection.HoraServidor()


        Dim mDatos As DataTable
        Select Case Me.mTipoObjetoEntidad
            Case dcTipoObjeto.ClienteWF
                mDatos = AppGlobals.Connection.Consultar("SELECT cClienteWF.IdClienteWF, cClienteWF.AvisoCerrado, cClienteWF.CerradoFechaHora, cClienteWF.CerradoFecha, cClienteWF.CerradoHora FROM cClienteWF WHERE cClienteWF.IdClienteWF = " & CStr(Me.Indice), "cClienteWF", True, True)
                Try
                    With mDatos.Rows(0)
                        .Item("AvisoCerrado") = 1
                        .Item("CerradoFechaHora") = mFechaHoraServidor
                        .Item("CerradoFecha") = mFechaHoraServidor.Date
                        .Item("CerradoHora") = AppGlobals.FormatDateText(mFechaHoraServidor)
                    End With
                    ' Writes the edited cClienteWF table back. The form closes whether or not the
                    ' entity type matched.
                    Call AppGlobals.Connection.Guardar("cClienteWF", True)
                Finally
                    If mDatos IsNot Nothing Then mDatos.Dispose()
                End Try
        End Select
        Me.Close()
    End Sub
    
    Public ReadOnly Property BarraAviso() As System.Windows.Forms.ToolStrip
        Get
            ' Returns Nothing until Cargado is set, so callers must check the result before using
            ' the toolbar.
            If Not Me.Cargado Then Return Nothing

            Return Me.NoticeView.pnlMenuAcceso

        End Get
    End Property

End Class
