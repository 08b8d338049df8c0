' Cancels one business document of a given type from a dialog that collects a cancellation reason
' and, for some types, a concept. The caller runs Cargar with the company, document index, type
' and workflow line, shows the form, and reads Cancelado afterwards. Guardar does the work when
' the user confirms with the toolbar button or F7. It first validates the input and cancels fiscal
' receipts. Then, between two fixed Ejecutar statements on AppGlobals.Connection, it reverses
' stock and balances, creates offsetting payment or charge documents through the private helpers,
' marks the document cancelled and ends its workflow. _fechaCancelacion and ReasonBox.Text are
' shared state read by those helpers, so Guardar sets both before any helper that writes records
' runs.
Imports DrataLor

''' <summary>
''' Holds the state of one cancellation. Cargar fills the private fields, Guardar consumes them, and
''' Abierto and Cancelado are the only results the caller reads back.
''' </summary>
Public Class frm_flCancelarDocumento
    ''' <summary>
    ''' Company index passed to nearly every database helper, to the numbering of new offset
    ''' documents and to stock reservations.
    ''' </summary>
    Private _indiceEmpresa As Long
    ''' <summary>
    ''' Workflow line of the document being cancelled. Guardar copies its IndiceLineaFlujoTrabajo
    ''' into nested workflow objects and reads IndiceCliente when reserving stock and when
    ''' cancelling fiscal receipts. Some branches test it for Nothing before use, while the ticket,
    ''' work order and conclusion branches call it directly, so callers cancelling those types pass
    ''' a real line.
    ''' </summary>
    Private _lineaFlujo As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' Set by the first Cargar, so menu creation, concept setup and the reference lookup run once
    ''' per form instance; later Cargar calls only replace the simple fields.
    ''' </summary>
    Private _cargado As Boolean = False
    Private _indiceDocumento As Long
    Private _tipoDocumento As DrataLor.Estructuras.dcTipoObjeto
    Private _tipoReferencia As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Server time taken once per Guardar. Every record written during that cancellation uses this
    ''' value or its date part, including the rows made by GenerarPagoCancelacion and
    ''' GenerarCargoCancelacion, so all of them share one timestamp.
    ''' </summary>
    Private _fechaCancelacion As Date
    ''' <summary>
    ''' Replaced by a new control on every Guardar. Only the invoice and purchase branch initialises
    ''' it and sets its payment form index from the document row.
    ''' </summary>
    Private _formaPago As DrataLor.ocxFormaPago
    Private _datosEmpresa As DrataLor.Estructuras.celEmpresa
    ''' <summary>
    ''' When True, the document keeps its main status. Guardar asks for confirmation on payment
    ''' documents, writes 2 into a secondary column instead of marking the document cancelled, and
    ''' the generated offset documents get 2 instead of 1 in that same column.
    ''' </summary>
    Private _sinCancelarDocumento As Boolean = False
    ''' <summary>
    ''' When True, fiscal receipts are marked cancelled in the database without calling the stamping
    ''' object, and invoices ask the user to confirm before anything happens.
    ''' </summary>
    Private _cancelarLocal As Boolean = False
    ''' <summary>
    ''' Cleared in FormClosing, so a caller checking the form can tell it has closed, whether
    ''' through Escape, the toolbar or the window's close box.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Starts True and becomes False only after Guardar returns True from the toolbar or F7. The
    ''' caller treats False as a finished cancellation and True as the user backing out. Nested
    ''' instances that Guardar creates for related invoices never change it.
    ''' </summary>
    Public Cancelado As Boolean = True

    ''' <summary>
    ''' Stores the target document and options and must run before the form is shown or Guardar is
    ''' called, since CrearMenu branches on _tipoDocumento and CargarInformacionAdicional queries by
    ''' _indiceDocumento. Both optional flags default to False, which gives a full cancellation that
    ''' also calls the stamping object.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, _
        ByVal mIndiceDocumento As Long, _
        ByVal mTipoDocumento As Estructuras.dcTipoObjeto, _
        ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo, _
        Optional ByVal mSinCancelarDocumento As Boolean = False, _
        Optional ByVal mCancelarLocal As Boolean = False)
        _lineaFlujo = mLineaFlujoTrabajo
        _indiceDocumento = mIndiceDocumento
        _tipoDocumento = mTipoDocumento
        _indiceEmpresa = mEmpresa
        _sinCancelarDocumento = mSinCancelarDocumento
        _cancelarLocal = mCancelarLocal

        ' The first call also loads the window's language options, the company record into
        ' _datosEmpresa, the toolbar, the concept control and the reference type. A second Cargar
        ' for a different document type keeps the concept setup and reference type from the first
        ' call.
        If _cargado = False Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, _indiceEmpresa, False)
            CrearMenu()
            CargarInformacionAdicional()
            _cargado = True
        End If
    End Sub

    Private Sub CrearMenu()
        Dim sSeparador As String = String.Empty

        'Centro de Impresion.
        AppGlobals.AddToolStripSeparator(MenuToolStrip, StringTable.GetString(-943682002), String.Empty)

        ' The save button is created with one GetString value for both its text and its
        ' identifier. MenuItem_Click matches the clicked item's Name against that same value, so
        ' the two places must keep using the same string.
        AppGlobals.AddToolStripButton(sSeparador, MenuToolStrip, StringTable.GetString(-943681577), 6, StringTable.GetString(-943681577), String.Empty, 0, New EventHandler(AddressOf MenuItem_Click), String.Empty, 1)

        'Opciones.
        AppGlobals.AddToolStripSeparator(MenuToolStrip, StringTable.GetString(-943681989), String.Empty)

        ' The close button is identified by the literal "Cancelar", which MenuItem_Click matches
        ' exactly. Renaming one without the other leaves the button doing nothing.
        AppGlobals.AddToolStripButton(String.Empty, MenuToolStrip, "Cancelar", 7, "Cancelar", String.Empty, 0, New EventHandler(AddressOf MenuItem_Click), String.Empty, 1)

        ' Ampersands are stripped from the caption, so a title written with a mnemonic marker
        ' shows as plain text.
        Me.Text = Me.Text.Replace("&", String.Empty)

        'Iniciamos el objeto con conceptos de pagos.
        Select Case _tipoDocumento
            ' The concept control gets a different numeric argument set for each document family.
            ' Invoices and purchases must have a concept selected later in Guardar. Types not
            ' listed here hide the panel, but Guardar still passes
            ' ConceptControl.IndiceConceptoDocumento to stock and offset-document calls in several
            ' branches, whether or not the panel is visible.
            Case Estructuras.dcTipoObjeto.Factura
                ConceptControl.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, 209, 0, 2, 0)
            Case Estructuras.dcTipoObjeto.Compra
                ConceptControl.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, 307, 0, 2, 0)
            Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.AnticipoCliente
                ConceptControl.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, 208, 0, 2, 0)
            Case Estructuras.dcTipoObjeto.DocumentoAbonoProveedor, Estructuras.dcTipoObjeto.NotaCreditoProveedor, Estructuras.dcTipoObjeto.DevolucionProveedor
                ConceptControl.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, 306, 0, 2, 0)
            Case Estructuras.dcTipoObjeto.OrdenEmbarque
                ConceptControl.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, 401, 0, 1, 0)
            Case Else
                ConceptPanel.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' For the commercial types listed, reads one row for the document and keeps its reference
    ''' type. The numeric case 210 in Guardar uses that value to decide where the shipment and
    ''' output folios come from. Rows(0) is read without a count check, so the query is expected to
    ''' return a row. Other types leave _tipoReferencia at its default value.
    ''' </summary>
    Private Sub CargarInformacionAdicional()
        Select Case _tipoDocumento
            Case Estructuras.dcTipoObjeto.PresupuestoDocumento, Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Remision, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.Entrega, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.OrdenCompra
                Using oDatos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593640) & _indiceDocumento, True)
                    With oDatos.Rows(0)
                        _tipoReferencia = CType(.Item(StringTable.GetString(-943704769)), Estructuras.dcTipoObjeto)
                    End With
                End Using
        End Select
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_flCancelarDocumento"
        End Get
    End Property

    ''' <summary>
    ''' Reformats the reason on every change, as a text-box field capped at 1000 characters, so
    ''' Guardar receives text already trimmed to that length.
    ''' </summary>
    Private Sub ReasonBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ReasonBox.TextChanged
        AppGlobals.Functions.FormatoTexto(ReasonBox, Estructuras.tvTipoCampo.CuadroTexto, 1000, False)
    End Sub

    ''' <summary>
    ''' Routes toolbar clicks by item Name. The save path closes the form only when Guardar
    ''' succeeds, and it sets Cancelado to False first so the caller sees the outcome. A failed
    ''' Guardar leaves the form open, with any message already shown by Guardar or its helpers.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Objeto As ToolStripItem = CType(sender, ToolStripItem)

        Select Case Objeto.Name
            Case StringTable.GetString(-943681577)
                If Guardar() = False Then Exit Sub

                Me.Cancelado = False
                Me.Close()
            Case "Cancelar"
                Me.Close()
        End Select
    End Sub

    Private Sub frm_flCancelarDocumento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts mirror the toolbar: Escape closes without saving, and F7 runs the same
    ''' save-then-close sequence as the save button, including clearing Cancelado only on success.
    ''' </summary>
    Private Sub frm_flCancelarDocumento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            Case Keys.Escape
                Me.Close()
            Case Keys.F7
                If Not Guardar() Then Exit Sub

                Me.Cancelado = False
                Me.Close()
        End Select
    End Sub

