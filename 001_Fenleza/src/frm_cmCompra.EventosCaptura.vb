' Handles the purchase document form's line grid and toolbar: it recalculates a line when its
' cells change and validates rows as they are left, routes Enter/Escape keys and toolbar buttons,
' and opens related forms. Grid edits go through OnCellValueChanged, which recomputes the linked
' percentage and amount cells and then calls CalcularLinea before AccumulateTotals, so totals
' always follow the line calculation. Most edit paths set ObtenerFichas().BotonModificando(1) to
' flag unsaved changes. Cancelling and date picking show a non-modal child form and poll its
' Abierto flag while the rest of the form is disabled, so those helpers return only after the
' child closes.
Imports DrataLor.Estructuras
Imports objCaptura

Partial Public Class frm_cmCompra

    Inherits frmDatos

#Region "Variables"

    '*****************************************************************************************************************************
    '* Variables Delegados Privadas
    '*****************************************************************************************************************************

#End Region

#Region "Eventos"

    '*****************************************************************************************************************************
    '* Control de Eventos Delegados
    '*****************************************************************************************************************************
#Region "Funciones Grid"

    ''' <summary>
    ''' Recomputes dependent cells after an edit. The early exit skips rows with no bound
    ''' celPartida, except for edits to the one column named in the guard. The percentage cell and
    ''' the amount cell drive each other from the base cell, and every path that changes a
    ''' price-related value ends with CalcularLinea followed by AccumulateTotals.
    ''' </summary>
    Private Sub OnCellValueChanged(ByVal mCaptura As objCaptura.Captura, _
            ByVal mColumna As String, ByVal mLinea As Integer, ByVal mValor As Object)
        If mColumna <> StringTable.GetString(-943692747) AndAlso mCaptura.Objeto(mLinea) Is Nothing Then Exit Sub
        With mCaptura
            Dim mPartida As celPartida = mCaptura.Objeto(mLinea)

            Select Case mColumna
                Case StringTable.GetString(-943707827), StringTable.GetString(-943681066)
                    ' A negative value in either of these two columns locks both discount cells. A
                    ' zero or positive value unlocks them, except on a Pedido, where they keep
                    ' their current editability.
                    If CDec(mValor) < 0 Then
                        .CeldaEditable(StringTable.GetString(-943603841), mLinea) = Captura.celEditable.NoEditable
                        .CeldaEditable(StringTable.GetString(-943706536), mLinea) = Captura.celEditable.NoEditable
                    Else
                        If _objectType <> dcTipoObjeto.Pedido Then
                            .CeldaEditable(StringTable.GetString(-943603841), mLinea) = Captura.celEditable.Editable
                            .CeldaEditable(StringTable.GetString(-943706536), mLinea) = Captura.celEditable.Editable
                        End If
                    End If
                    CalcularLinea(mLinea)
                    AccumulateTotals()
                    ' Descuento
                Case StringTable.GetString(-943603841)
                    ' Caps the percentage at 100 before deriving the amount. For example, 150
                    ' becomes 100, so the amount equals the base. With base 200 and 15%, the
                    ' amount is 200 × 0.15 = 30.
                    If CDec(mValor) > 100 Then .Valor(StringTable.GetString(-943603841), mLinea) = 100D

                    .Valor(StringTable.GetString(-943706536), mLinea) = _
                        CDec(.Valor(StringTable.GetString(-943681066), mLinea)) * _
                        (CDec(.Valor(StringTable.GetString(-943603841), mLinea)) / 100)
                    ' Descuento
                Case StringTable.GetString(-943706536)
                    ' Derives the percentage back from the amount. Amount 30 on base 200 gives 15.
                    ' A zero base makes the Decimal division throw, and the Catch then sets the
                    ' percentage to 0 instead of failing.
                    Try
                        .Valor(StringTable.GetString(-943603841), mLinea) = _
                            (CDec(.Valor(StringTable.GetString(-943706536), mLinea)) / CDec(.Valor(StringTable.GetString(-943681066), mLinea))) * 100
                    Catch
                        .Valor(StringTable.GetString(-943603841), mLinea) = 0D
                    End Try
            End Select
            ' Recalculates the line for discount edits. The first two columns of the previous
            ' Select already recalculated inside their own Case, so they are not listed here.
            Select Case mColumna
                ' Descuentos
                Case StringTable.GetString(-943706536), StringTable.GetString(-943603841)
                    CalcularLinea(mLinea)
                    AccumulateTotals()
            End Select

            If mColumna = StringTable.GetString(-943707827) Then
                If _objectType = dcTipoObjeto.RequisicionCompra Then
                    ' On a RequisicionCompra, trims ColeccionSerieLotePedimento down to the new
                    ' quantity by disposing and removing the item at position Count, which is the
                    ' last one. For example, quantity 2 with 5 entries removes three entries.
                    While CInt(.Valor(StringTable.GetString(-943707827), mLinea)) < mPartida.ColeccionSerieLotePedimento.Count
                        DirectCast(mPartida.ColeccionSerieLotePedimento(mPartida.ColeccionSerieLotePedimento.Count), DrataLor.Estructuras.celSerieLotePedimento).Dispose()
                        mPartida.ColeccionSerieLotePedimento.Remove(mPartida.ColeccionSerieLotePedimento.Count)
                    End While
                End If
                ' When UnidadEntera is 1, the quantity is forced to a whole number. CInt uses
                ' banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
                If mPartida.UnidadEntera = 1 Then .Valor(StringTable.GetString(-943707827), mLinea) = CInt(.Valor(StringTable.GetString(-943707827), mLinea))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Any cell edit flags tab 1 as modified so the save state reflects unsaved changes.
    ''' </summary>
    Private Sub EnableModifyButton(ByVal mCaptura As objCaptura.Captura, ByVal mColumna As String, _
            ByVal mLinea As Integer)
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Reports a grid validation error in an information box. The value is not altered, and the
    ''' edit is not cancelled here.
    ''' </summary>
    Private Sub ShowCellError(ByVal mCaptura As objCaptura.Captura, ByVal mColumna As String, _
            ByVal mLinea As Integer, ByRef mValor As Object, ByVal mError As objCaptura.Captura.celError)
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), mError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
    End Sub

#End Region

    ''' <summary>
    ''' Runs when a row is being left. An invalid row sets mCancelar, which keeps the user on it. A
    ''' valid last row hides the save control and, unless the form is locked, appends a blank line
    ''' so entry can continue.
    ''' </summary>
    Private Sub ValidateRowAndAppend(ByVal mCaptura As objCaptura.Captura, ByVal mLinea As Integer, ByRef mCancelar As Boolean)
        With mCaptura
            If .ValidarLinea(mLinea, True) = Captura.celEstadoLinea.Valida Then
                If mLinea = .TotalLineas() Then
                    GetCustomerCodeControl().MostrarGuardar(False, GuardarVisible)
                    If Not _isLocked Then .AgregarLinea(0, True, Nothing, False, 0)
                End If
            Else
                mCancelar = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Cancels the row operation for any line whose TipoComisionInteres is above zero. Otherwise
    ''' the grid is asked to redraw only when the form is not locked.
    ''' </summary>
    Private Sub CheckRowCommission(ByVal mCaptura As objCaptura.Captura, ByVal mLinea As Integer, ByRef mCancelar As Boolean, ByRef mRedibujar As Boolean, ByRef mMensaje As Object)
        If mCaptura.Objeto(mLinea) IsNot Nothing AndAlso _
                DirectCast(mCaptura.Objeto(mLinea), celPartida).TipoComisionInteres > 0 Then
            mCancelar = True
            Exit Sub
        End If
        mRedibujar = Not _isLocked
    End Sub

    ''' <summary>
    ''' Keeps totals and the modified flag in step with adding or removing lines. Button states are
    ''' refreshed only when exactly one line remains.
    ''' </summary>
    Private Sub OnLineCountChanged(ByVal mCaptura As objCaptura.Captura, ByVal mLinea As Integer)
        ObtenerFichas().BotonModificando(1) = True
        AccumulateTotals()
        If GetCaptureControl().TotalLineas() = 1 Then UpdateButtonStates()
    End Sub

