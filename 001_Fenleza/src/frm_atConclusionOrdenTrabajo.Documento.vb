' Concludes a work order from the form's fields and moves its workflow forward. CrearDocumento
' reserves the next free sequence number, saves a document row built from form fields and context
' values, and may then record a finished workflow step. RegistrarFolio saves a folio row, an
' address row, and one link row per reference record, handing the new key back through its ByRef
' index. FinalizarPaso runs the same step-saving sequence as CrearDocumento (save the step,
' execute a statement, create a print task, advance the process), but first deactivates earlier
' active processes. Button clicks pass through BotonClick or ProcessAction, and BotonClick always
' ends with the base handler.
Option Strict Off
Imports DrataLor
Imports DrataLor.Estructuras
Imports VB = Microsoft.VisualBasic

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

#Region " Variables Forma "

#End Region

    ''' <summary>
    ''' Always returns True, so failures surface only as exceptions. Indice is ByRef: it arrives as
    ''' the existing folio key and leaves as the saved one, or as 0 when there is no folio.
    ''' </summary>
    Private Function RegistrarFolio(ByRef Indice As Long, ByVal Folio As String, ByVal OrdenServicio As Long) As Boolean

        Dim drTra, drDir As DataRow

        ' A positive index means the folio is already stored, so nothing is written again; for
        ' example, Indice = 57 returns at once with no rows saved.
        If Indice > 0 Then
            Return True
        End If

        ' An empty folio has nothing to register; Indice is reset to 0 so the caller sees that no
        ' folio is linked.
        If Folio.Length = 0 Then
            Indice = 0
            Return True
        End If

        ' A nonzero DefaultCounter is used as the branch index; zero falls back to the client's
        ' fiscal address index.
        Dim indSucursalCliente As Long = DefaultCounter
        If indSucursalCliente = 0 Then
            indSucursalCliente = AppGlobals.Variables.MostrarIndiceDireccionFiscal(AppGlobals.Connection, ClientId)
        End If

        Using dtTra As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636845) & CStr(Indice), StringTable.GetString(-943681577), True, True)
            Dim tieneCodigo As Boolean = False
            Dim nota As String = ""
            Dim codigo As String = ""
            Dim serie As String = ""
            Dim lcif2 As Long = 0
            Dim ltpf As dcTipoFolio = Nothing
            Dim lcif As Long = 0

            ' CodigoEntidad returns its results through ByRef arguments. Only the code text is
            ' used here: a code of "0042" gives nota "0042" and, via Val, 42 in the numeric
            ' column, while a non-numeric code gives 0.
            AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.faOrdenServicio, Empresa, tieneCodigo, codigo, serie, lcif2, ltpf, lcif)
            If tieneCodigo Then
                nota = codigo
            End If

            drTra = dtTra.NewRow
            dtTra.Rows.Add(drTra)
            With drTra

                ' The row is first added to the table and filled with defaults; the assignments
                ' below then overwrite specific columns.
                AppGlobals.Connection.ValoresPredeterminados(dtTra, drTra)

                .Item(StringTable.GetString(-943717296)) = Empresa
                .Item(StringTable.GetString(-943716875)) = ClientId

                ' The folio is stored upper-cased, so "ab12" is saved as "AB12".
                .Item(StringTable.GetString(-943716409)) = Folio.ToUpper
                .Item(StringTable.GetString(-943662848)) = OrdenServicio

                .Item(StringTable.GetString(-943717558)) = indSucursalCliente
                .Item(StringTable.GetString(-943714849)) = srEstadoServicio.deAsignadaServicio
                .Item(StringTable.GetString(-943703060)) = GetPersonal().IndicePersonal
                .Item(StringTable.GetString(-943703114)) = nota
                .Item(StringTable.GetString(-943636810)) = CLng(Val(nota))
                .Item(StringTable.GetString(-943696601)) = 1

                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                ' The key is read back after Guardar, and it becomes the ByRef result used by the
                ' two inserts below.
                Indice = .Item(StringTable.GetString(-943717056))
            End With
            drTra = Nothing
        End Using

        ' The second insert ties the new folio key to the client branch chosen above.
        Using dtDir As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636800), StringTable.GetString(-943681577), False, True)
            drDir = dtDir.NewRow

            dtDir.Rows.Add(drDir)
            With drDir

                AppGlobals.Connection.ValoresPredeterminados(dtDir, drDir)

                .Item(StringTable.GetString(-943717296)) = Empresa
                .Item(StringTable.GetString(-943716875)) = ClientId
                .Item(StringTable.GetString(-943700982)) = Indice
                .Item(StringTable.GetString(-943698694)) = indSucursalCliente

                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

            End With
            drDir = Nothing
        End Using

        Using dtCte As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636762) & CStr(Indice), StringTable.GetString(-943681577), False, True)
            Using dtRef As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638238) & CStr(Empresa) & StringTable.GetString(-943638181), True)

                ' Each row of the reference query for this company adds one row pairing the folio
                ' key with that row's key. drTra and drDir are reused here as loop variables.
                For Each drTra In dtRef.Rows
                    drDir = dtCte.NewRow
                    dtCte.Rows.Add(drDir)

                    With drDir

                        .Item(StringTable.GetString(-943717296)) = Indice
                        .Item(StringTable.GetString(-943716875)) = CLng(drTra(StringTable.GetString(-943717056)))

                    End With
                    drDir = Nothing
                Next
            End Using
            ' A single save after the loop persists every added row; if the reference query
            ' returns no rows, nothing new is saved.
            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
        End Using
        Return True

    End Function

    ''' <summary>
    ''' Takes the date from Button03's Tag and the hour and minute from the argument, with seconds
    ''' set to zero; for example, a time of 14:37:52 becomes 14:37:00 on the tag's day.
    ''' </summary>
    Private Function CombinarFechaHora(ByVal FechaVieja As Date) As Date
        Return New Date(CDate(GetButton03().Tag).Year, CDate(GetButton03().Tag).Month, CDate(GetButton03().Tag).Day, FechaVieja.Hour, FechaVieja.Minute, 0)
    End Function

    Private Function CrearDocumento(ByVal IndiceAtencion As Long, ByVal IndiceRelacionado As Long) As Boolean

        Dim llfo As Long
        Dim ncmp As String = ""
        Dim ncmp2 As String = ""
        Dim nume As Boolean = False

        Dim ltpf As DrataLor.Estructuras.dcTipoFolio = Nothing
        Dim lcif As Long = 0
        Dim lcif2 As Long

        ' CodigoEntidad returns the last number used, and adding one gives the candidate; a result
        ' of -1 becomes 0 and is accepted, while -5 becomes -4 and is rejected.
        llfo = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.flOrdenTrabajo, Empresa, nume, ncmp, ncmp2, lcif2, ltpf, lcif)
        llfo += 1

        If llfo < 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943681577), 8, ""), MsgBoxStyle.Information, StringTable.GetString(-943712925))
            Return False
        End If
        ' GuardarCodigoEntidad is retried with the next number until it accepts one; if 12 is
        ' refused, 13 is tried, and so on.
        Do Until AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.flOrdenTrabajo, Empresa, "", llfo)
            llfo += 1
        Loop
        NumeroFolio = CStr(llfo)

        Dim drTra As DataRow
        Dim txtCampo As TextBox
        Dim valor As Object
        Dim lmic As Long

        ' The lookup is keyed by the form's own Indice, not by the IndiceRelacionado parameter.
        Using dtTra As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943639809) & CStr(Indice), StringTable.GetString(-943681577), True, True)
            drTra = dtTra.NewRow
            dtTra.Rows.Add(drTra)
            With drTra

                AppGlobals.Connection.ValoresPredeterminados(dtTra, drTra)

                .Item(StringTable.GetString(-943717296)) = Empresa
                .Item(StringTable.GetString(-943716875)) = ClientId

                .Item(StringTable.GetString(-943700982)) = IndiceRelacionado
                .Item(StringTable.GetString(-943717850)) = dcTipoObjeto.flOrdenTrabajo

                .Item(StringTable.GetString(-943715989)) = ""
                .Item(StringTable.GetString(-943715995)) = llfo
                .Item(StringTable.GetString(-943714849)) = dcTipoObjeto.faProveedor

                ' Each text box is normalized through FormatoValor for its field type and written
                ' back to the form, so the screen shows the same value that is stored.
                txtCampo = GetConclusionTextBox()
                valor = AppGlobals.Functions.FormatoValor(txtCampo, tvTipoCampo.tcTexto, 0)
                SetConclusionTextBox(txtCampo)
                .Item(StringTable.GetString(-943714839)) = CStr(valor)

                .Item(StringTable.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                .Item(StringTable.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                .Item(StringTable.GetString(-943700673)) = GetPersonal().IndicePersonal

                .Item(StringTable.GetString(-943689321)) = IndiceResponsable

                txtCampo = GetTextBox03()
                valor = AppGlobals.Functions.FormatoValor(txtCampo, tvTipoCampo.tcHora, 0)
                SetTextBox03(txtCampo)
                .Item(StringTable.GetString(-943716319)) = valor

                txtCampo = GetTextBox02()
                valor = AppGlobals.Functions.FormatoValor(txtCampo, tvTipoCampo.tcEntero, 0)
                SetTextBox02(txtCampo)
                .Item(StringTable.GetString(-943715876)) = valor

                txtCampo = GetTextBox01()
                valor = AppGlobals.Functions.FormatoValor(txtCampo, tvTipoCampo.tcEntero, 0)
                SetTextBox01(txtCampo)
                .Item(StringTable.GetString(-943694233)) = valor

                .Item(StringTable.GetString(-943656568)) = IndiceAgente
                .Item(StringTable.GetString(-943656548)) = IndiceDocumentoFlujo
                .Item(StringTable.GetString(-943640443)) = ContractId
                .Item(StringTable.GetString(-943640437)) = IndiceTipoServicio
                .Item(StringTable.GetString(-943687729)) = dcEstadoDocumento.deAutorizado
                ' Button02's Tag holds a numeric key; the same value is passed to AvanzarDocumento
                ' below.
                .Item(StringTable.GetString(-943699599)) = CLng(GetButton02().Tag)
                .Item(StringTable.GetString(-943676471)) = DocumentIndex
                .Item(StringTable.GetString(-943699129)) = Indice
                .Item(StringTable.GetString(-943665947)) = dcTipoObjeto.flConclusionOrdenTrabajo
                .Item(StringTable.GetString(-943687676)) = lcif2
                .Item(StringTable.GetString(-943699603)) = IndiceAtencion
                .Item(StringTable.GetString(-943699609)) = ContractConditionIndex
                .Item(StringTable.GetString(-943706931)) = ObjectSubType
                .Item(StringTable.GetString(-943640417)) = CounterIndex

                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                ' lmic is the key of the row just saved; the workflow step below uses it as its
                ' model document.
                lmic = .Item(StringTable.GetString(-943717056))

                ' This statement runs before the workflow object is built, regardless of whether a
                ' step is saved afterwards.
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638152) & CStr(IndiceDocumentoFlujo) & StringTable.GetString(-943703518), False)

                Dim flt As clsLineaFlujoTrabajo
                ' The Finally block disposes flt even if any workflow call throws.
                flt = New clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, IndiceDocumentoFlujo, dcTipoObjeto.flAtencionCliente, AppGlobals.Connection)
                Try

                Dim activar As Boolean = False
                Dim dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638126) & CStr(IndiceDocumentoFlujo), True)

                Try
                    ' activar is True only when the first row's column equals 1.
                    activar = (CByte(dt.Rows(0).Item(StringTable.GetString(-943704769))) = 1)

                Finally
                    If dt IsNot Nothing Then dt.Dispose()

                End Try

                ' The workflow advances only when the step is active and the flag is set; And
                ' evaluates both sides.
                If flt.Estado = flEstadoPaso.peActivo And activar = True Then
                    Dim fecha As Date = AppGlobals.Connection.HoraServidor

                    flt.AvanzarDocumento(CLng(GetButton02().Tag), dcTipoObjeto.flOrdenTrabajo)
                    ' AvanzarDocumento may set SinProceso, and in that case no step is saved.
                    If Not flt.SinProceso Then
                        flt.IndiceCliente = ClientId
                        flt.IndiceDocumentoModelo = lmic
                        flt.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                        ' Order matters here: client and model document are set and the start
                        ' index is cleared before the step is saved as finished, then the
                        ' statement is executed, the print task is created and the process
                        ' advanced, all using the same server time.
                        flt.GuardarPaso(lmic, fecha, LicenseManager.CurrentUser.ID, flEstadoPaso.peTerminado, 1, GetFolioDocumento().Serie & GetFolioDocumento().Folio, False, False, 0, False, False, True)
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638069) & CStr(flt.IndiceLineaFlujoTrabajo) & StringTable.GetString(-943703865) & CStr(lmic) & StringTable.GetString(-943703518), False)
                        flt.CrearTareaImpresion()
                        flt.AvanzarProceso(True, fecha, False, 0, False, False)
                    End If
                End If

                Finally
                flt.Dispose()
                End Try
            End With
            drTra = Nothing
        End Using
        Return True

    End Function

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)

        ' Selects tab button 7, shows the save control and starts the refresh timer.
        ObtenerFichas().BotonSeleccionado(7) = True
        MostrarGuardar(True)
        GetRefreshTimer().Enabled = True

    End Sub

    Protected Overrides Sub Cancelar()

        ' State 1 is reloaded only while tab 1 is being modified; the save control is hidden in
        ' every case.
        If ObtenerFichas().BotonModificando(1) = True Then
            ObtenerFichas().BotonCargado(1) = False
            Me.LoadFormState(1)
        End If
        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub TituloVentana()

        ' InStr is 1-based, so subtracting 1 keeps the title text before the first separator. The
        ' separator, series and folio, a second separator and the client's business name are then
        ' appended, replacing whatever followed.
        Me.Text = Text.Substring(0, InStr(Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & GetFolioDocumento().SerieFolio & StringTable.GetString(-943680817) & _client.RazonSocial

    End Sub

    Protected Overrides Sub BorrarPrincipal()

        MyBase.BorrarPrincipal()

    End Sub

#Region " Control de Botones "

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' A disposed form ignores the click entirely, including the base handler.
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre

            Case StringTable.GetString(-943663910)
                OpenDataForm()

            Case StringTable.GetString(-943639440)
                OpenLineFlowForm()

            Case StringTable.GetString(-943657894)
                ' These two cases differ only in the flag passed to TryEnable.
                TryEnable(False)

            Case StringTable.GetString(-943657810)
                TryEnable(True)

            Case StringTable.GetString(-943666198)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.trsMensajeSeguimiento, Nothing, 0, "")

            Case StringTable.GetString(-943666178)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.trsAcuerdoInterno, Nothing, 0, "")

            Case StringTable.GetString(-943657808)
                AttachDocument(True)

            Case StringTable.GetString(-943663356)
                AttachDocument(False)

            Case StringTable.GetString(-943663224)
                ImprimirDocumento()

            Case StringTable.GetString(-943710420)
                SeguimientoActividad(LineaFlujoTrabajo, Nothing, 0)

            Case StringTable.GetString(-943711057)
                AbrirFlujoTrabajo(LineaFlujoTrabajo)

        End Select

        ' The base handler always runs, even for names already handled above.
        MyBase.BotonClick(mNombre, IndiceContenido)

    End Sub

    Private Sub ImprimirDocumento()
        ' Opens the named form for this company, workflow document and client; the other arguments
        ' are zero or Nothing.
        AppGlobals.OpenFormByName(StringTable.GetString(-943717178), Empresa, Me.IndiceDocumentoFlujo, Me.ClientId, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Server time is captured before deactivation and used for AvanzarProceso, while GuardarPaso
    ''' records the hour chosen on the form; ModificarDoc is passed only to AvanzarProceso.
    ''' </summary>
    Private Sub FinalizarPaso(ByVal ModificarDoc As Boolean)

        Dim dhsr As Date
        Dim FlujoTrab As clsLineaFlujoTrabajo

        FlujoTrab = New clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

        dhsr = AppGlobals.Connection.HoraServidor

        ' Earlier active processes from the starting model document are deactivated before this
        ' step is saved, and the temporary object is disposed right after.
        FlujoTrab.DesactivarProcesosAnteriores(flEstadoPaso.peActivo)
        FlujoTrab.Dispose()
        FlujoTrab = Nothing

        Me.LineaFlujoTrabajo.IndiceCliente = ClientId
        Me.LineaFlujoTrabajo.IndiceDocumentoModelo = Me.Indice
        Me.LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        Me.LineaFlujoTrabajo.GuardarPaso(Me.Indice, GetSeleccionarHora01().Hora, LicenseManager.CurrentUser.ID, flEstadoPaso.peTerminado, 1, GetFolioDocumento().Serie & GetFolioDocumento().Folio, True, False, 0, False, False, True)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638069) & CStr(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo) & StringTable.GetString(-943703865) & CStr(Me.Indice) & StringTable.GetString(-943703518), False)

        Me.LineaFlujoTrabajo.CrearTareaImpresion()
        Me.LineaFlujoTrabajo.AvanzarProceso(True, dhsr, False, 0, ModificarDoc, False)

    End Sub

    ''' <summary>
    ''' Hides the action button whenever the Personal control receives focus.
    ''' </summary>
    Private Sub OcultarBoton(ByVal sender As Object, ByVal e As System.EventArgs) Handles Personal.Enter

        Me.accBoton.Hide()

    End Sub

    Private Sub EjecutarAccionTag(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click

        ' Runs only while the save control is visible, and uses the button's Tag as the action
        ' name.
        If Me.GuardarVisible = False Then Exit Sub
        ProcessAction(CStr(CType(sender, Button).Tag))

    End Sub

    Private Sub EjecutarAccionNombre(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button01.Click, Button02.Click
        ' Requires both a visible save control and a new record (Or evaluates both sides), and
        ' uses the button's Name as the action.
        If Me.GuardarVisible = False Or Me.Nuevo = False Then Exit Sub

        ProcessAction(CType(sender, Button).Name)
    End Sub
#End Region

End Class
