' Loads and edits the capture lines, time pickers, workflow menus and reopen state of a work-order
' conclusion form. LoadLines fills the capture grid from material rows for a new record, or from
' stored capture lines otherwise. The date selector and OnDateSelected push the chosen date into
' three time pickers whose minimums chain from Hora03 to Hora02 and Hora01, and a timer moves
' their maximum to the current time. BuildFlowMenus runs once and probes the workflow line for
' three conclusion types, and SeleccionObjetoAccionAplicada routes a chosen type to its detail
' grid. ModificandoCampo guards against re-entry, and _closingTime bounds the selectable dates.
Imports DrataLor
Imports objFichas

Partial Public Class frm_atConclusionOrdenTrabajo
    Inherits frmDatos

    Private Sub OpenLineFlowForm()
        AppGlobals.OpenFormByName(StringTable.GetString(-943663506), Me.Empresa, Me.DocumentIndex, Me.ClientId, Me.IndiceDocumentoFlujo, 0, 0, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.LineaFlujoTrabajo, Me, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Public Overrides ReadOnly Property Nombre As String
        Get
            Return StringTable.GetString(-943637713)
        End Get
    End Property

    ''' <summary>
    ''' Does nothing unless HasConditions. Drawing is suspended while the grid is cleared and
    ''' refilled, and restored afterwards. Each row becomes one line keyed by ptMaterial. Valor
    ''' holds the displayed value of a column and Adicional holds its numeric key, so the two must
    ''' be set together for both columns.
    ''' </summary>
    Private Sub LoadLines()
        If Not Me.HasConditions Then Exit Sub
        Dim RSMateriales As DataTable

        Dim ptMaterial As objCaptura.Captura.capLinea
        Dim rsCaptura As DataTable
        Dim rwMaterial As DataRow


        If Me.Nuevo Then
            Me.GetCaptura().Dibujar = False
            Me.GetCaptura().BorrarLineas(False)

            Dim Activado As Byte = 1
            RSMateriales = AppGlobals.Connection.Consultar(SubModulo.Productivo & "Material|MaterialEmpresa=" & Me.Empresa & "|CapturaTrabajador=" & Me.ContractId & "|ptIndice", True)
            With RSMateriales
                If .Rows.Count > 0 Then Activado = 0
                For Each rwMaterial In .Rows
                    ' New lines start with a quantity of zero in both Valor and Adicional, because
                    ' nothing has been captured yet.
                    ptMaterial = Me.GetCaptura().AgregarLinea(CLng(rwMaterial("ptMaterial")), False, Nothing, False, 0)
                    ptMaterial.Valor("MaterialCapturaLinea") = CStr(rwMaterial(StringTable.GetString(-943717029)))
                    ptMaterial.Valor("CapturaLineaCant") = 0D
                    ptMaterial.Adicional("MaterialCapturaLinea") = CLng(rwMaterial("ptIndice"))
                    ptMaterial.Adicional("CapturaLineaCant") = 0

                Next
            End With
            If Activado = 1 Then
                rsCaptura = AppGlobals.Connection.Consultar(SubModulo.Productivo & "Material|TipoCapturaDatos=602|Captura=" & Me.Empresa & StringTable.GetString(-943637993), True)
                With rsCaptura
                    For Each rwMaterial In rsCaptura.Rows
                        ptMaterial = Me.GetCaptura().AgregarLinea(CLng(rwMaterial("ptMaterial")), False, Nothing, False, 0)
                        ptMaterial.Valor("MaterialCapturaLinea") = CStr(rwMaterial(StringTable.GetString(-943717029)))
                        ptMaterial.Valor("CapturaLineaCant") = 0D
                        ptMaterial.Adicional("MaterialCapturaLinea") = CLng(rwMaterial("ptIndice"))
                        ptMaterial.Adicional("CapturaLineaCant") = 0

                    Next
                End With
            End If

            Me.GetCaptura().Dibujar = True
        Else
            Me.GetCaptura().Dibujar = False
            Me.GetCaptura().BorrarLineas(False)
            ' An existing record reloads the lines stored under this ContractId and Indice. Its
            ' quantities come from the saved Cant column instead of zero.
            RSMateriales = AppGlobals.Connection.Consultar(SubModulo.Productivo & "CapturaLinea|Captura=" & Me.ContractId & "|Categoria=" & Me.Indice & "|ptIndice", True)

            With RSMateriales

                For Each rwMaterial In .Rows
                    ptMaterial = Me.GetCaptura().AgregarLinea(CLng(rwMaterial("ptMaterial")), False, Nothing, False, 0)
                    ptMaterial.Valor("MaterialCapturaLinea") = CStr(rwMaterial(StringTable.GetString(-943717029)))
                    ptMaterial.Adicional("MaterialCapturaLinea") = CLng(rwMaterial("ptIndice"))
                    ptMaterial.Valor("CapturaLineaCant") = CDec(rwMaterial("Cant"))
                    ptMaterial.Adicional("CapturaLineaCant") = CLng(rwMaterial(StringTable.GetString(-943643375)))

                Next

            End With


            Me.GetCaptura().Dibujar = True


        End If

    End Sub

    ''' <summary>
    ''' The base call decides Valor. The two toolbar buttons are shown exactly when saving is
    ''' hidden. The conclusion control shows its save only for a new record that is in save mode.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        AppGlobals.Functions.BotonVisible(Me.GetToolStrip(), StringTable.GetString(-943657894), Not Valor, False)
        AppGlobals.Functions.BotonVisible(Me.GetToolStrip(), StringTable.GetString(-943657808), Not Valor, False)

        Me.GetConclusionControl().MostrarGuardar(Valor And Me.Nuevo)

        'Valida que si está guardada la orden de trabajo, ya no se pueda modificar el equipo
        If Me.ContractId > 0 Then
            Me.GetTextBox04().ReadOnly = True
        End If

        Return Valor
    End Function
    ''' <summary>
    ''' Returns False only when the renderer reports a cancellation after Print. If it is already
    ''' cancelled right after construction, nothing is printed and True is returned. Print receives
    ''' GeneralHabilitado as a callback together with this form.
    ''' </summary>
    Private Function TryEnable(ByVal mSinMostrar As Boolean) As Boolean

        Using ptForma As New InvoiceRenderer(Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo, AppGlobals.Connection, True, mSinMostrar, "", 1, 0)
            With ptForma
                If Not ._cancelled Then
                    .AddItem(Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo, Nothing)
                    .Print(AddressOf GeneralHabilitado, Me)

                    If ._cancelled Then
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 19), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End If
            End With
        End Using
        Return True

    End Function

    ''' <summary>
    ''' The message form instance is always opened for the conclusion. The work order and its
    ''' series-folio are attached only when mMostrar is True.
    ''' </summary>
    Private Sub AttachDocument(mMostrar As Boolean)
        Dim tpForma As frm_crMensaje = CType(AppGlobals.OpenFormInstance(Me.ClientId, StringTable.GetString(-943717132), Me.Empresa, 0, -2, Me.ClientId, 0, 0, Estructuras.dcTipoObjeto.Conclusion, Me.LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)

        If mMostrar Then
            tpForma.AdjuntarDocumento(Me.Indice, Estructuras.dcTipoObjeto.OrdenTrabajo, Me.GetFolioDocumento().SerieFolio, 0, Estructuras.dcTipoObjeto.Conclusion)
        End If

    End Sub

    ''' <summary>
    ''' Exits while another adjustment is running, or while the form is not loaded or not active.
    ''' ModificandoCampo stays set during the adjustment, so any nested call that arrives meanwhile
    ''' stops at the guard.
    ''' </summary>
    Private Sub SyncTimeFields(sender As Object)
        If Me.ModificandoCampo Or Not Me.Cargado Or Not Me.Activado Then Exit Sub

        Me.ModificandoCampo = True

        ' The sender must be a Control, and its Name picks the cascade. A dhOrden change raises
        ' the minimum of both other pickers to Hora03. A dhRelacionVencimiento change raises only
        ' Hora01's minimum to Hora02. dhRelacionInicio changes nothing.
        Select Case CType(sender, System.Windows.Forms.Control).Name

            Case "dhOrden"

                Me.GetSeleccionarHora02().HoraMinima = Me.GetSeleccionarHora03().Hora
                Me.GetSeleccionarHora01().HoraMinima = Me.GetSeleccionarHora03().Hora


            Case "dhRelacionVencimiento"
                Me.GetSeleccionarHora01().HoraMinima = Me.GetSeleccionarHora02().Hora

            Case "dhRelacionInicio"


        End Select

        Me.ModificandoCampo = False

    End Sub

    Private Sub SetGeneralEnabled(ByVal mValor As Boolean)
        Me.GeneralHabilitado(mValor)
    End Sub

    ''' <summary>
    ''' A change in the personnel control marks tab button 1 as modifying and sends a key sequence
    ''' to the active window.
    ''' </summary>
    Private Sub ModifyButtonClick(sender As Object, mValor As Boolean) Handles Personal.Modificado
        Me.ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send(StringTable.GetString(-943681823))
    End Sub

    Private Sub OpenDateSelector(sender As Object, e As System.EventArgs) Handles Button03.Click
        Me.SelectDateTime()
    End Sub

    ''' <summary>
    ''' Returns False without showing anything when save is not visible. The selector is shown
    ''' modeless while this form is disabled. DoEvents plus a short sleep keeps the UI responsive
    ''' until the selector closes, and during that wait OnDateSelected receives the picks. The
    ''' handler is detached afterwards, and the result is False when the selector was cancelled.
    ''' </summary>
    Private Function SelectDateTime() As Boolean
        If Not Me.GuardarVisible Then Return False
        Using frmSeleccionarFechaHora As New DrataLor.frmSeleccionarFechaHora
            With frmSeleccionarFechaHora
                AddHandler .Seleccionados, AddressOf OnDateSelected
                ' Button03.Tag must already hold a value convertible to Date, otherwise CDate
                ' throws.
                .Fecha = CDate(Me.GetButton03().Tag)

                .Cargar(Me._closingTime.Date, Now.Date, True, 1, False)

                AppGlobals.Functions.CentrarForma(Me, frmSeleccionarFechaHora)

                .ShowInTaskbar = False
                .Show(Me)
                Me.GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Me.GeneralHabilitado(True)

                RemoveHandler .Seleccionados, AddressOf OnDateSelected

                If .Cancelado Then Return False
            End With
        End Using

        Return True
    End Function
    ''' <summary>
    ''' Ignores selections flagged as system-originated. The date part is stored in Button03.Tag and
    ''' shown as formatted text.
    ''' </summary>
    Private Sub OnDateSelected(mFecha As Date, mSistema As Boolean, mCodigoSistema As Integer)
        If mSistema Then Exit Sub
        Me.GetButton03().Tag = mFecha.Date
        Me.GetButton03().Text = AppGlobals.Functions.Formato(mFecha, Estructuras.tvTipoCampo.DateTimePicker, 0, True, False)

        ' With a closing time of 10 Mar 14:30, picking 10 Mar pins Hora03's minimum and value to
        ' 14:30. Picking 12 Mar sets the minimum to 12 Mar 00:00 and the value to 12 Mar 08:00.
        If CDate(Me.GetButton03().Tag).Date <= Me._closingTime.Date Then
            Me.GetSeleccionarHora03().HoraMinima = Me._closingTime
            Me.GetSeleccionarHora03().Hora = Me._closingTime
        Else
            Me.GetSeleccionarHora03().HoraMinima = New Date(CDate(Me.GetButton03().Tag).Year, CDate(Me.GetButton03().Tag).Month, CDate(Me.GetButton03().Tag).Day, 0, 0, 0)
            Me.GetSeleccionarHora03().Hora = New Date(mFecha.Date.Year, mFecha.Date.Month, mFecha.Date.Day, 8, 0, 0)
        End If
        ' Hora02 and Hora01 cannot start before Hora03. Their values then move to the chosen day
        ' while keeping Hora02's time of day.
        Me.GetSeleccionarHora02().HoraMinima = Me.GetSeleccionarHora03().Hora
        Me.GetSeleccionarHora01().HoraMinima = Me.GetSeleccionarHora03().Hora

        Me.GetSeleccionarHora02().Hora = New Date(mFecha.Date.Year, mFecha.Date.Month, mFecha.Date.Day, Me.GetSeleccionarHora02().Hora.Hour, Me.GetSeleccionarHora02().Hora.Minute, Me.GetSeleccionarHora02().Hora.Second)
        Me.GetSeleccionarHora01().Hora = New Date(mFecha.Date.Year, mFecha.Date.Month, mFecha.Date.Day, Me.GetSeleccionarHora02().Hora.Hour, Me.GetSeleccionarHora02().Hora.Minute, Me.GetSeleccionarHora02().Hora.Second)

        ' Marks the record as being modified, then moves focus to Hora03.
        Me.ObtenerFichas().BotonModificando(1) = True
        AppGlobals.Functions.DarFoco(Me.GetSeleccionarHora03(), False)

    End Sub


    ''' <summary>
    ''' Always allows a line to be removed. The other ByRef arguments are left untouched.
    ''' </summary>
    Private Sub ValidateLine(mControl As objCaptura.Captura, mLinea As Integer, ByRef mHabilitado As Boolean, ByRef mGenerarVariable As Boolean, ByRef mPuntero As Object) Handles Captura.QuitarLinea
        mHabilitado = True
    End Sub
    ''' <summary>
    ''' _isInitialized makes this run only once per form. ptVerificar is advanced through three
    ''' conclusion types in order, and each type that has a process gets a toolstrip button and a
    ''' configuration menu. The design type also needs permission "604".
    ''' </summary>
    Private Sub BuildFlowMenus()
        Dim ptFicha As Fichas
        If Me._isInitialized Then Exit Sub
        Me._isInitialized = True
        Dim ptVerificar As New clsLineaFlujoTrabajo(Me._workflowLine.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
        'Diseño
        ptVerificar.AvanzarDocumento(Estructuras.dcTipoObjeto.ConclusionDiseño)
        If Not ptVerificar.SinProceso And LicenseManager.HasPermission("604", Me.Empresa) Then
            Me._appliesToFirstProcess = True
            ' Only the design and technical-support types are added to the object selector. The
            ' service sheet gets just its button and menu.
            Me.ObtenerSelector().AddObjectItem("Diseño", Estructuras.dcTipoObjeto.ConclusionDiseño, "", True, "", 0, 0)
            Dim pdiseño As Fichas = Me.ObtenerFichas()
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, pdiseño, StringTable.GetString(-943643323), 2, StringTable.GetString(-943674868), "", 2, Nothing, Nothing, 1)
            Me.EstablecerFichas(pdiseño)
            'Menu  configuración.
            AgregarMenuConfig(StringTable.GetString(-943643323), 2)
        End If
        'Soporte Técnico
        ptVerificar.AvanzarDocumento(Estructuras.dcTipoObjeto.ConclusionSoporteTecnico)
        If Not ptVerificar.SinProceso Then
            Me._appliesToSecondProcess = True
            Me.ObtenerSelector().AddObjectItem(StringTable.GetString(-943711011), Estructuras.dcTipoObjeto.ConclusionSoporteTecnico, "", True, "", 0, 0)
            ptFicha = Me.ObtenerFichas()
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, ptFicha, StringTable.GetString(-943643306), 3, StringTable.GetString(-943674868), "", 3, Nothing, Nothing, 1)
            Me.EstablecerFichas(ptFicha)

            'Menu  configuración.
            AgregarMenuConfig(StringTable.GetString(-943643306), 3)
        End If
        ptVerificar.AvanzarDocumento(Estructuras.dcTipoObjeto.ConclusionHojaServicio)
        If Not ptVerificar.SinProceso Then
            Me._appliesToThirdProcess = True
            ptFicha = Me.ObtenerFichas()
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, ptFicha, StringTable.GetString(-943643292), 4, StringTable.GetString(-943674868), "", 4, Nothing, Nothing, 1)
            Me.EstablecerFichas(ptFicha)

            'Menu  configuración.
            AgregarMenuConfig(StringTable.GetString(-943643292), 4)
        End If

        ptVerificar.Dispose()
        ptVerificar = Nothing

        Me.ObtenerFichas().Dibujar = True

        ' The object selection panel is shown only when the design or technical-support process
        ' applies.
        If Me._appliesToFirstProcess Or Me._appliesToSecondProcess Then
            Me.MostrarSeleccionObjetos(True)
        End If

    End Sub

    ''' <summary>
    ''' Technical support goes to the secondary grid, design to the tertiary grid, and the service
    ''' sheet to the primary grid. Each grid is filtered by the same contract condition, document,
    ''' contract, personnel and counter indexes before its object is opened, and the base handler
    ''' runs last in every case.
    ''' </summary>
    Protected Overrides Sub SeleccionObjetoAccionAplicada(mNombre As String, mTipoObjeto As Estructuras.dcTipoObjeto)
        Select Case mTipoObjeto

            Case Estructuras.dcTipoObjeto.ConclusionSoporteTecnico
                Me.GetSecondaryDetailGrid().SetFilters(Me.ContractConditionIndex, Me.DocumentIndex, 0, Me.ContractId, Me.GetConclusionControl().IndicePersonal, Me.CounterIndex)
                Me.GetSecondaryDetailGrid().OpenObject(True, CType(0, Estructuras.dcTipoObjeto))

            Case Estructuras.dcTipoObjeto.ConclusionDiseño
                Me.GetTertiaryDetailGrid().SetFilters(Me.ContractConditionIndex, Me.DocumentIndex, 0, Me.ContractId, Me.GetConclusionControl().IndicePersonal, Me.CounterIndex)
                Me.GetTertiaryDetailGrid().OpenObject(True, CType(0, Estructuras.dcTipoObjeto))

            Case Estructuras.dcTipoObjeto.ConclusionHojaServicio
                Me.GetPrimaryDetailGrid().SetFilters(Me.ContractConditionIndex, Me.DocumentIndex, 0, Me.ContractId, Me.GetConclusionControl().IndicePersonal, Me.CounterIndex)

                Me.GetPrimaryDetailGrid().OpenObject(True, CType(0, Estructuras.dcTipoObjeto))

        End Select
        MyBase.SeleccionObjetoAccionAplicada(mNombre, mTipoObjeto)
    End Sub

    ''' <summary>
    ''' Switches the form back to save mode and looks up a matching document for the master held in
    ''' Button01.Tag. When one exists, ObjectType comes from its first row, and a closing type below
    ''' 1 becomes 0. When none exists, ObjectType keeps its current value.
    ''' </summary>
    Public Sub ModificarConclusion()
        'Revisar si se requiere crear un documento tipo Cliente Entrega para modificar la orden de trabajo. 
        Dim ptConsultaClienteEntrega As DataTable
        Dim ptFilaClienteEntrega As DataRow

        Me.MostrarGuardar(True)

        ptConsultaClienteEntrega = AppGlobals.Connection.Consultar(SubModulo.Productivo & "Documento|Maestro=" & CLng(Me.GetButton01().Tag) & "|TipoDocumento=" & 9 & "|VersionDocumento=" & 22 & "|MotivoCancelacionDocumento=" & CByte(19) & StringTable.GetString(-943660867), True)

        With ptConsultaClienteEntrega
            If .Rows.Count > 0 Then
                'Hay conclusión de cliente entrega.
                ptFilaClienteEntrega = .Rows(0)
                If CLng(ptFilaClienteEntrega("TipoCierreDocumentoSP")) < 1 Then
                    Me.ObjectType = CType(0, Estructuras.dcTipoObjeto)
                Else
                    Me.ObjectType = CType(ptFilaClienteEntrega("TipoCierreDocumentoSP"), Estructuras.dcTipoObjeto)
                End If
                ptFilaClienteEntrega = Nothing
            End If
        End With

        ' Panel14 stays hidden unless ObjectType is OrdenTrabajo.
        Me.GetPanel14().Hide()


        Select Case Me.ObjectType
            Case Estructuras.dcTipoObjeto.OrdenTrabajo
                Me.GetPanel14().Show()
        End Select

        ' Flags the reopen request and marks tab button 1 as modifying, so the next save treats
        ' this as a modification.
        Me.ReopenRequested = True
        Me.ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' On each timer tick the upper bound of all three time pickers moves to the current time, so
    ''' the limit advances with the clock while the form is open.
    ''' </summary>
    Private Sub SetMaxTimesToNow(sender As Object, e As System.EventArgs) Handles RefreshTimer.Tick
        Me.GetSeleccionarHora03().HoraMaxima = Now()
        Me.GetSeleccionarHora02().HoraMaxima = Now()
        Me.GetSeleccionarHora01().HoraMaxima = Now()
    End Sub

End Class