#End Region

#Region "Propiedades"

    '*****************************************************************************************************************************
    '* Otras Propiedades Sobre Forma Delegada
    '*****************************************************************************************************************************
    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' Fixed form key, also passed to MensajePantallaReferencia in CancelDocument to look
            ' up that form's messages.
            Return "frm_cmCompra"

        End Get
    End Property

#End Region

#Region "Procedimientos Sobrecargados"

    ''' <summary>
    ''' Enter and Escape are resolved in priority order: top panel, then tool strip panel, then the
    ''' capture grid. Anything not handled falls through to the base implementation.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        ' Atender Key Down
        Select Case keydata
            Case Keys.Enter, Keys.Escape
                If GetTopPanel().Visible Then
                    Select Case keydata
                        Case Keys.Enter
                            ApplyCommand(1)
                            Return True
                        Case Keys.Escape
                            ResetLayout(True, 1)
                            Return True
                    End Select
                End If
                If GetToolStripPanel().Visible Then
                    Select Case keydata
                        Case Keys.Enter
                            ' Enter applies command 2 only for a RequisicionCompra or when the
                            ' line grid has lines. Otherwise it falls through to the grid check
                            ' and the base handler.
                            If _objectType = dcTipoObjeto.RequisicionCompra Or GetLineCaptureControl().Lineas.Count > 0 _
                            Then ApplyCommand(2) : Return True
                        Case Keys.Escape : ResetLayout(True, 2) : Return True
                    End Select
                End If
                If mControl IsNot Nothing AndAlso mControl.Name = "sgCaptura" Then
                    Select Case keydata
                        Case Keys.Enter
                            ' In the grid named sgCaptura, Enter is turned into an F2 keystroke
                            ' instead of its default handling.
                            SendKeys.Send("{F2}")
                            Return True
                    End Select
                End If
        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    ''' <summary>
    ''' Dispatches toolbar buttons by name. The base BotonClick runs after every button, handled or
    ''' not, and nothing runs once the form is disposed.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' No cargar
        If IsDisposed Then Exit Sub

        Select Case mNombre
            Case "Contenido"
                ' Reopens the document as a RequisicionCompra in another form, then closes this
                ' one.
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringTable.GetString(-943664848), Empresa, 0, _
                    dcTipoObjeto.RequisicionCompra, Indice, 0, 0, TipoObjetoPropietario, _
                    LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()
            Case "ContenidoFlujo"
                ' Same as above but opens the document as a Pedido.
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringTable.GetString(-943664827), Empresa, 0, _
                    dcTipoObjeto.Pedido, Indice, 0, 0, TipoObjetoPropietario, _
                    LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Me.Close()
            Case "ReferenciasConstruir" : OpenRelatedDocument()
            Case "DocumentoCaracteristicas" : OpenClientRecord()
            Case StringTable.GetString(-943657877) : LoadAndOpenOrigin()
            Case StringTable.GetString(-943683305) : CancelDocument()
            Case StringTable.GetString(-943657894) : RunGeneralProcess(False)
            Case StringTable.GetString(-943657810) : RunGeneralProcess(True)
            Case StringTable.GetString(-943657808) : OpenMessageForm(True)
            Case StringTable.GetString(-943663356) : OpenMessageForm(False)
            Case "EnviarWord" : NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Word, _objectType, Indice, AppGlobals.Variables.MostrarTipoObjeto(_objectType) & " " & GetDocumentFolioControl().SerieFolio)
            Case "EnviarExcel" : NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Excel, _objectType, Indice, AppGlobals.Variables.MostrarTipoObjeto(_objectType) & " " & GetDocumentFolioControl().SerieFolio)
            Case StringTable.GetString(-943604592) : OpenPaymentApplication(_objectType)
            Case "AgregarActividad" : AbrirActividadGeneral(_objectType, Indice, GetCustomerCodeControl().IndiceCliente)
            ' Disables the form while the location dialog is shown and re-enables it afterwards.
            Case "Cambiar" : GeneralHabilitado(False) : DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, False) : GeneralHabilitado(True)
            Case StringTable.GetString(-943604524) : RecalculateDocument()
            Case "PosponerActividades" : PosponerActividad(LineaFlujoTrabajo)
            Case "SeguimientoActividades" : SeguimientoActividad(LineaFlujoTrabajo, dcTipoObjeto.Ninguno, 0)
            Case "FlujoTrabajo" : AbrirFlujoTrabajo(LineaFlujoTrabajo)
            Case "AbrirDocumentacion" : AbrirDocumentacion(LineaFlujoTrabajo, _objectType, dcTipoObjeto.RequisicionCompra)
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

