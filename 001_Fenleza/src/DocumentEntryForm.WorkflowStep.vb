' Runs a saved document through its workflow line and then through folio validation and sending.
' ProcessWorkflowStep adjusts related workflow lines according to _objectType, _objectSubType and
' ObjectSubType. It then saves an authorized step on LineaFlujoTrabajo and hands off to
' ProcessDocumentLines. ProcessDocumentLines either queues discount authorizations or advances the
' process, and sets _closeRequested. ValidateAndSaveDocument reads the entry's state, calls
' ValidateDocumentFolio for some states, and then queues the document for sending.
' LineaFlujoTrabajo, Connection and the folio control are shared by all of these methods, and two
' other helpers open follow-up forms for the customer or for the referenced document.
Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Liberado is passed ByVal, so setting it to True further down changes only the check in this
    ''' call; the caller's value stays the same.
    ''' </summary>
    Private Sub ProcessWorkflowStep(ByVal LineaPedidoAutomatica As Boolean, ByVal Liberado As Boolean, ByVal Pendiente As Boolean)
        Dim Linea As DrataLor.clsLineaFlujoTrabajo

        Dim FechaProceso As Date
        ' Server time is read once, so every step saved in this call and in ProcessDocumentLines
        ' uses a timestamp from the same clock.
        FechaProceso = Connection.HoraServidor

        ' When the line has no process, nothing below runs, including ProcessDocumentLines, and no
        ' step is saved.
        If LineaFlujoTrabajo.SinProceso = True Then Exit Sub

        ' Type 201 skips the related-line adjustment entirely but still goes through the subtype
        ' handling and step saving below.
        If _objectType <> 201 Then

            Linea = Nothing
            If LineaPedidoAutomatica = True Then
                ' _objectType and _objectSubType describe this document, while ObjectSubType and
                ' AgreedPriceId identify the referenced object; LogDocumentAction uses the same
                ' pair as the reference when the document is unsaved.
                If _objectType = 204 And (_objectSubType = 0 Or _objectSubType = 11) Then
                    ' Both ids must be positive; otherwise Linea stays Nothing and the
                    ' deactivation block below is skipped.
                    If AgreedPriceId > 0 And ObjectSubType > 0 Then
                        Linea = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, AgreedPriceId, ObjectSubType, Connection)
                    End If
                ElseIf _objectType = 202 And ObjectSubType = 201 And _objectSubType = 11 Then
                    If AgreedPriceId > 0 And ObjectSubType > 0 Then
                        Linea = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, AgreedPriceId, ObjectSubType, Connection)
                    End If
                Else
                    ' Every other type/subtype combination loads the line from the model-document
                    ' start index rather than from the agreed price.
                    Linea = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, Connection)
                End If

                ' Deactivation needs a loaded line with a process, a referenced type other than
                ' 602, and a document not already released.
                If Linea IsNot Nothing AndAlso Linea.SinProceso = False And ObjectSubType <> 602 And Liberado = False Then
                    Select Case _objectType

                        Case 210

                            If ObjectSubType = 202 Then
                                ' Reads the locking flag for the agreed price; if no row comes
                                ' back, Rows(0) throws, and the Finally block still disposes the
                                ' table.
                                Dim DatosObjeto As DataTable = Connection.Consultar("SELECT top 1 ObjetoBloqueo FROM clTasaToletancia WHERE (Referencia = " & AgreedPriceId & ")", True)

                                Try

                                    ' Example: ObjetoBloqueo = 0 sets Liberado to True, so the
                                    ' DesactivarProcesosAnteriores call below is skipped for this
                                    ' document.
                                    If CByte(DatosObjeto.Rows(0).Item("ObjetoBloqueo")) = 0 Then
                                        Liberado = True

                                    End If

                                Finally
                                    If DatosObjeto IsNot Nothing Then DatosObjeto.Dispose()
                                End Try

                            End If
                    End Select

                    If Liberado = False Then
                        Linea.DesactivarProcesosAnteriores(DrataLor.Estructuras.flEstadoPaso.Posterior)
                    End If

                End If
            End If

            ' The related line is released here on every path, including when it was built but did
            ' not qualify for deactivation.
            If Linea IsNot Nothing Then Linea.Dispose()
            Linea = Nothing

        End If


        Dim Linea2 As DrataLor.clsLineaFlujoTrabajo
        ' This stage runs for every object type, including 201, but only for subtypes 11 and 3.
        If _objectSubType = 11 Or _objectSubType = 3 Then
            Select Case _objectType
                Case 202
                    Linea2 = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, Connection)
                    ' For type 202, scheduling is removed only when a previous model document of
                    ' type 602 is found on the line.
                    If Linea2.BuscarTipoDocumentoModeloAnterior(602, True) = True Then
                        Linea2.QuitarProgramacion()
                    End If
                    Linea2.Dispose()
                    Linea2 = Nothing
                Case 210
                Case 204

                    ' Type 204 processes the order only for subtype 11 and only when the document
                    ' is not pending.
                    If _objectSubType = 11 And Pendiente = False Then
                        Call LineaFlujoTrabajo.ProcesarOrden()
                    End If

            End Select

        End If

        ' Cleared before the step is saved, so later reads in this save, such as the type-210
        ' branch of ProcessDocumentLines, see 0.
        LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0

        LineaFlujoTrabajo.IndiceCliente = GetCustomerCodeControl().IndiceCliente
        LineaFlujoTrabajo.IndiceDocumentoModelo = Indice

        ' The two GuardarPaso calls differ only in the tenth argument, which is True just for type
        ' 201 when the flow is not SiCXC and ObjectSubType is not 211. The folio text is series
        ' followed by folio, for example "A" and "15" give "A15".
        If _objectType = 201 And LineaFlujoTrabajo.FlujoTrabajo <> DrataLor.Estructuras.flFlujoTrabajo.SiCXC And ObjectSubType <> 211 Then
            Call LineaFlujoTrabajo.GuardarPaso(Indice, FechaProceso, CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Autorizado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, False, 0, True, False, True)
        Else
            Call LineaFlujoTrabajo.GuardarPaso(Indice, FechaProceso, CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Autorizado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, False, 0, False, False, True)
        End If

        ' Disables the document-state rows of this workflow line whose origin is this document; a
        ' decoded fragment is appended to complete the statement.
        Connection.Ejecutar("UPDATE clProcesoEstadoDocumento SET DesHabilitado = 1 WHERE IndiceLineaFlujoTrabajo = " & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & " AND ObjetoOrigen = " & Indice & StringDecoder.GetString(-943703518), False)


        ' Runs only after the step has been saved, because it advances or blocks the same
        ' LineaFlujoTrabajo.
        Me.ProcessDocumentLines()
    End Sub

    ''' <summary>
    ''' Decides whether the document needs discount authorization or can advance. Each line whose
    ''' discount fails validation adds one pending authorization, and if there are none the process
    ''' is advanced instead.
    ''' </summary>
    Private Sub ProcessDocumentLines()
        ' Upper bound -1 makes both arrays start empty; they are grown together so that index i of
        ' one always matches index i of the other.
        Dim Cantidades(-1) As String
        Dim IndicesPartidas(-1) As Long

        Dim Linea As objCaptura.Captura.capLinea
        Dim Opcion As DrataLor.Estructuras.celPartida
        Dim DescuentoTotal As String

        Dim DescuentoPartida As Long
        Dim iDesc, iPart As Integer
        Dim Linea1 As DrataLor.clsLineaFlujoTrabajo
        Dim FechaProceso As DateTime
        Dim SinDesc As Boolean

        ' Stays True unless at least one line returns a discount result other than Post or
        ' NoRevisar.
        SinDesc = True
        FechaProceso = Connection.HoraServidor

        ' Discounts are checked only for documents that are not cancelled and have subtype 0, 11
        ' or 1; otherwise SinDesc stays True and the process advances.
        If _documentState <> DrataLor.Estructuras.dcEstadoDocumento.mdvCancelado And (_objectSubType = 0 Or _objectSubType = 11 Or _objectSubType = 1) Then
            Select Case _objectType 'determinar si las partidas tienen descuento
                Case 201
                    If Not (_objectType = 202 And ObjectSubType = 201) Then
                        For Each Linea In GetCapturaControl().Lineas
                            Opcion = Linea.Objeto
                            ' Only visible lines with TipoComisionInteres 0 are validated; all
                            ' other lines can never block advancement.
                            If Opcion.Visible = 1 And Opcion.TipoComisionInteres = 0 Then
                                DescuentoTotal = String.Empty
                                DescuentoPartida = 0
                                ' The values recorded below are whatever DescuentoTotal and
                                ' DescuentoPartida hold after ValidateDiscount runs; both are
                                ' reset before each line so nothing carries over from the previous
                                ' one.
                                Select Case ValidateDiscount(CDec(Linea.Valor("Descuento porcentaje")), DescuentoTotal, DescuentoPartida, Opcion, CDec(Linea.Valor("Cantidad")), CDec(Linea.Valor("Costo unitario")))
                                    ' These two results need no authorization, so the line leaves
                                    ' the arrays and SinDesc unchanged.
                                    Case DrataLor.Estructuras.dcDescuentoValido.Post, DrataLor.Estructuras.dcDescuentoValido.NoRevisar
                                    Case Else
                                        ' Skips duplicates by item index. Example: two lines both
                                        ' yielding item 7 add one entry, yet each still sets
                                        ' SinDesc to False.
                                        For iDesc = 0 To IndicesPartidas.Length - 1
                                            If IndicesPartidas(iDesc) = DescuentoPartida Then
                                                GoTo ContinuarLinea
                                            End If
                                        Next
                                        ' Grows both arrays by one slot; Preserve keeps the
                                        ' earlier entries, and the new last slot is filled on the
                                        ' next two lines.
                                        ReDim Preserve Cantidades(Cantidades.Length), IndicesPartidas(IndicesPartidas.Length)
                                        Cantidades(Cantidades.Length - 1) = DescuentoTotal
                                        IndicesPartidas(IndicesPartidas.Length - 1) = DescuentoPartida
ContinuarLinea:
                                        SinDesc = False
                                End Select
                            End If
                        Next
                    End If

            End Select
        End If

        If SinDesc = True Then


            If _documentState <> DrataLor.Estructuras.dcEstadoDocumento.mdvCancelado Then
                ' With no pending discounts, the document's state is set to mdvCancelado both in
                ' nvFAD and on the form, and the folio control is refreshed with Date.MinValue as
                ' its date.
                Connection.Ejecutar("UPDATE nvFAD SET Estado = " & DrataLor.Estructuras.dcEstadoDocumento.mdvCancelado & " WHERE Indice = " & Me.Indice & StringDecoder.GetString(-943703518), False)
                Me._documentState = DrataLor.Estructuras.dcEstadoDocumento.mdvCancelado
                GetDocumentFolioControl().EstadoDocumento(Me._documentState, Date.MinValue)

            End If
            ' Every outcome requests closing, except a blocked process that is not automatic; for
            ' type 201 a blocked result also deactivates the Posterior steps.
            Select Case LineaFlujoTrabajo.AvanzarProceso(True, FechaProceso, False, 0, False, False)
                Case DrataLor.Estructuras.flAvance.BloquearProceso, DrataLor.Estructuras.flAvance.AvanzarProcesoBloqueado
                    If LineaFlujoTrabajo.ProcesoAutomatico = True Then
                        Me._closeRequested = 1
                    End If
                    If _objectType = 201 Then
                        Call LineaFlujoTrabajo.DesactivarProcesosAnteriores(DrataLor.Estructuras.flEstadoPaso.Posterior)
                    End If
                Case DrataLor.Estructuras.flAvance.SinPermisos ': esta parte indica que No hay permisos para liberar.
                    Me._closeRequested = 1
                Case Else
                    Me._closeRequested = 1
            End Select

            If _objectType = 210 Then
                ' Type 210 saves an extra authorized step on a line built from the model-document
                ' start index, which ProcessWorkflowStep has already set to 0.
                Linea1 = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, Connection)
                Call Linea1.GuardarPaso(Indice, FechaProceso, CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Autorizado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio,
                    True, True, 0, False, False, True)

                Linea1.Dispose()
                Linea1 = Nothing

            End If

        Else
            ' Sends one authorization request per distinct item, pairing Cantidades(i) with
            ' IndicesPartidas(i), and then asks the form to close.
            For iPart = 0 To IndicesPartidas.Length - 1
                LineaFlujoTrabajo.RequerirAutorizacion(Cantidades(iPart), IndicesPartidas(iPart))
            Next
            Me._closeRequested = 1
        End If

        ' The folio control's step display is refreshed on both paths, after the workflow line has
        ' changed.
        GetDocumentFolioControl().EstadoPaso(LineaFlujoTrabajo)

    End Sub

    ''' <summary>
    ''' Opens the "apCliente" form for the current customer with mode 2; nothing happens when no
    ''' customer is selected.
    ''' </summary>
    Private Sub LogClientActivity()
        If GetCustomerCodeControl().IndiceCliente = 0 Then Exit Sub

        Dim Texto As String
        Texto = "apCliente"
        Call OpenFormByName(Texto, Empresa, GetCustomerCodeControl().IndiceCliente, 2, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Finds the document this entry references and opens the form that matches its type. When the
    ''' entry is unsaved, it closes this form afterwards.
    ''' </summary>
    Private Sub LogDocumentAction()

        Dim TipoObjeto As DrataLor.Estructuras.dcTipoObjeto
        Dim RefId As Long
        If Indice > 0 Then
            ' A saved entry takes its reference from nvMovimientoEntrada; Rows(0) requires the row
            ' to exist, or the call throws.
            Using Tabla As DataTable = Connection.Consultar("SELECT ReferenciaId, ReferenciaTipoObjeto FROM nvMovimientoEntrada WHERE Indice = " & CStr(Indice), True)
                Dim Fila As DataRow = Tabla.Rows(0)
                TipoObjeto = CType(Fila.Item("ReferenciaTipoObjeto"), DrataLor.Estructuras.dcTipoObjeto)
                RefId = CLng(Fila.Item("ReferenciaId"))
                Fila = Nothing
            End Using
        Else
            ' An unsaved entry uses the form's ObjectSubType and AgreedPriceId as the reference.
            TipoObjeto = ObjectSubType
            RefId = AgreedPriceId
        End If

        ' Types 201 and 202 open the same form. Type 602 passes the customer in the fourth
        ' argument and 202 in the eighth, instead of the type and customer. Any other type opens
        ' nothing.
        Select Case TipoObjeto
            Case 201
                OpenFormByName("CambioTipoDocumento", Empresa, RefId, CInt(TipoObjeto), 0, GetCustomerCodeControl().IndiceCliente, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case 202
                OpenFormByName("CambioTipoDocumento", Empresa, RefId, CInt(TipoObjeto), 0, GetCustomerCodeControl().IndiceCliente, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case 203
                OpenFormByName(StringDecoder.GetString(-943663126), Empresa, RefId, CInt(TipoObjeto), 0, GetCustomerCodeControl().IndiceCliente, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case 204
                OpenFormByName(StringDecoder.GetString(-943674845), Empresa, RefId, CInt(TipoObjeto), 0, GetCustomerCodeControl().IndiceCliente, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case 210
                OpenFormByName(StringDecoder.GetString(-943663119), Empresa, RefId, CInt(TipoObjeto), 0, GetCustomerCodeControl().IndiceCliente, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case 602
                OpenFormByName("CambioTipoDocumento", Empresa, RefId, GetCustomerCodeControl().IndiceCliente, 0, 0, 0, 202, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select

        ' For an unsaved entry, the modifying flag on the first tab is cleared before the form
        ' closes.
        If Indice = 0 Then
            ObtenerFichas().BotonModificando(1) = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks the open month, works out whether the document counts as current, and then validates
    ''' or stamps its folio according to the folio type. On failure it reports the message and
    ''' returns False.
    ''' </summary>
    Private Function ValidateDocumentFolio(ByVal IndiceDocumento As Long, ByVal EsCancelacion As Boolean) As Boolean
        Dim TipoFolio As DrataLor.Estructuras.dcTipoFolio
        Dim MesActual As Boolean
        Dim Serie As String = String.Empty
        Dim EstadoDocumento As DrataLor.Estructuras.dcEstadoDocumento
        Dim FechaDocumento As Date = Nothing

        ' Only non-cancellation saves check the month label. Its Tag must hold a Date, and a year
        ' before 2011 blocks the save.
        If EsCancelacion = False Then
            Dim MesForma As Date
            MesForma = CType(GetLabel09().Tag, Date)
            If MesForma.Year < 2011 Then
                MsgBox("No se puede guardar el documento si el mes no esta abierto")
                Return False
            End If
        End If


        Dim Documento As DataTable = Connection.Consultar("SELECT FechaEmision, Serie, Estado, Folio FROM nvFAD WHERE Indice = " & CStr(IndiceDocumento), True)
        Try

            Dim Fila As DataRow = Documento.Rows(0)
            TipoFolio = CType(Fila.Item("Estado"), DrataLor.Estructuras.dcTipoFolio)

            FechaDocumento = CType(Fila.Item("FechaEmision"), Date)
            ' Serie holds series plus folio, for example "B" and "42" give "B42"; it is passed to
            ' the stamping calls below.
            Serie = CStr(Fila.Item("Serie")) & CStr(Fila.Item("Folio"))
            EstadoDocumento = CType(Fila.Item("Estado"), DrataLor.Estructuras.dcEstadoDocumento)
            Fila = Nothing

        Finally
            If Documento IsNot Nothing Then Documento.Dispose()
        End Try

        MesActual = False

        Dim HoraServidor As Date = Connection.HoraServidor

        ' A document counts as current when it shares the server's month and year, or when it is
        ' at most 5 days old. Example: issued 29 Jan and checked on 2 Feb gives 4 days, so it is
        ' current. Future dates give a negative difference, so they also count.
        If FechaDocumento.Date.Month = HoraServidor.Month And FechaDocumento.Date.Year = HoraServidor.Year Then
            MesActual = True
        End If

        If DateDiff(DateInterval.Day, FechaDocumento.Date, HoraServidor.Date) <= 5 Then
            MesActual = True
        End If

        ' Drafts are never treated as current, whatever their date.
        If EstadoDocumento = DrataLor.Estructuras.dcEstadoDocumento.mdvDocumentoBorrador Then
            MesActual = False
        End If

        ' Folio types other than these three skip validation and return True.
        Select Case TipoFolio
            Case DrataLor.Estructuras.dcTipoFolio.Convencional

                ' Conventional folios are checked by QueryRepository from
                ' Variables.FechaReforma2012 onward, and by BlobStore before that date.
                If FechaDocumento >= Variables.FechaReforma2012 Then

                    Using FSOB As New QueryRepository(Connection)

                        If Not FSOB.CheckStatus(IndiceDocumento, MesActual) Then
                            ' Failure handling is the same in every branch: the message box
                            ' appears only when the document is not linked, a notice goes to the
                            ' current user when the line has a process, and the result is False.
                            Dim DocumentoFolio As String = Variables.MostrarSistema("Mensaje--1", 20)
                            If DocumentoEnlace = False Then
                                MsgBox(DocumentoFolio, vbInformation, "Aviso")
                            End If
                            If LineaFlujoTrabajo.SinProceso = False Then
                                LineaFlujoTrabajo.GenerarAvisoUsuarioActual(DocumentoFolio)
                            End If
                            Return False

                        End If

                    End Using

                Else

                    Using FSC As New BlobStore(Connection)

                        If Not FSC.HasFlaggedRecord(IndiceDocumento, MesActual) Then
                            Dim DocumentoFolio As String = Variables.MostrarSistema("Mensaje--1", 20)
                            If DocumentoEnlace = False Then
                                MsgBox(DocumentoFolio, vbInformation, "Aviso")
                            End If
                            If LineaFlujoTrabajo.SinProceso = False Then
                                LineaFlujoTrabajo.GenerarAvisoUsuarioActual(DocumentoFolio)
                            End If
                            Return False

                        End If

                    End Using

                End If


            Case DrataLor.Estructuras.dcTipoFolio.Numerico
                Using FSC As New DocumentStamper(Connection)
                    Dim FormaModificar As Form = Nothing
                    ' The form is passed only for non-linked documents; linked ones pass Nothing,
                    ' so the stamper receives no form.
                    If DocumentoEnlace = False Then FormaModificar = Me

                    If FSC.TryStamp(IndiceDocumento, MesActual, Serie, EstadoDocumento, FormaModificar) = False Then
                        Dim DocumentoFolio As String = Variables.MostrarSistema("Mensaje--1", 20) & vbNewLine & FSC.MensajeError
                        If DocumentoEnlace = False Then
                            MsgBox(DocumentoFolio, vbInformation, "Aviso")
                        End If
                        If LineaFlujoTrabajo.SinProceso = False Then
                            LineaFlujoTrabajo.GenerarAvisoUsuarioActual(DocumentoFolio)
                        End If
                        Return False
                    Else
                        ' After a successful stamp, the folio is reloaded only when the folio
                        ' control itself shows a numeric or fiscal type.
                        If GetDocumentFolioControl().TipoFolio = DrataLor.Estructuras.dcTipoFolio.Numerico Or GetDocumentFolioControl().TipoFolio = DrataLor.Estructuras.dcTipoFolio.Fiscal Then
                            GetDocumentFolioControl().FolioSAT(Me.Indice)
                        End If
                    End If

                End Using
            Case DrataLor.Estructuras.dcTipoFolio.Fiscal
                Using FSC As New EmisorComprobante(Connection)
                    Dim FormaModificar As Form = Nothing
                    If DocumentoEnlace = False Then FormaModificar = Me
                    ' Fiscal issuing also receives the linked flag, and the failure text appends
                    ' the issuer's MensajeError.
                    If FSC.EmitirComprobante(IndiceDocumento, MesActual, Serie, EstadoDocumento, FormaModificar, DocumentoEnlace, False) = False Then
                        Dim DocumentoFolio As String = Variables.MostrarSistema("Mensaje--1", 20) & vbNewLine & FSC.MensajeError
                        If DocumentoEnlace = False Then
                            MsgBox(DocumentoFolio, vbInformation, "Aviso")
                        End If
                        If LineaFlujoTrabajo.SinProceso = False Then
                            LineaFlujoTrabajo.GenerarAvisoUsuarioActual(DocumentoFolio)
                        End If
                        Return False
                    Else
                        If GetDocumentFolioControl().TipoFolio = DrataLor.Estructuras.dcTipoFolio.Numerico Or GetDocumentFolioControl().TipoFolio = DrataLor.Estructuras.dcTipoFolio.Fiscal Then
                            GetDocumentFolioControl().FolioSAT(Me.Indice)
                        End If
                    End If

                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Looks up the entry's folio and state, selects a record index when not enabling, validates
    ''' the folio for states 2, 4 and 6, and queues the document for sending. If the entry is not
    ''' found it does nothing and returns True.
    ''' </summary>
    Private Function ValidateAndSaveDocument(ByVal Habilitar As Boolean, ByVal DocumentoId As Long) As Boolean
        Dim DatosLocalizacionObjeto As Long = 0
        Using DTDoc As DataTable = Connection.Consultar("SELECT Folio, Estado FROM nvMovimientoEntrada WHERE Indice = " & DocumentoId, True)


            If DTDoc.Rows.Count > 0 Then

                If Habilitar = False Then
                    ' A result of -1 from the record selection aborts with False before any
                    ' validation or sending.
                    DatosLocalizacionObjeto = DocumentOperations.SelectRecordIndex(AddressOf GeneralHabilitado, Empresa, Indice, GetDocumentFolioControl().IndiceFolio, Me)
                    If DatosLocalizacionObjeto = -1 Then
                        Return False
                    End If
                End If

                Select Case CByte(DTDoc.Rows(0).Item("Estado"))
                    Case 2, 4, 6
                        If Habilitar = False Then
                            ' Habilitar is False here, so ValidateDocumentFolio runs as a
                            ' non-cancellation and the month check applies.
                            If Me.ValidateDocumentFolio(DocumentoId, Habilitar) = False Then
                                Return False
                            End If
                        End If
                End Select


                Dim Forma As New DocumentSender
                ' Both send flags are the inverse of Habilitar; when enabling, the location index
                ' stays 0.
                Forma.QueueSend(DocumentoId, Me._objectType, Not Habilitar, Not Habilitar, DatosLocalizacionObjeto, LineaFlujoTrabajo)


                If Habilitar = False Then
                    ' This notice is shown after the send is queued, on every non-enabling call
                    ' that reaches this point.
                    Call MsgBox("No se puede modificar un documento que esta en un costo que no es directo en un proyecto", vbInformation, "Aviso")
                End If

            End If
        End Using
        Return True
    End Function


End Class
