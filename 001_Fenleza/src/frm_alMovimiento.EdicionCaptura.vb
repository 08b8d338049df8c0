' Manages in-place editing of the form's item lines and of the secondary capture grid that holds
' each item's SerieLotePedimento entries. Key presses, editor buttons and grid events all route
' into CommitEdit and HideEditors, which either write a text value back to the selected main-grid
' line (column 1) or validate every secondary-grid line and rebuild the selected partida's
' SerieLotePedimento collection from them (column 2). Date cells and the SerieLote button open
' child forms modelessly and poll them with DoEvents while GeneralHabilitado keeps the rest of the
' form disabled; picked dates come back through the Seleccionados event into OnDateSelected. The
' shared flags Bloqueado, GuardarVisible and ModificandoCampo decide whether lines may be
' appended, whether edits can be saved, and whether re-entrant formatting is suppressed.
Partial Public Class frm_alMovimiento
    Inherits frmDatos

#Region "Variables"

#End Region

#Region "Series, Lotes y Pedimentos"
#Region "Partidas"
    ''' <summary>
    ''' Shows a grid line validation error in an information box, passing the error value and a
    ''' decoded message key to MostrarSistema; the message and line arguments are ignored.
    ''' </summary>
    Private Sub ShowValidationError(ByVal sender As objCaptura.Captura, ByVal mensaje As String, ByVal linea As Integer, ByRef newContext As Object, ByVal [error] As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), [error]), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

    ''' <summary>
    ''' A line only counts as accepted when ValidarLinea reports Completo; every other state sets
    ''' Error so the grid treats the line as invalid.
    ''' </summary>
    Private Sub ValidateLineAndAppend(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef [Error] As Boolean)
        With sender
            If .ValidarLinea(linea, True) = objCaptura.Captura.celEstadoLinea.Completo Then
                ' Only completing the last line appends a blank one (unless Bloqueado) so entry
                ' can continue; completing an earlier line leaves the line count unchanged, and
                ' both client code inputs hide their save option only in this case.
                If linea = .TotalLineas() Then
                    If Not Bloqueado Then .AgregarLinea(0, True, Nothing, False, 0)
                    GetClientCodeInput().MostrarGuardar(False, False)
                    GetSecondClientCodeInput().MostrarGuardar(False, False)
                End If
            Else
                [Error] = True
            End If
        End With
    End Sub

    Private Sub ComputeAllowNewLine(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef [Error] As Boolean, ByRef Cancel As Boolean, ByRef mensajeCancelar As Object)
        ' Only Bloqueado decides the outcome; the line index, sender, error and message arguments
        ' are not read.
        Cancel = Not Bloqueado
    End Sub

    ''' <summary>
    ''' Runs after a line changes: marks the record as being modified and recomputes the cost
    ''' totals.
    ''' </summary>
    Private Sub ResetAfterLineChange(ByVal sender As objCaptura.Captura, ByVal Linea As Integer)
        ObtenerFichas().BotonModificando(1) = True
        SumLineCosts()
        ' Buttons are refreshed only when exactly one line exists, for example right after the
        ' first line is added.
        If GetCaptureInput().TotalLineas() = 1 Then ActualizarBotones()
    End Sub

    ''' <summary>
    ''' Return and Escape are intercepted only while one of the two editor panels is visible;
    ''' returning True stops further handling, and any other key, or no visible panel, falls through
    ''' to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Return, Keys.Escape
                ' The main panel is checked first, so if both panels were visible only the column
                ' 1 editor would respond.
                If GetMainPanel().Visible Then
                    Select Case keydata
                        Case Keys.Return
                            CommitEdit(1)
                            Return True
                        Case Keys.Escape
                            HideEditors(True, 1)
                            Return True
                    End Select
                End If

                If GetSerialPanel().Visible Then
                    Select Case keydata
                        Case Keys.Return
                            ' Return on the serial panel commits only for ServicioSinTotal or when
                            ' the secondary grid already has at least one line; otherwise it falls
                            ' through to the base handler, while Escape always closes the panel.
                            If _objectType = DrataLor.Estructuras.dcTipoObjeto.ServicioSinTotal Or GetSecondCaptureInput().Lineas.Count > 0 Then
                                CommitEdit(2)
                                Return True
                            End If
                        Case Keys.Escape
                            HideEditors(True, 2)
                            Return True
                    End Select
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
#End Region

