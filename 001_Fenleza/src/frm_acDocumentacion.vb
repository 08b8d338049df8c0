' Loads the documents attached to the parent activity of a workflow step, and marks that step as
' scheduled for the current user when the form closes after the documents were reviewed. Cargar
' makes the embedded documentation control's button bar the form's main bar, stores the origin
' type and revision, sets up the title and panels, and then calls ConsultarAsociacion. That method
' reads the parent object from FasesPaso, fills the message box from the association row and
' starts the control on that parent. The Revisado event, or an empty document list, sets
' DocumentacionRevisada, which FormClosing reads to decide whether to write the step back.
Imports DrataLor.Estructuras
Imports DrataLor

Public Class frm_acDocumentacion
    Inherits frmDatos

    ''' <summary>
    ''' Comes from the entity-type argument of Cargar and selects the lookup branch in
    ''' ConsultarAsociacion.
    ''' </summary>
    Private TipoObjetoOrigen As dcTipoObjeto
    Private IndiceObjetoOrigen As Long
    ''' <summary>
    ''' Filled only in the FasesPaso branch. For any other origin type, this field and
    ''' IndiceObjetoPadre keep their default values when they are passed to AgregarDocumentos.
    ''' </summary>
    Private TipoObjetoPadre As dcTipoObjeto
    Private IndiceObjetoPadre As Long
    ''' <summary>
    ''' Revision index from Cargar, used as the Indice_Objeto_Origen filter in both the association
    ''' query and the closing query.
    ''' </summary>
    Private IndiceRevision As Long

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoObjetoEntidad As Long, ByVal mIndiceRevision As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoObjetoEntidad, mIndiceRevision, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' Moves the control's button bar onto the form so it can act as BarraPrincipal.
        ocxDocumentacion.BarraBotones.Parent = Me
        BarraPrincipal = ocxDocumentacion.BarraBotones
        TipoObjetoOrigen = mTipoObjetoEntidad
        IndiceRevision = mIndiceRevision

        ' Opcion 0 is the only value CargarTitulo acts on.
        CargarTitulo(0)
        TerminarCarga(False)
        TituloVentana()
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        ConsultarAsociacion()
    End Sub

    Private Sub CargarTitulo(ByVal Opcion As Long)
        If Opcion = 0 Then
            MostrarGuardar(False)

            accBoton.Tag = ""

            Me.Text = Me.Text.Replace("Título del Documento", String.Empty)

            ' Adds the single tab only when the bar is empty, so a repeated call does not
            ' duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                ObtenerFichas().AgregarBoton(String.Empty, "Documentación", String.Empty, 1, Nothing, String.Empty)
            End If
            ObtenerPanelPrincipal().Show()
            Panel_Revision.Show()
            LogoTipoObjeto(dcTipoObjeto.Documentacion, 2)
            OcultarConfig()
        End If
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()

        ocxDocumentacion.BorrarTodo()
    End Sub

    Private Sub ConsultarAsociacion()
        ' Resets the session only on a reload, not on the first load.
        If Cargado Then
            AppGlobals.ResetMainSession()
        End If
        Select Case TipoObjetoOrigen
            Case dcTipoObjeto.FasePaso
                Using dtObjeto As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM FasesPaso WHERE Indice = " & Indice, True)
                    ' Takes the first row without checking, so a step index that returns no row
                    ' throws here.
                    With dtObjeto.Rows(0)
                        IndiceObjetoPadre = .Item("Indice_Objeto_Actividad")
                        TipoObjetoPadre = .Item("Tipo_Objeto_Actividad")
                    End With
                End Using
                Using dtAsociacion As DataTable = AppGlobals.Connection.Consultar("SELECT Tipo_Objeto_Destino, Indice_Objeto_Destino FROM TiposObjetoAsociacion WHERE Tipo_Objeto_Origen = " & Indice & StringTable.GetString(-943669785) & TipoObjetoOrigen & " AND Indice_Objeto_Origen = " & IndiceRevision, True)
                    With dtAsociacion.Rows(0)
                        txtMsg.Text = .Item(StringTable.GetString(-943716409))
                    End With
                End Using
        End Select
        Me.Text = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Documentacion)
        ocxDocumentacion.Iniciar(My.Application.Info, Empresa, TipoObjetoPropietario)
        ocxDocumentacion.AgregarDocumentos(TipoObjetoPadre, IndiceObjetoPadre, 0, LicenseManager.CurrentUser.ID, 0, True)
        ocxDocumentacion.DarFoco()
        ' With no documents there is nothing to review, so closing still updates the step.
        If ocxDocumentacion.Documentos.Count = 0 Then
            Me.DocumentacionRevisada = True
        End If
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cancels every tab click, which keeps the form on its single documentation tab.
        Cancelar = True
    End Sub

    Private Sub ocxDocumentacion_GeneralHabilitado(ByVal Valor As Boolean) Handles ocxDocumentacion.GeneralHabilitado
        Me.GeneralHabilitado(Valor)
    End Sub

    Private DocumentacionRevisada As Boolean = False
    Private Sub ocxDocumentacion_Revisado() Handles ocxDocumentacion.Revisado
        Me.DocumentacionRevisada = True
    End Sub

    Private Sub frm_acDocumentacion_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Does nothing if closing was already cancelled elsewhere.
        If e.Cancel = True Then Exit Sub

        ' Server time is read once so that both updates below share one timestamp.
        Dim Fecha As DateTime = AppGlobals.Connection.HoraServidor()

        If Me.DocumentacionRevisada Then
            Using dtPaso As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM FasesPaso WHERE Indice = " & Me.Indice & StringTable.GetString(-943669785) & TipoObjetoOrigen & " AND Indice_Objeto_Origen = " & IndiceRevision, "FasesPaso", True, True)
                With dtPaso.Rows(0)
                    .Item("Estado") = flEstadoPaso.Programado
                    .Item("Usuario_Recibe_Indice_Flujo") = LicenseManager.CurrentUser.ID
                    .Item("Usuario_Recibe_Nombre_Flujo") = LicenseManager.CurrentUser.Nombre
                    .Item("Usuario_Recibe") = LicenseManager.CurrentUser.Nombre

                    ' Clears the documentation agenda of the user held in Usuario_Recibe_Indice,
                    ' which this block does not change.
                    AppGlobals.Connection.BorrarAgenda(.Item("Usuario_Recibe_Indice"), dcTipoObjeto.Documentacion)

                End With
                AppGlobals.Connection.Guardar("FasesPaso", True)
            End Using
            ' Resets the session between the first save and the second read of the same table.
            AppGlobals.ResetMainSession()
            ' Re-reads the step by Indice alone. The counter restarts at 1, Apertura keeps the
            ' full server time, and Ultima_Actualizacion keeps only its date, so a time of 14:30
            ' is stored as midnight of that day.
            Using dtActualizacion As DataTable = AppGlobals.Connection.Consultar("SELECT Estado, Apertura, Ultima_Actualizacion, Clasificacion, Contador_Actualizaciones FROM FasesPaso WHERE Indice = " & Me.Indice, "FasesPaso", True, True)
                With dtActualizacion.Rows(0)
                    .Item("Contador_Actualizaciones") = 1
                    .Item("Apertura") = Fecha
                    .Item("Ultima_Actualizacion") = Fecha.Date
                    .Item("Estado") = flEstadoPaso.Programado
                End With
                AppGlobals.Connection.Guardar("FasesPaso", True)
            End Using
        End If
    End Sub
End Class