#Region " Guardar "

    ''' <summary>
    ''' Runs the whole cancellation and returns True when it reaches the end. Every False return
    ''' comes before the opening bracket statement of the update phase. By the time of an abort,
    ''' though, fiscal receipts already cancelled, the advance statement and any nested
    ''' related-invoice cancellations already done stay done. Guardar is also called on hidden
    ''' instances of this form for related documents of an invoice.
    ''' </summary>
    Public Function Guardar() As Boolean
        Dim sEnuncioMensaje As String
        Dim bEjecutarFactura As Boolean
        Dim ManejoExistencia As Boolean
        Dim bCancelarDocumento As Boolean
        Dim bSurtidoParcial As Boolean

        ' FormatoValor returning Nothing means the reason failed field validation, and an empty
        ' reason is rejected next, so a reason is required. A reason made only of spaces passes
        ' both checks and is replaced by a default text further down.
        If AppGlobals.Functions.FormatoValor(ReasonBox, Estructuras.tvTipoCampo.Texto, 1000) Is Nothing Then Return False
        If ReasonBox.Text.Length = 0 Then Return False

        'Verificamos que haya seleccionado un concepto.
        Select Case _tipoDocumento
            ' Invoices and purchases require a concept. An index of 0 moves focus to the concept
            ' control and aborts before anything is changed.
            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Compra
                If ConceptControl.IndiceConceptoDocumento = 0 Then
                    ConceptControl.DarFoco(True)
                    Return False
                End If
        End Select

        'Validamos la existencia de los productos.
        Select Case _tipoDocumento
            ' Types that put stock back are checked with VerificarExistencias before any change.
            ' On failure, the product code it returns through sCodigo replaces a placeholder in
            ' the localized message.
            Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                Dim sCodigo As String = String.Empty
                If Not VerificarExistencias(sCodigo) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 1, String.Empty).Replace(StringTable.GetString(-943704606), sCodigo), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
        End Select

        ' Two confirmations default to No: cancelling a payment document with
        ' _sinCancelarDocumento set, and cancelling an invoice locally. Answering No aborts while
        ' nothing has been written yet.
        Select Case _tipoDocumento
            Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoProveedor
                If _sinCancelarDocumento Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return False
                End If
            Case Estructuras.dcTipoObjeto.Factura
                If _cancelarLocal Then
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return False
                End If
        End Select

        'Cancelamos primero los comprobantes fiscales.
        Select Case _tipoDocumento
            ' Fiscal receipts are cancelled before any data update, so a refusal from the stamping
            ' object stops the whole cancellation. The document's own receipt goes first, then the
            ' receipt of each row returned by the related-document query, and for advances one
            ' more statement runs afterwards. A failure partway through leaves receipts cancelled
            ' up to that point.
            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.AnticipoCliente
                If CancelarComprobanteFiscal(_indiceDocumento, _cancelarLocal) = False Then Return False

                Using oDatosDC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593615) & _indiceDocumento & StringTable.GetString(-943708889) & 218, True)
                    For Each oDataRow As DataRow In oDatosDC.Rows
                        If CancelarComprobanteFiscal(CLng(oDataRow.Item(StringTable.GetString(-943717056))), _cancelarLocal) = False Then Return False
                    Next
                End Using

                If _tipoDocumento = Estructuras.dcTipoObjeto.AnticipoCliente Then AppGlobals.Connection.Ejecutar(StringTable.GetString(-943593540) & _indiceDocumento, False)
            ' For customer payment documents only the receipts of the related rows are cancelled.
            ' The payment's own index is not passed to CancelarComprobanteFiscal here.
            Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente
                Using oDatosDC2 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593520) & _indiceDocumento, True)
                    For Each oDataRowDC As DataRow In oDatosDC2.Rows
                        If CancelarComprobanteFiscal(CLng(oDataRowDC.Item(StringTable.GetString(-943717056))), _cancelarLocal) = False Then Return False
                    Next
                End Using
        End Select

        If _tipoDocumento = Estructuras.dcTipoObjeto.OrdenEmbarque Then
            ' A shipment order is blocked when the related-document query over types 205 and 219
            ' with flag 1 returns any row. The user gets the localized message, and nothing else
            ' is changed.
            Using oDataTableDC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593944) & _indiceDocumento & StringTable.GetString(-943593898) & 205 & StringTable.GetString(-943717017) & 219 & StringTable.GetString(-943593862) & CByte(1) & StringTable.GetString(-943703518), True)
                If oDataTableDC.Rows.Count > 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
            End Using
        End If

        ' For invoices, each related row of type 210 is cancelled first by a hidden instance of
        ' this same form. The nested instance gets its own workflow line built from this line's
        ' index and inherits the reason with the default text removed. It then runs a full
        ' Guardar, including its own bracket, session reset and tracker disposal. Rows whose
        ' workflow reports SinProceso are skipped, and the first nested failure aborts the outer
        ' cancellation.
        If _tipoDocumento = Estructuras.dcTipoObjeto.Factura Then
            Using oDatosDC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593842) & _indiceDocumento & StringTable.GetString(-943593817) & 204 & StringTable.GetString(-943708889) & 210 & StringTable.GetString(-943593783) & CByte(1), True)
                If oDatosDC.Rows.Count > 0 Then
                    For Each oDataRowDC As DataRow In oDatosDC.Rows
                        Using Sitio As New frm_flCancelarDocumento
                            With Sitio
                                Dim FlujoRel As New clsLineaFlujoTrabajo(_lineaFlujo.IndiceLineaFlujoTrabajo, CLng(oDataRowDC.Item(StringTable.GetString(-943717056))), 210, AppGlobals.Connection)
                                If FlujoRel.SinProceso = False Then
                                    .Cargar(_indiceEmpresa, CLng(oDataRowDC.Item(StringTable.GetString(-943717056))), 210, FlujoRel, False, False)
                                    .ReasonBox.Text = ReasonBox.Text.Replace(StringTable.GetString(-943593766), String.Empty)
                                    If .Guardar() = False Then Return False
                                End If
                                FlujoRel.Dispose()
                            End With
                        End Using
                    Next
                End If
            End Using
        End If

        ConceptControl.BackColor = Color.Transparent

        ' One server timestamp is taken for the whole cancellation, so every row, payment and
        ' charge written below carries the same time.
        _fechaCancelacion = AppGlobals.Connection.HoraServidor()
        _formaPago = New DrataLor.ocxFormaPago

        ' Reached with empty-looking text only when the reason is whitespace, because empty text
        ' was rejected above. For example, a reason of three spaces becomes the default text. The
        ' nested invoice path removes this same default text from the reason it passes down.
        If ReasonBox.Text.Trim().Length = 0 Then ReasonBox.Text = StringTable.GetString(-943593766)
        ' Starts True and is cleared when any line keeps stock handling or is a quote line. It
        ' later decides whether the document's main status is set to cancelled.
        bEjecutarFactura = True
        ' Keeps the value SetFormBusy returns so that it can be handed back when the form is
        ' released after the closing bracket statement.
        sEnuncioMensaje = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        ' Opening statement of the bracket around all updates. Its matching closing statement runs
        ' after every branch, and no return lies between the two, so any call reaching here also
        ' reaches the close unless an exception escapes.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        ' Starts as a zero-length array. Each reversed non-quote line appends its index, and once
        ' the document is marked cancelled one statement runs per collected index. For example,
        ' two reversed lines grow it from length 0 to 1 to 2.
        Dim IDsImpuestosCancelar(-1) As Long

        ' Each type group below performs its own reversal. Types matched by no case here, such as
        ' ConclusionOrdenTrabajo and ConclusionTicketAtencion, change nothing in this block but
        ' still pass through the closing statement, the session reset and tracker disposal.
        Select Case _tipoDocumento
            Case Estructuras.dcTipoObjeto.PresupuestoDocumento, Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Remision, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.Entrega, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.OrdenCompra, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoProveedor, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.NotaCreditoProveedor, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.AnticipoCliente, Estructuras.dcTipoObjeto.DevolucionProveedor, Estructuras.dcTipoObjeto.DevolucionProductoIncluido, Estructuras.dcTipoObjeto.UtilidadCambiariaCliente, Estructuras.dcTipoObjeto.UtilidadCambiariaProveedor, Estructuras.dcTipoObjeto.PerdidaCambiariaCliente, Estructuras.dcTipoObjeto.PerdidaCambiariaProveedor
                ' Loads the document's lines as an editable table, whose second argument names it
                ' for the later Guardar call. Only lines whose flag is 1 are processed, and every
                ' field changed on these rows in the loop is written back in one save after the
                ' loop.
                Using oDatosLF As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593733) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    For Each Fila As DataRow In oDatosLF.Rows
                        If CByte(Fila.Item(StringTable.GetString(-943700917))) = 1 Then
                            ' Quote lines are not reversed against origin movements. They only
                            ' clear bEjecutarFactura and then have their flag and returned amount
                            ' reset below. The quote is still marked cancelled later, because the
                            ' final status check names Cotizacion explicitly.
                            If _tipoDocumento <> Estructuras.dcTipoObjeto.Cotizacion Then
                                ' Looks up this line's origin movement and gives back the line's
                                ' amount: the origin's amount grows by the line's quantity,
                                ' rounded to six decimals, and the origin's flag goes back to 1.
                                ' For example, an origin holding 4 and a line of 6 ends at 10. The
                                ' save runs even when no origin row is found.
                                Using oDatosMovs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943605751) & CStr(Fila.Item(StringTable.GetString(-943656568))), StringTable.GetString(-943605703), True, True)
                                    If oDatosMovs.Rows.Count > 0 Then
                                        With oDatosMovs.Rows(0)
                                            .Item(StringTable.GetString(-943715876)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943715876))) + CDec(Fila.Item(StringTable.GetString(-943717442))), 6)
                                            .Item(StringTable.GetString(-943700917)) = 1
                                        End With
                                    End If

                                    AppGlobals.Connection.Guardar(StringTable.GetString(-943605703), True)
                                End Using

                                ' Decides how fully the line is reversed. When the two amounts
                                ' compared here are equal, the line is fully cancelled and set to
                                ' state 3. Otherwise, a line in state 2 is fully cancelled only
                                ' when its cancelled-delivery value is null or not above 0. Any
                                ' other line, in any other state, keeps stock handling.
                                ManejoExistencia = False
                                bCancelarDocumento = False
                                If CDec(Fila.Item(StringTable.GetString(-943715876))) = CDec(Fila.Item(StringTable.GetString(-943717442))) Then
                                    bCancelarDocumento = True
                                    Fila.Item(StringTable.GetString(-943715301)) = 3
                                Else
                                    If CByte(Fila.Item(StringTable.GetString(-943715301))) = 2 Then
                                        ' The document lookup for a state-2 line returns at most
                                        ' the row read here. With no row, both flags stay False,
                                        ' so the line is neither fully cancelled nor given stock
                                        ' handling.
                                        Using oDatosDoc As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943595166) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943595063), True)
                                            If oDatosDoc.Rows.Count > 0 Then
                                                With oDatosDoc.Rows(0)
                                                    Dim SurtidoCancelado As Decimal = 0
                                                    If Not .IsNull(StringTable.GetString(-943595055)) Then SurtidoCancelado = CDec(.Item(StringTable.GetString(-943595055)))
                                                    If SurtidoCancelado > 0 Then
                                                        ManejoExistencia = True
                                                    Else
                                                        bCancelarDocumento = True
                                                        Fila.Item(StringTable.GetString(-943715301)) = 3
                                                    End If
                                                End With
                                            End If
                                        End Using
                                    Else
                                        ManejoExistencia = True
                                    End If
                                End If

                                ' Lines that keep stock handling stop the document from being
                                ' marked cancelled: bEjecutarFactura becomes False, and the line
                                ' is put back in state 2 after any order-specific adjustment.
                                If ManejoExistencia Then
                                    If _tipoDocumento = Estructuras.dcTipoObjeto.Pedido Then
                                        ' For orders, the auxiliary row loses the returned amount
                                        ' times the line's factor, and its second column becomes
                                        ' the line's quantity minus the returned amount, times the
                                        ' factor. Example: returned 4, quantity 10, factor 1 and
                                        ' an auxiliary value of 12 give 8 and 6. Either result at
                                        ' or below 0.1 is forced to 0.
                                        Using oDatosAUX As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943595025) & CLng(Fila.Item(StringTable.GetString(-943717056))), StringTable.GetString(-943648223), True, True)
                                            If oDatosAUX.Rows.Count > 0 Then
                                                With oDatosAUX.Rows(0)
                                                    .Item(StringTable.GetString(-943714845)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943714845))) - CDec(Fila.Item(StringTable.GetString(-943715876))) * CDec(Fila.Item(StringTable.GetString(-943714849))), 6)
                                                    .Item(StringTable.GetString(-943717442)) = Decimal.Round(CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))) - CDec(Fila.Item(StringTable.GetString(-943715876))) * CDec(Fila.Item(StringTable.GetString(-943714849))), 6)

                                                    If CDec(.Item(StringTable.GetString(-943714845))) <= 0.1D Then .Item(StringTable.GetString(-943714845)) = 0D
                                                    If CDec(.Item(StringTable.GetString(-943717442))) <= 0.1D Then .Item(StringTable.GetString(-943717442)) = 0D

                                                    ' When the first amount reaches zero, the row is
                                                    ' marked deleted before the save, and the
                                                    ' line counts as fully reversed.
                                                    If CDec(.Item(StringTable.GetString(-943714845))) = 0 Then
                                                        bCancelarDocumento = True
                                                        .Delete()
                                                    End If
                                                End With
                                            End If

                                            AppGlobals.Connection.Guardar(StringTable.GetString(-943648223), True)
                                        End Using
                                    End If

                                    bEjecutarFactura = False
                                    Fila.Item(StringTable.GetString(-943715301)) = 2
                                End If

                                ' For shipment orders with any of the three tracking flags at 1,
                                ' each destination series not found in the origin has its quantity
                                ' taken off its entry movement. A match needs equal serial, lot
                                ' and pedimento numbers. The new value is rounded to six decimals
                                ' and never goes below 0; for example, an entry of 5 and a series
                                ' of 7 give 0, not −2.
                                If _tipoDocumento = Estructuras.dcTipoObjeto.OrdenEmbarque AndAlso (CByte(Fila.Item(StringTable.GetString(-943704795))) = 1 Or CByte(Fila.Item(StringTable.GetString(-943704769))) = 1 Or CByte(Fila.Item(StringTable.GetString(-943715924))) = 1) Then
                                    Dim oColSeriesOrigen As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943656568))))
                                    Dim oColSeriesDestino As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    Dim bExisteMovimiento As Byte

                                    For Each Mov As Estructuras.celSerieLotePedimento In oColSeriesDestino
                                        bExisteMovimiento = 1
                                        For Each oMovO As Estructuras.celSerieLotePedimento In oColSeriesOrigen
                                            If Mov.NumeroSerie = oMovO.NumeroSerie And Mov.NumeroLote = oMovO.NumeroLote And Mov.NumeroPedimento = oMovO.NumeroPedimento Then
                                                bExisteMovimiento = 0
                                                Exit For
                                            End If
                                        Next
                                        If bExisteMovimiento = 1 Then
                                            ' The entry movement query is read at Rows(0) without
                                            ' a count check, so every unmatched destination series
                                            ' is expected to have an existing entry movement.
                                            Using oDatosMovimientos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943595477) & Mov.IndiceMovimientoEntrada, StringTable.GetString(-943595429), True, True)
                                                With oDatosMovimientos.Rows(0)
                                                    .Item(StringTable.GetString(-943716869)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943716869))) - Mov.Cantidad, 6)
                                                    If CDec(.Item(StringTable.GetString(-943716869))) < 0 Then .Item(StringTable.GetString(-943716869)) = 0D
                                                End With

                                                AppGlobals.Connection.Guardar(StringTable.GetString(-943595429), True)
                                            End Using
                                        End If
                                    Next
                                End If

                                ' Partial delivery holds when exactly one of the two counts from
                                ' the query is positive and the other is 0. For example, 3 and 0,
                                ' or 0 and 3, give True, while 3 and 2, or 0 and 0, give False.
                                ' The query prefix is chosen by comparing the type with the
                                ' numeric values 202 and 204.
                                bSurtidoParcial = False
                                If _tipoDocumento = Estructuras.dcTipoObjeto.Pedido Or _tipoDocumento = Estructuras.dcTipoObjeto.Factura Then
                                    Dim sCampos As String = String.Empty
                                    Select Case _tipoDocumento
                                        Case 202 : sCampos = StringTable.GetString(-943595421) & CLng(Fila.Item(StringTable.GetString(-943717056)))
                                        Case 204 : sCampos = StringTable.GetString(-943595356) & CLng(Fila.Item(StringTable.GetString(-943717056)))
                                    End Select

                                    Using oDatosSal As DataTable = AppGlobals.Connection.Consultar(sCampos, True)
                                        If oDatosSal.Rows.Count > 0 Then
                                            With oDatosSal.Rows(0)
                                                If CLng(.Item(StringTable.GetString(-943652484))) > 0 And CLng(.Item(StringTable.GetString(-943634451))) = 0 Then bSurtidoParcial = True
                                                If CLng(.Item(StringTable.GetString(-943652484))) = 0 And CLng(.Item(StringTable.GetString(-943634451))) > 0 Then bSurtidoParcial = True
                                            End With
                                        End If
                                    End Using

                                    ' When the line is partially delivered and tracked, each of
                                    ' its series is re-linked to an entry movement through
                                    ' LocalizarIndiceMovimientoEntrada. That entry's quantity then
                                    ' drops by the series quantity, rounded and floored at 0. The
                                    ' series collection is released after all entries are saved.
                                    If bSurtidoParcial AndAlso (CByte(Fila.Item(StringTable.GetString(-943704795))) = 1 Or CByte(Fila.Item(StringTable.GetString(-943704769))) = 1 Or CByte(Fila.Item(StringTable.GetString(-943715924))) = 1) Then
                                        Dim oSeries As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                        For Each oSerie As Estructuras.celSerieLotePedimento In oSeries
                                            oSerie.IndiceMovimientoEntrada = AppGlobals.Connection.LocalizarIndiceMovimientoEntrada(oSerie, CLng(Fila.Item(StringTable.GetString(-943716875))))
                                            Using oDatosMov As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943595477) & oSerie.IndiceMovimientoEntrada, StringTable.GetString(-943595429), True, True)
                                                If oDatosMov.Rows.Count > 0 Then
                                                    With oDatosMov.Rows(0)
                                                        .Item(StringTable.GetString(-943716869)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943716869))) - oSerie.Cantidad, 6)
                                                        If CDec(.Item(StringTable.GetString(-943716869))) < 0 Then .Item(StringTable.GetString(-943716869)) = 0D
                                                    End With
                                                End If
                                                AppGlobals.Connection.Guardar(StringTable.GetString(-943595429), True)
                                            End Using
                                        Next
                                        AppGlobals.Connection.DescargarSerieLotePedimento(oSeries)
                                    End If
                                End If

                                ' A line that is both fully cancelled and partially delivered runs
                                ' one extra statement keyed on the line index, with a different
                                ' statement text for orders and for invoices.
                                If bCancelarDocumento And bSurtidoParcial Then
                                    Select Case _tipoDocumento
                                        Case Estructuras.dcTipoObjeto.Pedido
                                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943595271) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943703518), False)
                                        Case Estructuras.dcTipoObjeto.Factura
                                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943594723) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943703518), False)
                                    End Select
                                End If

                                ' ReDim Preserve with the current length as the new upper bound
                                ' grows the array by one element, and the new last slot receives
                                ' this line's index.
                                ReDim Preserve IDsImpuestosCancelar(IDsImpuestosCancelar.Length)
                                IDsImpuestosCancelar(IDsImpuestosCancelar.Length - 1) = CLng(Fila.Item(StringTable.GetString(-943717056)))
                            Else
                                bEjecutarFactura = False
                            End If

                            ' Every flagged line, whether reversed or a quote, ends with its flag
                            ' and returned amount set to 0. A linked movement index above 0 also
                            ' receives an update with value 0. The row changes are saved with the
                            ' whole table after the loop, but the linked-movement update runs at
                            ' once.
                            Fila.Item(StringTable.GetString(-943700917)) = 0
                            Fila.Item(StringTable.GetString(-943715876)) = 0
                            If CLng(Fila.Item(StringTable.GetString(-943654200))) > 0 Then
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943605520) & CByte(0) & StringTable.GetString(-943703865) & CLng(Fila.Item(StringTable.GetString(-943654200))) & StringTable.GetString(-943703518), False)
                            End If
                        End If
                    Next

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' Type-specific follow-up, keyed on numeric type values. Only types that are also
                ' in the list of the enclosing case can reach these branches.
                Select Case _tipoDocumento
                    Case 201
                        ' Finds the record linked to this document and type. If that record has a
                        ' workflow that is not in state 3, 4 or 5, the workflow is cancelled with
                        ' the reason, and then the record is marked cancelled. The save runs even
                        ' when no linked row was found.
                        Using oDatosKRJ As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594703) & _indiceDocumento & StringTable.GetString(-943642018) & _tipoDocumento, StringTable.GetString(-943681577), True, True)
                            If oDatosKRJ.Rows.Count > 0 Then
                                With oDatosKRJ.Rows(0)
                                    Dim LFRPC As New DrataLor.clsLineaFlujoTrabajo(CLng(.Item(StringTable.GetString(-943700953))), _
                                                                    CLng(.Item(StringTable.GetString(-943717056))), _
                                                                    CType(.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), _
                                                                    AppGlobals.Connection)

                                    If LFRPC.SinProceso = False Then
                                        If LFRPC.Estado <> 4 And LFRPC.Estado <> 3 And LFRPC.Estado <> 5 Then
                                            'Se cancela el flujo de trabajo de este contra.
                                            LFRPC.CancelarFlujoTrabajo(ReasonBox.Text)
                                        End If
                                    End If
                                    LFRPC.Dispose()

                                    .Item(StringTable.GetString(-943716328)) = Estructuras.dcEstadoDocumento.Cancelada
                                End With
                            End If

                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        End Using
                    Case 202 'Envío
                        ' Reads the shipment's linked output folio. When it is above 0, that
                        ' output goes back to Pendiente unless its status is already 1, and a zero
                        ' folio skips the update. Rows(0) is read directly, so the shipment query
                        ' must return a row.
                        Using oDatosEnvio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594649) & _indiceDocumento, True)
                            If CLng(oDatosEnvio.Rows(0).Item(StringTable.GetString(-943594596))) > 0 Then
                                Using oDatosSAL As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594602) & CLng(oDatosEnvio.Rows(0).Item(StringTable.GetString(-943594596))), StringTable.GetString(-943681577), True, True)
                                    With oDatosSAL.Rows(0)
                                        If CByte(.Item(StringTable.GetString(-943703114))) <> 1 Then
                                            .Item(StringTable.GetString(-943703114)) = Estructuras.dcEstadoDocumento.Pendiente
                                        End If
                                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                                    End With
                                End Using
                            End If
                        End Using
                    Case 204
                        'Liberamos la requisición que se creó.
                        Using oDatosDC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594557) & _indiceDocumento, True)
                            ' Only related rows whose type column is 5 reduce the amount on the
                            ' matching requisition row; rows of any other type are left as they
                            ' are.
                            For Each Fila As DataRow In oDatosDC.Rows
                                Select Case CType(Fila.Item(StringTable.GetString(-943718184)), Estructuras.dcTipoObjeto)
                                    Case 5
                                        Using oDatosREQ As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594970) & CLng(Fila.Item(StringTable.GetString(-943656568))), StringTable.GetString(-943648223), True, True)
                                            If oDatosREQ.Rows.Count > 0 Then
                                                With oDatosREQ.Rows(0)
                                                    ' The result is rounded to six decimals.
                                                    ' For example, 10 − 2.5 gives 7.5. Results
                                                    ' at or below 0.1 become 0.
                                                    .Item(StringTable.GetString(-943714819)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943714819))) - CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), 6)
                                                    If CDec(.Item(StringTable.GetString(-943714819))) <= 0.1D Then .Item(StringTable.GetString(-943714819)) = 0D
                                                End With
                                            End If
                                            AppGlobals.Connection.Guardar(StringTable.GetString(-943648223), True)
                                        End Using
                                End Select
                            Next
                        End Using
                    Case 301 'Cotización
                        ' For each line of the quote, every original movement it consumed loses
                        ' the line's quantity times its factor, never going below 0. The line's
                        ' index is also removed from the movement's delimited list of documents,
                        ' and all changes are saved per line.
                        Using oDatosCOT As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594888) & _indiceDocumento, True)
                            For Each Fila As DataRow In oDatosCOT.Rows
                                Using oDatosMOV As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943594831) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943594765), StringTable.GetString(-943595429), False, True)
                                    If oDatosMOV.Rows.Count > 0 Then
                                        For Each MovimientoOriginal As DataRow In oDatosMOV.Rows
                                            Dim MontoCancelado As Decimal = CDec(MovimientoOriginal.Item(StringTable.GetString(-943716328))) - CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849)))
                                            If MontoCancelado < 0 Then MontoCancelado = 0
                                            MovimientoOriginal.Item(StringTable.GetString(-943716328)) = Decimal.Round(MontoCancelado, 6)

                                            ' The list is split on a fixed delimiter. Each entry
                                            ' has two marker strings removed and is compared as a
                                            ' number with the line index. Empty entries and
                                            ' entries equal to the index are dropped, and the rest
                                            ' are rejoined in their original order. An entry that
                                            ' is not numeric after stripping makes CLng throw.
                                            Dim Documentos() As String = Split(CStr(MovimientoOriginal.Item(StringTable.GetString(-943700953))), StringTable.GetString(-943715399))
                                            Dim DocumentosNuevos(-1) As String
                                            ReDim DocumentosNuevos(0)
                                            For Each Documento As String In Documentos
                                                If Documento.Length > 0 AndAlso CLng(Documento.Replace(StringTable.GetString(-943592179), String.Empty).Replace(StringTable.GetString(-943689454), String.Empty)) <> CLng(Fila.Item(StringTable.GetString(-943717056))) Then
                                                    ReDim Preserve DocumentosNuevos(DocumentosNuevos.Length)
                                                    DocumentosNuevos(DocumentosNuevos.Length - 1) = Documento
                                                End If
                                            Next
                                            MovimientoOriginal.Item(StringTable.GetString(-943700953)) = Join(DocumentosNuevos, StringTable.GetString(-943715399))
                                        Next
                                    End If
                                    AppGlobals.Connection.Guardar(StringTable.GetString(-943595429), True)
                                End Using
                            Next
                        End Using
                    Case 210 'Facturas rápidas.
                        ' For each line with flag 1 and type 5, stock is removed with
                        ' QuitarExistencia, using the company's negative-stock setting, and then
                        ' added back with AgregarExistencia under the same concept. SeriesOrigen
                        ' is shared by both calls. Identifiers are loaded, and tracking flags are
                        ' applied with ColocarManejo, between the two calls.
                        Using oDatosFR As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592187) & _indiceDocumento, True)
                            For Each Fila As DataRow In oDatosFR.Rows
                                If CByte(Fila.Item(StringTable.GetString(-943694227))) = 1 Then
                                    If CType(Fila.Item(StringTable.GetString(-943718184)), Estructuras.dcTipoObjeto) = 5 Then
                                        Dim Manejo As Byte = CByte(Fila.Item(StringTable.GetString(-943665947)))
                                        Dim SeriesOrigen As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                        Dim Identificadores As New Collection

                                        Using oDatosProducto As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592061) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943591999), True)
                                            If oDatosProducto.Rows.Count > 0 Then
                                                With oDatosProducto.Rows(0)
                                                    AppGlobals.Connection.QuitarExistencia(_indiceDocumento, ConceptControl.IndiceConceptoDocumento, CLng(Fila.Item(StringTable.GetString(-943716875))), CLng(.Item(StringTable.GetString(-943662848))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CLng(Fila.Item(StringTable.GetString(-943717056))), AppGlobals.Variables.MostrarMetodoCosteoProducto(AppGlobals.Connection, CLng(Fila.Item(StringTable.GetString(-943716875)))), CDec(Fila.Item(StringTable.GetString(-943677366))), _datosEmpresa.ManejoExistenciaNegativa, _fechaCancelacion, _tipoDocumento, SeriesOrigen, Identificadores, Nothing, _indiceEmpresa, True, False, 0, False, CLng(Fila.Item(StringTable.GetString(-943717056))), False, CDec(Fila.Item(StringTable.GetString(-943677366))), False)
                                                End With
                                            End If
                                        End Using

                                        AppGlobals.Connection.CargarIdentificadores(Identificadores, CLng(Fila.Item(StringTable.GetString(-943717056))))
                                        For Each Serie As Estructuras.celSerieLotePedimento In SeriesOrigen
                                            Serie.ColocarManejo(CByte(Fila.Item(StringTable.GetString(-943704795))), CByte(Fila.Item(StringTable.GetString(-943715924))), CByte(Fila.Item(StringTable.GetString(-943704769))))
                                        Next
                                        AppGlobals.Connection.AgregarExistencia(_indiceDocumento, ConceptControl.IndiceConceptoDocumento, CLng(Fila.Item(StringTable.GetString(-943716875))), CLng(Fila.Item(StringTable.GetString(-943714588))), CDec(Fila.Item(StringTable.GetString(-943677366))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CLng(Fila.Item(StringTable.GetString(-943717056))), _fechaCancelacion, _tipoDocumento, SeriesOrigen, Manejo, Identificadores, _indiceEmpresa, False, False, True)

                                        Dim FolioEnvio As Long = 0
                                        Dim MovimientoEnvio As Long = 0
                                        Dim FolioSalida As Long = 0
                                        Dim MovimientoSalida As Long = 0
                                        ' Where the shipment and output movements come from
                                        ' depends on the reference type read in
                                        ' CargarInformacionAdicional. With an invoice reference,
                                        ' the line supplies the output and the referenced row
                                        ' supplies the shipment. Otherwise the line supplies the
                                        ' shipment, and the output folio and movement stay 0.
                                        If _tipoReferencia = Estructuras.dcTipoObjeto.Factura Then
                                            MovimientoSalida = CLng(Fila.Item(StringTable.GetString(-943654200)))
                                            FolioSalida = CLng(Fila.Item(StringTable.GetString(-943656568)))
                                            Using oDatosRef As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591982) & CLng(Fila.Item(StringTable.GetString(-943656568))), True)
                                                With oDatosRef.Rows(0)
                                                    MovimientoEnvio = CLng(.Item(StringTable.GetString(-943654200)))
                                                    FolioEnvio = CLng(.Item(StringTable.GetString(-943656568)))
                                                End With
                                            End Using
                                        Else
                                            MovimientoEnvio = CLng(Fila.Item(StringTable.GetString(-943654200)))
                                            FolioEnvio = CLng(Fila.Item(StringTable.GetString(-943656568)))
                                        End If

                                        ' Shipment series whose entry movement equals an origin
                                        ' series' previous entry are pointed at the origin's new
                                        ' entry, stopping at the first match for each origin
                                        ' series. Each repointing is stored with its own
                                        ' statement, and then the shipment quantity is reserved
                                        ' again under type 202 for the workflow's client.
                                        Using oDatosEnvio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592446) & FolioEnvio, True)
                                            If oDatosEnvio.Rows.Count > 0 Then
                                                With oDatosEnvio.Rows(0)
                                                    Dim SeriesEnvio As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(.Item(StringTable.GetString(-943717056))))
                                                    For Each SerieOrigen As Estructuras.celSerieLotePedimento In SeriesOrigen
                                                        For Each SerieEnvio As Estructuras.celSerieLotePedimento In SeriesEnvio
                                                            If SerieOrigen.IndiceMovimientoEntradaAnterior = SerieEnvio.IndiceMovimientoEntrada Then
                                                                SerieEnvio.IndiceMovimientoEntrada = SerieOrigen.IndiceMovimientoEntrada
                                                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943592381) & SerieEnvio.IndiceMovimientoEntrada & StringTable.GetString(-943703865) & SerieEnvio.Indice & StringTable.GetString(-943703518), False)
                                                                Exit For
                                                            End If
                                                        Next
                                                    Next
                                                    AppGlobals.Connection.ApartarExistencia(202, _indiceEmpresa, CLng(.Item(StringTable.GetString(-943714588))), MovimientoEnvio, CLng(.Item(StringTable.GetString(-943716875))), _lineaFlujo.IndiceCliente, CLng(.Item(StringTable.GetString(-943717056))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), SeriesEnvio, _fechaCancelacion, 0, 0D, 0D, Nothing, 0, 0D, Date.MinValue, 0)
                                                    AppGlobals.Connection.DescargarSerieLotePedimento(SeriesEnvio)
                                                End With
                                            End If
                                        End Using

                                        ' The output side repeats the repointing and reserves
                                        ' under type 204, using the output row's own quantity
                                        ' times factor. The argument after the timestamp is -1
                                        ' when there is no shipment folio and 0 otherwise; for
                                        ' example, FolioEnvio 0 passes -1.
                                        Using oDatosSalida As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592338) & FolioSalida, True)
                                            If oDatosSalida.Rows.Count > 0 Then
                                                With oDatosSalida.Rows(0)
                                                    Dim SeriesSalida As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(.Item(StringTable.GetString(-943717056))))
                                                    For Each SerieOrigen As Estructuras.celSerieLotePedimento In SeriesOrigen
                                                        For Each SerieSalida As Estructuras.celSerieLotePedimento In SeriesSalida
                                                            If SerieOrigen.IndiceMovimientoEntradaAnterior = SerieSalida.IndiceMovimientoEntrada Then
                                                                SerieSalida.IndiceMovimientoEntrada = SerieOrigen.IndiceMovimientoEntrada
                                                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943592381) & SerieSalida.IndiceMovimientoEntrada & StringTable.GetString(-943703865) & SerieSalida.Indice & StringTable.GetString(-943703518), False)
                                                                Exit For
                                                            End If
                                                        Next
                                                    Next
                                                    AppGlobals.Connection.ApartarExistencia(204, _indiceEmpresa, CLng(.Item(StringTable.GetString(-943714588))), MovimientoSalida, CLng(.Item(StringTable.GetString(-943716875))), _lineaFlujo.IndiceCliente, CLng(.Item(StringTable.GetString(-943717056))), CDec(.Item(StringTable.GetString(-943717442))) * CDec(.Item(StringTable.GetString(-943714849))), CDec(.Item(StringTable.GetString(-943717442))) * CDec(.Item(StringTable.GetString(-943714849))), SeriesSalida, _fechaCancelacion, CLng(IIf(FolioEnvio = 0, -1, 0)), CDec(.Item(StringTable.GetString(-943717442))) * CDec(.Item(StringTable.GetString(-943714849))), 0D, Nothing, 0, 0D, Date.MinValue, 0)
                                                    AppGlobals.Connection.DescargarSerieLotePedimento(SeriesSalida)
                                                End With
                                            End If
                                        End Using

                                        AppGlobals.Connection.DescargarSerieLotePedimento(SeriesOrigen)
                                    End If
                                End If
                                ' Runs for every line returned by the query, whatever its flag or
                                ' type, using the line's linked movement index.
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943592280) & CLng(Fila.Item(StringTable.GetString(-943654200))) & StringTable.GetString(-943703518), False)
                            Next
                        End Using
                    Case 205, 219
                        ' Each stock line of type 5 is taken out of inventory again with the
                        ' costing method stored on the line. It passes 0 as the negative-stock
                        ' argument, whereas the 210 branch passes the company setting. Series are
                        ' released after each call.
                        Using oDatosMovimientos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592254) & _indiceDocumento, True)
                            For Each Fila As DataRow In oDatosMovimientos.Rows
                                If CInt(Fila.Item(StringTable.GetString(-943718184))) = 5 Then
                                    Dim Manejo As Byte = CByte(Fila.Item(StringTable.GetString(-943665947)))
                                    Dim Series As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    Dim Identificadores As New Collection
                                    AppGlobals.Connection.CargarIdentificadores(Identificadores, CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    For Each Serie As Estructuras.celSerieLotePedimento In Series
                                        Serie.ColocarManejo(CByte(Fila.Item(StringTable.GetString(-943704795))), CByte(Fila.Item(StringTable.GetString(-943715924))), CByte(Fila.Item(StringTable.GetString(-943704769))))
                                    Next
                                    AppGlobals.Connection.QuitarExistencia(_indiceDocumento, ConceptControl.IndiceConceptoDocumento, CLng(Fila.Item(StringTable.GetString(-943716875))), CLng(Fila.Item(StringTable.GetString(-943714588))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CLng(Fila.Item(StringTable.GetString(-943717056))), CType(CByte(Fila.Item(StringTable.GetString(-943591520))), Estructuras.prMetodoCosteo), CDec(Fila.Item(StringTable.GetString(-943677366))), 0, _fechaCancelacion, _tipoDocumento, Series, Identificadores, Nothing, _indiceEmpresa, True, False, 0, False, CLng(Fila.Item(StringTable.GetString(-943717056))), False, CDec(Fila.Item(StringTable.GetString(-943677366))), False)
                                    AppGlobals.Connection.DescargarSerieLotePedimento(Series)
                                End If
                            Next
                        End Using
                    Case 303 'Traspaso
                        ' Same removal as the branch above, but with the final argument True. The
                        ' line index is then removed from the delimited document column of each
                        ' related record, using the same strip-and-compare rule as the quote
                        ' branch, and a null column after the Join is set to an empty string.
                        Using oDatosMovimientos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592254) & _indiceDocumento, True)
                            For Each Fila As DataRow In oDatosMovimientos.Rows
                                If CInt(Fila.Item(StringTable.GetString(-943718184))) = 5 Then
                                    Dim Manejo As Byte = CByte(Fila.Item(StringTable.GetString(-943665947)))
                                    Dim Series As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    Dim Identificadores As New Collection
                                    AppGlobals.Connection.CargarIdentificadores(Identificadores, CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    For Each Serie As Estructuras.celSerieLotePedimento In Series
                                        Serie.ColocarManejo(CByte(Fila.Item(StringTable.GetString(-943704795))), CByte(Fila.Item(StringTable.GetString(-943715924))), CByte(Fila.Item(StringTable.GetString(-943704769))))
                                    Next
                                    AppGlobals.Connection.QuitarExistencia(_indiceDocumento, ConceptControl.IndiceConceptoDocumento, CLng(Fila.Item(StringTable.GetString(-943716875))), CLng(Fila.Item(StringTable.GetString(-943714588))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CLng(Fila.Item(StringTable.GetString(-943717056))), CType(CByte(Fila.Item(StringTable.GetString(-943591520))), Estructuras.prMetodoCosteo), CDec(Fila.Item(StringTable.GetString(-943677366))), 0, _fechaCancelacion, _tipoDocumento, Series, Identificadores, Nothing, _indiceEmpresa, True, False, 0, False, CLng(Fila.Item(StringTable.GetString(-943717056))), False, CDec(Fila.Item(StringTable.GetString(-943677366))), True)
                                    AppGlobals.Connection.DescargarSerieLotePedimento(Series)

                                    Using oDatosRel As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591499) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943591924), StringTable.GetString(-943591930), False, True)
                                        For Each Registro As DataRow In oDatosRel.Rows
                                            Dim Documentos() As String = Split(CStr(Registro.Item(StringTable.GetString(-943687676))), StringTable.GetString(-943715399))
                                            Dim DocumentosNuevos(-1) As String
                                            For Each Documento As String In Documentos
                                                If Documento.Length > 0 AndAlso CLng(Documento.Replace(StringTable.GetString(-943687650), String.Empty).Replace(StringTable.GetString(-943689454), String.Empty)) <> CLng(Fila.Item(StringTable.GetString(-943717056))) Then
                                                    ReDim Preserve DocumentosNuevos(DocumentosNuevos.Length)
                                                    DocumentosNuevos(DocumentosNuevos.Length - 1) = Documento
                                                End If
                                            Next
                                            Registro.Item(StringTable.GetString(-943687676)) = Join(DocumentosNuevos, StringTable.GetString(-943715399))
                                            If Registro.IsNull(StringTable.GetString(-943687676)) Then Registro.Item(StringTable.GetString(-943687676)) = String.Empty
                                        Next
                                        AppGlobals.Connection.Guardar(StringTable.GetString(-943591930), True)
                                    End Using
                                End If
                            Next
                        End Using
                    Case 304
                        ' Stock lines of type 5 are added back with AgregarExistencia rather than
                        ' removed, with their tracking flags applied to the series first and the
                        ' series released afterwards.
                        Using oDatosMovimientos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592187) & _indiceDocumento, True)
                            For Each Fila As DataRow In oDatosMovimientos.Rows
                                If CInt(Fila.Item(StringTable.GetString(-943718184))) = 5 Then
                                    Dim Manejo As Byte = CByte(Fila.Item(StringTable.GetString(-943665947)))
                                    Dim Series As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    Dim Identificadores As New Collection
                                    AppGlobals.Connection.CargarIdentificadores(Identificadores, CLng(Fila.Item(StringTable.GetString(-943717056))))
                                    For Each Serie As Estructuras.celSerieLotePedimento In Series
                                        Serie.ColocarManejo(CByte(Fila.Item(StringTable.GetString(-943704795))), CByte(Fila.Item(StringTable.GetString(-943715924))), CByte(Fila.Item(StringTable.GetString(-943704769))))
                                    Next
                                    AppGlobals.Connection.AgregarExistencia(_indiceDocumento, ConceptControl.IndiceConceptoDocumento, CLng(Fila.Item(StringTable.GetString(-943716875))), CLng(Fila.Item(StringTable.GetString(-943714588))), CDec(Fila.Item(StringTable.GetString(-943677366))), CDec(Fila.Item(StringTable.GetString(-943717442))) * CDec(Fila.Item(StringTable.GetString(-943714849))), CLng(Fila.Item(StringTable.GetString(-943717056))), _fechaCancelacion, _tipoDocumento, Series, Manejo, Identificadores, _indiceEmpresa, False, False, False)
                                    AppGlobals.Connection.DescargarSerieLotePedimento(Series)
                                End If
                            Next
                        End Using
                End Select

                ' Invoices and purchases have their payments unwound. The cancellation mode comes
                ' from the document row, with 0 treated as 2, and the payment form control is set
                ' up from the same row.
                Select Case _tipoDocumento
                    Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Compra
                        Dim IndiceLinea As Long = 0
                        Dim TipoCancelacion As Byte = 2
                        Using oDatosDoc As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591891) & _indiceDocumento, True)
                            With oDatosDoc.Rows(0)
                                _formaPago.Iniciar(AppGlobals.Connection, My.Application.Info, _indiceEmpresa, CType(.Item(StringTable.GetString(-943716869)), Estructuras.dcTipoObjeto), LicenseManager.CurrentUser.IndicesGrupoTrabajo)
                                _formaPago.IndiceFormaPago = CLng(.Item(StringTable.GetString(-943685348)))
                                IndiceLinea = CLng(.Item(StringTable.GetString(-943717844)))
                                TipoCancelacion = CByte(.Item(StringTable.GetString(-943714639)))
                                If TipoCancelacion = 0 Then TipoCancelacion = 2
                            End With
                        End Using

                        ' IIf picks customer types for an invoice and supplier types for a
                        ' purchase. TipoPago is the payment type to generate, and TipoContraPago
                        ' is the charge type it offsets.
                        Dim TipoPago As Estructuras.dcTipoObjeto = CType(IIf(_tipoDocumento = Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoProveedor), Estructuras.dcTipoObjeto)
                        Dim TipoContraPago As Estructuras.dcTipoObjeto = CType(IIf(_tipoDocumento = Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DocumentoCargoCliente, Estructuras.dcTipoObjeto.DocumentoCargoProveedor), Estructuras.dcTipoObjeto)

                        ' With mode 1, the payments applied to the document itself are reversed,
                        ' and a single cancellation payment is generated for the document. Any
                        ' other mode walks the related charge documents instead. It reverses each
                        ' one's payments, generates one cancellation payment per document, and
                        ' gives each the same cancelled status, timestamp and flags that the main
                        ' document receives later.
                        If TipoCancelacion = 1 Then
                            Using oDatosPagos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591853) & _indiceDocumento & StringTable.GetString(-943708889) & _tipoDocumento & StringTable.GetString(-943591788) & _indiceEmpresa & StringTable.GetString(-943591770), True)
                                For Each Pago As DataRow In oDatosPagos.Rows
                                    AplicarPagoMovimiento(TipoPago, CDec(Pago.Item(StringTable.GetString(-943715989))), CLng(Pago.Item(StringTable.GetString(-943717296))), TipoContraPago, _indiceDocumento, _tipoDocumento)
                                Next
                            End Using

                            Using oDatosDocumento As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943659660) & _indiceDocumento, True)
                                ' Passing the mode as Capturando means that, with mode 1,
                                ' GenerarPagoCancelacion leaves the origin's workflow alone.
                                GenerarPagoCancelacion(TipoPago, oDatosDocumento.Rows(0), TipoCancelacion)
                            End Using
                        Else
                            Using oDatosRel As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591733) & _indiceDocumento & StringTable.GetString(-943708889) & TipoContraPago, StringTable.GetString(-943681577), True, True)
                                For Each Relacionado As DataRow In oDatosRel.Rows
                                    Using oDatosPagos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943591853) & CLng(Relacionado.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943708889) & TipoContraPago & StringTable.GetString(-943591788) & _indiceEmpresa & StringTable.GetString(-943591770), True)
                                        For Each Pago As DataRow In oDatosPagos.Rows
                                            AplicarPagoMovimiento(TipoPago, CDec(Pago.Item(StringTable.GetString(-943715989))), CLng(Pago.Item(StringTable.GetString(-943717296))), TipoContraPago, CLng(Relacionado.Item(StringTable.GetString(-943717056))), TipoContraPago)
                                        Next
                                    End Using

                                    GenerarPagoCancelacion(TipoPago, Relacionado, TipoCancelacion)
                                    Relacionado.Item(StringTable.GetString(-943591689)) = _fechaCancelacion
                                    Relacionado.Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Cancelada
                                    Relacionado.Item(StringTable.GetString(-943677323)) = Estructuras.dcEstadoSurtido.Cancelado
                                    Relacionado.Item(StringTable.GetString(-943703114)) = 0D
                                    Relacionado.Item(StringTable.GetString(-943700917)) = 1
                                    Relacionado.Item(StringTable.GetString(-943676874)) = 1
                                Next
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            End Using
                        End If

                        ' Related detail rows of type 218 are marked Cancelada and stamped with
                        ' the shared cancellation time, then saved together.
                        Using oDatosDet As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593215) & _indiceDocumento & StringTable.GetString(-943708889) & 218, StringTable.GetString(-943681577), True, True)
                            For Each Detalle As DataRow In oDatosDet.Rows
                                Detalle.Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Cancelada
                                Detalle.Item(StringTable.GetString(-943591689)) = _fechaCancelacion
                            Next
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        End Using
                    ' For the UtilidadCambiaria types, each related row receives a payment against
                    ' this document for its amount, dated with the cancellation time on both date
                    ' arguments.
                    Case Estructuras.dcTipoObjeto.UtilidadCambiariaCliente, Estructuras.dcTipoObjeto.UtilidadCambiariaProveedor
                        Using oDatosPagos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593146) & _indiceDocumento & StringTable.GetString(-943593067) & _tipoDocumento & StringTable.GetString(-943591788) & _indiceEmpresa & StringTable.GetString(-943593049), True)
                            For Each Pago As DataRow In oDatosPagos.Rows
                                AppGlobals.Connection.AgregarPago(_indiceDocumento, CLng(Pago.Item(StringTable.GetString(-943700982))), CType(Pago.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), CDec(Pago.Item(StringTable.GetString(-943715989))), _fechaCancelacion, _tipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
                            Next
                        End Using
                    ' For the PerdidaCambiaria types, each related row receives a charge instead,
                    ' mirroring the branch above.
                    Case Estructuras.dcTipoObjeto.PerdidaCambiariaCliente, Estructuras.dcTipoObjeto.PerdidaCambiariaProveedor
                        Using oDatosCargos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593146) & _indiceDocumento & StringTable.GetString(-943593067) & _tipoDocumento & StringTable.GetString(-943591788) & _indiceEmpresa & StringTable.GetString(-943591770), True)
                            For Each Cargo As DataRow In oDatosCargos.Rows
                                AppGlobals.Connection.AgregarCargo(_indiceDocumento, CLng(Cargo.Item(StringTable.GetString(-943700982))), CType(Cargo.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), CDec(Cargo.Item(StringTable.GetString(-943715989))), _fechaCancelacion, _tipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
                            Next
                        End Using
                    ' Payment-like types reverse each charge they settled with
                    ' AplicarCargoMovimiento. GenerarCargoCancelacion then creates one offsetting
                    ' charge document of the matching customer or supplier type. Every type listed
                    ' in this case maps to a TipoCargo below, so none reaches that call with an
                    ' unset type.
                    Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoProveedor, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.NotaCreditoProveedor, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.DevolucionProveedor, Estructuras.dcTipoObjeto.AnticipoCliente 'Pagos
                        Using oDatosCargos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593016) & _indiceDocumento & StringTable.GetString(-943708889) & _tipoDocumento & StringTable.GetString(-943591788) & _indiceEmpresa & StringTable.GetString(-943593049), True)
                            For Each Cargo As DataRow In oDatosCargos.Rows
                                AplicarCargoMovimiento(CType(Cargo.Item(StringTable.GetString(-943714819)), Estructuras.dcTipoObjeto), CDec(Cargo.Item(StringTable.GetString(-943715989))), CLng(Cargo.Item(StringTable.GetString(-943717296))), _tipoDocumento, _indiceDocumento, _tipoDocumento)
                            Next
                        End Using

                        Dim TipoCargo As Estructuras.dcTipoObjeto
                        Select Case _tipoDocumento
                            Case Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.AnticipoCliente
                                TipoCargo = Estructuras.dcTipoObjeto.DocumentoCargoCliente
                            Case Estructuras.dcTipoObjeto.DocumentoAbonoProveedor, Estructuras.dcTipoObjeto.NotaCreditoProveedor, Estructuras.dcTipoObjeto.DevolucionProveedor
                                TipoCargo = Estructuras.dcTipoObjeto.DocumentoCargoProveedor
                        End Select

                        Using oDatosDocumento As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943659660) & _indiceDocumento, True)
                            GenerarCargoCancelacion(TipoCargo, oDatosDocumento.Rows(0))
                        End Using

                        ' Detail rows of this payment are marked Cancelada with the shared
                        ' timestamp, in the same way as the invoice branch.
                        Using oDatosDet As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593520) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                            For Each Detalle As DataRow In oDatosDet.Rows
                                Detalle.Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Cancelada
                                Detalle.Item(StringTable.GetString(-943591689)) = _fechaCancelacion
                            Next
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        End Using
                End Select

                'Marcamos el documento como cancelado.
                Using oDatosDoc As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593472) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    ' The document always gets the cancelled delivery status, a zero in the column
                    ' that is also reset on related documents, the shared timestamp in two date
                    ' columns, and two flags at 1. Its main status becomes Cancelada only when no
                    ' line kept stock handling, or the document is a quote, and
                    ' _sinCancelarDocumento is False. With _sinCancelarDocumento set, a secondary
                    ' column gets 2 instead. For example, an order with one partially delivered
                    ' line keeps its status.
                    With oDatosDoc.Rows(0)
                        .Item(StringTable.GetString(-943677323)) = Estructuras.dcEstadoSurtido.Cancelado
                        If bEjecutarFactura Or _tipoDocumento = Estructuras.dcTipoObjeto.Cotizacion Then
                            If Not _sinCancelarDocumento Then
                                .Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Cancelada
                            Else
                                .Item(StringTable.GetString(-943640008)) = 2
                            End If
                        End If
                        .Item(StringTable.GetString(-943700917)) = 1
                        .Item(StringTable.GetString(-943703114)) = 0D
                        .Item(StringTable.GetString(-943591689)) = _fechaCancelacion
                        .Item(StringTable.GetString(-943676874)) = 1
                        .Item(StringTable.GetString(-943621123)) = _fechaCancelacion

                        ' The reason is appended to the existing observations after a fixed
                        ' separator, so earlier observations stay in place.
                        Dim Observaciones As String = AppGlobals.Connection.LeerObservaciones(_tipoDocumento, _indiceDocumento)
                        Observaciones = Observaciones & StringTable.GetString(-943593368) & ReasonBox.Text
                        AppGlobals.Connection.GuardarObservaciones(_tipoDocumento, _indiceDocumento, Observaciones)
                    End With
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' The document's own workflow is cancelled last in this branch, and only when a
                ' line was supplied and it has a process.
                If _lineaFlujo IsNot Nothing AndAlso Not _lineaFlujo.SinProceso Then
                    _lineaFlujo.CancelarFlujoTrabajo(ReasonBox.Text)
                End If

                ' Runs after the document save: one statement per line index collected in the
                ' reversal loop, in the order the lines were processed.
                For Each IDMovimiento As Long In IDsImpuestosCancelar
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943593343) & IDMovimiento, False)
                Next
            Case Estructuras.dcTipoObjeto.Contrato
                ' Contracts are marked cancelled with the cancellation time, and no stock or
                ' balance work is done for them. Rows(0) is read directly, so the query must
                ' return the contract row.
                Using oDatosRemision As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593307) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    With oDatosRemision.Rows(0)
                        .Item(StringTable.GetString(-943703114)) = Estructuras.dcEstadoDocumento.Cancelada
                        .Item(StringTable.GetString(-943715301)) = _fechaCancelacion
                    End With

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                'Actualizamos las salidas también.
                Using oDatosSalidasRem As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943593259) & _indiceDocumento & StringTable.GetString(-943660867), True)
                    ' Walks the contract's outputs, then their related records, then those
                    ' records' workflow rows. Only workflow rows whose flag is 0 have their agenda
                    ' entry deleted, by index and type.
                    For Each Fila As DataRow In oDatosSalidasRem.Rows
                        Using oDatosII As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592688) & CLng(Fila.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943660867), True)
                            For Each FilaII As DataRow In oDatosII.Rows
                                Using oDatosLf As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592609) & CLng(FilaII.Item(StringTable.GetString(-943717056))), True)
                                    For Each FilaLf As DataRow In oDatosLf.Rows
                                        If CByte(FilaLf.Item(StringTable.GetString(-943714825))) = 0 Then
                                            AppGlobals.Connection.BorrarAgenda(CLng(FilaLf.Item(StringTable.GetString(-943717056))), CType(FilaLf.Item(StringTable.GetString(-943717029)), Estructuras.dcTipoObjeto))
                                        End If
                                    Next
                                End Using
                            Next
                        End Using
                    Next
                End Using

                If _lineaFlujo IsNot Nothing AndAlso Not _lineaFlujo.SinProceso Then
                    _lineaFlujo.CancelarFlujoTrabajo(ReasonBox.Text)
                End If
            Case Estructuras.dcTipoObjeto.TicketAtencion
                Dim SubTipoDocumento As Estructuras.dcSubTipoObjeto
                ' The ticket is marked cancelled with a timestamp and a flag of 2, and its subtype
                ' is kept for the notice at the end. Its own workflow is cancelled next, and this
                ' branch expects _lineaFlujo to be set.
                Using oDatosDoc As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592556) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    With oDatosDoc.Rows(0)
                        .Item(StringTable.GetString(-943687729)) = Estructuras.dcEstadoDocumento.Cancelada
                        .Item(StringTable.GetString(-943714562)) = _fechaCancelacion
                        .Item(StringTable.GetString(-943665152)) = 2
                        SubTipoDocumento = CType(.Item(StringTable.GetString(-943706931)), Estructuras.dcSubTipoObjeto)
                    End With
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                _lineaFlujo.CancelarFlujoTrabajo(ReasonBox.Text)

                ' Related documents of type 602 that are not already in status 1 have their
                ' workflow cancelled if they have one. They are marked cancelled with time, date
                ' and flag 2, have their collectors cancelled through CancelarRecolectores, and
                ' their maintenance record gets the same time and date. The report rows are saved
                ' once after the loop.
                Using oDatosInformes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592482) & _indiceDocumento & StringTable.GetString(-943708889) & 602, StringTable.GetString(-943681577), True, True)
                    For Each Informe As DataRow In oDatosInformes.Rows
                        If CByte(Informe.Item(StringTable.GetString(-943687729))) <> 1 Then
                            Dim LFInforme As New DrataLor.clsLineaFlujoTrabajo(CLng(Informe.Item(StringTable.GetString(-943714588))), CLng(Informe.Item(StringTable.GetString(-943717056))), 602, AppGlobals.Connection)
                            If Not LFInforme.SinProceso Then LFInforme.CancelarFlujoTrabajo(ReasonBox.Text)
                            LFInforme.Dispose()

                            Informe.Item(StringTable.GetString(-943687729)) = Estructuras.dcEstadoDocumento.Cancelada
                            Informe.Item(StringTable.GetString(-943714562)) = _fechaCancelacion
                            Informe.Item(StringTable.GetString(-943637393)) = _fechaCancelacion.Date
                            Informe.Item(StringTable.GetString(-943665152)) = 2

                            CancelarRecolectores(CLng(Informe.Item(StringTable.GetString(-943592901))))

                            Using oDatosMant As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637383) & CLng(Informe.Item(StringTable.GetString(-943640417))), StringTable.GetString(-943592910), True, True)
                                If oDatosMant.Rows.Count > 0 Then
                                    With oDatosMant.Rows(0)
                                        .Item(StringTable.GetString(-943714562)) = _fechaCancelacion
                                        .Item(StringTable.GetString(-943637393)) = _fechaCancelacion.Date
                                    End With
                                End If
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943592910), True)
                            End Using
                        End If
                    Next
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' The linked record follows the same rule as case 201: its workflow is cancelled
                ' unless it is in state 3, 4 or 5, it is marked cancelled, and its agenda entry of
                ' type 109 is deleted.
                Using oDatosFT As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592867) & _indiceDocumento & StringTable.GetString(-943642018) & _tipoDocumento, StringTable.GetString(-943681577), True, True)
                    If oDatosFT.Rows.Count > 0 Then
                        With oDatosFT.Rows(0)
                            Dim LFRPC As New DrataLor.clsLineaFlujoTrabajo(CLng(.Item(StringTable.GetString(-943700953))), CLng(.Item(StringTable.GetString(-943717056))), CType(.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), AppGlobals.Connection)
                            If LFRPC.SinProceso = False Then
                                If LFRPC.Estado <> 4 And LFRPC.Estado <> 3 And LFRPC.Estado <> 5 Then
                                    LFRPC.CancelarFlujoTrabajo(ReasonBox.Text)
                                End If
                            End If
                            LFRPC.Dispose()

                            .Item(StringTable.GetString(-943716328)) = Estructuras.dcEstadoDocumento.Cancelada
                            AppGlobals.Connection.BorrarAgenda(CLng(.Item(StringTable.GetString(-943717056))), 109)
                        End With
                    End If
                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' Only the client-service subtype sends an event, with a fixed prefix followed by
                ' the reason.
                If SubTipoDocumento = Estructuras.dcSubTipoObjeto.TicketClienteServicio Then
                    Dim Mensaje As String = StringTable.GetString(-943592791) & ReasonBox.Text
                    AppGlobals.Connection.CrearEventoProveedorServicio(_indiceDocumento, 601, 0, Estructuras.srTipoProceso.EnviarACliente, Estructuras.acTipoActividad.Aviso, Mensaje)
                End If
            Case Estructuras.dcTipoObjeto.OrdenTrabajo
                Dim FolioMantenimiento As Long = 0
                Dim FolioRec As Long

                ' The receipt and maintenance folios are read before the work order row is marked
                ' cancelled, because the steps after the save need them.
                Using oDatosRec As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943592777) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    With oDatosRec.Rows(0)
                        FolioRec = CLng(.Item(StringTable.GetString(-943656548)))
                        FolioMantenimiento = CLng(.Item(StringTable.GetString(-943640417)))
                        .Item(StringTable.GetString(-943687729)) = Estructuras.dcEstadoDocumento.Cancelada
                        .Item(StringTable.GetString(-943665152)) = 2
                        .Item(StringTable.GetString(-943714562)) = _fechaCancelacion
                        .Item(StringTable.GetString(-943637393)) = _fechaCancelacion.Date
                    End With

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' The maintenance record gets the cancellation time and date. When no row is
                ' found, the save runs with no changes.
                Using oDatosMant As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637383) & FolioMantenimiento, StringTable.GetString(-943681577), True, True)
                    If oDatosMant.Rows.Count > 0 Then
                        With oDatosMant.Rows(0)
                            .Item(StringTable.GetString(-943714562)) = _fechaCancelacion
                            .Item(StringTable.GetString(-943637393)) = _fechaCancelacion.Date
                        End With
                    End If

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' The work order's own workflow is cancelled before its collectors, and this
                ' branch expects _lineaFlujo to be set.
                _lineaFlujo.CancelarFlujoTrabajo(ReasonBox.Text)

                'Revisamos los documentos ligados al recibo.
                CancelarRecolectores(_indiceDocumento)

                ' If the count returned for the receipt's 602 documents is 0, one more statement
                ' runs on the receipt folio. Rows(0) is read directly, so the count query must
                ' return a row.
                Using oDatosFla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636692) & FolioRec & StringTable.GetString(-943708889) & 602 & StringTable.GetString(-943636616), True)
                    If CLng(oDatosFla.Rows(0).Item(StringTable.GetString(-943711212))) = 0 Then
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943636595) & FolioRec & StringTable.GetString(-943703518), False)
                    End If
                End Using

                ' The receipt workflow is finalised only when nothing blocks it. The receipt
                ' blocks it when either of its two flags is 0. For example, flags 1 and 1 let the
                ' scan below run, while 1 and 0 stop it here.
                Dim bFinalizarInforme As Boolean = True
                Using oInformacionRecolector As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581941) & FolioRec, True)
                    With oInformacionRecolector.Rows(0)
                        If CByte(.Item(StringTable.GetString(-943704769))) = 0 Or CByte(.Item(StringTable.GetString(-943665152))) = 0 Then bFinalizarInforme = False
                    End With
                End Using

                If bFinalizarInforme Then
                    Using oDatosDocs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581913) & FolioRec & StringTable.GetString(-943593898) & 602 & StringTable.GetString(-943717017) & 603 & StringTable.GetString(-943695351), True)
                        For Each Documento As DataRow In oDatosDocs.Rows
                            ' A 602 document blocks finalising when either of its two flags is 0
                            ' and its state column is below 2. Any listed document whose workflow
                            ' state is 0 or 1 also blocks. The first blocker ends the scan.
                            If CInt(Documento.Item(StringTable.GetString(-943717850))) = 602 And (CByte(Documento.Item(StringTable.GetString(-943704769))) = 0 Or CByte(Documento.Item(StringTable.GetString(-943665152))) = 0) And CByte(Documento.Item(StringTable.GetString(-943665152))) < 2 Then
                                bFinalizarInforme = False
                                Exit For
                            End If

                            Dim LFDocumento As New DrataLor.clsLineaFlujoTrabajo(_lineaFlujo.IndiceLineaFlujoTrabajo, CLng(Documento.Item(StringTable.GetString(-943717056))), CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), AppGlobals.Connection)
                            If LFDocumento.Estado = 1 Or LFDocumento.Estado = 0 Then
                                bFinalizarInforme = False
                                LFDocumento.Dispose()
                                Exit For
                            End If
                            LFDocumento.Dispose()
                        Next
                    End Using
                End If

                If bFinalizarInforme Then
                    ' With nothing blocking, the receipt's 601 workflow gets an authorised step
                    ' dated at the cancellation time, provided it has a process.
                    Dim ULFT As New DrataLor.clsLineaFlujoTrabajo(_lineaFlujo.IndiceLineaFlujoTrabajo, FolioRec, 601, AppGlobals.Connection)
                    If ULFT.SinProceso = False Then
                        ULFT.GuardarPaso(0, _fechaCancelacion, 0, Estructuras.flEstadoPaso.Autorizado, 1, String.Empty, True, True, 0, False, False, True)
                    End If

                    ULFT = Nothing
                End If
            Case Estructuras.dcTipoObjeto.ConclusionVentas
                'Actualizamos el recibo como cancelado.
                Using oDatosRecibo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581837) & _indiceDocumento, StringTable.GetString(-943681577), True, True)
                    ' The conclusion record is marked cancelled and then its workflow is
                    ' cancelled, which needs _lineaFlujo to be set.
                    With oDatosRecibo.Rows(0)
                        .Item(StringTable.GetString(-943716328)) = Estructuras.dcEstadoDocumento.Cancelada
                    End With

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                _lineaFlujo.CancelarFlujoTrabajo(ReasonBox.Text)
        End Select

        ' Closing statement of the bracket opened before the type branches; all types reach it.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        AppGlobals.SetFormBusy(Me, False, sEnuncioMensaje, String.Empty)
        ' The form is released with the value saved at the start of the update phase, and the main
        ' session is reset so that other views reload.
        AppGlobals.ResetMainSession()

        ' Trackers are disposed by name group according to type. Types outside the two named
        ' groups dispose two groups.
        Select Case _tipoDocumento
            Case Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo, Estructuras.dcTipoObjeto.OrdenTrabajo, Estructuras.dcTipoObjeto.TicketAtencion
                AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))
            Case Estructuras.dcTipoObjeto.ConclusionVentas, Estructuras.dcTipoObjeto.ConclusionTicketAtencion
                AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943620165))
            Case Else
                AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943708812))
                AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943581786))
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Creates one cancellation payment document that offsets the given document row and links it
    ''' with payments and a charge. Capturando carries the cancellation mode from Guardar and only
    ''' decides whether the origin's workflow is cancelled at the end.
    ''' </summary>
    Private Sub GenerarPagoCancelacion(ByVal TipoDocumento As Estructuras.dcTipoObjeto, ByVal Documento As DataRow, ByVal Capturando As Byte)
        Dim lIDNCXC As Long

        Dim Indice As Long
        ' Reads the current code for the type, adds one, and repeats with a fresh read while
        ' GuardarCodigoEntidad returns False. The new document then gets a number that the save
        ' call accepted.
        Do
            Indice = AppGlobals.Connection.CodigoEntidad(TipoDocumento, _indiceEmpresa, False, String.Empty, String.Empty, 0, CType(0, Estructuras.dcTipoFolio), 0) + 1
            'Actualizamos el código de entidad.
        Loop Until AppGlobals.Connection.GuardarCodigoEntidad(TipoDocumento, _indiceEmpresa, String.Empty, Indice)

        ' CalcularImpuestosSubDocumento fills the empty oImpuestos, created with index 0, from the
        ' origin's taxes for the origin's total amount. Both tax objects are disposed when the
        ' Using blocks end.
        Using oImpuestosOrigen As New Estructuras.clsImpuestosDocumento(AppGlobals.Connection, CLng(Documento.Item(StringTable.GetString(-943717056))))
            Using oImpuestos As New Estructuras.clsImpuestosDocumento(AppGlobals.Connection, 0)
                Dim ImporteConvertido As Decimal = 0
                'Verificamos cuales impuestos son los que se deben cancelar.
                oImpuestosOrigen.CalcularImpuestosSubDocumento(oImpuestos, CDec(Documento.Item(StringTable.GetString(-943715327))), ImporteConvertido, False)

                ' A new row is added to the result of a fixed query and given default values.
                ' Fields are then copied from the origin row: amounts are rounded to six decimals,
                ' the concept comes from the concept control, and the origin's index and type are
                ' stored as the reference.
                Using dtIDR As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943677420), StringTable.GetString(-943581748), True, True)
                    Dim oDataRowCXC As DataRow = dtIDR.NewRow
                    dtIDR.Rows.Add(oDataRowCXC)
                    AppGlobals.Connection.ValoresPredeterminados(dtIDR, oDataRowCXC)

                    oDataRowCXC.Item(StringTable.GetString(-943717296)) = _indiceEmpresa
                    oDataRowCXC.Item(StringTable.GetString(-943716875)) = Documento.Item(StringTable.GetString(-943716875))
                    oDataRowCXC.Item(StringTable.GetString(-943716869)) = Documento.Item(StringTable.GetString(-943716869))
                    oDataRowCXC.Item(StringTable.GetString(-943717850)) = TipoDocumento
                    oDataRowCXC.Item(StringTable.GetString(-943715995)) = Indice
                    oDataRowCXC.Item(StringTable.GetString(-943706937)) = _fechaCancelacion
                    oDataRowCXC.Item(StringTable.GetString(-943714849)) = _fechaCancelacion.Date
                    oDataRowCXC.Item(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(_fechaCancelacion)
                    oDataRowCXC.Item(StringTable.GetString(-943703060)) = Documento.Item(StringTable.GetString(-943703060))
                    oDataRowCXC.Item(StringTable.GetString(-943717442)) = Documento.Item(StringTable.GetString(-943717442))
                    oDataRowCXC.Item(StringTable.GetString(-943714825)) = Decimal.Round(CDec(Documento.Item(StringTable.GetString(-943714825))), 6)
                    oDataRowCXC.Item(StringTable.GetString(-943715327)) = Decimal.Round(CDec(Documento.Item(StringTable.GetString(-943715327))), 6)
                    oDataRowCXC.Item(StringTable.GetString(-943685348)) = 0
                    oDataRowCXC.Item(StringTable.GetString(-943714639)) = 0
                    oDataRowCXC.Item(StringTable.GetString(-943714649)) = 0
                    oDataRowCXC.Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Pendiente
                    oDataRowCXC.Item(StringTable.GetString(-943703066)) = ConceptControl.IndiceConceptoDocumento
                    ' The model document index is filled only when a workflow line was supplied;
                    ' otherwise the default value stays.
                    If _lineaFlujo IsNot Nothing Then
                        oDataRowCXC.Item(StringTable.GetString(-943714588)) = _lineaFlujo.IndiceDocumentoModelo
                    End If
                    oDataRowCXC.Item(StringTable.GetString(-943700917)) = 1
                    oDataRowCXC.Item(StringTable.GetString(-943677366)) = _fechaCancelacion.Date
                    oDataRowCXC.Item(StringTable.GetString(-943676471)) = Documento.Item(StringTable.GetString(-943717056))
                    oDataRowCXC.Item(StringTable.GetString(-943704769)) = Documento.Item(StringTable.GetString(-943717850))
                    oDataRowCXC.Item(StringTable.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                    oDataRowCXC.Item(StringTable.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                    oDataRowCXC.Item(StringTable.GetString(-943676874)) = 1

                    If _sinCancelarDocumento = False Then
                        oDataRowCXC.Item(StringTable.GetString(-943640008)) = 1
                    Else
                        oDataRowCXC.Item(StringTable.GetString(-943640008)) = 2
                    End If

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943581748), True)

                    ' The new document's index is read from the row after the save, and this code
                    ' relies on the row holding it by then. Observations, taxes and the balance
                    ' updates that follow all use this index.
                    lIDNCXC = CLng(oDataRowCXC.Item(StringTable.GetString(-943717056)))
                    AppGlobals.Connection.GuardarObservaciones(TipoDocumento, lIDNCXC, ReasonBox.Text)
                    oDataRowCXC = Nothing
                    oImpuestos.Guardar(lIDNCXC, 1D)
                    oImpuestos.ActualizarDocumento(True, 1D)
                End Using
            End Using
        End Using

        'Pagos
        AppGlobals.Connection.AgregarPago(lIDNCXC, lIDNCXC, TipoDocumento, CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
        ' Three payments of the origin's total are recorded: the new document against itself,
        ' against the index and type copied from the origin's two entity columns, and against the
        ' origin. The origin then receives a matching charge, all dated with the cancellation
        ' time.
        AppGlobals.Connection.AgregarPago(lIDNCXC, CLng(Documento.Item(StringTable.GetString(-943716875))), CType(Documento.Item(StringTable.GetString(-943716869)), Estructuras.dcTipoObjeto), CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
        AppGlobals.Connection.AgregarPago(lIDNCXC, CLng(Documento.Item(StringTable.GetString(-943717056))), CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)

        'Cargo al documento.
        AppGlobals.Connection.AgregarCargo(CLng(Documento.Item(StringTable.GetString(-943717056))), lIDNCXC, TipoDocumento, CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), _fechaCancelacion, _indiceEmpresa, True)

        ' Only customer payment documents, with a mode other than 1, cancel the origin's workflow,
        ' and only when that workflow has a process.
        If Capturando <> 1 And TipoDocumento = Estructuras.dcTipoObjeto.DocumentoAbonoCliente Then
            'Cancelamos el flujo de trabajo del documento.
            Dim lfFactura As New DrataLor.clsLineaFlujoTrabajo(CLng(Documento.Item(StringTable.GetString(-943717844))), CLng(Documento.Item(StringTable.GetString(-943717056))), CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), AppGlobals.Connection)
            If Not lfFactura.SinProceso Then lfFactura.CancelarFlujoTrabajo(ReasonBox.Text)
            lfFactura.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of GenerarPagoCancelacion for payment-type documents: it uses the same numbering loop
    ''' and row layout. Taxes are computed from a different amount column of the origin, the new
    ''' document gets three charges and the origin gets a payment, and the workflow is cancelled
    ''' whenever the type is DocumentoCargoCliente, with no mode check.
    ''' </summary>
    Private Sub GenerarCargoCancelacion(ByVal TipoDocumento As Estructuras.dcTipoObjeto, ByVal Documento As DataRow)
        Dim lIDNCXC As Long

        Dim Indice As Long
        Do
            Indice = AppGlobals.Connection.CodigoEntidad(TipoDocumento, _indiceEmpresa, False, String.Empty, String.Empty, 0, CType(0, Estructuras.dcTipoFolio), 0) + 1
            'Actualizamos el código de entidad.
        Loop Until AppGlobals.Connection.GuardarCodigoEntidad(TipoDocumento, _indiceEmpresa, String.Empty, Indice)

        Using oImpuestosOrigen As New Estructuras.clsImpuestosDocumento(AppGlobals.Connection, CLng(Documento.Item(StringTable.GetString(-943717056))))
            Using oImpuestos As New Estructuras.clsImpuestosDocumento(AppGlobals.Connection, 0)
                Dim ImporteConvertido As Decimal = 0
                'Verificamos cuales impuestos son los que se deben cancelar.
                oImpuestosOrigen.CalcularImpuestosSubDocumento(oImpuestos, CDec(Documento.Item(StringTable.GetString(-943714825))), ImporteConvertido, False)

                Using dtFAC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943677420), StringTable.GetString(-943581748), True, True)
                    Dim oDataRow As DataRow = dtFAC.NewRow
                    dtFAC.Rows.Add(oDataRow)
                    AppGlobals.Connection.ValoresPredeterminados(dtFAC, oDataRow)

                    oDataRow.Item(StringTable.GetString(-943717296)) = _indiceEmpresa
                    oDataRow.Item(StringTable.GetString(-943716875)) = Documento.Item(StringTable.GetString(-943716875))
                    oDataRow.Item(StringTable.GetString(-943716869)) = Documento.Item(StringTable.GetString(-943716869))
                    oDataRow.Item(StringTable.GetString(-943717850)) = TipoDocumento
                    oDataRow.Item(StringTable.GetString(-943715995)) = Indice
                    oDataRow.Item(StringTable.GetString(-943706937)) = _fechaCancelacion
                    oDataRow.Item(StringTable.GetString(-943714849)) = _fechaCancelacion.Date
                    oDataRow.Item(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(_fechaCancelacion)
                    oDataRow.Item(StringTable.GetString(-943703060)) = Documento.Item(StringTable.GetString(-943703060))
                    oDataRow.Item(StringTable.GetString(-943717442)) = Documento.Item(StringTable.GetString(-943717442))
                    oDataRow.Item(StringTable.GetString(-943714825)) = Decimal.Round(CDec(Documento.Item(StringTable.GetString(-943714825))), 6)
                    oDataRow.Item(StringTable.GetString(-943715327)) = Decimal.Round(CDec(Documento.Item(StringTable.GetString(-943715327))), 6)
                    oDataRow.Item(StringTable.GetString(-943685348)) = 0
                    oDataRow.Item(StringTable.GetString(-943714639)) = 0
                    oDataRow.Item(StringTable.GetString(-943714649)) = 0
                    oDataRow.Item(StringTable.GetString(-943704759)) = Estructuras.dcEstadoDocumento.Pendiente
                    oDataRow.Item(StringTable.GetString(-943703066)) = ConceptControl.IndiceConceptoDocumento
                    oDataRow.Item(StringTable.GetString(-943700917)) = 1
                    oDataRow.Item(StringTable.GetString(-943677366)) = _fechaCancelacion.Date
                    oDataRow.Item(StringTable.GetString(-943676471)) = Documento.Item(StringTable.GetString(-943717056))
                    oDataRow.Item(StringTable.GetString(-943704769)) = Documento.Item(StringTable.GetString(-943717850))
                    oDataRow.Item(StringTable.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                    oDataRow.Item(StringTable.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                    oDataRow.Item(StringTable.GetString(-943676874)) = 1

                    If _sinCancelarDocumento = False Then
                        oDataRow.Item(StringTable.GetString(-943640008)) = 1
                    Else
                        oDataRow.Item(StringTable.GetString(-943640008)) = 2
                    End If

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943581748), True)

                    lIDNCXC = CLng(oDataRow.Item(StringTable.GetString(-943717056)))
                    AppGlobals.Connection.GuardarObservaciones(TipoDocumento, lIDNCXC, ReasonBox.Text)
                    oDataRow = Nothing
                    oImpuestos.Guardar(lIDNCXC, 1D)
                    oImpuestos.ActualizarDocumento(True, 1D)
                End Using
            End Using
        End Using

        'Cargos
        AppGlobals.Connection.AgregarCargo(lIDNCXC, lIDNCXC, TipoDocumento, CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
        AppGlobals.Connection.AgregarCargo(lIDNCXC, CLng(Documento.Item(StringTable.GetString(-943716875))), CType(Documento.Item(StringTable.GetString(-943716869)), Estructuras.dcTipoObjeto), CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
        AppGlobals.Connection.AgregarCargo(lIDNCXC, CLng(Documento.Item(StringTable.GetString(-943717056))), CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, TipoDocumento, _fechaCancelacion, _indiceEmpresa, True)
        AppGlobals.Connection.AgregarPago(CLng(Documento.Item(StringTable.GetString(-943717056))), lIDNCXC, TipoDocumento, CDec(Documento.Item(StringTable.GetString(-943715327))), _fechaCancelacion, CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), _fechaCancelacion, _indiceEmpresa, True)

        If TipoDocumento = Estructuras.dcTipoObjeto.DocumentoCargoCliente Then
            Dim lfFactura As New DrataLor.clsLineaFlujoTrabajo(CLng(Documento.Item(StringTable.GetString(-943717844))), CLng(Documento.Item(StringTable.GetString(-943717056))), CType(Documento.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), AppGlobals.Connection)
            If Not lfFactura.SinProceso Then lfFactura.CancelarFlujoTrabajo(ReasonBox.Text)
            lfFactura.Dispose()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The concept control raises GeneralHabilitado to lock or unlock the panels and toolbar
    ''' together while it works.
    ''' </summary>
    Private Sub ConceptControl_GeneralHabilitado(ByVal Habilitado As Boolean) Handles ConceptControl.GeneralHabilitado
        Me.HabilitarControles(Habilitado)
    End Sub

    ''' <summary>
    ''' The IsDisposed check lets this event arrive after the form has been disposed without
    ''' touching disposed controls.
    ''' </summary>
    Private Sub HabilitarControles(ByVal Habilitado As Boolean)
        If Me.IsDisposed Then Exit Sub

        Me.ConceptPanel.Enabled = Habilitado
        Me.ReasonPanel.Enabled = Habilitado
        Me.MenuToolStrip.Enabled = Habilitado
    End Sub

    ''' <summary>
    ''' After any change in the concept control, focus moves to the reason box.
    ''' </summary>
    Private Sub ConceptControl_Modificado(ByVal sender As Object, ByVal Modificado As Boolean) Handles ConceptControl.Modificado
        AppGlobals.Functions.DarFoco(Me.ReasonBox, False)
    End Sub

    ''' <summary>
    ''' Cancels the collector documents of type 603 related to a folio. Rows already in status 1 are
    ''' skipped. The rest get a status statement, their linked detail rows have a flag reset to 0
    ''' when a link index is above 0, and their workflow is cancelled with the reason if it has a
    ''' process.
    ''' </summary>
    Private Sub CancelarRecolectores(ByVal Folio As Long)
        Using oDataTableInfoRecolector As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581739) & Folio & StringTable.GetString(-943708889) & 603, True)
            For Each oDataRowRecolector As DataRow In oDataTableInfoRecolector.Rows
                If CByte(oDataRowRecolector.Item(StringTable.GetString(-943687729))) = 1 Then Continue For

                'Ahora cancelamos el flujo de trabajo del recolector.
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943582175) & CByte(1) & StringTable.GetString(-943703865) & CStr(oDataRowRecolector.Item(StringTable.GetString(-943717056))) & StringTable.GetString(-943703518), False)

                If CLng(oDataRowRecolector.Item(StringTable.GetString(-943640443))) > 0 Then
                    Using oDatosDetalle As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943582132) & CLng(oDataRowRecolector.Item(StringTable.GetString(-943640443))) & StringTable.GetString(-943644780) & CLng(oDataRowRecolector.Item(StringTable.GetString(-943717056))), StringTable.GetString(-943582083), True, True)
                        For Each Detalle As DataRow In oDatosDetalle.Rows
                            Detalle.Item(StringTable.GetString(-943696601)) = 0
                        Next
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943582083), True)
                    End Using
                End If

                Dim LFRecolector As New DrataLor.clsLineaFlujoTrabajo(CLng(oDataRowRecolector.Item(StringTable.GetString(-943714588))), CLng(oDataRowRecolector.Item(StringTable.GetString(-943717056))), 603, AppGlobals.Connection)
                If LFRecolector.SinProceso = False Then
                    LFRecolector.CancelarFlujoTrabajo(ReasonBox.Text)
                End If
                LFRecolector.Dispose()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Reverses one payment on an entry row found by index. Only a row whose type differs from
    ''' ContraTipo and whose status is not 1 is changed. Its paid amount grows by Importe but is
    ''' capped at the total; for example, 80 paid plus 30 on a total of 100 gives 100. Several link
    ''' columns are cleared, a payment on the row and a charge against Documento are recorded, and
    ''' the save runs in every case.
    ''' </summary>
    Private Sub AplicarPagoMovimiento(ByVal Tipo As Estructuras.dcTipoObjeto, ByVal Importe As Decimal, ByVal Contra As Long, ByVal ContraTipo As Estructuras.dcTipoObjeto, ByVal Documento As Long, ByVal TipoContra As Estructuras.dcTipoObjeto)
        Using oDatosEntrada As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943582074) & Contra, StringTable.GetString(-943581979), True, True)
            With oDatosEntrada.Rows(0)
                ' And does not short-circuit, so both columns are read even when the first test
                ' fails; both must hold values that CInt and CByte can convert.
                If CInt(.Item(StringTable.GetString(-943717850))) <> ContraTipo And CByte(.Item(StringTable.GetString(-943704759))) <> 1 Then
                    Dim dFechaPago As Date = AppGlobals.Connection.HoraServidor()
                    .Item(StringTable.GetString(-943703114)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943703114))) + Importe, 6)
                    If CDec(.Item(StringTable.GetString(-943703114))) >= CDec(.Item(StringTable.GetString(-943715327))) Then .Item(StringTable.GetString(-943703114)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943715327))), 6)
                    .Item(StringTable.GetString(-943700917)) = 0
                    .Item(StringTable.GetString(-943676874)) = 0
                    .Item(StringTable.GetString(-943714588)) = 0
                    .Item(StringTable.GetString(-943676471)) = 0
                    .Item(StringTable.GetString(-943704769)) = 0
                    .Item(StringTable.GetString(-943714582)) = 0
                    .Item(StringTable.GetString(-943715924)) = 0

                    AppGlobals.Connection.AgregarPago(Contra, Contra, Tipo, Importe, dFechaPago, Tipo, dFechaPago, _indiceEmpresa, True)
                    AppGlobals.Connection.AgregarCargo(Contra, Documento, TipoContra, Importe, dFechaPago, Tipo, dFechaPago, _indiceEmpresa, True)
                End If
            End With

            AppGlobals.Connection.Guardar(StringTable.GetString(-943581979), True)
        End Using
    End Sub

    ''' <summary>
    ''' Reverses one charge on an entry row, following the same rule and cap as
    ''' AplicarPagoMovimiento. It also stamps a date column, records a charge on the row and a
    ''' payment against Documento. When the row links to another positive index different from
    ''' Contra, two further statements run on that index, the first carrying Importe.
    ''' </summary>
    Private Sub AplicarCargoMovimiento(ByVal Tipo As Estructuras.dcTipoObjeto, ByVal Importe As Decimal, ByVal Contra As Long, ByVal ContraTipo As Estructuras.dcTipoObjeto, ByVal Documento As Long, ByVal TipoContra As Estructuras.dcTipoObjeto)
        Using oDatosEntrada As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581427) & Contra, StringTable.GetString(-943581979), True, True)
            With oDatosEntrada.Rows(0)
                If CInt(.Item(StringTable.GetString(-943717850))) <> ContraTipo And CByte(.Item(StringTable.GetString(-943704759))) <> 1 Then
                    Dim dFechaPagoFactura As Date = AppGlobals.Connection.HoraServidor()
                    .Item(StringTable.GetString(-943703114)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943703114))) + Importe, 6)
                    If CDec(.Item(StringTable.GetString(-943703114))) >= CDec(.Item(StringTable.GetString(-943715327))) Then .Item(StringTable.GetString(-943703114)) = Decimal.Round(CDec(.Item(StringTable.GetString(-943715327))), 6)
                    .Item(StringTable.GetString(-943700917)) = 0
                    .Item(StringTable.GetString(-943676874)) = 0
                    .Item(StringTable.GetString(-943621123)) = dFechaPagoFactura

                    AppGlobals.Connection.AgregarCargo(Contra, Contra, Tipo, Importe, dFechaPagoFactura, Tipo, dFechaPagoFactura, _indiceEmpresa, True)
                    AppGlobals.Connection.AgregarPago(Contra, Documento, TipoContra, Importe, dFechaPagoFactura, Tipo, dFechaPagoFactura, _indiceEmpresa, True)

                    If CLng(.Item(StringTable.GetString(-943714588))) > 0 And CLng(.Item(StringTable.GetString(-943714588))) <> Contra Then
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943581346) & Importe & StringTable.GetString(-943703865) & CLng(.Item(StringTable.GetString(-943714588))) & StringTable.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943581325) & CLng(.Item(StringTable.GetString(-943714588))) & StringTable.GetString(-943703518), False)
                    End If
                End If
            End With

            AppGlobals.Connection.Guardar(StringTable.GetString(-943581979), True)
        End Using
    End Sub

    ''' <summary>
    ''' Checks that stock to be returned is still available. It returns False with the product code
    ''' in sCodigo at the first failure. Only lines of type 5 are checked. Each line's quantity is
    ''' its amount times its factor, and lines are then summed per product and document before
    ''' comparing with available stock.
    ''' </summary>
    Private Function VerificarExistencias(ByRef sCodigo As String) As Boolean
        Dim oMovimientos As New Collection

        'Verificamos la existencia y los lotes actuales para validarlos.
        Using oDatosDC As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581240) & _indiceDocumento, True)
            For Each oDataRowDC As DataRow In oDatosDC.Rows
                If CInt(oDataRowDC.Item(StringTable.GetString(-943718184))) <> 5 Then Continue For

                Dim IndiceProducto As Long = CLng(oDataRowDC.Item(StringTable.GetString(-943716875)))
                Dim IndiceDocumento As Long = CLng(oDataRowDC.Item(StringTable.GetString(-943714588)))
                Dim dExistencia As Decimal = CDec(oDataRowDC.Item(StringTable.GetString(-943717442))) * CDec(oDataRowDC.Item(StringTable.GetString(-943714849)))
                Dim SerieLotePedimento As Collection = AppGlobals.Connection.CargarSerieLotePedimento(CLng(oDataRowDC.Item(StringTable.GetString(-943717056))))

                ' When a line has series, each series must still exist in inventory, and their
                ' quantities must add up to the line's quantity. For example, a line of 2 with
                ' factor 3 needs 6: series of 4 and 2 pass, while 4 and 1 fail. Guardar calls this
                ' only for the three types named in these cases, so the checks always apply there.
                If SerieLotePedimento.Count > 0 Then
                    Dim bEncontrado As Boolean = False
                    Dim TotalSeries As Decimal = 0

                    For Each oMovimiento As Estructuras.celSerieLotePedimento In SerieLotePedimento
                        bEncontrado = False
                        TotalSeries += oMovimiento.Cantidad
                        ' Single quotes in serial, lot and pedimento numbers are doubled before
                        ' being placed inside the query text.
                        Using dtSeries As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943668444) & IndiceProducto & StringTable.GetString(-943668261) & oMovimiento.NumeroSerie.Replace("'", "''") & StringTable.GetString(-943668242) & oMovimiento.NumeroLote.Replace("'", "''") & StringTable.GetString(-943668236) & oMovimiento.NumeroPedimento.Replace("'", "''") & StringTable.GetString(-943716401), True)
                            If dtSeries.Rows.Count > 0 Then
                                bEncontrado = True
                            End If
                        End Using

                        Select Case _tipoDocumento
                            Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                                If Not bEncontrado Then
                                    sCodigo = AppGlobals.Variables.MostrarCodigoProducto(AppGlobals.Connection, IndiceProducto)
                                    Return False
                                End If
                        End Select
                    Next

                    Select Case _tipoDocumento
                        Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                            If TotalSeries <> dExistencia Then
                                sCodigo = AppGlobals.Variables.MostrarCodigoProducto(AppGlobals.Connection, IndiceProducto)
                                Return False
                            End If
                    End Select
                End If

                Select Case _tipoDocumento
                    Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                        ' Lines for the same product and document share one key, so their
                        ' quantities add up. For example, two lines of 3 for one product become
                        ' one entry of 6.
                        Dim lLlave As String = StringTable.GetString(-943708533) & IndiceProducto & StringTable.GetString(-943581656) & IndiceDocumento
                        Dim oRowM As ProductQuantity = Nothing
                        'Verificamos si existe
                        If oMovimientos.Contains(lLlave) = False Then
                            oRowM = New ProductQuantity
                            oRowM.Quantity = dExistencia
                            oRowM.DocumentIndex = IndiceDocumento
                            oRowM.ProductIndex = IndiceProducto
                            oMovimientos.Add(oRowM, lLlave)
                        Else
                            'Colocamos la existencia en el contador
                            Dim oRowExistente As ProductQuantity = CType(oMovimientos.Item(lLlave), ProductQuantity)
                            oRowExistente.Quantity += dExistencia
                        End If
                End Select

                'Descargamos las series para ocupar menos memoria.
                AppGlobals.Connection.DescargarSerieLotePedimento(SerieLotePedimento)
            Next

            ' Available stock is existence minus reservations for the product and document. For
            ' example, existence 10 with 3 reserved gives 7, so a request of 8 fails and reports
            ' that product.
            For Each oRow As ProductQuantity In oMovimientos
                Dim dDisponible As Decimal = 0
                Select Case _tipoDocumento
                    Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.Compra, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                        dDisponible = AppGlobals.Connection.VerificarExistencia(oRow.ProductIndex, oRow.DocumentIndex) - AppGlobals.Connection.VerificarApartados(oRow.ProductIndex, oRow.DocumentIndex)
                End Select
                If dDisponible < oRow.Quantity Then
                    sCodigo = AppGlobals.Variables.MostrarCodigoProducto(AppGlobals.Connection, oRow.ProductIndex)
                    Return False
                End If
            Next
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Cancels the fiscal receipt of one folio, if it has one. It returns True when no receipt row
    ''' exists, or when the folio type is not 4 or 6 or a flag is not 1. It returns False only when
    ''' the stamping object reports a failure, after showing its message.
    ''' </summary>
    Private Function CancelarComprobanteFiscal(ByVal Folio As Long, ByVal CancelarLocal As Boolean) As Boolean
        Using oDatosCU As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943581664) & Folio, True)
            If oDatosCU.Rows.Count > 0 Then
                With oDatosCU.Rows(0)
                    Dim sSerie As String = CStr(.Item(StringTable.GetString(-943715989))) & CStr(.Item(StringTable.GetString(-943715995)))
                    If (CByte(.Item(StringTable.GetString(-943715475))) = 4 Or CByte(.Item(StringTable.GetString(-943715475))) = 6) And CByte(.Item(StringTable.GetString(-943582923))) = 1 Then
                        If CancelarLocal = False Then
                            ' Remote path: CfdiStamper is built from two indexes, the combined
                            ' serie text and the folio type. CancelAndLog then receives a stored
                            ' value, the workflow's client, the folio and the document type.
                            Using oCAN As New CfdiStamper(CLng(.Item(StringTable.GetString(-943716053))), CLng(.Item(StringTable.GetString(-943716071))), sSerie, Me, CType(CByte(.Item(StringTable.GetString(-943715475))), Estructuras.dcTipoFolio))
                                If oCAN.CancelAndLog(CStr(.Item(StringTable.GetString(-943715459))), _lineaFlujo.IndiceCliente, Folio, CType(.Item(StringTable.GetString(-943717850)), Estructuras.dcTipoObjeto), CType(CByte(.Item(StringTable.GetString(-943715475))), Estructuras.dcTipoFolio)) Then
                                    ' A call that returns True can still carry a status other than
                                    ' 200. That status is shown to the user and aborts the
                                    ' cancellation.
                                    If oCAN._resultStatus <> 200 Then
                                        MsgBox(oCAN._resultMessage, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                        Return False
                                    End If
                                    ' Non-empty receipt bytes are passed through
                                    ' LicenseManager.XorWithSeededStream, seeded with the folio,
                                    ' and stored in the record. Empty or missing bytes leave the
                                    ' record as it is.
                                    If Not oCAN._receiptBytes Is Nothing AndAlso oCAN._receiptBytes.Length > 0 Then
                                        'Comprobante cancelado con éxito
                                        Using oDFER As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943582910) & CLng(.Item(StringTable.GetString(-943685900))), StringTable.GetString(-943714868), True, True)
                                            oDFER.Rows(0).Item(StringTable.GetString(-943706937)) = LicenseManager.XorWithSeededStream(oCAN._receiptBytes, Folio)
                                            AppGlobals.Connection.Guardar(StringTable.GetString(-943714868), True)
                                        End Using
                                    End If
                                Else
                                    ' When CancelAndLog returns False, a notice goes to the users
                                    ' assigned to the document. The current user gets a separate
                                    ' notice unless their marked ID is already in
                                    ' UsuariosProgramados, so they are not notified twice.
                                    _lineaFlujo.GenerarAvisoAsignadoDocumento(oCAN._resultMessage & StringTable.GetString(-943712826) & ReasonBox.Text, Now)
                                    If _lineaFlujo.UsuariosProgramados.Contains(StringTable.GetString(-943689454) & CStr(LicenseManager.CurrentUser.ID) & StringTable.GetString(-943683999)) = False Then
                                        _lineaFlujo.GenerarAvisoUsuarioActual(oCAN._resultMessage & StringTable.GetString(-943712826) & ReasonBox.Text)
                                    End If
                                    MsgBox(oCAN._resultMessage, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                    Return False
                                End If
                            End Using
                        Else
                            'Comprobante cancelado localmente
                            Using oDFER As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943582910) & CLng(.Item(StringTable.GetString(-943685900))), StringTable.GetString(-943714868), True, True)
                                ' Local path: a fixed text, transformed with the same folio-seeded
                                ' call, is stored in place of a receipt, and a statement keyed on
                                ' the entity, folio and type records the local cancellation.
                                oDFER.Rows(0).Item(StringTable.GetString(-943706937)) = LicenseManager.XorWithSeededStream(System.Text.Encoding.UTF8.GetBytes(StringTable.GetString(-943582849)), Folio)
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943714868), True)
                            End Using

                            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943696393) & CLng(.Item(StringTable.GetString(-943716875))) & StringTable.GetString(-943717017) & Folio & StringTable.GetString(-943717017) & CInt(.Item(StringTable.GetString(-943717850))) & StringTable.GetString(-943696847), False)
                        End If
                    End If
                End With
            End If
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Per-product and per-document quantity accumulator used by VerificarExistencias, stored in a
    ''' Collection under a string key built from both indexes.
    ''' </summary>
    Private NotInheritable Class ProductQuantity
        Public Quantity As Decimal
        Public DocumentIndex As Long
        Public ProductIndex As Long
        Public LineIndex As Long
        Public Balance As Decimal
    End Class

End Class
