''' <summary>
''' Lets the user postpone or reschedule an activity by choosing a new date and typing a reason. A
''' caller runs Cargar to hand over the workflow line, activity type, minimum date and document
''' index, then reads Abierto and Cancelado after the form closes. Accepting, by toolbar button or
''' F7, runs ValidarCapturaSuficiente, which raises Reprogramado and saves inside one manually
''' opened transaction. If the workflow line has a process, the save regenerates its postponement
''' activity and step. Otherwise it appends the reason to a document's observations. Any failure
''' rolls back and rethrows.
''' </summary>
Public Class frm_flPosponerActividad
#Region "Declaraciones"
    Private mEmpresa As Long
    Private mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo
    Private mCargado As Boolean = False
    ''' <summary>
    ''' Activity type from Cargar; it picks the window title and is passed to
    ''' GenerarActividadPosponerReprogamar.
    ''' </summary>
    Private mAgenda As DrataLor.Estructuras.acTipoActividad
    ''' <summary>
    ''' Lower bound handed to the date picker; the upper bound is Date.MaxValue.
    ''' </summary>
    Private mFechaMinima As Date
    ''' <summary>
    ''' Used only when the workflow line has no process, to find the audetallecorrecto row and its
    ''' observations.
    ''' </summary>
    Private mIndiceDocumento As Long

    ''' <summary>
    ''' Cleared in FormClosing, so it turns False on every close path, accepted or not.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Stays True on Escape, on the cancel button or on a failed save; it is set False only after
    ''' ValidarCapturaSuficiente returns True.
    ''' </summary>
    Public Cancelado As Boolean = True
#End Region

#Region "Eventos del módulo"
    Public Delegate Sub RescheduledEventHandler(ByVal Fecha As Date)
    ''' <summary>
    ''' Raised with the chosen date inside the transaction but before any writes, so handlers have
    ''' already run even if the save later rolls back.
    ''' </summary>
    Public Event Reprogramado As RescheduledEventHandler
#End Region