#Region "Static"
    ''' <summary>
    ''' The editor buttons map onto the same column numbers used by CommitEdit and HideEditors: 1
    ''' for the text box editor, 2 for the secondary grid editor.
    ''' </summary>
    Private Sub ConfirmTextEdit(ByVal sender As Object, ByVal e As System.EventArgs)
        CommitEdit(1)
    End Sub

    Private Sub ConfirmSerialEdit(ByVal sender As Object, ByVal e As System.EventArgs)
        CommitEdit(2)
    End Sub

    Private Sub OnSerieLoteButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenSerieLoteForm()
    End Sub

    ''' <summary>
    ''' Exits quietly when the selected main-grid line has no partida object; otherwise it hands the
    ''' secondary grid, a decoded column value of the selected line, the decimal setting, the
    ''' partida and the object type to the child form.
    ''' </summary>
    Private Sub OpenSerieLoteForm()
        Dim l As objCaptura.Captura.capLinea

        Dim p As DrataLor.Estructuras.celPartida = GetCaptureInput().Objeto(GetCaptureInput().LineaSeleccionada)

        If p Is Nothing Then Exit Sub

        l = GetCaptureInput().Lineas(GetCaptureInput().LineaSeleccionada)

        Using f As New frm_alSerieLotePedimento
            With f
                Call .Cargar(Empresa, GetSecondCaptureInput(), l.Valor(StringDecoder.GetString(-943707827)), _datosEmpresa.DecimalCantidades, p, GetCaptureInput(), GetCaptureInput().LineaSeleccionada, _objectType)
                AppGlobals.Functions.CentrarForma(Me, f)

                .ShowInTaskbar = False
                ' Show is modeless, so the loop below keeps pumping messages and sleeps
                ' PollIntervalMs between checks until the child clears Abierto; the method
                ' therefore returns only after the child has closed.
                .Show(Me)

                ' Disabling the form while the loop runs means the user can only interact with the
                ' child form; it is re-enabled once the loop ends.
                GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                GeneralHabilitado(True)

            End With
        End Using
    End Sub

    Private Sub CancelTextEdit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HideEditors(True, 1)
    End Sub

    Private Sub CancelSerialEdit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HideEditors(True, 2)
    End Sub
#End Region
#Region "Lineas"
    ''' <summary>
    ''' Column 1 copies the text box into the selected main-grid line and advances the column.
    ''' Column 2 saves only when GuardarVisible is set, and it returns early with the panel still
    ''' open if any secondary line is incomplete or ValidarSerieLote rejects the entries; without
    ''' GuardarVisible it just closes the editor.
    ''' </summary>
    Private Sub CommitEdit(ByVal pColumna As Integer)
        Select Case pColumna
            Case 1
                With GetCaptureInput()
                    .Valor(StringDecoder.GetString(-943654078), .LineaSeleccionada) = GetEntryTextBox().Text
                    HideEditors(False, 1)
                End With
            Case 2
                If GuardarVisible Then
                    With GetSecondCaptureInput()
                        ' Pushes the value currently being typed into its line, so the last edited
                        ' cell is included in the validation below.
                        .AplicarUltimoValor()
                        For Each linea As objCaptura.Captura.capLinea In .Lineas
                            If .ValidarLinea(linea, True) = objCaptura.Captura.celEstadoLinea.Incompleto Then
                                ' Focus moves to the secondary grid and the panel stays open so
                                ' the user can finish the incomplete line.
                                AppGlobals.Functions.DarFoco(GetSecondCaptureInput(), False)
                                Exit Sub
                            End If
                        Next
                    End With

                    ' On a failed check the main-grid cell is cleared, so the line no longer shows
                    ' the decoded marker written on success.
                    If Not ValidarSerieLote(0) Then
                        GetCaptureInput().Valor(StringDecoder.GetString(-943692287), GetCaptureInput().LineaSeleccionada) = String.Empty
                        Exit Sub
                    End If

                    GetCaptureInput().Valor(StringDecoder.GetString(-943692287), GetCaptureInput().LineaSeleccionada) = StringDecoder.GetString(-943659762)

                    Dim p As DrataLor.Estructuras.celPartida = GetCaptureInput().Objeto(GetCaptureInput().LineaSeleccionada)
                    ' Clearing first makes the collection mirror exactly the current secondary
                    ' lines; without it each commit would add the same entries again.
                    p.LimpiarSerieLotePedimento()

                    For Each ln As objCaptura.Captura.capLinea In GetSecondCaptureInput().Lineas
                        ' The conversions expect each cell to hold a value of the matching type,
                        ' since a value that CStr, CDate, CDec or CLng cannot convert raises
                        ' InvalidCastException. The three Maneja flags come from the partida, and
                        ' the line ID and its Adicional value are carried along.
                        p.AgregarSerieLotePedimento(CStr(ln.Valor(StringDecoder.GetString(-943692287))), CStr(ln.Valor(StringDecoder.GetString(-943665291))), CDate(ln.Valor(StringDecoder.GetString(-943653969))), CDate(ln.Valor(StringDecoder.GetString(-943654010))), CStr(ln.Valor(StringDecoder.GetString(-943708156))), CStr(ln.Valor(StringDecoder.GetString(-943665276))), CDate(ln.Valor(StringDecoder.GetString(-943653966))), CDec(ln.Valor(StringDecoder.GetString(-943705297))), CLng(ln.Valor(StringDecoder.GetString(-943653927))), p.ManejaNumeroSerie, p.ManejaLote, p.ManejaPedimento, CDec(ln.Valor(StringDecoder.GetString(-943707827))), 0, ln.ID, ln.Adicional(StringDecoder.GetString(-943692287)), 0)
                    Next

                    ' SerieLotePedimento is indexed here by the collection count, so the last
                    ' added entry becomes the selection; with three entries it is entry 3.
                    If p.ColeccionSerieLotePedimento.Count > 0 Then
                        SelectedSerieLote = p.SerieLotePedimento(p.ColeccionSerieLotePedimento.Count)
                    End If
                End If
                HideEditors(False, 2)
        End Select
    End Sub

    ''' <summary>
    ''' Both panels close whatever pColumna is, and the main grid is re-enabled and focused. On a
    ''' cancel (pNoGuardar) the selection returns to the column that opened the editor; on a save
    ''' the grid advances with SiguienteColumna instead.
    ''' </summary>
    Private Sub HideEditors(ByVal pNoGuardar As Boolean, ByVal pColumna As Integer)
        Dim c As objCaptura.Captura = GetCaptureInput()
        GetMainPanel().Visible = False
        GetSerialPanel().Visible = False
        GetSecondCaptureInput().Hide()
        c.Enabled = True
        GetCaptureInput().Select()
        If pNoGuardar And pColumna = 1 Then c.NombreColumnaSeleccionada = StringDecoder.GetString(-943654078)
        If pNoGuardar And pColumna = 2 Then c.NombreColumnaSeleccionada = StringDecoder.GetString(-943692287)
        If Not pNoGuardar Then GetCaptureInput().SiguienteColumna()
        c = Nothing
    End Sub