#End Region

#Region "Procedimientos Privados"

    ''' <summary>
    ''' Only a RequisicionCompra can build a Compra from itself. OnRelatedDocumentClosed is passed
    ''' as the callback so this form reloads when that form closes.
    ''' </summary>
    Private Sub OpenRelatedDocument()
        Select Case _objectType
            Case dcTipoObjeto.RequisicionCompra
                AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringTable.GetString(-943664790), Empresa, 0, _
                    dcTipoObjeto.Compra, Indice, 0, 0, dcTipoObjeto.Compra, Nothing, Me, AddressOf OnRelatedDocumentClosed, _
                    Nothing, False, 0, 0, 0)
        End Select
    End Sub
    ''' <summary>
    ''' Reloads tab 1 from scratch after the related form closes. Clearing BotonCargado first makes
    ''' LoadDocument fetch the data again. Nothing happens if this form is hidden or disposed.
    ''' </summary>
    Private Sub OnRelatedDocumentClosed(ByVal mIndice As Long, ByVal mCancelado As Boolean)
        If Not Me.Visible Or IsDisposed Then Exit Sub
        ObtenerFichas().BotonCargado(1) = False
        LoadDocument(1)
    End Sub

    ''' <summary>
    ''' Does nothing until a client is selected (IndiceCliente 0).
    ''' </summary>
    Private Sub OpenClientRecord()
        If GetCustomerCodeControl().IndiceCliente = 0 Then Exit Sub
        AppGlobals.OpenFormByName("CMRequisitoCaracteristica", Empresa, GetCustomerCodeControl().IndiceCliente, 3, 0, 0, 0, _
            dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Looks up the origin of this document by Indice and opens it. Only the first row is used, and
    ''' its two columns give the origin's object type and index. SolicitudCompra and
    ''' RequisicionCompra origins open a form. A CotizacionCompra origin opens nothing.
    ''' </summary>
    Private Sub LoadAndOpenOrigin()
        Using mTabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943611629) & CStr(Indice), True)
            If mTabla.Rows.Count > 0 Then
                With mTabla.Rows(0)
                    Dim mTipoObjeto As dcTipoObjeto = CType(CInt(.Item(StringTable.GetString(-943717850))), dcTipoObjeto)
                    Dim mIndice As Long = CLng(.Item(StringTable.GetString(-943717056)))
                    Select Case mTipoObjeto
                        Case dcTipoObjeto.SolicitudCompra
                            AppGlobals.OpenFormByName(StringTable.GetString(-943664856), Empresa, mIndice, mTipoObjeto, 0, _
                                GetCustomerCodeControl().IndiceCliente, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Case dcTipoObjeto.RequisicionCompra
                            AppGlobals.OpenFormByName(StringTable.GetString(-943664848), Empresa, mIndice, mTipoObjeto, 0, _
                                GetCustomerCodeControl().IndiceCliente, 0, TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Case dcTipoObjeto.CotizacionCompra
                    End Select
                End With
            End If
        End Using
        ' A form with no document (Indice 0) clears its modified flag and closes once the origin
        ' has been opened.
        If Indice = 0 Then
            ObtenerFichas().BotonModificando(1) = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The query's first row holds a count that decides the confirmation. When it is above zero, a
    ''' SolicitudCompra still asks with message 8 and any other type is refused with message 25.
    ''' When it is zero, message 7 asks for confirmation. Answering No stops before the cancel form
    ''' opens. The code reads Rows(0) without checking for rows.
    ''' </summary>
    Private Sub CancelDocument()
        Using mTabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943605385) & CStr(Indice) & StringTable.GetString(-943611480), True)
            If CLng(mTabla.Rows(0)(StringTable.GetString(-943711212))) > 0 Then
                Select Case _objectType
                    Case dcTipoObjeto.SolicitudCompra
                        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 8, String.Empty), _
                                MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub
                    Case Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 25, String.Empty), _
                            MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Exit Sub
                End Select
            Else
                If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 7, String.Empty), _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub
            End If
        End Using

        Using mForma As New frm_flCancelarDocumento
            With mForma
                .Cargar(Empresa, Indice, _objectType, LineaFlujoTrabajo, False, False)
                AppGlobals.Functions.CentrarForma(Me, mForma)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                ' Polls instead of using ShowDialog: DoEvents keeps messages flowing while the
                ' rest of the form is disabled, and the sleep keeps the loop from spinning while
                ' the child stays open.
                While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                GeneralHabilitado(True)
                ' After a completed cancellation, the folio control shows the cancelled state, the
                ' cached status is updated, and the buttons that would change or convert the
                ' document are hidden.
                If Not .Cancelado Then
                    GetDocumentFolioControl().EstadoDocumento(dcEstadoDocumento.Cancelado, Date.MinValue)
                    _documentStatus = dcEstadoDocumento.Cancelado
                    AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943683265), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943683305), False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStrip(), "ContenidoFlujo", False, True)
                    AppGlobals.Functions.BotonVisible(GetToolStrip(), "Contenido", False, True)
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Date cells are edited through a picker instead of typing. Cancelling the picker cancels the
    ''' edit and sets the cell's Adicional flag to 0, while a chosen date sets it to 1. The second
    ''' date column's picker uses the first date as its minimum, so it cannot be set earlier.
    ''' </summary>
    Private Sub ValidateDateCell(ByVal mCaptura As objCaptura.Captura, ByVal mColumna As String, ByVal mLinea As Integer, _
            ByVal mValor As Object, ByRef mCancelar As Boolean, ByRef mOmitir As Boolean, ByVal mTeclado As Boolean)
        ' The bound-row check uses the grid's selected line, while the values below are read at
        ' mLinea.
        Dim mPartida As celPartida = GetCaptureControl().Objeto(GetCaptureControl().LineaSeleccionada)
        If mPartida Is Nothing Then Exit Sub

        Select Case mColumna
            Case StringTable.GetString(-943654010)
                If Not PickDateTime(1, CDate(mCaptura.Valor(mColumna, mLinea)), Date.MinValue) Then
                    mCancelar = True
                    GetLineCaptureControl().Adicional(mColumna, mLinea) = 0
                    Exit Sub
                End If
                GetLineCaptureControl().Adicional(mColumna, mLinea) = 1
            Case StringTable.GetString(-943653969)
                If Not PickDateTime(2, CDate(mCaptura.Valor(mColumna, mLinea)), CDate(GetLineCaptureControl().Valor(StringTable.GetString(-943654010), mLinea))) Then
                    mCancelar = True
                    GetLineCaptureControl().Adicional(mColumna, mLinea) = 0
                    Exit Sub
                End If
                GetLineCaptureControl().Adicional(mColumna, mLinea) = 1
            Case StringTable.GetString(-943653966)
                If Not PickDateTime(3, CDate(mCaptura.Valor(mColumna, mLinea)), Date.MinValue) Then
                    mCancelar = True
                    GetLineCaptureControl().Adicional(mColumna, mLinea) = 0
                    Exit Sub
                End If
                GetLineCaptureControl().Adicional(mColumna, mLinea) = 1
        End Select
    End Sub

    ''' <summary>
    ''' Returns False when GuardarVisible is off, so date edits are refused on a form that cannot be
    ''' saved. The Seleccionados handler is attached before the picker opens and removed after it
    ''' closes, so OnDateSelected writes the value before this function returns True.
    ''' </summary>
    Private Function PickDateTime(ByVal mOpcion As Integer, ByVal mFecha As Date, ByVal mFechaMinima As Date) As Boolean
        If Not GuardarVisible Then Return False

        Using mForma As New DrataLor.frmSeleccionarFechaHora
            With mForma
                AddHandler .Seleccionados, AddressOf OnDateSelected
                .Fecha = mFecha
                .Cargar(mFechaMinima, Date.MaxValue, True, mOpcion, False)
                AppGlobals.Functions.CentrarForma(Me, mForma)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                GeneralHabilitado(True)
                RemoveHandler .Seleccionados, AddressOf OnDateSelected
                If .Cancelado Then Return False
            End With
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Writes the picked date to the target given by mOpcion. PickDateTime in this file passes only
    ''' options 1 to 3, which go to line cells. Options 4 and 5 store the date in a button's Tag,
    ''' show it formatted as the button text, and move focus on.
    ''' </summary>
    Private Sub OnDateSelected(ByVal mFecha As Date, ByVal mCancelado As Boolean, ByVal mOpcion As Integer)
        If mCancelado Then Exit Sub

        Select Case mOpcion
            Case 1
                GetLineCaptureControl().Valor(StringTable.GetString(-943654010), GetLineCaptureControl().LineaSeleccionada) = mFecha
                ' Keeps the second date from being earlier than the first. If the first is set to
                ' 10 March while the second holds 5 March, the second also becomes 10 March. Only
                ' the date parts are compared.
                If CDate(GetLineCaptureControl().Valor(StringTable.GetString(-943653969), GetLineCaptureControl().LineaSeleccionada)).Date < mFecha.Date Then
                    GetLineCaptureControl().Valor(StringTable.GetString(-943653969), GetLineCaptureControl().LineaSeleccionada) = mFecha
                End If
            Case 2
                GetLineCaptureControl().Valor(StringTable.GetString(-943653969), GetLineCaptureControl().LineaSeleccionada) = mFecha
            Case 3
                GetLineCaptureControl().Valor(StringTable.GetString(-943653966), GetLineCaptureControl().LineaSeleccionada) = mFecha
            Case 4
                GetRefreshButton().Tag = mFecha
                GetRefreshButton().Text = AppGlobals.Functions.Formato(mFecha, tvTipoCampo.FechaHora, 0, True, False)
                GetPaymentMethodControl().DarFoco()
            Case 5
                GetAcceptButton().Tag = mFecha
                GetAcceptButton().Text = AppGlobals.Functions.Formato(mFecha, tvTipoCampo.FechaHora, 0, True, False)
                GetCurrencyControl().DarFoco()
        End Select
        ' Any accepted selection flags tab 1 as modified.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

#End Region

End Class
