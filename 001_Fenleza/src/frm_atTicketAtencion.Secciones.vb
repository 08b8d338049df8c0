' Shows a ticket's event rows in the items grid and saves the ticket after validating its form.
' LoadTicketRows walks the query result once: it starts a new shaded separator row whenever the
' header key changes, fills each row's cells, and works out business-hour elapsed times from a
' schedule collection. During that pass it keeps a pending count and two flags, which then decide
' which toolbar buttons show and whether the cancel option appears. Guardar runs
' ValidateBeforeSave first, then runs SaveTicket between database statements: one before it, one
' more if it fails and another if it succeeds. GuardarDocumento clears DocumentoEnlace for the
' duration of Guardar so that a real save happens, and it restores the flag afterwards.
Imports System.Data
Imports DrataLor

Imports DrataLor.Estructuras

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos


    ''' <summary>
    ''' Rebuilds the whole grid on every call and keeps the previous selection index. It also sets
    ''' ShowDetailLines, toggles two columns and adjusts toolbar buttons from the rows it reads.
    ''' </summary>
    Private Sub LoadTicketRows()
        ' The query text is built from Indice and the literal 602. The Finally block at the end
        ' disposes the table on every path, including exceptions.
        Dim dtEventos As DataTable = Connection.Consultar(StringDecoder.GetString(-943641975) & Indice & StringDecoder.GetString(-943709555) & 602 & StringDecoder.GetString(-943631270), True)
        Try
            Dim UltimoRenglon As Integer = 0
            ' Saves the selected row index so the selection can be restored after Rows.Clear. It
            ' stays 0 when nothing is selected.
            If Me.GetItemsGrid().SelectedRows.Count > 0 Then UltimoRenglon = Me.GetItemsGrid().SelectedRows(0).Index
            Me.GetItemsGrid().Rows.Clear()
            ' The grid starts with exactly one row per data row, and each separator adds one more.
            ' For header keys 5,5,8 the grid starts with 3 rows. At the third record, row 2
            ' becomes the separator, RowCount grows to 4, and the record lands in row 3.
            Me.GetItemsGrid().RowCount = dtEventos.Rows.Count
            ' Separator style: bold, light gray and right aligned, with a number format that ends
            ' in the company's decimal-quantity setting.
            Dim StyleEncabezado As New DataGridViewCellStyle
            With StyleEncabezado
                .Alignment = DataGridViewContentAlignment.MiddleRight
                .Format = StringDecoder.GetString(-943679844) & _datosEmpresa.DecimalCantidades
                .WrapMode = DataGridViewTriState.False
                .BackColor = Color.FromArgb(255, 224, 224, 224)
                .Font = New Font(Me.GetItemsGrid().Columns(0).CellTemplate.Style.Font, FontStyle.Bold)
            End With
            Dim RenglonActual As Integer = 0
            Dim LineaPaginada As Boolean = False
            Me.ShowDetailLines = True
            Dim IndiceEncabezado As Long
            Dim IndicesHorariosHabilesSistema As Collection

            IndicesHorariosHabilesSistema = Functions.IniciarHorariosHabil(Connection, Empresa, 0, 0)
            IndiceEncabezado = 0
            Dim CorrigoNumeros As Boolean = True
            Dim TotalPendientes As Integer = 0
            Dim EventoDemora As Boolean = False
            For Each registro As DataRow In dtEventos.Rows
                ' IndiceEncabezado starts at 0, so the first record only records its key and adds
                ' no separator. A header key of 0 never counts as a change.
                If IndiceEncabezado <> CLng(registro(StringDecoder.GetString(-943640417))) Then
                    ' cambiamos el encabezado
                    '  hay un cambio de operacion, pintamos los encabezados de la anterior
                    If IndiceEncabezado > 0 Then
                        ' The separator takes the row at the current position, before the new
                        ' group's first record is written into the next row.
                        Me.GetItemsGrid().Rows(RenglonActual).DefaultCellStyle = StyleEncabezado
                        Me.GetItemsGrid().Rows(RenglonActual).Height = 10
                        Me.GetItemsGrid().RowCount += 1
                        RenglonActual += 1
                    End If
                    IndiceEncabezado = registro(StringDecoder.GetString(-943640417))
                End If
                Dim Campos As DataGridViewCellCollection = Me.GetItemsGrid().Rows(RenglonActual).Cells
                Dim IndicesHorariosHabilesTiempo As Collection = Nothing
                ' When the flag column is 1, the row gets its own schedule built from its id, with
                ' 60 as an argument. Otherwise, including when the flag is null, the shared system
                ' schedule is used.
                If Not registro.IsNull(StringDecoder.GetString(-943631258)) Then
                    If CByte(registro(StringDecoder.GetString(-943631258))) = 1 Then
                        IndicesHorariosHabilesTiempo = Functions.IniciarHorariosHabil(Connection, Empresa, 60, CLng(registro(StringDecoder.GetString(-943640443))))
                    Else
                        IndicesHorariosHabilesTiempo = IndicesHorariosHabilesSistema
                    End If
                Else
                    IndicesHorariosHabilesTiempo = IndicesHorariosHabilesSistema
                End If
                ' A null value here shows a system text instead and hides detail lines for the
                ' whole grid.
                If Not registro.IsNull(StringDecoder.GetString(-943688179)) Then
                    Campos(StringDecoder.GetString(-943688179)).Value = CStr(registro(StringDecoder.GetString(-943688179)))
                Else
                    Me.ShowDetailLines = False
                    Campos(StringDecoder.GetString(-943688179)).Value = Variables.MostrarSistema(StringDecoder.GetString(-943631217), 41)
                End If
                ' If either paging column holds a value on any row, both paging columns are shown
                ' after the loop. Otherwise both are hidden.
                If Not registro.IsNull(StringDecoder.GetString(-943704674)) Then
                    Campos(StringDecoder.GetString(-943692250)).Value = registro(StringDecoder.GetString(-943704674))
                    LineaPaginada = True
                End If
                If Not registro.IsNull(StringDecoder.GetString(-943704707)) Then
                    Campos(StringDecoder.GetString(-943692287)).Value = registro(StringDecoder.GetString(-943704707))
                    LineaPaginada = True
                End If
                If Not registro.IsNull(StringDecoder.GetString(-943631203)) Then
                    ' The stored value is ciphered and is decoded before display.
                    Campos(StringDecoder.GetString(-943631203)).Value = LicenseManager.DecodeCipherText(registro(StringDecoder.GetString(-943631203)))
                End If

                ' The row id is kept in this cell's Tag, whatever value the cell shows.
                Campos(StringDecoder.GetString(-943704707)).Tag = CLng(registro(StringDecoder.GetString(-943640443)))
                ' This cell shows two columns joined with no separator.
                Campos(StringDecoder.GetString(-943705958)).Value = CStr(registro(StringDecoder.GetString(-943715989))) & CStr(registro(StringDecoder.GetString(-943715995)))
                Campos(StringDecoder.GetString(-943631190)).Value = registro(StringDecoder.GetString(-943714845))
                ' Elapsed business time, formatted with option 2, is computed only for rows whose
                ' status is not 1. Rows with status 1 leave the cell empty.
                If CByte(registro(StringDecoder.GetString(-943687729))) <> 1 Then
                    Campos(StringDecoder.GetString(-943631170)).Value = Functions.MostrarTiempo(Functions.CalcularHorarioHabil(IndicesHorariosHabilesTiempo, registro(StringDecoder.GetString(-943714845)), registro(StringDecoder.GetString(-943715924))), 2)
                End If
                ' Status text comes from a system table at the status plus 10, so status 7 reads
                ' entry 17. The Tag keeps the raw status for later checks.
                Campos(StringDecoder.GetString(-943705427)).Value = Variables.MostrarSistema(StringDecoder.GetString(-943631156), CInt(registro(StringDecoder.GetString(-943687729))) + 10)
                Campos(StringDecoder.GetString(-943705427)).Tag = CInt(registro(StringDecoder.GetString(-943687729)))

                ' Every row whose status is not 1 counts as pending and raises EventoDemora. Both
                ' feed the button logic and MostrarCancelar after the loop.
                If CByte(registro(StringDecoder.GetString(-943687729))) <> 1 Then
                    TotalPendientes = TotalPendientes + 1
                    EventoDemora = True
                End If
                If Not registro.IsNull(StringDecoder.GetString(-943639565)) Then
                    Campos(StringDecoder.GetString(-943689418)).Value = registro(StringDecoder.GetString(-943639565))
                End If

                ' Rows with status 7 also show their closing date and the business time from the
                ' start date to that date.
                If CByte(registro(StringDecoder.GetString(-943687729))) = 7 Then
                    Campos(StringDecoder.GetString(-943631150)).Value = registro(StringDecoder.GetString(-943687693))
                    If Not CByte(registro(StringDecoder.GetString(-943687729))) = 1 Then
                        Campos(StringDecoder.GetString(-943631112)).Value = Functions.MostrarTiempo(Functions.CalcularHorarioHabil(IndicesHorariosHabilesTiempo, registro(StringDecoder.GetString(-943714845)), registro(StringDecoder.GetString(-943687693))), 2)
                    End If
                End If

                ' When the status-document column is null, only a placeholder text (system entry
                ' 31) is shown and no colours are applied.
                If Not registro.IsNull(StringDecoder.GetString(-943631114)) Then
                    Campos(StringDecoder.GetString(-943689727)).Value = registro(StringDecoder.GetString(-943689727))
                    Campos(StringDecoder.GetString(-943631114)).Value = registro(StringDecoder.GetString(-943631114))
                    ' Status colouring is applied only in document states Pendiente and Abierto; the returned
                    ' ForeColor is not used and the text stays black.
                    If Me._documentState = dcEstadoDocumento.Pendiente Or Me._documentState = dcEstadoDocumento.Abierto Then
                        Dim BackColor As Color = Nothing
                        Dim ForeColor As Color = Nothing
                        Dim StatusDescripcion As String = String.Empty
                        ' Fills the description and colours through its ByRef arguments, using
                        ' object type 8, the row's status value and one more column.
                        Variables.EstadoDocumento(Connection, 8, StatusDescripcion, BackColor, ForeColor, registro(StringDecoder.GetString(-943631114)), registro(StringDecoder.GetString(-943699609)))
                        Campos(StringDecoder.GetString(-943631114)).Style.BackColor = BackColor
                        Campos(StringDecoder.GetString(-943631114)).Style.ForeColor = Color.Black
                        Campos(StringDecoder.GetString(-943631114)).Style.SelectionBackColor = BackColor
                        Campos(StringDecoder.GetString(-943631114)).Style.SelectionForeColor = Color.Black
                        Campos(StringDecoder.GetString(-943642622)).Value = StatusDescripcion
                    End If
                Else
                    Campos(StringDecoder.GetString(-943689727)).Value = Variables.MostrarSistema(StringDecoder.GetString(-943710376), 31)
                End If

                If Not registro.IsNull(StringDecoder.GetString(-943631258)) Then
                    If CByte(registro(StringDecoder.GetString(-943631258))) = 1 Then
                        Functions.TerminarHorariosHabil(IndicesHorariosHabilesTiempo)
                    End If
                End If
                If CByte(registro(StringDecoder.GetString(-943704769))) = 0 And Not CByte(registro(StringDecoder.GetString(-943687729))) = 1 Then
                    CorrigoNumeros = False
                End If
                ' Each data row's Tag holds a key from the record. Separator rows keep no Tag.
                Me.GetItemsGrid().Rows(RenglonActual).Tag = CLng(registro(StringDecoder.GetString(-943717056)))

                Campos = Nothing
                RenglonActual += 1
            Next
            ' Toolbar visibility is adjusted only when the document state is not Cancelado, and only for
            ' the listed ticket subtypes.
            If Me._documentState <> dcEstadoDocumento.Cancelado Then
                Select Case Me._subType
                    Case Estructuras.dcSubTipoObjeto.scTicketsPedidoClientes, Estructuras.dcSubTipoObjeto.scTicketsAtencionClientes, Estructuras.dcSubTipoObjeto.scTicketsSatisfaccion, Estructuras.dcSubTipoObjeto.scTicketsCambioContrato, Estructuras.dcSubTipoObjeto.scTicketsReparaciones

                        If Not Me.OcultarBotones Then
                            Dim dt As DataTable
                            ' The first button shows only when the first result row's count is
                            ' larger than the pending total. A count of 3 with 2 pending shows it,
                            ' and a count of 2 hides it. An empty result also hides it.
                            dt = Connection.Consultar(StringDecoder.GetString(-943630568) & IndiceObjetoActual, True)
                            Try
                                If dt.Rows.Count > 0 AndAlso CLng(dt.Rows(0)(StringDecoder.GetString(-943711212))) > TotalPendientes Then
                                    Functions.BotonVisible(Me.GetToolStripFirst(), StringDecoder.GetString(-943642237), True, True)
                                Else
                                    Functions.BotonVisible(Me.GetToolStripFirst(), StringDecoder.GetString(-943642237), False, True)
                                End If
                            Finally
                                If dt IsNot Nothing Then dt.Dispose()
                            End Try
                        End If
                        ' The second button needs visible buttons, PuedeTerminar, and at least one
                        ' row that cleared CorrigoNumeros.
                        If Not Me.OcultarBotones And Me.PuedeTerminar And CorrigoNumeros = False Then
                            Functions.BotonVisible(Me.GetToolStripFirst(), StringDecoder.GetString(-943642241), True, True)
                        Else
                            Functions.BotonVisible(Me.GetToolStripFirst(), StringDecoder.GetString(-943642241), False, True)
                        End If

                End Select
            End If
            ' The shared schedule is released only after the loop has finished using it.
            Functions.TerminarHorariosHabil(IndicesHorariosHabilesSistema)

            If LineaPaginada Then
                Me.GetItemsGrid().Columns(StringDecoder.GetString(-943692287)).Visible = True
                Me.GetItemsGrid().Columns(StringDecoder.GetString(-943692250)).Visible = True
            Else
                Me.GetItemsGrid().Columns(StringDecoder.GetString(-943692287)).Visible = False
                Me.GetItemsGrid().Columns(StringDecoder.GetString(-943692250)).Visible = False
            End If
            ' Restores the earlier selection, clamped to the new row count. For example, index 9
            ' with 5 rows selects row 4.
            If Me.GetItemsGrid().Rows.Count > 0 Then
                If UltimoRenglon >= Me.GetItemsGrid().Rows.Count Then UltimoRenglon = Me.GetItemsGrid().Rows.Count - 1
                Me.GetItemsGrid().Rows(UltimoRenglon).Selected = True
                ' A failed scroll is ignored so the selection still stands.
                Try
                    Me.GetItemsGrid().FirstDisplayedCell = Me.GetItemsGrid().Rows(UltimoRenglon).Cells(0)
                Catch
                End Try
            End If
            ' The cancel option appears only when there is at least one pending event and the
            ' document state equals 1.
            If EventoDemora And Me._documentState = 1 Then MostrarCancelar(Me.GetToolStripSecond())
        Finally
            If dtEventos IsNot Nothing Then dtEventos.Dispose()
        End Try

        ' Runs after the Finally block, with a tracker keyed by a fixed prefix plus Indice.
        RegisterControlTracker(Me, StringDecoder.GetString(-943639956) & Me.Indice)
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new ticket whose first tab is not in edit mode is not saved.
        If Me.Nuevo And Not Me.ObtenerFichas().BotonModificando(1) Then Return False
        If Not ValidateBeforeSave(1) Then Return False
        ' In linked-document mode nothing is written. The form is hidden, DocumentoEnlaceGuardado
        ' is set, and False tells the caller no save took place.
        If DocumentoEnlace Then
            Me.DocumentoEnlaceGuardado = True
            Me.Hide()
            Return False
        End If
        Me.Espera_Guardar(True)
        Me.CerrarAlGuardar = 0
        ' These three statements bracket SaveTicket: the first runs before it, the second after a
        ' failure (which then returns False), and the third after success.
        Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

        If Not SaveTicket(1) Then
            Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Me.Espera_Guardar(False)
            Return False
        End If
        Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        Me.Guardado(Me.Indice, Me.Nuevo)
        Me.Espera_Guardar(False)


        If Me.Nuevo Then
            MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
        End If
        If Me.Nuevo Then
            Me.Nuevo = False
            Me.ObtenerFichas().BotonCargado(1) = False
            ' The listed subtypes get no extra buttons. Other subtypes with CrearMenus get buttons
            ' 5, 6 and 7. Each one reads the current Fichas, adds the button and writes it back,
            ' so every addition builds on the one before.
            Select Case Me._subType
                Case Estructuras.dcSubTipoObjeto.scTicketsPedidoClientes, Estructuras.dcSubTipoObjeto.scTicketsSatisfaccion, Estructuras.dcSubTipoObjeto.scTicketsCambioContrato, Estructuras.dcSubTipoObjeto.scTicketsReparaciones
                Case Else
                    If Me.CrearMenus Then
                        Dim NombreMenu As String = Me.Nombre
                        Dim PropiedadesMenu As objFichas.Fichas = Me.ObtenerFichas()
                        Call AddToolStripButtonFor(NombreMenu, PropiedadesMenu, StringDecoder.GetString(-943643306), 5, StringDecoder.GetString(-943674868), String.Empty, 5, Nothing, Nothing, 1)
                        Me.EstablecerFichas(PropiedadesMenu)
                        AgregarMenuConfig(StringDecoder.GetString(-943643306), 5)

                        NombreMenu = Me.Nombre
                        PropiedadesMenu = Me.ObtenerFichas()
                        Call AddToolStripButtonFor(NombreMenu, PropiedadesMenu, StringDecoder.GetString(-943641534), 6, StringDecoder.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                        Me.EstablecerFichas(PropiedadesMenu)
                        AgregarMenuConfig(StringDecoder.GetString(-943641534), 6)

                        NombreMenu = Me.Nombre
                        PropiedadesMenu = Me.ObtenerFichas()
                        Call AddToolStripButtonFor(NombreMenu, PropiedadesMenu, StringDecoder.GetString(-943641517), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                        Me.EstablecerFichas(PropiedadesMenu)
                        AgregarMenuConfig(StringDecoder.GetString(-943641517), 7)

                    End If

            End Select
        End If
        ' Takes the first tab out of edit mode and hides the save button only after a successful
        ' save.
        Me.ObtenerFichas().BotonModificando(1) = False
        Me.MostrarGuardar(False)
        DisposeTrackersNamed(StringDecoder.GetString(-943639994))
        If Me.CerrarAlGuardar = 1 Then Me.Close()

        ' Reached only when the save succeeded, so the base result decides the final value.
        Return MyBase.Guardar
    End Function

    ''' <summary>
    ''' Clears DocumentoEnlace so Guardar performs a real save rather than hiding the form. Both
    ''' previous-workflow indexes take the argument, and the original flag is restored whether or
    ''' not the save succeeds.
    ''' </summary>
    Public Overrides Function GuardarDocumento(IndiceFlujoTrabajoAnterior As Long) As Boolean
        Dim AuxiliarEnlace As Boolean = DocumentoEnlace
        DocumentoEnlace = False
        _workflowLine.IndiceRegistroAnterior = IndiceFlujoTrabajoAnterior
        _workflowLine.IndiceProcesoDocumentoModeloAnterior = IndiceFlujoTrabajoAnterior
        If Not Guardar() Then
            DocumentoEnlace = AuxiliarEnlace
            Return False
        End If
        DocumentoEnlace = AuxiliarEnlace
        Return True
    End Function

    ''' <summary>
    ''' Returns True without checking when the tab is not in edit mode, and for any activity other
    ''' than 1. Checks run in order and stop at the first failure. A failure shows a message,
    ''' usually selects tab 1 or the failing tab, and focuses the offending control.
    ''' </summary>
    Private Function ValidateBeforeSave(ObjetoActividad As Long) As Boolean
        Dim Mensaje As String
        If Not Me.ObtenerFichas().BotonModificando(ObjetoActividad) Then Return True
        ' Verificamos la validacion de campos
        Select Case ObjetoActividad
            Case 1 '=== FICHA SELECCIONADA BOTÓN ID 1
                ' Generic field validation runs first. On failure it selects the tab that holds
                ' the invalid field.
                Dim vc As Estructuras.ValidacionCampo = Connection.ValidarCamposVentana(Me, Me.Campos, StringDecoder.GetString(-943639578), False)

                If Not vc.Valido Then
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = vc.IndiceContenido
                    MsgBox(Variables.MostrarSistema(StringDecoder.GetString(-943667312), vc.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Functions.DarFoco(vc.Objeto, True)
                    Return False
                End If

                ' The text box is required only while the fourth panel is visible.
                If Me.GetPanelFourth().Visible Then
                    If Me.GetTextBoxFirst().Text.Length = 0 Then
                        Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 18, String.Empty)
                        MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Functions.DarFoco(Me.GetTextBoxFirst(), True)
                        Return False
                    End If
                End If

                ' A customer is required, and an IndiceCliente of 0 sends the user back to tab 1.
                If Me.GetCustomerControl().IndiceCliente = 0 Then
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 1, String.Empty)
                    MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Me.GetCustomerControl().DarFoco()
                    Return False
                End If

                ' An empty Tag converts to 0 with CLng and fails this check the same way as an
                ' explicit 0.
                If CLng(Me.GetClickableButton().Tag) = 0 Then
                    Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 6, String.Empty)
                    MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If


                ' Validamos si las celdas vacias
                If Not Me.ValidarCeldasCaptura(Me.GetCaptureControl(), ObjetoActividad, True) Then
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If
                ' Subtype TicketProveedorServicio is exempt from the line checks; every other finalized ticket needs at
                ' least one line.
                If Me.IsFinalized And Not Me._subType = dcSubTipoObjeto.TicketProveedorServicio Then
                    If Me.GetCaptureControl().TotalLineas() = 0 Then
                        Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 4, String.Empty)
                        MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Functions.DarFoco(Me.GetCaptureControl(), False)
                        Return False
                    Else
                        ' Each line is checked in order. A processed ticket rejects a line with ID
                        ' 0 and highlights column 1. Any line whose paging value is 0 is rejected,
                        ' with column 2 highlighted.
                        For Each pl As objCaptura.Captura.capLinea In Me.GetCaptureControl().Lineas
                            If Me.IsProcessed And pl.ID = 0 Then
                                Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 3, String.Empty)
                                MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                                Me.GetCaptureControl().LineaSeleccionada = pl.Index
                                Me.GetCaptureControl().ColumnaSeleccionada = 1
                                Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                                Return False
                            End If
                            If pl.Adicional(StringDecoder.GetString(-943692250)) = 0 Then
                                Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 4, String.Empty)
                                MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                                Me.GetCaptureControl().LineaSeleccionada = pl.Index
                                Me.GetCaptureControl().ColumnaSeleccionada = 2
                                Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                                Return False
                            End If
                        Next
                    End If
                End If
                ' Only a new TicketProveedorServicio ticket that is processed must have both a schedule and a
                ' calendar.
                If Me.Nuevo And Me._subType = dcSubTipoObjeto.TicketProveedorServicio Then
                    ' Both conditions must hold for the schedule check to fail. An unprocessed
                    ' ticket may have no schedule or calendar.
                    If Me.IndiceHorario = 0 And Me.IsProcessed Then
                        Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 3, String.Empty)
                        MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Functions.DarFoco(Me.GetNoteTextBox(), False)
                        Return False
                    End If
                    If Me.IndiceCalendario = 0 And Me.IsProcessed Then
                        Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 4, String.Empty)
                        MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Functions.DarFoco(Me.GetSearchTextBox(), False)
                        Return False
                    End If
                End If
                ' For a new ticket with no parent and an empty second text box, the user is asked
                ' a question. Yes opens the selection menu and cancels the save, and No lets the
                ' save continue.
                If Me.IndicePadre = 0 And Me.GetTextBoxSecond().Text.Length = 0 And Me.Nuevo Then
                    Mensaje = Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 2, String.Empty)
                    LastMsgBoxResult = MsgBox(Mensaje, MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringDecoder.GetString(-943712925))
                    If LastMsgBoxResult = MsgBoxResult.Yes Then
                        Me.ShowSelectionMenu(Me.GetTextBoxSecond().Name)
                        Return False
                    End If
                End If

                ' This check runs only when a customer is set and a workflow line exists. It tests
                ' required fields for the current workflow step and the customer's address.
                Dim MensajeFalta As String = String.Empty
                If Me.GetCustomerControl().IndiceCliente > 0 Then
                    If Me._workflowLine IsNot Nothing Then
                        ' Repeats while the user asks to retry. An empty message exits the loop,
                        ' and closing without retry returns False.
                        Do
                            MensajeFalta = Connection.ValidarCamposRequeridosProceso(Me.Empresa, 11, Me._workflowLine.IndicePasoFlujoTrabajo, Me.GetCustomerControl().IndiceCliente, Me.GetCustomerControl().IndiceDireccion)
                            If MensajeFalta.Length > 0 Then
                                ' The form is shown modeless, and this window is disabled while
                                ' DoEvents and Sleep poll until the form is no longer open.
                                ' Leaving the Using block, including through Continue Do, disposes
                                ' it.
                                Using Verifica As New frm_clCampoFaltante
                                    With Verifica
                                        .Cargar(MensajeFalta, Me.GetCustomerControl().IndiceCliente, Me.Empresa, True)
                                        Functions.CentrarForma(Me, Verifica)
                                        .ShowInTaskbar = False
                                        .Show(Me)
                                        Me.GeneralHabilitado(False)
                                        Do While .Abierto
                                            Application.DoEvents()
                                            System.Threading.Thread.Sleep(PollIntervalMs)
                                        Loop
                                        Me.GeneralHabilitado(True)
                                        If .Reintentar Then
                                            Continue Do
                                        End If
                                    End With
                                End Using
                                Return False
                            Else
                                Exit Do
                            End If
                        Loop
                    End If
                End If

            Case Else
                Return True
        End Select

        Return True

    End Function


End Class