#End Region
#Region "Validaciones y Mensajes"
    ''' <summary>
    ''' Handles three date columns of the secondary grid, each opening the picker with its own
    ''' context number 1 to 3. Adicional for the cell records the outcome: 1 when a date was picked,
    ''' 0 when the picker was cancelled or not shown, which also sets mensajeCancelar. It does
    ''' nothing when the selected main line has no partida.
    ''' </summary>
    Private Sub ValidateDateColumn(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal newContext As Object, ByRef mensajeCancelar As Boolean, ByRef [error] As Boolean, ByVal cancel As Boolean)
        Dim p As DrataLor.Estructuras.celPartida = GetCaptureInput().Objeto(GetCaptureInput().LineaSeleccionada)

        If p Is Nothing Then Exit Sub

        Select Case columna
            Case StringDecoder.GetString(-943654010)
                ' #12:00:00 AM# is the default Date value, passed where no other column's date is
                ' given to Cargar.
                If Not PickDateTime(1, CDate(sender.Valor(columna, linea)), #12:00:00 AM#) Then
                    mensajeCancelar = True
                    GetSecondCaptureInput().Adicional(columna, linea) = 0
                Else
                    GetSecondCaptureInput().Adicional(columna, linea) = 1
                End If
            Case StringDecoder.GetString(-943653969)
                ' The context 2 picker receives the same line's context 1 date as the first value
                ' given to Cargar, whose second value is Date.MaxValue.
                If Not PickDateTime(2, CDate(sender.Valor(columna, linea)), CDate(GetSecondCaptureInput().Valor(StringDecoder.GetString(-943654010), linea))) Then
                    mensajeCancelar = True
                    GetSecondCaptureInput().Adicional(columna, linea) = 0
                Else
                    GetSecondCaptureInput().Adicional(columna, linea) = 1
                End If
            Case StringDecoder.GetString(-943653966)
                If Not PickDateTime(3, CDate(sender.Valor(columna, linea)), #12:00:00 AM#) Then
                    mensajeCancelar = True
                    GetSecondCaptureInput().Adicional(columna, linea) = 0
                Else
                    GetSecondCaptureInput().Adicional(columna, linea) = 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns False without showing anything when GuardarVisible is not set. Otherwise it shows
    ''' the picker modelessly, polls it like OpenSerieLoteForm, and returns False only if the picker
    ''' reports Cancelado. The picked date arrives through the Seleccionados event while the loop
    ''' runs, not through the return value; f is passed to Cargar and matches the 1 to 3 numbering
    ''' that OnDateSelected switches on.
    ''' </summary>
    Private Function PickDateTime(ByVal f As Integer, ByVal v As Date, ByVal m As Date) As Boolean
        If Not GuardarVisible Then Return False
        Using f2 As New DrataLor.frmSeleccionarFechaHora
            With f2
                ' Each call adds the handler and removes it after the loop, so repeated pickers do
                ' not stack duplicate handlers.
                AddHandler f2.Seleccionados, AddressOf OnDateSelected
                .Fecha = v
                .Cargar(m, Date.MaxValue, True, f, False)
                AppGlobals.Functions.CentrarForma(Me, f2)

                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                GeneralHabilitado(True)

                RemoveHandler f2.Seleccionados, AddressOf OnDateSelected
                If .Cancelado Then Return False
            End With
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Writes the picked date into the selected secondary line's column for the given context;
    ''' nothing is written when pDeshabilitarHora is True.
    ''' </summary>
    Private Sub OnDateSelected(ByVal pFecha As Date, ByVal pDeshabilitarHora As Boolean, ByVal pContext As Integer)
        If pDeshabilitarHora Then Exit Sub

        Select Case pContext
            Case 1
                GetSecondCaptureInput().Valor(StringDecoder.GetString(-943654010), GetSecondCaptureInput().LineaSeleccionada) = pFecha

                ' Keeps the context 2 date no earlier than the context 1 date: if it falls on an
                ' earlier day it is replaced by the picked value. Comparing .Date means a same-day
                ' value with an earlier time is left unchanged.
                If CDate(GetSecondCaptureInput().Valor(StringDecoder.GetString(-943653969), GetSecondCaptureInput().LineaSeleccionada)).Date < pFecha.Date Then GetSecondCaptureInput().Valor(StringDecoder.GetString(-943653969), GetSecondCaptureInput().LineaSeleccionada) = pFecha
            Case 2
                GetSecondCaptureInput().Valor(StringDecoder.GetString(-943653969), GetSecondCaptureInput().LineaSeleccionada) = pFecha
            Case 3
                GetSecondCaptureInput().Valor(StringDecoder.GetString(-943653966), GetSecondCaptureInput().LineaSeleccionada) = pFecha
        End Select

        ' Any picked date marks the record as being modified.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' After one of four text columns in the secondary grid is edited, the value is upper-cased and
    ''' trimmed if ValidarSerieLote accepts the selected main line; otherwise a message is shown and
    ''' the cell is cleared.
    ''' </summary>
    Private Sub FormatEditedValue(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal newContext As Object)
        Dim p As DrataLor.Estructuras.celPartida = GetCaptureInput().Objeto(GetCaptureInput().LineaSeleccionada)

        If p Is Nothing Then Exit Sub

        Select Case columna
            Case StringDecoder.GetString(-943692287), StringDecoder.GetString(-943665291), StringDecoder.GetString(-943708156), StringDecoder.GetString(-943665276)
                ' Writing sender.Valor below can raise this same event again; the ModificandoCampo
                ' flag makes that nested call return at once, so it neither validates twice nor
                ' recurses.
                If ModificandoCampo Then Exit Sub
                ModificandoCampo = True

                If ValidarSerieLote(GetCaptureInput().LineaSeleccionada) Then
                    ' newContext carries the edited value; it is formatted as text before being
                    ' written back.
                    sender.Valor(columna, linea) = AppGlobals.Functions.Formato(newContext, DrataLor.Estructuras.tvTipoCampo.Texto, 0, True, False).ToUpper().Trim()
                Else
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    sender.Valor(columna, linea) = String.Empty
                End If

                ModificandoCampo = False
        End Select
    End Sub

    ''' <summary>
    ''' Sets Cancel when the partida uses ManejaNumeroSerie = 1 or the object type is
    ''' ServicioSinTotal. It then renumbers a decoded column from 1 to TotalLineas on every call, so
    ''' three lines always read 1, 2, 3 even after one is removed.
    ''' </summary>
    Private Sub FillRowNumbers(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef Cancel As Boolean, ByRef [error] As Boolean, ByRef newContext As Object)
        Dim p As DrataLor.Estructuras.celPartida = GetCaptureInput().Objeto(GetCaptureInput().LineaSeleccionada)

        If p.ManejaNumeroSerie = 1 Then Cancel = True
        If _objectType = DrataLor.Estructuras.dcTipoObjeto.ServicioSinTotal Then Cancel = True
        For i As Integer = 1 To sender.TotalLineas()
            sender.Valor(StringDecoder.GetString(-943654005), i) = i
        Next
    End Sub

    ''' <summary>
    ''' Handles a value picked from a linked lookup. datos is a 1-based VB Collection and its first
    ''' element is read before the column check, so the collection must hold at least one item.
    ''' </summary>
    Private Sub HandleLinkedValue(ByVal indice As Long, ByVal columna As Integer, ByVal datos As Microsoft.VisualBasic.Collection, ByRef Cancel As Boolean)
        Dim q As DrataLor.Estructuras.celValores = datos(1)
        Dim ln As objCaptura.Captura.capLinea

        Select Case columna
            ' Only column 5 is handled: the first field of the picked row goes into the selected
            ' secondary line, and the cursor moves to the next column.
            Case 5
                ln = GetSecondCaptureInput().Lineas(GetSecondCaptureInput().LineaSeleccionada)
                ln.Valor(StringDecoder.GetString(-943692287)) = q.ColN(1)
                GetSecondCaptureInput().SiguienteColumna()
        End Select
        q = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Loads client data for each client code input whose IndiceCliente is positive; when both are
    ''' positive both calls run against the same Client object. The client panel is refilled only if
    ''' at least one load happened, the window title is always refreshed, and the function always
    ''' returns True.
    ''' </summary>
    Private Function LoadClientData() As Boolean
        Dim lModificado As Byte = 0

        If GetClientCodeInput().IndiceCliente > 0 Then
            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Client, GetClientCodeInput().IndiceCliente, True, Empresa, 0)
            lModificado = 1
        End If
        If GetSecondClientCodeInput().IndiceCliente > 0 Then
            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Client, GetSecondClientCodeInput().IndiceCliente, True, Empresa, 0)
            lModificado = 1
        End If
        If lModificado = 1 Then AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), Client)

        Call TituloVentana()

        Return True
    End Function

#Region "Partida"
    ''' <summary>
    ''' First hides all eleven secondary-grid columns, then exposes groups according to _objectType
    ''' and the partida's three Maneja flags. ServicioSinTotal makes the flagged groups editable,
    ''' with the numbering column shown read-only alongside the serial column. Movimiento and
    ''' Entrada show the same groups read-only, and show a different decoded column read-only when
    ''' there is no numero serie. Any other object type leaves every column hidden.
    ''' </summary>
    Private Sub ConfigureEditableColumns(ByVal filtroPartida As DrataLor.Estructuras.celPartida)
        With GetSecondCaptureInput()
            ' Drawing is suspended for the batch of column changes and turned back on at the end.
            .Dibujar = False
            .ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943654005)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943665291)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943654010)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943653969)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943708156)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943653966)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943665276)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943705297)) = objCaptura.Captura.celEditable.Oculta
            .ColumnaEditable(StringDecoder.GetString(-943653927)) = objCaptura.Captura.celEditable.Oculta

            Select Case _objectType
                Case DrataLor.Estructuras.dcTipoObjeto.ServicioSinTotal
                    If filtroPartida.ManejaNumeroSerie = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943654005)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                    End If

                    If filtroPartida.ManejaLote = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943665291)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                        .ColumnaEditable(StringDecoder.GetString(-943654010)) = objCaptura.Captura.celEditable.Editable
                        .ColumnaEditable(StringDecoder.GetString(-943653969)) = objCaptura.Captura.celEditable.Editable
                    End If
                    If filtroPartida.ManejaPedimento = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943708156)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                        .ColumnaEditable(StringDecoder.GetString(-943653966)) = objCaptura.Captura.celEditable.Editable
                        .ColumnaEditable(StringDecoder.GetString(-943665276)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                        .ColumnaEditable(StringDecoder.GetString(-943705297)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                        .ColumnaEditable(StringDecoder.GetString(-943653927)) = objCaptura.Captura.celEditable.EditableIDHabilitado
                    End If

                Case DrataLor.Estructuras.dcTipoObjeto.Movimiento, DrataLor.Estructuras.dcTipoObjeto.Entrada
                    If filtroPartida.ManejaNumeroSerie = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943654005)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.No
                    Else
                        .ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.No
                    End If
                    If filtroPartida.ManejaLote = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943665291)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943654010)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943653969)) = objCaptura.Captura.celEditable.No
                    End If
                    If filtroPartida.ManejaPedimento = 1 Then
                        .ColumnaEditable(StringDecoder.GetString(-943708156)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943653966)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943665276)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943705297)) = objCaptura.Captura.celEditable.No
                        .ColumnaEditable(StringDecoder.GetString(-943653927)) = objCaptura.Captura.celEditable.No
                    End If

            End Select
            .Dibujar = True
        End With
    End Sub

    ''' <summary>
    ''' Shows a cell-level capture error with the same decoded message key as ShowValidationError;
    ''' the column, line and newContext arguments are not used.
    ''' </summary>
    Private Sub ShowCaptureError(ByVal sender As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef newContext As Object, ByVal [error] As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), [error]), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub
#End Region
#End Region


End Class
