''' <summary>
''' Dialog that replaces the representative (IndicePersonal) of one workflow document in
''' flDocumento. Cargar must run first: it stores the company, the workflow line and the document
''' index, and on its first call only it loads the window texts, builds the toolbar and reads the
''' current representative and reference type. Saving, from tbGuardar or F7, checks the reason text
''' and the chosen person, raises Actualizado, logs a workflow activity when the line has a process,
''' and then updates the document row. Callers read Abierto and Cancelado afterwards to learn
''' whether the window is still open and whether the change was saved.
''' </summary>
Public Class frm_flCambiarRepresentante

    'local variable(s) to hold property value(s)
    Private mpEmpresa As Long
    ''' <summary>
    ''' Guardar disposes this line and sets it to Nothing after it writes the activity, so it serves
    ''' one save per Cargar.
    ''' </summary>
    Private mpLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' Set after the first Cargar, so later calls replace the stored values without rebuilding the
    ''' toolbar or reloading the data.
    ''' </summary>
    Private mpIniciado As Boolean = False
    Private mpIndiceDocumento As Long
    ''' <summary>
    ''' Guardar refuses this value so the same person cannot be chosen again. It stays 0 if
    ''' flDocumento has no matching row.
    ''' </summary>
    Private mpIndicePersonalActual As Long
    ''' <summary>
    ''' Picks the wording of the activity text in Guardar.
    ''' </summary>
    Private mpTipoReferencia As DrataLor.Estructuras.dcTipoObjeto
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Only a successful save clears this, so closing with Escape, tbCerrar or the window frame
    ''' reports a cancellation.
    ''' </summary>
    Public Cancelado As Boolean = True

    Public Delegate Sub RepresentativeChangedHandler(ByVal pIndicePersonal As Long)

    Public Event Actualizado As RepresentativeChangedHandler

    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal mIndiceDocumento As Long)

        mpLineaFlujoTrabajo = mLineaFlujoTrabajo
        mpEmpresa = mEmpresa
        mpIndiceDocumento = mIndiceDocumento
        If mpIniciado = False Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, False, Nothing)
            CargarHerramientas()
            ' Order matters: CargarHerramientas starts the selector with mpEmpresa, which must
            ' already be assigned above.
            CargarDatos()
            mpIniciado = True
        End If
    End Sub

    Private Sub CargarHerramientas()

        'ToolBar guardar, cerrar
        AppGlobals.AddToolStripSeparator(tsFicha, "tsbGuardar", String.Empty)

        AppGlobals.AddToolStripButton(String.Empty, tsFicha, "tbGuardar", 6, "tbGuardar", String.Empty, 0, AddressOf Herramienta_Click, String.Empty, 1)

        AppGlobals.AddToolStripSeparator(tsFicha, "tsbCerrar", String.Empty)

        AppGlobals.AddToolStripButton(String.Empty, tsFicha, "tbCerrar", 7, "tbCerrar", String.Empty, 0, AddressOf Herramienta_Click, String.Empty, 1)

        ocxSolicitante.Iniciar(AppGlobals.Connection, My.Application.Info, mpEmpresa, DrataLor.Estructuras.dcTipoObjeto.AdmPersonal, True, False)
    End Sub

    Private Sub CargarDatos()
        ' Guardar treats 0 as "nobody chosen", so the user must pick a person before a save can go
        ' through.
        ocxSolicitante.IndicePersonal = 0
        ocxSolicitante.MostrarGuardar(True)
        ' Only the first row is read. With no rows, both fields keep their earlier values, which
        ' are 0 on the first load.
        Using mdt As DataTable = AppGlobals.Connection.Consultar("SELECT TipoReferenciaLicencia, IndicePersonal FROM flDocumento WHERE IndiceInstancia=" & mpIndiceDocumento, True)
            If mdt.Rows.Count > 0 Then
                With mdt.Rows(0)
                    mpTipoReferencia = .Item("TipoReferenciaLicencia")
                    mpIndicePersonalActual = .Item("IndicePersonal")
                End With
            End If
        End Using
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_flCambiarRepresentante"
        End Get
    End Property

    Private Sub txtResolucion_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtResolucion.TextChanged
        ' Formats the reason on every keystroke, with a limit of 1000 characters.
        AppGlobals.Functions.FormatoTexto(Me.txtResolucion, DrataLor.Estructuras.tvTipoCampo.Observaciones, 1000, False)
    End Sub

    Private Sub Herramienta_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both toolbar buttons share this handler and are told apart by the Name given in
        ' CargarHerramientas.
        Select Case DirectCast(sender, System.Windows.Forms.ToolStripItem).Name
            Case "tbGuardar"
                ' If the checks fail, the form stays open and Cancelado stays True.
                If Guardar() = False Then Exit Sub
                Cancelado = False
                Me.Close()
            Case "tbCerrar"
                Me.Close()
        End Select
    End Sub

    Private Sub frm_flCambiarRepresentante_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

    Private Sub frm_flCambiarRepresentante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyData
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case System.Windows.Forms.Keys.F7
                ' F7 does the same as tbGuardar.
                If Guardar() = False Then Exit Sub
                Cancelado = False
                Me.Close()
        End Select
    End Sub

    Private Function Guardar() As Boolean
        Dim mLocalizacion As String
        Dim mResultado As String

        ' Exit Function returns the Boolean default, False.
        If AppGlobals.Functions.FormatoValor(Me.txtResolucion, DrataLor.Estructuras.tvTipoCampo.Texto, 1000) Is Nothing Then Exit Function
        If txtResolucion.Text.Length = 0 Then Exit Function

        ' Nuevo Representante
        If ocxSolicitante.IndicePersonal = 0 Then
            ' Returns False without a message when no person is selected.
            Exit Function
        ElseIf ocxSolicitante.IndicePersonal = mpIndicePersonalActual Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "MismoRepresentante", 1, String.Empty), vbInformation, AppGlobals.Variables.pgNombrePrograma)
            Return False
        End If
        ' The returned value is handed back to SetFormBusy at the end to restore the form.
        mLocalizacion = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        AppGlobals.Connection.Ejecutar("SET NOCOUNT ON", False)

        ' Raised before flDocumento is updated, so handlers get the new index while the row still
        ' holds the old one.
        RaiseEvent Actualizado(ocxSolicitante.IndicePersonal)

        If mpLineaFlujoTrabajo.SinProceso = False Then
            mResultado = String.Empty
            ' Reference types not listed leave mResultado empty, but the activity is still
            ' generated. For a supplier invoice the text is "CAMBIO de REPRESENTANTE de: ", then
            ' the current person's display name, then the reason.
            Select Case mpTipoReferencia
                Case DrataLor.Estructuras.dcTipoObjeto.AdmFacturaProveedor, DrataLor.Estructuras.dcTipoObjeto.AdmFacturaProveedorAcreedor
                    mResultado = "CAMBIO de REPRESENTANTE de: " & AppGlobals.Variables.MostrarPersonal(AppGlobals.Connection, mpIndicePersonalActual) & ", al presentar el siguiente motivo " & Me.txtResolucion.Text
                Case DrataLor.Estructuras.dcTipoObjeto.ObraSegunAgentes, DrataLor.Estructuras.dcTipoObjeto.ObraDummie, DrataLor.Estructuras.dcTipoObjeto.ObraSuspendida
                    mResultado = "CAMBIO de REPRESENTANTE de: " & AppGlobals.Variables.MostrarPersonal(AppGlobals.Connection, mpIndicePersonalActual) & ", al presentar el siguiente motivo " & Me.txtResolucion.Text
            End Select
            mpLineaFlujoTrabajo.GenerarActividadCambioRepresentante(Now.Date, mResultado)
            mpLineaFlujoTrabajo.Dispose()
            mpLineaFlujoTrabajo = Nothing
        End If
        ' guardar cambios
        AppGlobals.Connection.Ejecutar("UPDATE flDocumento SET IndicePersonal=" & ocxSolicitante.IndicePersonal & " WHERE IndiceInstancia=" & mpIndiceDocumento & " ", False)

        AppGlobals.Connection.Ejecutar("SET NOCOUNT OFF", False)

        AppGlobals.SetFormBusy(Me, False, mLocalizacion, String.Empty)

        AppGlobals.ResetMainSession()
        Return True
    End Function

    Private Sub HabilitarControles(ByVal pHabilitar As Boolean)
        ' The selector can raise its event after the form is disposed, so this guard skips
        ' touching the disposed controls.
        If Me.IsDisposed Then Exit Sub
        Me.pnlSolicitud.Enabled = pHabilitar
        Me.tsFicha.Enabled = pHabilitar
    End Sub

    Private Sub ocxSolicitante_GeneralHabilitado(ByVal pHabilitar As Boolean) Handles ocxSolicitante.GeneralHabilitado
        Me.HabilitarControles(pHabilitar)
    End Sub

    Private Sub ocxSolicitante_Modificado(ByVal sender As Object, ByVal ParametrosCalculados As Boolean) Handles ocxSolicitante.Modificado
        ' Moves focus to the next control each time the selector reports a change.
        System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
End Class
