' Checks captured movement lines for repeated series, lot and pedimento entries and handles the
' toolbar buttons of a movement capture form built on frmDatos. ValidarSerieLote reads two grids,
' GetCaptureInput for the movement lines and GetSecondCaptureInput for the series rows, and
' returns False at the first duplicate it finds. MostrarGuardar hides four toolbar buttons while
' the base form reports True. BotonClick routes clicks to printing, activity notes, mail, location
' and documentation handlers, and then always hands the click to the base form.
Imports DrataLor.Estructuras
Imports objCaptura.Captura
Imports objContenidos.Contenidos

Partial Public Class frm_alMovimiento
    Inherits frmDatos

#Region "Declaraciones"

#End Region

#Region "Funciones Privadas"

    'Verificar Duplicados
    Private Function ValidarSerieLote(ByVal mLinea As Integer) As Boolean
        ' Holds the celPartida whose ManejaNumeroSerie, ManejaLote and ManejaPedimento modes
        ' decide which of the three values must match in each comparison below.
        Dim objPartida As celPartida = Nothing
        ' First pass compares every ordered pair of distinct main-grid lines, so each pair is
        ' checked twice, as (A,B) and as (B,A). Only lines whose key column holds the same text
        ' are compared. A line whose series collection is empty never produces a duplicate.
        For Each objItem As objCaptura.Captura.capLinea In GetCaptureInput().Lineas
            If Not objItem Is Nothing Then
                Dim objLineaA As objCaptura.Captura.capLinea = objItem
                For Each objLineaB As objCaptura.Captura.capLinea In GetCaptureInput().Lineas
                    If Not objLineaB Is Nothing AndAlso objLineaA.Index <> objLineaB.Index Then
                        If CStr(objLineaA.Valor(StringTable.GetString(-943692747))) = CStr(objLineaB.Valor(StringTable.GetString(-943692747))) Then
                            For Each objSerieA As celSerieLotePedimento In CType(objLineaA.Objeto, celPartida).ColeccionSerieLotePedimento
                                If Not objSerieA Is Nothing Then
                                    For Each objSerieB As celSerieLotePedimento In CType(objLineaB.Objeto, celPartida).ColeccionSerieLotePedimento
                                        If objSerieB Is Nothing Then Continue For
                                        objPartida = CType(objLineaA.Objeto, celPartida)
                                        ' And binds tighter than Or, so each of the three clauses
                                        ' passes when its mode is PorcompraVenta_SinCaptura, or
                                        ' when it is EnCaptura and the two values are equal. A
                                        ' mode that is neither fails its clause. Example: serie
                                        ' EnCaptura, lote and pedimento PorcompraVenta_SinCaptura:
                                        ' the stored series numbers "A1" and "A1" alone make the
                                        ' pair a duplicate.
                                        If (objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.EnCaptura And objSerieA.NumeroSerie = objSerieB.NumeroSerie) And (objPartida.ManejaLote = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaLote = tnControlActivacionSerieLote.EnCaptura And objSerieA.NumeroLote = objSerieB.NumeroLote) And (objPartida.ManejaPedimento = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaPedimento = tnControlActivacionSerieLote.EnCaptura And objSerieA.NumeroPedimento = objSerieB.NumeroPedimento) Then
                                            Return False
                                        End If
                                        objPartida = Nothing
                                    Next
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next

        ' Only runs when mLinea is greater than zero. The main-grid line at that index is the one
        ' being compared with the rest.
        If mLinea > 0 Then
            'Verificar antes de almacenar (Cuando cambia de linea se valida con anteriores.
            Dim linea As objCaptura.Captura.capLinea = GetCaptureInput().Lineas(mLinea)
            For Each objL As objCaptura.Captura.capLinea In GetCaptureInput().Lineas
                If (Not objL Is Nothing) Then
                    If objL.Index <> linea.Index Then
                        ' Each other main line with the same key text has its stored series
                        ' entries checked against every row of the second grid.
                        If CStr(objL.Valor(StringTable.GetString(-943692747))) = CStr(linea.Valor(StringTable.GetString(-943692747))) Then
                            For Each objSerieLote As celSerieLotePedimento In CType(objL.Objeto, celPartida).ColeccionSerieLotePedimento
                                If Not objSerieLote Is Nothing Then
                                    With objSerieLote
                                        For Each objRenglon As objCaptura.Captura.capLinea In GetSecondCaptureInput().Lineas
                                            objPartida = CType(linea.Objeto, celPartida)
                                            ' Grid text is formatted, upper-cased and trimmed, so
                                            ' "a1 " becomes "A1" before it is compared with the
                                            ' stored value.
                                            Dim objSerie As String = AppGlobals.Functions.Formato(CStr(objRenglon.Valor(StringTable.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                                            Dim objLoteNombre As String = AppGlobals.Functions.Formato(CStr(objRenglon.Valor(StringTable.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                                            Dim objPedimento As String = AppGlobals.Functions.Formato(CStr(objRenglon.Valor(StringTable.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                                            ' Compared with the first pass, an EnCaptura field
                                            ' here also needs non-empty grid text. A blank cell
                                            ' therefore never counts as a match, while a
                                            ' PorcompraVenta_SinCaptura field still passes without
                                            ' any value.
                                            If (objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.EnCaptura And objSerie.Length > 0 And .NumeroSerie = objSerie) And (objPartida.ManejaLote = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaLote = tnControlActivacionSerieLote.EnCaptura And objLoteNombre.Length > 0 And .NumeroLote = objLoteNombre) And (objPartida.ManejaPedimento = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaPedimento = tnControlActivacionSerieLote.EnCaptura And objPedimento.Length > 0 And .NumeroPedimento = objPedimento) Then
                                                Return False
                                            End If
                                            objPartida = Nothing
                                        Next
                                    End With
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            'Verificar antes de almacenar (Cuando agrega una serie manual y grid sin enterarse)
            For Each objRegistro As objCaptura.Captura.capLinea In GetSecondCaptureInput().Lineas
                ' Third pass compares each row of the second grid, except its selected row,
                ' against the selected row. The modes come from the partida of line mLinea.
                If objRegistro.Index <> GetSecondCaptureInput().LineaSeleccionada Then
                    objPartida = CType(linea.Objeto, celPartida)
                    Dim objSerie As String = AppGlobals.Functions.Formato(CStr(objRegistro.Valor(StringTable.GetString(-943692287))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    Dim objLoteNombre As String = AppGlobals.Functions.Formato(CStr(objRegistro.Valor(StringTable.GetString(-943665291))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    Dim objPedimento As String = AppGlobals.Functions.Formato(CStr(GetSecondCaptureInput().Valor(StringTable.GetString(-943708156), GetSecondCaptureInput().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    Dim objSerieAnt As String = AppGlobals.Functions.Formato(CStr(GetSecondCaptureInput().Valor(StringTable.GetString(-943692287), GetSecondCaptureInput().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    Dim objLoteAnt As String = AppGlobals.Functions.Formato(CStr(GetSecondCaptureInput().Valor(StringTable.GetString(-943665291), GetSecondCaptureInput().LineaSeleccionada)), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    Dim objPedimentoAnt As String = AppGlobals.Functions.Formato(CStr(objRegistro.Valor(StringTable.GetString(-943708156))), tvTipoCampo.Texto, 0, True, False).ToUpper.Trim
                    ' The same three-clause rule as above applies, with a non-empty value required
                    ' from the selected row for each EnCaptura field.
                    If (objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaNumeroSerie = tnControlActivacionSerieLote.EnCaptura And objSerieAnt.Length > 0 And objSerie = objSerieAnt) And (objPartida.ManejaLote = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaLote = tnControlActivacionSerieLote.EnCaptura And objLoteAnt.Length > 0 And objLoteNombre = objLoteAnt) And (objPartida.ManejaPedimento = tnControlActivacionSerieLote.PorcompraVenta_SinCaptura Or objPartida.ManejaPedimento = tnControlActivacionSerieLote.EnCaptura And objPedimentoAnt.Length > 0 And objPedimento = objPedimentoAnt) Then
                        Return False
                    End If
                    objPartida = Nothing
                End If
            Next
        End If

        ' Reached only when no pass found a matching pair, including when mLinea is zero or less
        ' and the first pass found nothing.
        Return True
    End Function

    ''' <summary>
    ''' Has an event-handler signature and clears lines of the second grid through
    ''' BorrarLineas(True).
    ''' </summary>
    Private Sub BorrarLineasClick(ByVal sender As Object, ByVal e As System.EventArgs)
        GetSecondCaptureInput().BorrarLineas(True)
    End Sub

    ''' <summary>
    ''' Sends a fixed keystroke sequence from the string table to the active window via SendKeys.
    ''' The estado argument is ignored.
    ''' </summary>
    Private Sub EnviarTeclas(ByVal estado As Object)
        SendKeys.Send(StringTable.GetString(-943681823))
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Editors are hidden before the base decides the save state. The four buttons are then shown
    ''' only when the base returns False, and the base's value is returned unchanged.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        HideEditors(True, 2)
        Valor = MyBase.MostrarGuardar(Valor)
        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943657894), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943657877), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943657866), Not Valor, False)
        AppGlobals.Functions.BotonVisible(GetMenuToolStrip(), StringTable.GetString(-943657825), Not Valor, False)
        Return Valor
    End Function

    ''' <summary>
    ''' A disposed form ignores the click. Otherwise the matching case runs, and MyBase.BotonClick
    ''' is called afterwards for every name, matched or not.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        Select Case mNombre
            ' Uses the same button name that MostrarGuardar hides, and prints without setting the
            ' DesValidar flag. The next case passes True instead.
            Case StringTable.GetString(-943657894)
                EjecutarProceso(False)
            Case StringTable.GetString(-943657810)
                EjecutarProceso(True)
            Case StringTable.GetString(-943666198)
                ' Both activity-note cases build the same text, object type display name plus
                ' separator plus the document's SerieFolio, and differ only in activity type, Alta
                ' or Cambio.
                NotaMensajeActividad(Nothing, acTipoActividad.Alta, _objectType, Indice, AppGlobals.Variables.MostrarTipoObjeto(_objectType) + StringTable.GetString(-943718069) + GetDocumentFolioInput().SerieFolio)
            Case StringTable.GetString(-943666178)
                NotaMensajeActividad(Nothing, acTipoActividad.Cambio, _objectType, Indice, AppGlobals.Variables.MostrarTipoObjeto(_objectType) + StringTable.GetString(-943718069) + GetDocumentFolioInput().SerieFolio)
            Case StringTable.GetString(-943657808)
                AdjuntarDocumentoForm(True)
            Case StringTable.GetString(-943663356)
                AdjuntarDocumentoForm(False)
            Case StringTable.GetString(-943666681)
                AbrirActividadGeneral(_objectType, Indice, 0)
            Case StringTable.GetString(-943654059)
                ' The location dialog runs between GeneralHabilitado(False) and
                ' GeneralHabilitado(True), with this form passed as its owner.
                GeneralHabilitado(False)
                DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, False)
                GeneralHabilitado(True)
            Case StringTable.GetString(-943668181)
                AbrirDocumentacion(Nothing, dcTipoObjeto.Encabezado, dcTipoObjeto.Firma)
        End Select

        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    Private Sub AdjuntarDocumentoForm(ByVal Adjuntar As Boolean)
        ' Opens the mail form through AppGlobals.OpenFormInstance under the current user and casts
        ' the returned instance to frm_crMensaje.
        Dim frmCorreo As frm_crMensaje = CType(AppGlobals.OpenFormInstance(0, StringTable.GetString(-943717132), Empresa, 0, -2, 0, 0, 0, Nothing, LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
        ' With Adjuntar False the mail form is only opened. With True the current document, by
        ' Indice, object type and folio, is attached to it.
        If Adjuntar Then
            frmCorreo.AdjuntarDocumento(Indice, _objectType, GetDocumentFolioInput().SerieFolio, 0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The renderer is created with the DesValidar flag and disposed by Using on every exit path.
    ''' Printing starts only if the renderer was not already cancelled when it was built.
    ''' </summary>
    Private Function EjecutarProceso(ByVal DesValidar As Boolean) As Boolean
        Using ma As New InvoiceRenderer(Indice, _objectType, AppGlobals.Connection, True, DesValidar, String.Empty, 1, 0)
            With ma
                If Not ._cancelled Then
                    .AddItem(Indice, _objectType, Nothing)
                    ' GeneralHabilitado is passed as a callback, so the renderer can call back
                    ' into this form while it prints.
                    .Print(New DrataLor.clsGeneral.GeneralHabilitadoEventHandler(AddressOf Me.GeneralHabilitado), Me)
                    If ._cancelled Then
                        ' A cancel reported after Print shows an information message and returns
                        ' False.
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 19), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If
                End If
            End With
        End Using
        ' Also returned when the renderer was cancelled at construction, because that path skips
        ' printing without showing a message.
        Return True
    End Function

#End Region

End Class
