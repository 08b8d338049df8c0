''' <summary>
''' A form that hosts a documentation control and sets it up for one object of a company. Cargar
''' loads the window's language options, keeps the workflow line, starts the control and loads the
''' object's documents, then sets the add and delete buttons from permissions chosen by Modulo. When
''' the control raises GuardarActividad, the kept workflow line records an activity. Abierto turns
''' False on closing, so callers can check whether the form is still open.
''' </summary>
Public Class frmDocumentacion

    ''' <summary>
    ''' Limits DarFoco to the first activation of the form.
    ''' </summary>
    Private mActivado As Boolean = False
    Private mFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo
    Public Abierto As Boolean = True

    Public Sub Cargar(ByVal Empresa As Long, _
                      ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, _
                      ByVal mIndiceObjeto As Long, _
                      ByVal Modulo As DrataLor.Estructuras.dcTipoObjeto, _
                      ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True)
        ' Kept for GuardarActividad; if it is Nothing, no activity is recorded.
        Me.mFlujoTrabajo = mLineaFlujoTrabajo
        Call Me.ocxDocumentacion.Iniciar(My.Application.Info, Empresa, mTipoObjeto)

        ' Stays False when the general module type matches none of the four cases; it is then
        ' passed as the last argument of AgregarDocumentos.
        Dim CQ As Boolean = False

        Select Case AppGlobals.Variables.TipoModuloGeneral(mTipoObjeto)
            Case 132 : CQ = LicenseManager.HasPermission("fjiCQCapturadoInsumos", Empresa)
            Case 133 : CQ = LicenseManager.HasPermission("fjiCQCapturadoPresentaciones", Empresa)
            Case 136 : CQ = LicenseManager.HasPermission("fjiCQCapturadoHologramas", Empresa)
            Case 134 : CQ = LicenseManager.HasPermission("fjiBitacoraOrdenProd", Empresa)
        End Select

        Call Me.ocxDocumentacion.AgregarDocumentos(mTipoObjeto, mIndiceObjeto, 0, 0, 0, CQ)

        ' Any Modulo other than the four listed turns off both buttons, whatever the user's
        ' permissions.
        Select Case Modulo

            Case 204
                Me.ocxDocumentacion.BotonAgregar = LicenseManager.HasPermission("fjsDocumentosAltas", Empresa)
                Me.ocxDocumentacion.BotonEliminar = LicenseManager.HasPermission("fjsDocumentosBajas", Empresa)

            Case 303
                Me.ocxDocumentacion.BotonAgregar = LicenseManager.HasPermission("fjziDocumentacionAlta", Empresa)
                Me.ocxDocumentacion.BotonEliminar = LicenseManager.HasPermission("fjziDocumentacionBaja", Empresa)

            Case 601
                Me.ocxDocumentacion.BotonAgregar = LicenseManager.HasPermission("fjmpDocumentosAltas", Empresa)
                Me.ocxDocumentacion.BotonEliminar = LicenseManager.HasPermission("fjmpDocumentosBajas", Empresa)

            Case 401
                Me.ocxDocumentacion.BotonAgregar = LicenseManager.HasPermission("fjbxbDocumentosAltas", Empresa)
                Me.ocxDocumentacion.BotonEliminar = LicenseManager.HasPermission("fjbxbDocumentosBajas", Empresa)

            Case Else
                Me.ocxDocumentacion.BotonAgregar = False
                Me.ocxDocumentacion.BotonEliminar = False
        End Select

    End Sub

    Private Sub frmDocumentacion_Activated(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles Me.Activated

        ' Activated fires each time the form regains focus, so the flag prevents repeated focus
        ' changes.
        If Not Me.mActivado Then
            Me.mActivado = True
            Me.ocxDocumentacion.DarFoco()
        End If

    End Sub

    Private Sub ocxDocumentacion_GuardarActividad(ByVal Descripcion As String, _
                                                  ByVal Archivo As Long) Handles ocxDocumentacion.GuardarActividad

        If Me.mFlujoTrabajo Is Nothing Then Exit Sub
        ' The description is wrapped in single quotes inside the activity text.
        Me.mFlujoTrabajo.GenerarActividadDocumentacion("Archivo agregado en Documentación: '" & Descripcion & "'")

    End Sub

    ''' <summary>
    ''' Cargar passes this name to CargarOpcionesVentana, so a subclass that overrides it loads a
    ''' different window's options.
    ''' </summary>
    Public Overridable ReadOnly Property Nombre() As String
        Get
            Return "frmDocumentacion"
        End Get
    End Property

    Private Sub frmDocumentacion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub
End Class
