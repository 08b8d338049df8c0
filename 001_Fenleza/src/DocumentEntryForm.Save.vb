' Saves the entry form's document inside one database transaction, either as a single record or
' split into several records. New invoices of subtype 0 or 11 are split by series. Orders are
' split by delivery address when their model chain has a previous purchase order, and warehouse
' transfers are split by physical warehouse; each non-empty group advances the workflow line, is
' written by SaveDocument, and has its index collected. After the commit, invoice and
' own-remission folios are checked, and a new record then gets its open-entry tracking moved,
' validation, print tasks and possibly a closed form. GuardarDocumento sets the previous workflow
' indices and then runs the same save.
Partial Friend NotInheritable Class DocumentEntryForm
   Inherits frmDatos

#Region " Declaraciones "



#End Region

#Region " Guardar Documento "


   ''' <summary>
   ''' Returns False before writing anything when the edit state or validation refuses the save;
   ''' after that point the shared fields Nuevo and Indice are rewritten for each split document, so
   ''' Indice ends holding the last one saved.
   ''' </summary>
   Protected Overrides Function Guardar() As Boolean

      ' A new record is only saved while the first tab's modify button is active.
      If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False

      Dim msgError As String = String.Empty
      ' Any nonzero validation result stops the save before a transaction is opened; msgError is
      ' not read here.
      If ValidateDocument(1, msgError) <> 0 Then Return False

      ' PendingCount is used as the id of a base document whose workflow row is looked up in
      ' en971movctos.
      If PendingCount > 0 Then

         Using tablaConsulta As DataTable = AppGlobals.Connection.Consultar("select i971_bandprocxt, i961_orden, i961_tipo_objeto from en971movctos where i971_idffactubase=" & PendingCount, True)
            Dim flFlujoConsulta As New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, PendingCount, DrataLor.Estructuras.dcTipoObjeto.Pedido, AppGlobals.Connection)
            ' The user is asked to confirm the cancellation only when the base document's workflow
            ' has a process and its order is not 1; declining unlocks the capture grid and
            ' abandons the save.
            If Not flFlujoConsulta.SinProceso And CByte(tablaConsulta.Rows(0).Item("i961_orden")) <> 1 Then
               'Desmarca el documento base, porque ya esta definida la factura
               If Not ConfirmCancellation(PendingCount, flFlujoConsulta, CType(tablaConsulta.Rows(0).Item("i961_tipo_objeto"), DrataLor.Estructuras.dcTipoObjeto), False) Then
                  GetCapturaControl().Bloqueado(True) = False
                  flFlujoConsulta.Dispose()
                  Return False
               End If
            End If
            flFlujoConsulta.Dispose()
         End Using

         ' Cleared so a later save does not ask again about the same base document.
         PendingCount = 0
      End If

      Espera_Guardar(True)

      ' Kept before any splitting, because Indice is reset to 0 per split document and
      ' MoveOpenEntry needs the index the form had before saving.
      Dim indiceRegistro As Long = Indice
      ' The folio number held for this customer is released for every type except price
      ' modifications.
      If _objectType <> DrataLor.Estructuras.dcTipoObjeto.ModificacionPrecios Then AppGlobals.ReleaseFolioNumber(Empresa, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().CodigoCliente)

      ' Only the split branches set this to 1, which makes the form close at the end.
      _closeRequested = 0

      Dim blnRTI As Boolean = False
      ' A transaction is opened only when none is running; blnRTI records that this call owns it,
      ' so only this call commits it.
      If Not AppGlobals.Connection.ProcesoTransaccion Then
         blnRTI = True
         AppGlobals.Connection.Ejecutar("BEGIN TRAN", False)
      End If

      ' Holds the index of each saved document for the folio checks and ValidateAndSaveDocument
      ' after the commit.
      Dim Documento() As Long = {}

      If Nuevo And _objectType = DrataLor.Estructuras.dcTipoObjeto.Factura And (_objectSubType = 0 Or _objectSubType = 11) Then

         Dim poObjetos As String
         Dim numSerie As String

         Dim oSeries As Collection = New Collection

         'Se debe quemar la serie por la que se ha facturado
         For Each lin As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
            ' Lines with series "<Automatico>" or empty take the folio control's series, so every
            ' line has a concrete series before grouping.
            With CType(lin.Objeto, DrataLor.Estructuras.celPartida)
               If .Serie = "<Automatico>" Or .Serie = "" Then .Serie = GetDocumentFolioControl().Serie
            End With
         Next

         For Each lin As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
            numSerie = CType(lin.Objeto, DrataLor.Estructuras.celPartida).Serie

            ' The collection is keyed by series, so duplicates collapse; lines with series A, B, A
            ' give two documents, A first and then B.
            If oSeries.Contains(numSerie) = False Then
               oSeries.Add(numSerie, numSerie, Nothing, Nothing)
            End If

         Next

         ' True only for the first group; SaveDocument receives it with its negation, so the first
         ' document gets (True, False) and each later one (False, True).
         Dim MultiplesPagos As Boolean = True
         'generar un documento por cada serie
         For Each poObjetos In oSeries

            Dim numForma As Integer = 0

            ' Nuevo True with Indice 0 makes SaveDocument insert a fresh record for this group.
            Nuevo = True
            Indice = 0

            ' numForma is tested after the totals for this series are summed; a series whose count
            ' stays 0 saves nothing.
            SumLinesBySerie(poObjetos, MultiplesPagos, numForma)

            If numForma > 0 Then

               'Marcar todo el flujo de trabajo para el Documento de mercancia
               LineaFlujoTrabajo.AvanzarDocumento( _
                  DrataLor.Estructuras.flFlujoTrabajo.Ventas, _
                  DrataLor.Estructuras.flFase.Facturacion, _
                  DrataLor.Estructuras.flEtapa.CapturaDocumentoModeloAnterior, _
                  _objectType)

               ' For credit payments (TipoFormaPago 2) other than credit type 3, the commission
               ' and interest lines are rebuilt on this series' totals.
               If (_objectSubType = 0 Or _objectSubType = 11) AndAlso GetPaymentTerms().TipoFormaPago = 2 AndAlso GetPaymentTerms().TipoCredito <> 3 Then

                  Dim LineaInicialCredito As objCaptura.Captura.capLinea = FindInterestCommissionLine()
                  If (LineaInicialCredito Is Nothing = False) Then
                     numForma -= 1
                  End If

                  Dim LineaSaldoAnteriorCartera As objCaptura.Captura.capLinea = FindSecondCommissionLine()
                  If (LineaSaldoAnteriorCartera Is Nothing = False) Then
                     numForma -= 1
                  End If

                  ' The old commission and interest lines are removed and the totals summed again,
                  ' so the new commission and interest are based on the remaining lines; the last
                  ' sum then includes the lines just added.
                  RemoveLine(LineaInicialCredito)
                  RemoveLine(LineaSaldoAnteriorCartera)

                  SumLinesBySerie(poObjetos, MultiplesPagos, 0)

                  If GetPaymentTerms().PorcentajeComision > 0 Then
                     AddCommissionLine(DocumentTotal, poObjetos)
                  End If

                  If GetPaymentTerms().ValorIntereses(DocumentTotal, InterestRate) > 0 Then
                     AddInterestLine(DocumentTotal, poObjetos)
                  End If

                  SumLinesBySerie(poObjetos, MultiplesPagos, 0)
               End If

               ' A failed save rolls back the whole transaction, including the groups already
               ' saved, and closes the form.
               If Not SaveDocument(1, poObjetos, 0, 0, MultiplesPagos, Not MultiplesPagos) Then

                  'si no se copian bien los datos, se debe eliminar el documento
                  AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                  Me.Close()
                  Return False
               End If

               ' Grows the array by one and stores the Indice that SaveDocument just set.
               ReDim Preserve Documento(Documento.Length)
               Documento(Documento.Length - 1) = Indice

            End If

            MultiplesPagos = False
         Next

         _closeRequested = 1
      Else

         Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Pedido

               ' Same commission and interest rebuild as for invoices, with an empty series so the
               ' whole document is summed.
               If (_objectSubType = 0 Or _objectSubType = 11) AndAlso GetPaymentTerms().TipoFormaPago = 2 AndAlso GetPaymentTerms().TipoCredito <> 3 Then

                  RemoveLine(FindInterestCommissionLine())
                  RemoveLine(FindSecondCommissionLine())

                  SumLinesBySerie("", False, 0)

                  If GetPaymentTerms().PorcentajeComision > 0 Then
                     AddCommissionLine(DocumentTotal, "")
                  End If

                  If GetPaymentTerms().ValorIntereses(DocumentTotal, InterestRate) > 0 Then
                     AddInterestLine(DocumentTotal, "")
                  End If

                  SumLinesBySerie("", False, 0)
               End If

               ' Obtener el listado de las Ordenes de Compra
               Dim oOrdenes As Collection = New Collection
               Dim numOrdenes As Long
               Dim bandValidar As Boolean = False

               ' Obtiene las ordenes de compra del pedido leido
               Dim fDocMdelo As New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
               ' The collection is seeded with the key "<Automatico>" and value -1 before the line
               ' addresses are added.
               If fDocMdelo.BuscarTipoDocumentoModeloAnterior(DrataLor.Estructuras.dcTipoObjeto.OrdenCompra, True) Then
                  oOrdenes.Add(-1L, "<Automatico>", Nothing, Nothing)
                  For Each lin As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
                     numOrdenes = CType(lin.Objeto, DrataLor.Estructuras.celPartida).IndiceDireccion
                     If numOrdenes > 0 Then
                        ' Any line whose address differs from the customer's address forces a
                        ' split even if only one address is found.
                        If numOrdenes <> GetCustomerCodeControl().IndiceDireccion Then bandValidar = True
                        If oOrdenes.Contains(CStr(numOrdenes)) = False Then
                           oOrdenes.Add(numOrdenes, CStr(numOrdenes), Nothing, Nothing)
                        End If
                     End If
                  Next
               End If

               Dim MultiplesPagos As Boolean = True
               Dim InsertoDocumento As Boolean = False
               ' Count > 2 means at least two distinct addresses besides the seed. Example: the
               ' seed plus address 5 only, with customer address 5, gives Count 2 and bandValidar
               ' False, so one save.
               If oOrdenes.Count > 2 Or bandValidar Then

                  'generar una factura por cada direccion
                  For Each poObjetos As Long In oOrdenes
                     Dim numForma As Integer = 0

                     Nuevo = True
                     Indice = 0

                     ' Sums the lines for address poObjetos with warehouse 0; the count comes back
                     ' in numForma.
                     SumLinesByLocation(0, poObjetos, numForma, MultiplesPagos)

                     If numForma > 0 Then

                        'Marcar todo el flujo de trabajo para el Documento de mercancia
                        LineaFlujoTrabajo.AvanzarDocumento( _
                           DrataLor.Estructuras.flFlujoTrabajo.Ventas, _
                           DrataLor.Estructuras.flFase.Facturacion, _
                           DrataLor.Estructuras.flEtapa.CapturaDocumentoModeloAnterior, _
                           _objectType)

                        InsertoDocumento = True

                        If Not SaveDocument(1, "", 0, poObjetos, MultiplesPagos, Not MultiplesPagos) Then

                           'si no se copian bien los datos, se debe eliminar el documento
                           AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                           Espera_Guardar(False)
                           Me.Close()
                           Return False
                        End If

                        ReDim Preserve Documento(Documento.Length)
                        Documento(Documento.Length - 1) = Indice

                     End If

                     MultiplesPagos = False
                  Next

               End If

               ' When no group was saved, the order is saved once as a whole.
               If Not InsertoDocumento Then

                  If Not SaveDocument(1, "", 0, 0, False, False) Then

                     'si no se copian bien los datos, se debe eliminar el documento
                     AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                     Espera_Guardar(False)
                     Return False

                  End If

               Else
                  _closeRequested = 1
               End If

            Case DrataLor.Estructuras.dcTipoObjeto.TraspasoEntreAlmacenes

               Dim codAlmacen As Long

               ' Builds a condition such as "(0 or i203_ccod_almacen=3 or i203_ccod_almacen=7)";
               ' the leading 0 lets each term start with "or".
               Dim Propiedad As String = "(0"

               For Each lin As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
                  codAlmacen = CType(lin.Objeto, DrataLor.Estructuras.celPartida).IndiceAlmacen
                  If codAlmacen > 0 Then Propiedad += " or i203_ccod_almacen=" & codAlmacen
               Next

               Propiedad += ")"

               Dim Almacenes As New Collection

               Using tablaAlmacenes As DataTable = AppGlobals.Connection.Consultar("select i203_idalmacen_fisico, i203_ccod_almacen from en203almacen where " & Propiedad, True)

                  Dim idAlmacen As Long = 0
                  ' First pass maps each warehouse code to its physical warehouse id; the first
                  ' row per code is kept.
                  For Each row As DataRow In tablaAlmacenes.Rows
                     idAlmacen = CLng(row.Item("i203_idalmacen_fisico"))
                     If Almacenes.Contains(CStr(row.Item("i203_ccod_almacen"))) = False Then
                        Almacenes.Add(idAlmacen, CStr(row.Item("i203_ccod_almacen")), Nothing, Nothing)
                     End If
                  Next

                  For Each lin As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
                     Dim partida As DrataLor.Estructuras.celPartida = CType(lin.Objeto, DrataLor.Estructuras.celPartida)
                     If partida.IndiceAlmacen > 0 Then
                        'busca los codigos en la colleccion
                        partida.IndiceAlmacenFisico = CLng(Almacenes(CStr(partida.IndiceAlmacen)))
                        If partida.IndiceDireccion = 0 Then partida.IndiceDireccion = GetCustomerCodeControl().IndiceDireccion
                     End If
                  Next

                  ' Rebuilt keyed by physical id, so two codes in the same physical warehouse
                  ' produce one document.
                  Almacenes = New Collection

                  For Each row As DataRow In tablaAlmacenes.Rows
                     idAlmacen = CLng(row.Item("i203_idalmacen_fisico"))
                     If Almacenes.Contains(CStr(idAlmacen)) = False Then
                        Almacenes.Add(idAlmacen, CStr(idAlmacen), Nothing, Nothing)
                     End If
                  Next

               End Using

               ' Obsequio1 plays the same first-document role as MultiplesPagos.
               Dim Obsequio1 As Boolean = True
               Dim bandRegistroManual As Boolean = False
               For Each poObjetos As Long In Almacenes

                  Dim numCentro As Integer = 0
                  Nuevo = True
                  Indice = 0

                  SumLinesByLocation(poObjetos, 0, numCentro, Obsequio1)

                  If numCentro > 0 Then

                     'Marcar todo el flujo de trabajo para el Documento de mercancia
                     LineaFlujoTrabajo.AvanzarDocumento( _
                        DrataLor.Estructuras.flFlujoTrabajo.Ventas, _
                        DrataLor.Estructuras.flFase.Facturacion, _
                        DrataLor.Estructuras.flEtapa.CapturaTraslado, _
                        _objectType)

                     bandRegistroManual = True

                     If Not SaveDocument(1, "", poObjetos, 0, Obsequio1, Not Obsequio1) Then
                        'si no se copian bien los datos, se debe eliminar el documento
                        AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                        Espera_Guardar(False)
                        Me.Close()
                        Return False
                     End If

                     ReDim Preserve Documento(Documento.Length)
                     Documento(Documento.Length - 1) = Indice

                  End If

                  Obsequio1 = False
               Next

               ' When no warehouse group was saved, the transfer is saved once as a whole.
               If bandRegistroManual = False Then
                  If Not SaveDocument(1, "", 0, 0, False, False) Then
                     'si no se copian bien los datos, se debe eliminar el documento
                     AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                     Espera_Guardar(False)
                     Return False
                  End If
               Else
                  _closeRequested = 1
               End If

         End Select

         ' Orders and transfers were saved above; every other type, including invoices not split
         ' by series, is saved once here.
         Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.TraspasoEntreAlmacenes, DrataLor.Estructuras.dcTipoObjeto.Pedido
            Case Else
               If Not SaveDocument(1, "", 0, 0, False, False) Then

                  'si no se copian bien los datos, se debe eliminar el documento
                  AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                  Espera_Guardar(False)
                  Return False

               End If
         End Select

         ' A new single save leaves only its own index in the array.
         If Nuevo Then
            ReDim Documento(0)
            Documento(0) = Indice
         End If
      End If

      ' When the previous model document is a cash-on-delivery receipt, its document rows are
      ' marked inactive inside the transaction.
      Dim flRegAnterior As New DrataLor.clsLineaFlujoTrabajo(Me.LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
      If flRegAnterior.TipoDocumentoModelo = DrataLor.Estructuras.dcTipoObjeto.ReciboContraentrega Then
         AppGlobals.Connection.Ejecutar("update en702documentomov set i702_cestadoreg = " & DrataLor.Estructuras.regLogico.Inactivo & " where i702_iddocumento = " & Me.LineaFlujoTrabajo.IndiceDocumentoModelo & StringDecoder.GetString(-943703518), False)
      End If

      ' Committed only when this call opened the transaction.
      If blnRTI Then AppGlobals.Connection.Ejecutar("COMMIT TRAN", False)

      Dim blnError As Boolean = False

      ' After the commit, each saved invoice or own remission whose header state is 2, 4 or 6 has
      ' its folio checked; the first failure stops the loop and later suppresses validation and
      ' printing.
      Select Case _objectType
         Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.RemisionPropia
            For Each doc As Long In Documento
               Using tablaEstado As DataTable = AppGlobals.Connection.Consultar("select i201_cestado from en201invfcabezas where i201_idfactura=" & doc, True)
                  If tablaEstado.Rows.Count > 0 Then
                     Select Case CByte(tablaEstado.Rows(0).Item("i201_cestado"))
                        Case 2, 4, 6
                           If Not ValidateDocumentFolio(doc, True) Then
                              blnError = True
                              Exit For
                           End If
                     End Select
                  End If
               End Using
            Next
      End Select

      ' Receives the last Indice, which after a split is the last document saved.
      Guardado(Indice, Nuevo)

      Espera_Guardar(False)

      ' The form is disabled while the location dialog is shown for own remissions and delivery
      ' notes.
      If _flagThree And _flagTwo Then
         Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.RemisionPropia _
               , DrataLor.Estructuras.dcTipoObjeto.NotaEntrega
               Me.GeneralHabilitado(False)
               DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, False)
               Me.GeneralHabilitado(True)
         End Select

      End If

      If Nuevo Then

         ' Nuevo is cleared before the remaining steps, so they treat the record as existing.
         Nuevo = False

         ' Moves the open-entry tracking from the index held before saving to the new one.
         AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, indiceRegistro)

         MostrarGuardar(False)

         ObtenerFichas().BotonModificando(1) = False

         Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Factura
               If Not blnError Then
                  ' Every split invoice is validated and saved; own remissions only use Indice and
                  ' skip quotations.
                  For Each doc As Long In Documento

                     ValidateAndSaveDocument(True, doc)

                  Next
               End If
            Case DrataLor.Estructuras.dcTipoObjeto.RemisionPropia
               If Not blnError Then
                  If ObjectSubType <> DrataLor.Estructuras.dcTipoObjeto.Cotizacion Then
                     ValidateAndSaveDocument(True, Indice)
                  End If
               End If
            Case DrataLor.Estructuras.dcTipoObjeto.ModificacionPrecios
            Case DrataLor.Estructuras.dcTipoObjeto.TraspasoEntreAlmacenes
               ' Transfers reset IsValidated and get a toolbar separator and a button wired to
               ' BarraBotonClick.
               IsValidated = False
               Dim cntBarraEstandar As ToolStrip = GetToolBar()
               AppGlobals.AddToolStripSeparator(cntBarraEstandar, "Tareas", "")
               SetToolBar(cntBarraEstandar)
               Dim nombreVentana As String = Nombre
               cntBarraEstandar = GetToolBar()
               AppGlobals.AddToolStripButton(nombreVentana, cntBarraEstandar, "Programa Traslados", 20, StringDecoder.GetString(-943499974), "", 0, AddressOf Me.BarraBotonClick, "", 1)
               SetToolBar(cntBarraEstandar)
         End Select

         ' Invoices and own remissions create a print task only when the client's print flag is 1
         ' and no folio check failed; every other type always does.
         Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Factura _
               , DrataLor.Estructuras.dcTipoObjeto.RemisionPropia
               If Not blnError Then
                  If _client.ImprimirDocumento = 1 Then
                     LineaFlujoTrabajo.CrearTareaImpresion()
                  End If
               End If
            Case Else
               LineaFlujoTrabajo.CrearTareaImpresion()
         End Select

         AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))

         If _objectType = DrataLor.Estructuras.dcTipoObjeto.TraspasoEntreAlmacenes Then

            ' With automatic dispatch, a transfer runs GuardarDocumento2 right after being saved.
            If LineaFlujoTrabajo.DespachoAutomatico Then
               GuardarDocumento2(True)
            End If
         End If

         If _closeRequested = 1 Then
            Me.Close()
         End If

      Else

         ' An existing record only resets the save controls and trackers.
         MostrarGuardar(False)
         ObtenerFichas().BotonModificando(1) = False

         AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))

      End If

      Return MyBase.Guardar()

   End Function

   ''' <summary>
   ''' Both previous indices get the same value before saving, so the cash-on-delivery check in
   ''' Guardar reads this workflow entry.
   ''' </summary>
   Public Overrides Function GuardarDocumento(ByVal IndiceFlujoTrabajoAnterior As Long) As Boolean
      LineaFlujoTrabajo.IndiceRegistroAnterior = IndiceFlujoTrabajoAnterior
      LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior = IndiceFlujoTrabajoAnterior
      Return Guardar()
   End Function

#End Region

End Class