#Region "Cargar"
    ''' <summary>
    ''' Fields are refreshed on every call, but the toolbar, title and starting date are built only
    ''' on the first call, so repeated calls add no duplicate buttons.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal mTipoActividad As DrataLor.Estructuras.acTipoActividad, ByVal mFechaMinima As Date, ByVal mIndiceDocumento As Long)
        Me.mLineaFlujoTrabajo = mLineaFlujoTrabajo
        Me.mEmpresa = mEmpresa
        Me.mFechaMinima = mFechaMinima
        Me.mAgenda = mTipoActividad
        Me.mIndiceDocumento = mIndiceDocumento
        If Not mCargado Then
            Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, False, Nothing)
            CargarPosponer()

            Call PosicionarControlesForma()
            mCargado = True
        End If
    End Sub

    Private Sub CargarPosponer()
        Call AddToolStripSeparator(Me.ToolStrip, "SeparadorInicialPosponer", String.Empty)
        ' These item names must match the strings in OpcionesBarra_Click, which dispatches on
        ' ToolStripItem.Name.
        Call AddToolStripButton(String.Empty, Me.ToolStrip, "cmdBarraAceptarPosponer", 6, "cmdBarraAceptarPosponer", String.Empty, 0, AddressOf OpcionesBarra_Click, String.Empty, 1)
        Call AddToolStripSeparator(Me.ToolStrip, "SeparadorAceptarPosponer", String.Empty)
        Call AddToolStripButton(String.Empty, Me.ToolStrip, "cmdBarraCancelarPosponer", 7, "cmdBarraCancelarPosponer", String.Empty, 0, AddressOf OpcionesBarra_Click, String.Empty, 1)
        ' Only these two activity types set a caption; any other type keeps the designer title.
        Select Case mAgenda
            Case DrataLor.Estructuras.acTipoActividad.tatTelefonearUsuario
                Me.Text = Languages.MensajePantallaReferencia(Nombre, "Title", 1, String.Empty)
            Case DrataLor.Estructuras.acTipoActividad.tatEntrevistar
                Me.Text = Languages.MensajePantallaReferencia(Nombre, "Title", 2, String.Empty)
        End Select
    End Sub

    Private Sub PosicionarControlesForma()
        With Me.PickDateButton
            ' Tag holds the selected Date and is what the save reads; Text is only its formatted
            ' display.
            .Tag = Now
            .Text = Functions.Formato(CDate(.Tag), DrataLor.Estructuras.tvTipoCampo.TipoFechaHora, 0, True, False)
        End With
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return Me.Name
        End Get
    End Property
#End Region


#Region "Eventos de los Controles"
    Private Sub ReasonBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReasonBox.TextChanged
        ' Reformats on every keystroke as multi-line text limited to 1000 characters.
        Functions.FormatoTexto(Me.ReasonBox, DrataLor.Estructuras.tvTipoCampo.TipoTextoMultiLineas, 1000, False)
    End Sub

    Private Sub OpcionesBarra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case CStr(CType(sender, System.Windows.Forms.ToolStripItem).Name)
            Case "cmdBarraAceptarPosponer"
                If Not ValidarCapturaSuficiente() Then
                    Exit Sub
                End If

                'Esta bandera tiene como objetivo mostrar el botón de Siguiente, ya que se canceló, 
                'por ende aún puede regresar y aceptar
                Cancelado = False

                Me.Close()
            Case "cmdBarraCancelarPosponer"
                Me.Close()
        End Select
    End Sub

    Private Sub Me_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

    Private Sub Me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            ' Same acceptance path as the toolbar accept button.
            Case System.Windows.Forms.Keys.F7
                'Esta bandera tiene como objetivo mostrar el botón de Siguiente, ya que se canceló, 
                'por ende aún puede regresar y aceptar
                If Not ValidarCapturaSuficiente() Then
                    Exit Sub
                End If

                Cancelado = False

                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Validates the reason and also performs the whole save; it returns False only for an empty or
    ''' unformattable reason, and errors after that point propagate.
    ''' </summary>
    Private Function ValidarCapturaSuficiente() As Boolean
        If Functions.FormatoValor(Me.ReasonBox, DrataLor.Estructuras.tvTipoCampo.TipoTexto, 1000) Is Nothing Then
            Return False
        End If
        ' An empty reason is rejected before the form is marked busy or a transaction starts.
        If Me.ReasonBox.Text.Length = 0 Then Return False

        Dim mFecha As Date = CDate(Me.PickDateButton.Tag)
        Dim mUsuario As String
        Dim mDetallePadre As String


        ' The returned value is handed back to SetFormBusy to restore the form, on both the
        ' success path and the failure path.
        mUsuario = SetFormBusy(Me, True, String.Empty, String.Empty)


        ' With autocommit off, every statement below belongs to one transaction that ends in the
        ' COMMIT or ROLLBACK further down.
        Connection.Ejecutar("SET AUTOCOMMIT=0;", False)
        Try

        RaiseEvent Reprogramado(CDate(Me.PickDateButton.Tag))

        If Not mLineaFlujoTrabajo.SinProceso Then

            Dim mMismoProceso As Boolean = False
            Dim mIndiceProceso As Long = mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo

            'Verificar si hubo avance automático (si ya se importo un documento)
            If mLineaFlujoTrabajo.TipoActividad > 0 And mLineaFlujoTrabajo.IndiceActividad > 0 And mLineaFlujoTrabajo.Estado = DrataLor.Estructuras.flEstadoPaso.AsignandoDocumento Then
                If mLineaFlujoTrabajo.PasoProcesado = 0 Then
                    'Borrar el proceso creado automáticamente
                    Connection.Ejecutar("DELETE FROM pdproceso WHERE Indice = " & CStr(mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo) & ";", False)
                    Connection.BorrarAgenda(mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, DrataLor.Estructuras.dcTipoObjeto.tdProceso)

                    'Poner index del proceso
                    mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo = mLineaFlujoTrabajo.IndiceRegistroAnterior

                    'Recuperar linea de trabajo
                    mLineaFlujoTrabajo.CargarProcesoLineaFlujoTrabajo()

                    'Se apunto de nuevo al mismo
                    mIndiceProceso = mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo
                    mMismoProceso = True
                End If
            End If

            mLineaFlujoTrabajo.GenerarActividadPosponerReprogamar(Me.ReasonBox.Text, mAgenda, CDate(Me.PickDateButton.Tag))
            ' The line is disposed and reloaded from the database by mIndiceProceso, so
            ' GuardarPaso and AvanzarProceso work on fresh state after the activity is generated.
            mLineaFlujoTrabajo.Dispose()
            mLineaFlujoTrabajo = Nothing
            mLineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(mIndiceProceso, Connection)

            If Not mMismoProceso Then
                'No importa que no haya paso, lo creamos porque va a ser el paso actual,
                'se hace fuera del if del generar ya que se necesita cargar el
                'IndiceProcesoLineaFlujoTrabajo, y aunque no exista cargará un
                'cero, lo cuál s necesario, ya que de otra forma cargará el index del
                'proceso anterior
                Call mLineaFlujoTrabajo.GuardarPaso(0, CDate(PickDateButton.Tag), 0, mLineaFlujoTrabajo.Estado, mLineaFlujoTrabajo.PasoProcesado, String.Empty, True, True, 0, False, False, True)
            Else
                ' Advances the restored process with the date captured before the save began.
                mLineaFlujoTrabajo.AvanzarProceso(True, mFecha, False, 0, False, False)
            End If


            ' Only entry-document models get their next follow-up date updated.
            Select Case mLineaFlujoTrabajo.TipoDocumentoModelo
                Case DrataLor.Estructuras.dcTipoObjeto.tdDocumentoEntrada
                    Connection.Ejecutar("UPDATE deDocumento SET FechaProximoSeguimiento=" & Functions.FechaHoraMySQL(mFecha, True) & " WHERE Indice=" & CStr(mLineaFlujoTrabajo.IndiceDocumentoModelo) & ";", False)
            End Select

        Else
            ' This is the no-process branch. Rows(0) throws when no child row exists, and that
            ' rolls back the whole transaction.
            Dim dtDetalle = Connection.Consultar("SELECT * From audetallecorrecto Where IndiceAuDetalleCorrectoPadre = " & CStr(mIndiceDocumento), True)
            Try
                Dim drDetallePadre = dtDetalle.Rows(0)

                mDetallePadre = Connection.LeerObservaciones(CInt(drDetallePadre("Tipo")), mIndiceDocumento)
                If mDetallePadre.Length > 0 Then
                    mDetallePadre &= vbNewLine
                End If
                ' With existing text "A" and reason "B" the result is "A", a new line, then "->B";
                ' with no existing text it is just "->B".
                mDetallePadre = mDetallePadre & "->" & Me.ReasonBox.Text


                Connection.GuardarObservaciones(CInt(drDetallePadre("Tipo")), mIndiceDocumento, mDetallePadre)
            Finally
                If Not dtDetalle Is Nothing Then
                    dtDetalle.Dispose()
                End If
            End Try

        End If

        ' On success, busy state and session are reset only after the COMMIT.
        Call Connection.Ejecutar("COMMIT;", False)
        Catch
            ' After the rollback, the busy state and the session are restored before rethrowing,
            ' so the caller sees the error and Cancelado stays True.
            Connection.Ejecutar("ROLLBACK;", False)
            SetFormBusy(Me, False, mUsuario, String.Empty)
            Call ResetMainSession()
            Throw
        End Try
        SetFormBusy(Me, False, mUsuario, String.Empty)

        Call ResetMainSession()

        Return True
    End Function

    Private Sub HabilitarDeshabilitarControles(ByVal Habilitar As Boolean)
        ' Called after a nested wait loop, by which time the form may already be disposed.
        If Me.IsDisposed Then Exit Sub

        Me.FieldsPanel.Enabled = Habilitar
        Me.ToolStrip.Enabled = Habilitar
    End Sub

    Private Sub PickDateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PickDateButton.Click
        Call CambiarFechaHora()
    End Sub

    ''' <summary>
    ''' Shows the picker modelessly and pumps messages until it closes, which imitates a modal
    ''' dialog. The fields and toolbar are disabled meanwhile, so the user cannot accept while a
    ''' date is still being chosen.
    ''' </summary>
    Private Function CambiarFechaHora() As Boolean
        Using frmFechas As New DrataLor.frmSeleccionarFechaHora
            With frmFechas
                AddHandler .Seleccionados, AddressOf SeleccionFechaHoraActualieza

                .Fecha = CDate(Me.PickDateButton.Tag)
                .Cargar(mFechaMinima, Date.MaxValue, False, 0, False)

                Call Functions.CentrarForma(Me, frmFechas)
                .ShowInTaskbar = False
                .Show(Me)
                Call HabilitarDeshabilitarControles(False)
                Do While .Abierto
                    Application.DoEvents()
                    ' The sleep keeps the polling loop from spinning the CPU while the picker is
                    ' open.
                    System.Threading.Thread.Sleep(PollIntervalMs)
                Loop
                Call HabilitarDeshabilitarControles(True)
                ' The handler is detached before the Using block disposes the picker.
                RemoveHandler .Seleccionados, AddressOf SeleccionFechaHoraActualieza

                If .Cancelado Then
                    Return False
                End If
            End With
        End Using
        Return True
    End Function

    Private Sub SeleccionFechaHoraActualieza(ByVal Fecha As Date, ByVal Cancelado As Boolean, ByVal Duracion As Integer)
        ' A cancelled selection leaves the previous Tag date in place.
        If Cancelado Then Exit Sub
        With Me.PickDateButton
            .Tag = Fecha
            .Text = Functions.Formato(Fecha, DrataLor.Estructuras.tvTipoCampo.TipoFechaHora, 0, True, False)
            ' Moves focus to the reason box so the user can type the reason right after choosing a
            ' date.
            Functions.DarFoco(Me.ReasonBox, False)
        End With
    End Sub
#End Region
End Class
