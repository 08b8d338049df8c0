#Region "Imports..."

Imports DrataLor
Imports DrataLor.clsFunciones
Imports DrataLor.Estructuras

Imports System
Imports System.Data
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

#End Region

Partial Public NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones..."

#End Region

#Region "Funciones y Sub..."

    Public Function ValidarActividad(ByVal actividad As acRevisionActividad) As Boolean

        Dim vcp As ValidacionCampo

        ' Only the Servicio review validates fields. Every other activity returns True.
        Select Case actividad
            Case acRevisionActividad.Servicio
                vcp = Connection.ValidarCamposVentana(Me, _cellFields, StringDecoder.GetString(-943621153), False)
                If Not vcp.Valido Then
                    MsgBox(Variables.MostrarSistema(StringDecoder.GetString(-943667312), vcp.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Functions.DarFoco(vcp.Objeto, True)
                    Return False
                End If
                ' The second table is checked only after the first passes, so focus goes to the
                ' first invalid field found.
                vcp = Connection.ValidarCamposVentana(Me, _cellFields, StringDecoder.GetString(-943457073), False)
                If Not vcp.Valido Then
                    MsgBox(Variables.MostrarSistema(StringDecoder.GetString(-943667312), vcp.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Functions.DarFoco(vcp.Objeto, True)
                    Return False
                End If
        End Select

        Return True

    End Function

    Private Sub DeclinarPaso()

        Dim dr As DataRow = Nothing

        Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943457064) & _workflowLine.IndiceCliente, True)
            dr = dt.Rows(0)

            ' When this column equals 1, the step cannot be declined, and the user is told so
            ' before any confirmation is asked.
            If CByte(dr.Item(StringDecoder.GetString(-943714819))) = 1 Then

                MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            dr = Nothing
        End Using

        ' DefaultButton2 makes No the default, so pressing Enter does not decline.
        LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        Select Case _objectType

            Case dcTipoObjeto.Servicio_Reportado
                ' Declining a reported service needs the current step to be Revisado. Otherwise
                ' nothing is applied or saved.
                If ComputeStepState(ReviewState) <> flEstadoPaso.Revisado Then Exit Sub

                SaveActivityReview()
                ' These two statements bracket the save, the state change and the flow handler.
                Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

                Select Case ReviewState
                    Case acRevisionActividad.Servicio
                        SaveReviewData()
                End Select

                ' The state is computed again after saving, so the stored state reflects the saved
                ' data.
                CambiarEstadoPaso(ReviewState, ComputeStepState(ReviewState))
                ResetRevision(True)
                If Not StepChangedEvent Is Nothing Then StepChangedEvent()

                Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

            Case dcTipoObjeto.Servicio

                ' Changes are applied before the tag checks, so they stay applied even when a
                ' required step is not yet reviewed.
                SaveActivityReview()

                ' Each tag on TaskList makes its step mandatory. A missing tag skips that step's
                ' check.
                If TaskList._buttons.Contains(StringDecoder.GetString(-943457242)) AndAlso _
                    ComputeStepState(acRevisionActividad.Servicio) <> flEstadoPaso.Revisado Then Exit Sub
                If TaskList._buttons.Contains(StringDecoder.GetString(-943668181)) AndAlso _
                    ComputeStepState(acRevisionActividad.Refaccion) <> flEstadoPaso.Revisado Then Exit Sub

                If Not StepChangedEvent Is Nothing Then StepChangedEvent()

            Case dcTipoObjeto.Traslado

                SaveActivityReview()

                If ComputeStepState(acRevisionActividad.Refacturacion) <> flEstadoPaso.Revisado Then Exit Sub

                If Not StepChangedEvent Is Nothing Then StepChangedEvent()

        End Select

    End Sub

    Private Sub DeclinarFlujo()

        Dim motivo As String = String.Empty
        Dim lineaFlujo As DrataLor.clsLineaFlujoTrabajo
        Dim manejador As ActivityChangedHandler

        Select Case ReviewState

            Case acRevisionActividad.Servicio
                motivo = Functions.FormatoValor(TitleTextBox, tvTipoCampo.Memo, 0)

            Case acRevisionActividad.Refaccion
                motivo = Functions.FormatoValor(DescriptionTextBox, tvTipoCampo.Memo, 0)

            Case acRevisionActividad.Refacturacion
                ' The observations of every DataEntryControl are joined with a separator. Empty
                ' boxes still add a separator after the first text.
                For Each m As DataEntryControl In ToolPanel.Controls
                    If motivo.Length > 0 Then motivo &= StringDecoder.GetString(-943712826)
                    motivo &= m.ObservationsBox.Text
                Next

            Case acRevisionActividad.FacturacionTrabajo
                motivo = Functions.FormatoValor(NoteTextBox, tvTipoCampo.Memo, 0)

            ' Traslado leaves the reason empty, so declining from it always stops at the
            ' empty-reason message.
            Case acRevisionActividad.Traslado

        End Select

        ' A decline reason is required. An empty text shows a message and changes nothing.
        If motivo.Length = 0 Then
            MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Exit Sub
        End If

        LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        SaveActivityReview()

        lineaFlujo = New clsLineaFlujoTrabajo(_workflowLine.IndiceProcesoLineaFlujoTrabajo, Connection)
        lineaFlujo.DeclinarFlujoTrabajo(StringDecoder.GetString(-943457039) & motivo)
        lineaFlujo.Dispose()
        lineaFlujo = Nothing

        ResetMainSession()

        ' The handler is copied to a local first, so it is tested and invoked on the same
        ' reference.
        manejador = ActivityChangedEvent
        If Not manejador Is Nothing Then manejador(False)
        ' The form closes last, after the line is declined and the session is reset.
        FindForm.Close()

    End Sub

    ''' <summary>Barra de botones asociada al control visual.</summary>
    Public ReadOnly Property BarraBotones() As ToolStrip
        Get
            Select Case ReviewState
                Case acRevisionActividad.Servicio
                    Return MainToolbar
                Case acRevisionActividad.Refaccion
                    Return DocumentationControl.BarraBotones
                Case acRevisionActividad.Traslado
                    Return StepEditor.GetToolStripMain()
                Case acRevisionActividad.Refacturacion
                    ' For Refacturacion the toolbar depends on the phase. Phase 0 uses
                    ' FooterToolbar, phase 1 uses StepEditor, and any other phase has none.
                    Select Case _phaseCode
                        Case 0
                            Return FooterToolbar
                        Case 1
                            Return StepEditor.GetToolStripMain()
                        Case Else
                            Return Nothing
                    End Select
                Case acRevisionActividad.FacturacionTrabajo
                    Return ActionToolbar
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    Private Sub InicializarCamposControladoresVisuales()

        Dim indice As Integer
        Dim consulta As String = String.Empty

        Dim opcion As ActivityOption

        _activityItems = New Collection
        _cellFields = New Collection

        Dim mensaje As celMensaje

        Using estados As DataTable = Connection.Consultar(StringDecoder.GetString(-943456496) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & StringDecoder.GetString(-943669785) & CByte(1), True)

            ' A _linkedDocumentId of 0 selects fields by the current workflow step (code 11). Any
            ' other value selects them by the linked document (code 21).
            Select Case _linkedDocumentId

                Case 0
                    consulta = StringDecoder.GetString(-943456407) & 11 & _
                        StringDecoder.GetString(-943682064) & _workflowLine.Empresa & _
                        StringDecoder.GetString(-943664463) & _workflowLine.IndicePasoFlujoTrabajo & _
                        StringDecoder.GetString(-943660373)

                Case Else
                    consulta = StringDecoder.GetString(-943456407) & 21 & _
                        StringDecoder.GetString(-943682064) & _workflowLine.Empresa & _
                        StringDecoder.GetString(-943664463) & _linkedDocumentId & _
                        StringDecoder.GetString(-943660373)

            End Select

            Using dtCampos As DataTable = Connection.Consultar(consulta, True)

                ' Collection is 1-based, so this walks from Count down to 1. The loop index is
                ' passed to ActivityOption as indice.
                For indice = (Languages.ColeccionMensajes().Count) To 1 Step -1

                    mensaje = Languages.ColeccionMensajes()(indice)

                    Select Case mensaje.TipoCampo
                        ' Only memo, multi-value, text and numeric fields become review items.
                        Case tvTipoCampo.Memo, tvTipoCampo.Multiples_Valores, tvTipoCampo.Textbox, tvTipoCampo.Numerico
                            If (mensaje.Tabla = StringDecoder.GetString(-943621153) And _
                                mensaje.Campo <> StringDecoder.GetString(-943456361) And _
                                mensaje.Campo <> StringDecoder.GetString(-943456351)) Or _
                               (mensaje.Tabla = StringDecoder.GetString(-943457073) And _
                                mensaje.Campo <> StringDecoder.GetString(-943717029)) Then


                                Dim configurado As Boolean = dtCampos.Select(StringDecoder.GetString(-943605089) & mensaje.Tabla & StringDecoder.GetString(-943716936) & mensaje.Campo & StringDecoder.GetString(-943716401)).Length > 0

                                ' If estados has no row for the field, estado keeps the enum default. It is
                                ' applied only when the field is configured (configurado).
                                Dim estado As flEstadoPaso = Nothing
                                If estados.Select(StringDecoder.GetString(-943456325) & mensaje.Tabla & mensaje.Campo & StringDecoder.GetString(-943716401)).Length > 0 Then
                                    With estados.Select(StringDecoder.GetString(-943456325) & mensaje.Tabla & mensaje.Campo & StringDecoder.GetString(-943716401))(0)
                                        estado = .Item(StringDecoder.GetString(-943717850))
                                    End With
                                End If


                                Dim campo As New DrataLor.Estructuras.celCampo
                                With campo
                                    .Valor = Nothing
                                    .Mensaje = mensaje
                                End With
                                ' Collection keys must be unique, so a repeated Tabla/Campo pair
                                ' raises an error on Add.
                                _cellFields.Add(campo, StringDecoder.GetString(-943681951) & mensaje.Tabla & mensaje.Campo)
                                campo = Nothing

                                opcion = New ActivityOption(Me, Nothing, mensaje, indice, configurado, 1, String.Empty, Nothing, 0L)

                                If configurado Then
                                    opcion.MostrarEstado = estado
                                End If

                                _activityItems.Add(opcion, mensaje.Tabla & mensaje.Campo)
                                opcion = Nothing

                            End If

                            mensaje = Nothing

                    End Select

                Next

            End Using

        End Using

        LoadClientData()

    End Sub

    ''' <Summary>Controla las validaciones a realizar para el control de estados</Summary>
    Private Sub HabilitarControlEstados(ByVal sender As Object, ByVal e As System.EventArgs)

        ' State changes are ignored until the control is configured and while it is being
        ' formatted. This keeps programmatic checkbox updates from recomputing the flow.
        If Not _isConfigured Then Exit Sub

        Dim opcion As ActivityOption = Nothing

        If _formatting Then
            Exit Sub
        End If

        Select Case ReviewState
            Case acRevisionActividad.Servicio
                ' The CheckBox Name must equal the Tabla & Campo key used when the item was added
                ' to _activityItems, or this lookup fails. Only the Servicio review assigns opcion
                ' here.
                opcion = _activityItems(CType(sender, System.Windows.Forms.CheckBox).Name)
        End Select

        Dim estadoold As flEstadoPaso = opcion.MostrarEstado

        ' Checked means Revisado and unchecked means Con_Defecto. The flow is recomputed only when
        ' the state actually changes.
        If CType(sender, System.Windows.Forms.CheckBox).Checked Then
            opcion.MostrarEstado = flEstadoPaso.Revisado
        Else
            opcion.MostrarEstado = flEstadoPaso.Con_Defecto
        End If

        If opcion.MostrarEstado <> estadoold Then CalcularEstadoFlujo()

    End Sub

    Public Sub CambiarEstadoPaso(ByVal actividad As acRevisionActividad, ByVal estado As flEstadoPaso)

        Dim dr As DataRow = Nothing

        ' The server time is read once, so every timestamp column in the row holds the same
        ' instant.
        Dim On_s As DateTime = Connection.HoraServidor

        Dim segemp As String = StringDecoder.GetString(-943456311) & _workflowLine.IndiceProcesoLineaFlujoTrabajo & _
                               StringDecoder.GetString(-943669785) & 9 & _
                               StringDecoder.GetString(-943664463) & CByte(actividad)

        Using dt As DataTable = Connection.Consultar(segemp, StringDecoder.GetString(-943456894), False, True)
            ' With no row yet for this line and activity, a new one is added, given defaults, then
            ' given its keys. Defaults come first so they do not overwrite the keys.
            If dt.Rows.Count = 0 Then
                dr = dt.NewRow

                dt.Rows.Add(dr)
                Connection.ValoresPredeterminados(dt, dr)
                dr.Item(StringDecoder.GetString(-943717296)) = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                dr.Item(StringDecoder.GetString(-943717029)) = dcTipoObjeto.Servicio_Reportado
                dr.Item(StringDecoder.GetString(-943652484)) = actividad
            Else
                dr = dt.Rows(0)
            End If

            ' Only these three activities write the text column. Other activities keep the value
            ' already stored.
            Select Case actividad
                Case acRevisionActividad.Servicio
                    With dr
                        .Item(StringDecoder.GetString(-943716409)) = Functions.FormatoValor(TitleTextBox, tvTipoCampo.Textbox, 0)
                    End With
                Case acRevisionActividad.Refaccion
                    With dr
                        .Item(StringDecoder.GetString(-943716409)) = Functions.FormatoValor(DescriptionTextBox, tvTipoCampo.Textbox, 0)
                    End With
                Case acRevisionActividad.FacturacionTrabajo
                    With dr
                        .Item(StringDecoder.GetString(-943716409)) = Functions.FormatoValor(NoteTextBox, tvTipoCampo.Textbox, 0)
                    End With
            End Select

            dr(StringDecoder.GetString(-943717850)) = estado
            dr(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
            dr(StringDecoder.GetString(-943703060)) = LicenseManager.CurrentUser.ID
            dr(StringDecoder.GetString(-943717442)) = On_s
            ' One column stores only the date part of the server time, another its formatted text.
            dr(StringDecoder.GetString(-943714819)) = On_s.Date
            dr(StringDecoder.GetString(-943714825)) = FormatDateText(On_s)
            dr(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
            dr(StringDecoder.GetString(-943715301)) = LicenseManager.CurrentUser.Nombre

            Connection.Guardar(StringDecoder.GetString(-943456894), True)

            dr = Nothing
        End Using

    End Sub

    Private Sub CalcularEstadoFlujo()

        Dim mostrarDeclinar As Boolean = False

        ' When the flag for this review state is set, mostrarDeclinar stays False and the decline buttons are
        ' hidden.
        If Not _editingEnabled(ReviewState) Then
            Select Case _objectType
                Case dcTipoObjeto.Servicio_Reportado
                    If ComputeStepState(ReviewState) = flEstadoPaso.Revisado Then
                        ' Refacturacion never shows the decline button for a reported service,
                        ' even when reviewed.
                        If ReviewState <> acRevisionActividad.Refacturacion Then
                            mostrarDeclinar = True
                        End If
                    End If

                Case dcTipoObjeto.Servicio
                    ' With both tags present, both steps must be Revisado. With only one tag, only
                    ' that step counts. With neither tag, the buttons stay hidden.
                    If TaskList._buttons.Contains(StringDecoder.GetString(-943457242)) And _
                        TaskList._buttons.Contains(StringDecoder.GetString(-943668181)) Then
                        If ComputeStepState(acRevisionActividad.Servicio) = flEstadoPaso.Revisado And _
                            ComputeStepState(acRevisionActividad.Refaccion) = flEstadoPaso.Revisado Then
                            mostrarDeclinar = True
                        End If
                    ElseIf TaskList._buttons.Contains(StringDecoder.GetString(-943457242)) Then
                        If ComputeStepState(acRevisionActividad.Servicio) = flEstadoPaso.Revisado Then
                            mostrarDeclinar = True
                        End If
                    ElseIf TaskList._buttons.Contains(StringDecoder.GetString(-943668181)) Then
                        If ComputeStepState(acRevisionActividad.Refaccion) = flEstadoPaso.Revisado Then
                            mostrarDeclinar = True
                        End If
                    End If

                Case dcTipoObjeto.Traslado
                    If ComputeStepState(acRevisionActividad.Refacturacion) = flEstadoPaso.Revisado Then
                        mostrarDeclinar = True
                    End If
            End Select
        End If

        ' The button's toolbar depends on the object type. Servicio shows or hides it on both
        ' toolbars together.
        Select Case _objectType
            Case dcTipoObjeto.Servicio_Reportado
                Select Case ReviewState
                    Case acRevisionActividad.Servicio
                        Functions.BotonVisible(MainToolbar, StringDecoder.GetString(-943457009), mostrarDeclinar, False)
                    Case acRevisionActividad.Refaccion
                        Functions.BotonVisible(DocumentationControl.BarraBotones, StringDecoder.GetString(-943457009), mostrarDeclinar, False)
                End Select

            Case dcTipoObjeto.Servicio
                Functions.BotonVisible(MainToolbar, StringDecoder.GetString(-943457009), mostrarDeclinar, False)
                Functions.BotonVisible(DocumentationControl.BarraBotones, StringDecoder.GetString(-943457009), mostrarDeclinar, False)

            Case dcTipoObjeto.Traslado
                Functions.BotonVisible(FooterToolbar, StringDecoder.GetString(-943457009), mostrarDeclinar, False)

        End Select

    End Sub

#End Region


End Class
