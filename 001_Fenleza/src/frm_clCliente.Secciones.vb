' Fills two grids of this form from database queries and runs its save sequence. LoadGrid and
' LoadGridByType each query by Indice, size a virtual grid to the result, store each row's id in
' its Tag, sort, and select the first row by that id. Guardar checks sections 1, 4, 5 and 9
' through ValidateStep, then writes them through HandleAction and SaveCustomerRecord between an
' opening statement and either a closing or a failure statement on AppGlobals.Connection. After a
' successful first save it adds toolbar buttons, writes a creation log entry and may open a
' workflow window through CheckWorkflowStart.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura
Imports objUbicacion
Imports objContenidos
Imports System.Data.SqlClient
Imports objFichas

Partial Public Class frm_clCliente
    Inherits frmDatos

#Region " Metodos Privados "

    ''' <summary>
    ''' Rebuilds the records grid for the current Indice. Row count is set first so every row exists
    ''' before the loop fills it by position; an empty result leaves zero rows and selects nothing.
    ''' </summary>
    Private Sub LoadGrid()
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943626545) & CStr(Indice) & StringTable.GetString(-943628031), True)
            Dim Fila As Integer

            GetRecordsGrid().SuspendLayout()
            GetRecordsGrid().RowCount = dt.Rows.Count
            ' Runs after the grid is resized and before any row is filled, so whatever
            ' ReleaseFiscalSections clears is gone before the new rows appear.
            ReleaseFiscalSections()

            For Each r As DataRow In dt.Rows
                With GetRecordsGrid().Rows(Fila).Cells
                    ' The stored text is passed through LicenseManager.DecodeCipherText before
                    ' display, so the grid never shows the raw column value.
                    .Item(StringTable.GetString(-943631203)).Value = LicenseManager.DecodeCipherText(CStr(r.Item(StringTable.GetString(-943717029))))
                End With
                ' The Tag holds the row's id as a Long. It moves with the row during the sort
                ' below, which is why selection uses the Tag and not the fill position.
                GetRecordsGrid().Rows(Fila).Tag = CLng(r.Item(StringTable.GetString(-943717056)))
                Fila += 1
            Next

            ' Sorting on the first column after filling means row 0 is the alphabetically first
            ' entry, not the first one the query returned.
            GetRecordsGrid().Sort(GetRecordsGrid().Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            GetRecordsGrid().ResumeLayout()

            If GetRecordsGrid().RowCount > 0 Then
                ' Selects by id, not by index, so SelectRowByTag finds the row wherever the sort
                ' placed it.
                SelectRowByTag(CLng(GetRecordsGrid().Rows(0).Tag))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as LoadGrid, but the query is also filtered by the numeric value of _objectType
    ''' and fills the detail grid.
    ''' </summary>
    Private Sub LoadGridByType()
        ' Five pieces joined in order: fixed text, Indice, fixed text, the object type as an
        ' Integer, fixed text. For example, Indice 17 and a type whose value is 3 put "17" and "3"
        ' between the fixed parts.
        Dim strSQL(4) As String

        strSQL(0) = StringTable.GetString(-943627969)
        strSQL(1) = CStr(Indice)
        strSQL(2) = StringTable.GetString(-943709721)
        strSQL(3) = CStr(CInt(_objectType))
        strSQL(4) = StringTable.GetString(-943630650)

        Using dt As DataTable = AppGlobals.Connection.Consultar(String.Concat(strSQL), True)
            Dim Fila As Integer

            GetDetailGrid().SuspendLayout()
            GetDetailGrid().RowCount = dt.Rows.Count
            ' Clears the summary panels after resizing and before filling, as
            ' ReleaseFiscalSections does in LoadGrid.
            ReleaseSummaryPanels()

            For Each r As DataRow In dt.Rows
                With GetDetailGrid().Rows(Fila).Cells
                    .Item(StringTable.GetString(-943628824)).Value = CStr(r.Item(StringTable.GetString(-943686483)))
                End With
                GetDetailGrid().Rows(Fila).Tag = CLng(r.Item(StringTable.GetString(-943717056)))
                Fila += 1
            Next

            GetDetailGrid().Sort(GetDetailGrid().Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            GetDetailGrid().ResumeLayout()

            If GetDetailGrid().RowCount > 0 Then
                SelectChildRowByTag(CLng(GetDetailGrid().Rows(0).Tag))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns False and leaves the database untouched when a new record has no changes in section
    ''' 1 or when any section check fails. Otherwise it writes the sections in order and updates the
    ''' toolbar and log.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        Dim cfwComplemento As objFichas.Fichas

        ' A new record must have section 1 in editing state; otherwise there is nothing to save.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        ' ValidateStep returns True for any section that is not being edited, so only edited
        ' sections are checked here. The first failure stops the remaining checks.
        If Not ValidateStep(1) Then Return False
        If Not ValidateStep(4) Then Return False
        If Not ValidateStep(5) Then Return False
        If Not ValidateStep(9) Then Return False

        ' Iniciar espera de guardado
        Espera_Guardar(True)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        Try
            ' A failure in section 1, 4, 5 or 9 takes an early exit.
            If Not HandleAction(1) Then
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                Espera_Guardar(False)
                Return False
            End If

            ' OrElse skips section 5 when section 4 fails, so neither is half-written past the
            ' failure.
            If Not HandleAction(4) OrElse Not HandleAction(5) Then
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                Espera_Guardar(False)
                Return False
            End If

            ' Runs between sections 5 and 9. Only an exception from it leads to the failure
            ' statement, through the Catch block.
            SaveCustomerRecord()

            If Not HandleAction(9) Then
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                Espera_Guardar(False)
                Return False
            End If

            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        Catch
            ' Runs the failure statement and ends the wait state before rethrowing, so the form is
            ' not left waiting when an exception escapes.
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Throw
        End Try

        ' Finalizar la espera de guardado
        Espera_Guardar(False)

        ' Actualizar los datos en la referencia
        Guardado(Indice, Nuevo)

        Dim bolGenerar As Boolean = False

        If Nuevo Then
            Nuevo = False

            Select Case _objectType
                Case dcTipoObjeto.PersonaMoral
                    ' The extra button is added only for PersonaMoral records, when at least one
                    ' of three permissions is held for Empresa and exports are allowed.
                    If (LicenseManager.HasPermission(StringTable.GetString(-943620666), Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943620610), Empresa) Or LicenseManager.HasPermission(StringTable.GetString(-943621091), Empresa)) And LicenseManager.AllowExports Then
                        ' The Fichas object is read, changed by AddToolStripButtonFor, then
                        ' written back with EstablecerFichas; the new button depends on that
                        ' write-back.
                        cfwComplemento = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, cfwComplemento, StringTable.GetString(-943716559), 8, StringTable.GetString(-943674868), String.Empty, 8, Nothing, Nothing, 1)
                        EstablecerFichas(cfwComplemento)
                    End If
            End Select

            cfwComplemento = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, cfwComplemento, StringTable.GetString(-943647829), 2, StringTable.GetString(-943674868), String.Empty, 2, Nothing, 4, 1)
            EstablecerFichas(cfwComplemento)

            ObtenerFichas().Dibujar = True
            ' After the first save the form redraws its tab buttons and selects section 1.
            ObtenerFichas().BotonSeleccionado(False, False) = 1

            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)

            AppGlobals.Connection.GuardarBitacora(_objectType, Indice, Indice, String.Empty, Empresa, grTipoBitacora.Alta)

            bolGenerar = True
        Else
            AppGlobals.Connection.GuardarBitacora(_objectType, Indice, Indice, String.Empty, Empresa, grTipoBitacora.Actualizacion)
        End If

        ' Runs after both the new and the update branches.
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943663214))

        MostrarGuardar(False)

        ' Clears the editing flags of all four sections so a second Guardar with no new edits
        ' passes ValidateStep without checking anything.
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonModificando(4) = False
        ObtenerFichas().BotonModificando(5) = False
        ObtenerFichas().BotonModificando(9) = False

        ' Only the first save of a record can start the workflow window.
        If bolGenerar Then CheckWorkflowStart()

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Opens the workflow window for a newly saved record when the object type, the user's staff
    ''' index and permissions allow it, and the record's counter is zero.
    ''' </summary>
    Private Sub CheckWorkflowStart()

        If _objectType = dcTipoObjeto.PersonaFisicaCte_PM Then Exit Sub
        If LicenseManager.CurrentUser.IndicePersonal(Empresa) = 0 Then Exit Sub
        ' Exits only when none of the twelve permission keys, each built as the same prefix
        ' followed by a number (2, 3, 4, 5, 6, 8 and 10 to 15), is held for Empresa.
        If Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(2)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(8)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(3)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(4)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(5)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(6)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(10)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(11)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(12)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(13)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(14)), Empresa) And
            Not LicenseManager.HasPermission(StringTable.GetString(-943627833) & CStr(CByte(15)), Empresa) Then Exit Sub

        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943627808) & CStr(Empresa) & StringTable.GetString(-943703643) & CStr(Me.Indice), True)
            ' Reads the first row without a count check, so the query must return at least one
            ' row.
            If CLng(tabla.Rows(0)(StringTable.GetString(-943711212))) = 0 And Not AppGlobals.IsLoggedIn Then
                Using frmFlujo As New frm_clFlujoTrabajo
                    frmFlujo.Cargar(Empresa, Indice, 0, False)
                    AppGlobals.Functions.CentrarForma(Me, frmFlujo)
                    frmFlujo.ShowInTaskbar = False
                    ' The window is shown modelessly with this form as owner, and this form is
                    ' then disabled so the user can only work in the workflow window.
                    frmFlujo.Show(Me)
                    Me.GeneralHabilitado(False)

                    ' Keeps messages flowing with DoEvents while waiting, which makes the modeless
                    ' window behave like a blocking dialog. The sleep keeps the loop from using a
                    ' full CPU core.
                    While frmFlujo.Abierto
                        Application.DoEvents()
                        Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                    End While

                    ' Re-enabled before the Using block disposes the workflow window.
                    Me.GeneralHabilitado(True)
                End Using
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Returns True for a section that is not being edited, and for any Tab value outside 1, 4, 5
    ''' and 9. Checks run in a fixed order and stop at the first failure, which selects the tab
    ''' holding the bad field and, where possible, focuses it.
    ''' </summary>
    Private Function ValidateStep(ByVal Tab As Long) As Boolean
        'Esta funcion se utiliza para validar los campos de la forma y
        'muestra un mensaje indicando el campo en el que se encuentra el error
        If Not ObtenerFichas().BotonModificando(Tab) Then Return True

        Select Case Tab
            Case 1
                Dim vcValidar As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943621153), False)
                If Not vcValidar.Valido Then
                    ' Obtener el indice de tab del objeto con error
                    ObtenerFichas().BotonSeleccionado(False, False) = vcValidar.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), vcValidar.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(vcValidar.Objeto, True)
                    Return False
                End If

                ' The name field must pass as a numeric variable; on failure, tab 3 is selected.
                vcValidar = AppGlobals.Connection.ValidarCampo(GetNameTextBox().Text, tvTipoCampo.VariableNumero)
                If Not vcValidar.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 3
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), vcValidar.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(vcValidar.Objeto, True)
                    Return False
                End If

                If Not ValidarCeldasCaptura(GetCaptureControl2(), Tab, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 3
                    Return False
                End If

                If Not GetRecordNavigator().IsValid() Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(GetRecordNavigator(), False)
                    Return False
                End If

                If Not ValidarCeldasCaptura(GetCaptureSource(), Tab, False) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    GetSource().SelectByName(StringTable.GetString(-943702805), False)
                    Return False
                End If

                If Not ValidarCeldasCaptura(GetReferenceCapture(), Tab, False) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    GetSource().SelectByName(StringTable.GetString(-943702805), False)
                    Return False
                End If

                If _objectType = dcTipoObjeto.PersonaMoral Then
                    If Not ValidarCeldasCaptura(GetCaptureControl(), Tab, True) Then
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        GetSource().SelectByName(StringTable.GetString(-943620331), False)
                        Return False
                    End If

                    ' Each row needs a valid pair of values for NumeroCuentaValido. If the check
                    ' throws, for example on a value that cannot be converted to String, the row
                    ' counts as invalid. Unlike the other checks, this one does not switch tabs.
                    For Each linea As Captura.capLinea In GetCaptureControl().Lineas
                        Try
                            If Not clsComplementoFiscal.NumeroCuentaValido(CStr(linea.Valor(StringTable.GetString(-943692747))), CStr(linea.Valor(StringTable.GetString(-943693776)))) Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943628228), StringTable.GetString(-943710376), 68, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                Return False
                            End If
                        Catch
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943628228), StringTable.GetString(-943710376), 68, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Return False
                        End Try
                    Next

                End If

                vcValidar = AppGlobals.Connection.ValidarCampo(GetAssociationTextBox().Text, tvTipoCampo.VariableNumero)
                If Not vcValidar.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 3
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), vcValidar.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(vcValidar.Objeto, True)
                    Return False
                End If

            Case 4
                ' The For Each converts every control in the panel to ActionButton, so a control
                ' of another type there would raise an exception.
                For Each ide As ActionButton In GetLocationPanel().Controls
                    If Not ide.IsValid() Then
                        ObtenerFichas().BotonSeleccionado(False, False) = 4
                        ' Moves the records grid to the entry that failed, using the same id that
                        ' LoadGrid stores in each row's Tag.
                        Me.SelectRowByTag(ide.ContentIndex)
                        Return False
                    End If
                Next

            Case 5
                ' Validar que los datos de contacto no estén en blanco.
                If Not ValidarCeldasCaptura(GetPhoneCapture(), Tab, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    GetRequestSource().SelectByName(StringTable.GetString(-943620745), False)
                    Return False
                End If

                ' Phone and email failures select the same entry in the request source; the
                ' secondary capture selects a different one.
                If Not ValidarCeldasCaptura(GetEmailCapture(), Tab, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    GetRequestSource().SelectByName(StringTable.GetString(-943620745), False)
                    Return False
                End If

                If Not ValidarCeldasCaptura(GetSecondaryCapture(), Tab, True) Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    GetRequestSource().SelectByName(StringTable.GetString(-943658899), False)
                    Return False
                End If

            Case 9 'Social
                For Each ctl As ContactEditor In GetSection29().Controls
                    Dim ctlInvalido As Control = ctl.FindInvalidControl()
                    If ctlInvalido IsNot Nothing Then
                        ObtenerFichas().BotonSeleccionado(False, False) = 9
                        ' Selects the failing entry in the detail grid by its id, as
                        ' LoadGridByType stores it, before focusing the invalid control.
                        SelectChildRowByTag(ctl.CurrentId)
                        ctl.FocusControl(ctlInvalido)
                        Return False
                    End If
                Next

        End Select

        Return True
    End Function

#End Region


End Class
