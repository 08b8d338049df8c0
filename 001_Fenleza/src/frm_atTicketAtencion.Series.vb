' Handles the keys, the grid events and the small value panel for the equipment lines of a ticket
' form, with AgregarSerie at the centre. Enter or F3 on certain named text boxes opens a selection
' menu or looks up a typed code. Enter or Escape goes to the panel whenever it is visible. Grid
' events call ProcesarAccion for buttons, ValidarSerie for typed values and ValidarYAgregarLinea
' for finished lines, and the first two rely on AgregarSerie to resolve a line's value into an ID
' and its contract data. Opening the panel disables the grid, and every way of leaving it goes
' through CerrarPanel, which enables the grid again.
Imports DrataLor.Estructuras

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

    ''' <summary>
    ''' Resets a stored index when the user edits one of three named text boxes, so an earlier
    ''' selection is not kept after its text changes. The base handler always runs first. Nothing
    ''' else happens while code is setting a field, the box is read-only, the form is loading or not
    ''' yet loaded, or the box has no Tag.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        Dim txtTexto As TextBox = CType(sender, TextBox)
        If ModificandoCampo Or txtTexto.ReadOnly Or Cargando Or Not Cargado Or txtTexto.Tag Is Nothing Then Exit Sub
        Select Case txtTexto.Name
            Case StringTable.GetString(-943671023)
                IndicePadre = 0
            Case StringTable.GetString(-943647730)
                IndiceHorario = 0
            Case StringTable.GetString(-943639074)
                ' The third box clears IndiceCalendario only once IndiceHorario is no longer above
                ' zero. Editing the box tied to IndiceHorario sets it to 0 first.
                If IndiceHorario > 0 Then Exit Sub
                IndiceCalendario = 0
        End Select
    End Sub
    ''' <summary>
    ''' Returning True consumes the key so the base class never sees it. While the panel is visible,
    ''' Enter and Escape are used up here before any control-specific handling.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(mControl As Control, keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Enter, Keys.Escape
                If GetPanelTenth().Visible Then
                    Select Case keydata
                        Case Keys.Enter
                            ConfirmarValor()
                            Return True
                        Case Keys.Escape
                            CerrarPanel(True)
                            Return True
                    End Select
                End If
        End Select
        Select Case keydata
            Case Keys.Enter, Keys.F3
                ' Enter and F3 open a menu only for the active control's name and only when
                ' GuardarVisible is True. In every other case control falls through to the base
                ' handler.
                If Not (Me.ActiveControl Is Nothing) Then
                    Dim tb As Control = Me.ActiveControl
                    Select Case tb.Name
                        Case StringTable.GetString(-943671023), StringTable.GetString(-943654494)
                            ' These two boxes need a customer in the ticket header (IndiceCliente
                            ' > 0). Without one, the key goes to the base handler.
                            If GuardarVisible And GetTicketHeader().IndiceCliente > 0 Then
                                ShowSelectionMenu(tb.Name)
                                Return True
                            End If
                        Case StringTable.GetString(-943639074)
                            ' The menu opens only while no IndiceHorario has been chosen (below
                            ' 1).
                            If GuardarVisible And IndiceHorario < 1I Then
                                ShowSelectionMenu(tb.Name)
                                Return True
                            End If
                        Case StringTable.GetString(-943647730)
                            If GuardarVisible Then
                                Dim NumeroSerie As String = GetNoteTextBox().Text
                                ' The text is read from the note text box, not from tb. With text
                                ' present and IndiceHorario 0, a direct lookup is tried, and a
                                ' False result consumes the key while a True result falls through
                                ' to the base handler. Empty text, or an IndiceHorario already
                                ' set, opens the menu instead.
                                If NumeroSerie.Length > 0 And IndiceHorario = 0 Then
                                    If Not LookupTicketByCode(NumeroSerie) Then
                                        Return True
                                    End If
                                Else
                                    ShowSelectionMenu(tb.Name)
                                    Return True
                                End If
                            End If
                    End Select
                    tb = Nothing
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    Private Sub OnAceptarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickButtonSecond.Click
        Me.ConfirmarValor()
    End Sub
    Private Sub OnCancelarClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClickButtonFourth.Click, ClickButtonThird.Click
        Me.CerrarPanel(True)
    End Sub
    ''' <summary>
    ''' Writes the panel's text into the panel column of the grid's selected line, then closes the
    ''' panel with False so a key sequence is sent rather than the column being reselected.
    ''' </summary>
    Private Sub ConfirmarValor()
        Dim miControl As Control
        Dim miLinea As objCaptura.Captura.capLinea

        miControl = GetCaptureControl()

        miLinea = GetCaptureControl().Lineas(CType(miControl, objCaptura.Captura).LineaSeleccionada)
        miLinea.Valor(StringTable.GetString(-943654078)) = GetTextBoxFourth().Text
        Me.CerrarPanel(False)

        miLinea = Nothing
        miControl = Nothing
    End Sub
    ''' <summary>
    ''' Hides the panel, enables the grid that ProcesarAccion disabled, and focuses it. This must
    ''' come before SendKeys so the keys reach the grid. True, from Cancel or Escape, puts the
    ''' selection back on the panel's column. False, after a confirmed value, sends the key sequence
    ''' instead.
    ''' </summary>
    Private Sub CerrarPanel(ByVal blnColumna As Boolean)
        Dim miControl As Control
        miControl = GetCaptureControl()

        GetPanelTenth().Visible = False
        CType(miControl, objCaptura.Captura).Enabled = True
        CType(miControl, objCaptura.Captura).Select()
        If blnColumna Then
            CType(miControl, objCaptura.Captura).NombreColumnaSeleccionada = StringTable.GetString(-943654078)
        Else
            SendKeys.Send(StringTable.GetString(-943681823))
        End If

        miControl = Nothing
    End Sub
    ''' <summary>
    ''' Runs when a grid cell's button is used, and branches on the column name. Cancelar and
    ''' MostrarSeleccion are returned to the grid to stop the edit or to suppress its own selection
    ''' list.
    ''' </summary>
    Private Sub ProcesarAccion(ByVal miCaptura As objCaptura.Captura, ByVal strNombreColumna As String, ByVal NumeroLinea As Integer, ByVal strValor As Object, ByRef Cancelar As Boolean, ByRef MostrarSeleccion As Boolean, ByVal Texto As Boolean) Handles captureControl.BotonAplicado
        Dim lngAccesorios() As Long
        Dim miLinea As objCaptura.Captura.capLinea
        Dim NombreColumnaSeleccionada As String = strNombreColumna
        Select Case NombreColumnaSeleccionada
            Case StringTable.GetString(-943692287)
                ' For this column, a non-empty typed value opens no dialog. Only a button press or
                ' an empty typed value does.
                If Texto AndAlso CStr(strValor).Length <> 0 Then Exit Sub
                ' Builds the ID of every line, zeros included, starting from an empty array and
                ' growing it by one per line. Lines with IDs 5, 0, 9 give {5, 0, 9}, and no lines
                ' gives an empty array.
                ReDim lngAccesorios(-1)

                For Each miLinea In GetCaptureControl().Lineas
                    ReDim Preserve lngAccesorios(lngAccesorios.Length)
                    lngAccesorios(lngAccesorios.Length - 1I) = miLinea.ID
                Next miLinea

                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.DocumentoConfirmacion, Empresa, NumeroLinea, 0, AddressOf OnSelectionMade, True, 6I, StringTable.GetString(-943638423) & GetTicketHeader().IndiceCliente, Nothing, 0I, Cancelar, strValor, String.Empty, Me, lngAccesorios, False)
                ' A dialog that reports cancellation also stops the grid from showing its own
                ' selection.
                If Cancelar Then MostrarSeleccion = False
            Case StringTable.GetString(-943692250)
                ' A line without an ID must first resolve the value in its other column through
                ' AgregarSerie. On failure the selection moves to column 1 and the action is
                ' cancelled.
                If GetCaptureControl().LineaID(NumeroLinea) = 0 Then
                    If Not Me.AgregarSerie(0, CStr(GetCaptureControl().Valor(StringTable.GetString(-943692287), NumeroLinea)), NumeroLinea) Then
                        GetCaptureControl().ColumnaSeleccionada = 1I
                        Cancelar = True
                        Exit Sub
                    End If
                    ObtenerFichas().BotonModificando(1I) = True
                    ' When AgregarSerie has locked this cell, which it does once it finds a
                    ' contract row, no dialog opens.
                    If GetCaptureControl().CeldaEditable(StringTable.GetString(-943692250), NumeroLinea) = objCaptura.Captura.celEditable.[ReadOnly] Then Exit Sub
                End If
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Serie, Empresa, NumeroLinea, miCaptura.Adicional(StringTable.GetString(-943692250), NumeroLinea), AddressOf OnSelectionMade, True, 5I, String.Empty, Nothing, 0I, Cancelar, strValor, String.Empty, Me, Nothing, False)
            Case StringTable.GetString(-943654078)
                ' The panel opens only when the line already has a value in the column that
                ' AgregarSerie fills from MostrarModelo. Without it the action is cancelled.
                If GetCaptureControl().Valor(StringTable.GetString(-943692250), NumeroLinea) Is Nothing Then
                    Cancelar = True
                    Exit Sub
                End If
                MostrarSeleccion = False
                With GetPanelTenth()
                    ' Centres the panel over the grid. A grid with Left 10 and Width 400 and a
                    ' panel of Width 200 gives X = 10 + 200 - 100 = 110, and Y is worked out the
                    ' same way.
                    .Location = New Point(CInt(miCaptura.Left + miCaptura.Width / 2 - .Width / 2), CInt(miCaptura.Top + miCaptura.Height / 2 - .Height / 2))
                    .Visible = True
                    GetTextBoxFourth().Text = CStr(strValor)
                    GetTextBoxFourth().ReadOnly = Not GuardarVisible
                    AppGlobals.Functions.DarFoco(GetTextBoxFourth(), False)
                End With
                ' The grid stays disabled until CerrarPanel enables it, so the panel's text box
                ' keeps the input.
                miCaptura.Enabled = False
            Case StringTable.GetString(-943642174)

                ' Builds a filter text from an opening entry, then a separator and the value of
                ' one column for each row the query returns for the current workflow step, then a
                ' closing entry. No rows leaves only the opening and closing parts.
                Dim strPresu As String = StringTable.GetString(-943657976)

                Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638508) & _workflowLine.IndicePasoFlujoTrabajo & StringTable.GetString(-943670263) & 11 & StringTable.GetString(-943708889) & 16 & StringTable.GetString(-943660922) & CByte(48) & StringTable.GetString(-943660867), True)
                    For Each Row As DataRow In dt.Rows
                        strPresu += StringTable.GetString(-943717017) & CStr(Row(StringTable.GetString(-943716875)))
                    Next
                End Using

                strPresu += StringTable.GetString(-943695351)

                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Presupuesto, Empresa, NumeroLinea, miCaptura.Adicional(StringTable.GetString(-943642174), NumeroLinea), AddressOf OnSelectionMade, True, 7I, strPresu, Nothing, 0I, False, String.Empty, String.Empty, Me, Nothing, False)

            Case StringTable.GetString(-943692643)
                ' Passes the containing form as owner, where the other branches pass Me.
                Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.TipoFiltro, Empresa, NumeroLinea, 0, AddressOf OnSelectionMade, True, 8I, StringTable.GetString(-943645482) & GetTicketHeader().IndiceCliente, Nothing, 0I, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)

        End Select
    End Sub
    ''' <summary>
    ''' Any edited cell marks the record as modified in the tab bar.
    ''' </summary>
    Private Sub MarcarBotonModificado(miCaptura As objCaptura.Captura, strNombreColumna As String, k As Integer) Handles captureControl.CampoModificado
        ObtenerFichas().BotonModificando(1I) = True
    End Sub
    ''' <summary>
    ''' Returns False to reject the line. NumeroSerie is ByRef and comes back in its normalized form
    ''' or as the stored value. A nonzero IndiceServicioNumeroSerie replaces intLinea with
    ''' TotalLineas and sets that line's ID directly, which skips the database lookup.
    ''' </summary>
    Public Function AgregarSerie(ByVal IndiceServicioNumeroSerie As Long, ByRef NumeroSerie As String, ByVal intLinea As Integer) As Boolean
        Dim dtProduccion As DataRow

        Dim miLineaLocal As objCaptura.Captura.capLinea
        Dim drLinea As DataRow
        Dim lngContrato As Long
        Dim FechaVencimiento As Date


        If IndiceServicioNumeroSerie = 0I Then
            ' Formats, uppercases and trims the typed value. An empty result is rejected only when
            ' IsProcessed is True. Otherwise it goes on to the contract step with the line's ID
            ' unchanged.
            NumeroSerie = AppGlobals.Functions.Formato(NumeroSerie, tvTipoCampo.Texto, 0I, True, False).ToUpper.Trim
            If NumeroSerie.Length = 0I And IsProcessed Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return False
            End If
        Else
            intLinea = GetCaptureControl().TotalLineas
            GetCaptureControl().LineaID(intLinea) = IndiceServicioNumeroSerie
        End If
        If NumeroSerie.Length > 0I Then
            For Each miLineaLocal In GetCaptureControl().Lineas
                ' Compares this value with every other line's value in the same column, trimmed
                ' and uppercased. A match clears this line's cell and rejects it, so "ab1" on one
                ' line conflicts with "AB1 " on another.
                If miLineaLocal.Index <> intLinea And Not miLineaLocal.Valor(StringTable.GetString(-943692287)) Is Nothing Then
                    If CType(miLineaLocal.Valor(StringTable.GetString(-943692287)), String).Trim.ToUpper = NumeroSerie.ToUpper Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        GetCaptureControl().Valor(StringTable.GetString(-943692287), intLinea) = String.Empty
                        Return False
                    End If
                End If
            Next miLineaLocal

            ' Only lines without an ID are looked up. Apostrophes are doubled before the value
            ' goes into the query text.
            If GetCaptureControl().LineaID(intLinea) = 0 Then

                Using dtEquipo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943630607) & Empresa & StringTable.GetString(-943632052) & NumeroSerie.Replace("'", "''") & StringTable.GetString(-943632046) & NumeroSerie.Replace("'", "''") & StringTable.GetString(-943632007), True)
                    If dtEquipo.Rows.Count = 0I Then
                        ' No matching row: the user needs permission and then has to answer Yes to
                        ' a question whose default is No. After that the line becomes provisional
                        ' with ID -1, blank cells and header defaults for the branch and address,
                        ' and True is returned before the contract lookup below.
                        If Not LicenseManager.HasPermission(StringTable.GetString(-943631997), Empresa) Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 9, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Return False
                        End If

                        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1I, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
                        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                            Return False
                        End If

                        GetCaptureControl().LineaID(intLinea) = -1
                        GetCaptureControl().Valor(StringTable.GetString(-943692250), intLinea) = String.Empty
                        GetCaptureControl().Adicional(StringTable.GetString(-943692250), intLinea) = 0
                        GetCaptureControl().Adicional(StringTable.GetString(-943692113), intLinea) = 0
                        GetCaptureControl().Valor(StringTable.GetString(-943692113), intLinea) = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 31)
                        GetCaptureControl().Valor(StringTable.GetString(-943643515), intLinea) = String.Empty
                        GetCaptureControl().Valor(StringTable.GetString(-943654078), intLinea) = String.Empty
                        GetCaptureControl().Valor(StringTable.GetString(-943692643), intLinea) = GetTicketHeader().Sucursal
                        GetCaptureControl().Adicional(StringTable.GetString(-943692643), intLinea) = GetTicketHeader().IndiceDireccion
                        GetCaptureControl().CeldaEditable(StringTable.GetString(-943692643), intLinea) = objCaptura.Captura.celEditable.Seleccion
                        Return True
                    End If
                    dtProduccion = dtEquipo.Rows(0I)
                    ' A matching row must belong to the ticket's customer. Otherwise the line is
                    ' rejected and its ID stays 0.
                    If CLng(dtProduccion(StringTable.GetString(-943716875))) = GetTicketHeader().IndiceCliente Then
                        GetCaptureControl().LineaID(intLinea) = CLng(dtProduccion(StringTable.GetString(-943717056)))
                    Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                    dtProduccion = Nothing
                End Using
            End If
        End If

        ' Uses the server's time. IndiceCondicionContratoVigente returns the contract index for
        ' the line's ID and fills FechaVencimiento by reference.
        Dim FechaActual As Date = AppGlobals.Connection.HoraServidor
        lngContrato = AppGlobals.Connection.IndiceCondicionContratoVigente(GetCaptureControl().LineaID(intLinea), FechaActual, FechaVencimiento)
        Using dtContrato As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943631943) & lngContrato & StringTable.GetString(-943632298) & GetCaptureControl().LineaID(intLinea), True)
            ' A row found here fills the line from the database and locks three cells read-only.
            ' NumeroSerie is replaced with the stored value, which ValidarSerie then writes back
            ' into the cell.
            If dtContrato.Rows.Count > 0I Then
                miLineaLocal = GetCaptureControl().Lineas(intLinea)
                drLinea = dtContrato.Rows(0I)
                miLineaLocal.Valor(StringTable.GetString(-943654078)) = String.Empty
                NumeroSerie = drLinea(StringTable.GetString(-943716409))
                miLineaLocal.Valor(StringTable.GetString(-943692287)) = drLinea(StringTable.GetString(-943716409))
                miLineaLocal.Valor(StringTable.GetString(-943692643)) = LicenseManager.DecodeCipherText(CStr(drLinea(StringTable.GetString(-943631203))))
                miLineaLocal.Valor(StringTable.GetString(-943692250)) = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, CType(drLinea(StringTable.GetString(-943662848)), Long))
                miLineaLocal.Adicional(StringTable.GetString(-943692250)) = CType(drLinea(StringTable.GetString(-943662848)), Long)
                miLineaLocal.Adicional(StringTable.GetString(-943692113)) = lngContrato
                miLineaLocal.Adicional(StringTable.GetString(-943692643)) = drLinea(StringTable.GetString(-943632159))
                miLineaLocal.CeldaEditable(StringTable.GetString(-943692287)) = objCaptura.Captura.celEditable.[ReadOnly]
                miLineaLocal.CeldaEditable(StringTable.GetString(-943692250)) = objCaptura.Captura.celEditable.[ReadOnly]
                miLineaLocal.CeldaEditable(StringTable.GetString(-943692643)) = objCaptura.Captura.celEditable.[ReadOnly]
                ' A non-null contract column fills in the contract, its expiry, and the colour and
                ' text from EstadoDocumento. A Cancelado status sets the stored contract index to
                ' 0 but keeps the displayed values.
                If Not drLinea.IsNull(StringTable.GetString(-943692113)) Then
                    miLineaLocal.Valor(StringTable.GetString(-943692113)) = drLinea(StringTable.GetString(-943689727))
                    miLineaLocal.Valor(StringTable.GetString(-943643515)) = FechaVencimiento
                    Dim clrFondoCelda As Color = New Color()
                    Dim strVencimiento As String = String.Empty
                    Dim bytEstadoContrato As dcEstadoDocumento = dcEstadoDocumento.Vigente
                    Call AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, bytEstadoContrato, strVencimiento, clrFondoCelda, Nothing, FechaVencimiento, lngContrato)
                    miLineaLocal.ColorFondoCelda(StringTable.GetString(-943643515)) = clrFondoCelda
                    miLineaLocal.Valor(StringTable.GetString(-943692423)) = strVencimiento
                    If bytEstadoContrato = dcEstadoDocumento.Cancelado Then miLineaLocal.Adicional(StringTable.GetString(-943692113)) = 0
                Else
                    miLineaLocal.Valor(StringTable.GetString(-943692113)) = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 31)
                    miLineaLocal.Valor(StringTable.GetString(-943692423)) = String.Empty
                    GetCaptureControl().Valor(StringTable.GetString(-943643515), intLinea) = String.Empty
                End If
            End If

            ' On a new ticket, reloads the client selector with the IDs of lines whose ID is
            ' positive, which leaves out provisional (-1) and unresolved (0) lines.
            If Nuevo Then
                Dim lngEquiposID() As Long
                ReDim lngEquiposID(-1)
                For Each miLineaLocal In GetCaptureControl().Lineas
                    If miLineaLocal.ID > 0I Then
                        ReDim Preserve lngEquiposID(lngEquiposID.Length)
                        lngEquiposID(lngEquiposID.Length - 1I) = miLineaLocal.ID
                    End If
                Next
                GetClientSelector().LoadItems(GetTicketHeader().IndiceCliente, lngEquiposID, Empresa)
            End If
        End Using

        Return True
    End Function
    ''' <summary>
    ''' Runs before a typed value is committed to a cell. In this column, lines without an ID go
    ''' through AgregarSerie. Rejection cancels the edit, and success replaces the value with the
    ''' one AgregarSerie returns and marks the record as modified.
    ''' </summary>
    Private Sub ValidarSerie(miCaptura As objCaptura.Captura, strNombreColumna As String, k As Integer, ByRef value As Object, ByRef Cancelar As Boolean) Handles captureControl.CampoProcesando
        Dim NumeroSerie As String
        Select Case strNombreColumna
            Case StringTable.GetString(-943692287)
                If miCaptura.LineaID(k) = 0I Then
                    NumeroSerie = CType(value, String)
                    If Not AgregarSerie(0, NumeroSerie, k) Then
                        Cancelar = True
                        Exit Sub
                    Else
                        value = NumeroSerie
                        ObtenerFichas().BotonModificando(1I) = True
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shows the message for the celError code and puts focus back on the grid.
    ''' </summary>
    Private Sub MostrarErrorYFocus(miCaptura As objCaptura.Captura, strNombreColumna As String, k As Integer, ByRef value As Object, Validado As objCaptura.Captura.celError) Handles captureControl.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), Validado), MsgBoxStyle.Information, StringTable.GetString(-943712925))
        AppGlobals.Functions.DarFoco(Me.GetCaptureControl(), False)
    End Sub
    ''' <summary>
    ''' A finished line is validated first, and an invalid one cancels. A new blank line is added,
    ''' and the header's save is shown, only when k equals TotalLineas.
    ''' </summary>
    Private Sub ValidarYAgregarLinea(miCaptura As objCaptura.Captura, k As Integer, ByRef Cancelar As Boolean) Handles captureControl.LineaCompleta
        Dim miLinea As objCaptura.Captura
        miLinea = miCaptura
        If miLinea.ValidarLinea(k, True) = objCaptura.Captura.celEstadoLinea.Correcta Then
            If k = miLinea.TotalLineas Then
                miLinea.AgregarLinea(0I, True, Nothing, False, 0)
                GetTicketHeader().MostrarGuardar(False, True)
            End If
        Else
            Cancelar = True
        End If
        miLinea = Nothing
    End Sub
End Class
