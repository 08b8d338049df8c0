' Drives a form that imports an invoice XML file, checks it and fills the screen for a payment
' entry. Picking a file runs LoadInvoiceXml, which checks the document's tag prefix, namespace,
' attributes, folio type and taxes, shows the values in labels and sets the currency slots. Only
' when every check passes does it enable the payment control and keep the file's bytes in
' SignatureBytes. The payment control's Modificado event then locks or unlocks the entry fields by
' installment count. The toolbar saves or closes, and the date button opens a picker whose lower
' bound is the invoice date kept in _importDate.
Imports DrataLor.Estructuras
Imports System.Xml
Imports System.IO

Partial Public Class frmImportarFactura
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Eventos Pantalla"

    ''' <summary>
    ''' Prepares the screen: it loads window options and company and client data, then adds two
    ''' separator-and-button pairs to the main toolbar. Each addition reads the strip, modifies it
    ''' and writes it back, so every step starts from the strip the previous step stored. The button
    ''' names are the same strings OnToolStripItemClick compares against, so renaming one side
    ''' breaks that dispatch.
    ''' </summary>
    Private Sub InitializeForm()

        Dim oBarra As ToolStrip

        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, GetScreenReferenceKey(), False, True, Nothing, False, Nothing)

        Call AppGlobals.Functions.BloquearVentana(Me, False)

        Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, Company, CompanyId, False)
        Call AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, Client, ClientIndex, True, CompanyId, 0)

        oBarra = GetMainToolStrip()
        Call AppGlobals.AddToolStripSeparator(oBarra, StringDecoder.GetString(-943682002), String.Empty)
        Call SetMainToolStrip(oBarra)
        oBarra = GetMainToolStrip()
        Call AppGlobals.AddToolStripButton(String.Empty, oBarra, StringDecoder.GetString(-943681577), 6, StringDecoder.GetString(-943681577), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
        Call SetMainToolStrip(oBarra)
        oBarra = GetMainToolStrip()
        Call AppGlobals.AddToolStripSeparator(oBarra, StringDecoder.GetString(-943671815), String.Empty)
        Call SetMainToolStrip(oBarra)
        oBarra = GetMainToolStrip()
        Call AppGlobals.AddToolStripButton(String.Empty, oBarra, StringDecoder.GetString(-943685496), 7, StringDecoder.GetString(-943685496), String.Empty, 0, AddressOf OnToolStripItemClick, String.Empty, 1)
        Call SetMainToolStrip(oBarra)

        ' Both controls are started with the same connection and CompanyId; the currency display's
        ' own save action is hidden because saving runs through the toolbar.
        Call GetPaymentMethodControl().Iniciar(AppGlobals.Connection, My.Application.Info, CompanyId, dcTipoObjeto.Cliente, LicenseManager.CurrentUser.IndicesGrupoTrabajo)
        Call GetCurrencyDisplay().Iniciar(AppGlobals.Connection, My.Application.Info, CompanyId, Company.DecimalTipoCambio, False, True)

        Call GetCurrencyDisplay().MostrarGuardar(False)

    End Sub

    ''' <summary>
    ''' Single key shared by window options, the file dialog and every message lookup, so all texts
    ''' of this screen resolve under one reference.
    ''' </summary>
    Private Function GetScreenReferenceKey() As String
        Return StringDecoder.GetString(-943675873)
    End Function

#End Region

#Region "Eventos Cliente"

    ''' <summary>
    ''' An empty path from the dialog means the user cancelled, so nothing is loaded and the
    ''' previous screen state stays.
    ''' </summary>
    Private Sub OnBrowseFileClick(sender As Object, e As EventArgs) Handles AcceptButton.Click

        Dim sArchivo As String

        sArchivo = AppGlobals.Functions.AbrirArchivo(GetScreenReferenceKey(), StringDecoder.GetString(-943675867), StringDecoder.GetString(-943694325), String.Empty)

        If sArchivo.Length = 0 Then Exit Sub

        GetFileTextBox().Text = New FileInfo(sArchivo).Name

        Call LoadInvoiceXml(sArchivo)

    End Sub

    ''' <summary>
    ''' Validates one invoice file and fills the screen from it. The save control is hidden first
    ''' and SignatureBytes emptied, and both are restored only on the final lines. Any early Exit
    ''' Sub therefore leaves the screen unable to save this file. Parse or conversion errors fall to
    ''' the Catch, which shows the exception text.
    ''' </summary>
    Private Sub LoadInvoiceXml(ByVal Archivo As String)

        Dim X_XML As XmlDocument
        Dim oNodos As XmlNodeList
        Dim sXML As String
        Dim Nombre As String
        Dim oOpciones As Collection
        Dim sFecha As String
        Dim tbRegistros As DataTable
        Dim oFolioDoc As DrataLor.ocxFolioDocumento

        Call GetPaymentMethodControl().MostrarGuardar(False)

        Try

            ReDim SignatureBytes(-1)

            X_XML = New XmlDocument
            ' With no resolver, the parser does not fetch external resources referenced by the
            ' document.
            X_XML.XmlResolver = Nothing

            Call X_XML.Load(Archivo)

            ' The raw text is read separately from the parsed document so plain substring checks
            ' can decide the tag prefix before any element lookup.
            sXML = System.Text.Encoding.UTF8.GetString(File.ReadAllBytes(Archivo))

            Nombre = String.Empty

            ' When this marker appears, the same string prefixes every element name looked up
            ' below; otherwise Nombre stays empty and unprefixed names are used.
            If sXML.Contains(StringDecoder.GetString(-943699156)) Then
                Nombre = StringDecoder.GetString(-943699156)
            End If
            ' Files containing this second marker are rejected outright, even if the first marker
            ' was found.
            If sXML.Contains(StringDecoder.GetString(-943675836)) Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            oNodos = X_XML.GetElementsByTagName(Nombre & StringDecoder.GetString(-943706105))

            If oNodos.Count = 0 Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            ' Only two namespaces on the first matched element are accepted; the empty Case
            ' branches just let those fall through.
            Select Case oNodos.Item(0).NamespaceURI
                Case StringDecoder.GetString(-943675822)
                Case StringDecoder.GetString(-943704354)
                Case Else
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
            End Select

            With CType(oNodos.Item(0), XmlElement)

                GetNoteLabel().Text = .GetAttribute(StringDecoder.GetString(-943711212))
                GetNoteLabel().Tag = .GetAttribute(StringDecoder.GetString(-943705330))

                ' If the first date attribute is empty after the replacement, a second attribute
                ' is tried. A text that still cannot convert makes CType throw, which the Catch
                ' reports.
                sFecha = .GetAttribute(StringDecoder.GetString(-943705962)).Replace(StringDecoder.GetString(-943716030), StringDecoder.GetString(-943718069))

                If sFecha = String.Empty Then
                    sFecha = .GetAttribute(StringDecoder.GetString(-943706139)).Replace(StringDecoder.GetString(-943716030), StringDecoder.GetString(-943718069))
                End If

                _importDate = CType(sFecha, Date).Date
                GetPaymentTermLabel().Text = .GetAttribute(StringDecoder.GetString(-943705282))

                If GetPaymentTermLabel().Text = String.Empty Then
                    GetCurrencyDisplay().IndiceMoneda(0) = 0
                Else
                    ' The term text is embedded in the query with single quotes doubled. A query
                    ' returning no rows stops the import with message 6.
                    tbRegistros = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943675788) & CompanyId & StringDecoder.GetString(-943675725) & GetPaymentTermLabel().Text.Replace("'", "''") & StringDecoder.GetString(-943716401), True)

                    Using tbRegistros

                        If tbRegistros.Rows.Count = 0 Then
                            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 6, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Exit Sub
                        End If

                        ' Slot 0 always holds the currency found for this invoice; an empty term
                        ' attribute instead sets slot 0 to 0.
                        GetCurrencyDisplay().IndiceMoneda(0) = CLng(tbRegistros.Rows(0)(StringDecoder.GetString(-943717056)))

                    End Using
                End If

                ' The attribute's numeric value picks a second slot that copies slot 0; for
                ' example "2" sets IndiceMoneda(2) to slot 0's value. Val returns 0 for
                ' non-numeric text, so such text just rewrites slot 0.
                If .GetAttribute(StringDecoder.GetString(-943705297)).Length > 0 Then
                    GetCurrencyDisplay().IndiceMoneda(Val(.GetAttribute(StringDecoder.GetString(-943705297)))) = GetCurrencyDisplay().IndiceMoneda(0)
                End If

                ' The attribute must equal one of two accepted values, otherwise message 17 stops
                ' the import.
                If .GetAttribute(StringDecoder.GetString(-943706010)) <> StringDecoder.GetString(-943675691) And .GetAttribute(StringDecoder.GetString(-943706010)) <> StringDecoder.GetString(-943705996) Then
                    Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 17, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
                End If

                oFolioDoc = New DrataLor.ocxFolioDocumento

                Using oFolioDoc

                    Call oFolioDoc.Iniciar(AppGlobals.Connection, My.Application.Info, CompanyId, dcTipoObjeto.FolioDocumento)

                    ' When the folio cannot be loaded for this attribute value, the import stops
                    ' without a message from this method.
                    If Not oFolioDoc.CargarNuevo(True, String.Empty, .GetAttribute(StringDecoder.GetString(-943705970))) Then
                        Exit Sub
                    End If

                    ' The folio type must agree with the prefix: a prefixed file needs folio_ROC,
                    ' and an unprefixed file needs parcialidad. Any other pairing gives message 9.
                    If (Nombre = StringDecoder.GetString(-943699156) And oFolioDoc.TipoFolio <> dcTipoFolio.folio_ROC) Or (Nombre = String.Empty And oFolioDoc.TipoFolio <> dcTipoFolio.parcialidad) Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 9, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Exit Sub
                    End If

                End Using

                ' The info label joins two attributes with no separator, while SavedReference
                ' keeps only the first.
                SavedReference = .GetAttribute(StringDecoder.GetString(-943705970))
                GetInfoLabel().Text = .GetAttribute(StringDecoder.GetString(-943705970)) & .GetAttribute(StringDecoder.GetString(-943705958))

            End With

            ' Item(0) on an empty node list gives Nothing, so a missing element makes the
            ' attribute read throw and ends in the Catch message.
            oNodos = X_XML.GetElementsByTagName(Nombre & StringDecoder.GetString(-943705100))

            With CType(oNodos.Item(0), XmlElement)
                GetTaxLabel().Text = .GetAttribute(StringDecoder.GetString(-943705597))
            End With

            oNodos = X_XML.GetElementsByTagName(Nombre & StringDecoder.GetString(-943702773))

            With CType(oNodos.Item(0), XmlElement)
                GetIssuerLabel().Text = .GetAttribute(StringDecoder.GetString(-943705597))
                GetConceptLabel().Text = .GetAttribute(StringDecoder.GetString(-943705571))
            End With

            oNodos = X_XML.GetElementsByTagName(Nombre & StringDecoder.GetString(-943702229))

            ' Only elements whose attribute matches the compared value update the labels; if
            ' several match, the last one wins.
            For Each oNodo As XmlElement In oNodos
                If oNodo.GetAttribute(StringDecoder.GetString(-943702216)) = StringDecoder.GetString(-943675665) Then
                    GetStatusLabel().Text = oNodo.GetAttribute(StringDecoder.GetString(-943702199)) & StringDecoder.GetString(-943679823)
                    GetStatusLabel().Tag = oNodo.GetAttribute(StringDecoder.GetString(-943702199))
                    ' Any value other than 16 shows the footer with the active box checked.
                    ' Exactly 16 hides it, clears both boxes and resets the retention label.
                    If CDec(Val(oNodo.GetAttribute(StringDecoder.GetString(-943702199)))) <> 16 Then
                        GetFooterPanel().Visible = True
                        GetRetentionCheckBox().Checked = False
                        GetActiveCheckBox().Checked = True
                    Else
                        GetFooterPanel().Visible = False
                        GetRetentionCheckBox().Checked = False
                        GetActiveCheckBox().Checked = False
                        GetRetentionLabel().Text = StringDecoder.GetString(-943704599)
                    End If
                End If
            Next oNodo

            ' oNodos still holds every element from the loop, matching or not, so the tax check
            ' compares its count with the taxes loaded for this company and client.
            oOpciones = New Microsoft.VisualBasic.Collection
            Call AppGlobals.Connection.CargarImpuestos(oOpciones, CompanyId, imImpuestos.IVA_IEPS, ClientIndex, dcTipoObjeto.Cliente, Client.RFC, Company.RFC, False)

            If oOpciones.Count < oNodos.Count Then
                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If

            ' The mere presence of this element, whatever its content, rejects the file with
            ' message 10.
            oNodos = X_XML.GetElementsByTagName(Nombre & StringDecoder.GetString(-943707660))

            If oNodos.Count > 0 Then

                Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringDecoder.GetString(-943717423), 10, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub

            End If

            GetDescriptionTextBox().Text = GetNoteLabel().Text
            GetReferenceTextBox().Text = StringDecoder.GetString(-943702969)

            ' Assumes the button's Tag already holds a date. An earlier date is moved up to the
            ' invoice date, e.g. a Tag of 1 March with an invoice dated 5 March becomes 5 March.
            If CDate(GetBrowseButton().Tag) < _importDate Then
                GetBrowseButton().Text = AppGlobals.Functions.Formato(_importDate, tvTipoCampo.dcCampoFecha, 0, True, False)
                GetBrowseButton().Tag = _importDate
            End If

            Call ShowFolio()

            Call GetPaymentMethodControl().MostrarGuardar(True)
            Call GetPaymentMethodControl().DarFoco()

            ' Reached only after every check has passed, so SignatureBytes is non-empty only for a
            ' fully loaded file.
            SignatureBytes = File.ReadAllBytes(Archivo)

        Catch ex As Exception
            Call MsgBox(ex.Message, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End Try

    End Sub

    ''' <summary>
    ''' Clears Ready as the form starts closing.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Ready = False

    End Sub

    ''' <summary>
    ''' Wraps HabilitarPantalla for callers that pass only an on/off flag.
    ''' </summary>
    Private Sub SetControlsEnabled(ByVal Habilitado As Boolean)

        Call HabilitarPantalla(Habilitado)

    End Sub

#End Region

#Region "Posterior a Guardar Cobrar/Pagar"

    ''' <summary>
    ''' Copies the form's ClientIndex into the payment control so both point at the same client.
    ''' </summary>
    Private Sub SyncCustomerIndex(ByVal sender As Object)

        GetPaymentMethodControl().IndiceCliente = ClientIndex

    End Sub

    ''' <summary>
    ''' Runs whenever the payment control changes. With exactly one installment it restores the
    ''' default reference, description and exchange-rate text and makes those fields read-only. It
    ''' also checks retention when the footer is visible. With any other count the fields become
    ''' editable and retention is unchecked, again only when the footer is visible.
    ''' </summary>
    Private Sub UpdateInstallmentsView(ByVal sender As Object, ByVal bAutomatico As Boolean) Handles PaymentMethodControl.Modificado

        GetInstallmentsLabel().Text = GetPaymentMethodControl().TotalParcialidades

        If GetPaymentMethodControl().TotalParcialidades = 1 Then

            GetReferenceTextBox().Text = StringDecoder.GetString(-943702969)
            GetReferenceTextBox().ReadOnly = True
            GetDescriptionTextBox().ReadOnly = True
            GetDescriptionTextBox().Text = GetNoteLabel().Text
            GetExchangeRateTextBox().ReadOnly = True
            GetExchangeRateTextBox().Text = StringDecoder.GetString(-943704599)
            If GetFooterPanel().Visible = True Then
                GetRetentionCheckBox().Checked = True
            End If

        Else

            GetReferenceTextBox().ReadOnly = False
            GetDescriptionTextBox().ReadOnly = False
            GetExchangeRateTextBox().ReadOnly = False
            If GetFooterPanel().Visible = True Then
                GetRetentionCheckBox().Checked = False
            End If

        End If

        AppGlobals.Functions.DarFoco(GetDescriptionTextBox(), False)

    End Sub

#End Region

#Region "Eventos Menu"

    ''' <summary>
    ''' Dispatches on the item's Name, which must match the names given to the buttons in
    ''' InitializeForm; any other item does nothing.
    ''' </summary>
    Private Sub OnToolStripItemClick(ByVal sender As Object, ByVal e As EventArgs)

        With CType(sender, ToolStripItem)

            Select Case .Name

                Case StringDecoder.GetString(-943685496)
                    Call Me.Close()
                Case StringDecoder.GetString(-943681577)
                    Call ConfirmAndSave()

            End Select

        End With

    End Sub

#End Region

#Region "Eventos Fecha"

    ''' <summary>
    ''' The chosen date does not come back through the return value; it reaches the button through
    ''' OnDateSelected while the picker is open.
    ''' </summary>
    Private Sub OnSelectDateClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click

        Dim bCancelado As Boolean

        bCancelado = SelectDateTime()

    End Sub

    Private Sub OnDateSelected(ByVal Fecha As Date, ByVal PorHora As Boolean, ByVal Minutos As Integer)

        ' Time-based selections are ignored, so only a whole-date choice updates the button.
        If PorHora = True Then Exit Sub

        GetBrowseButton().Tag = Fecha
        GetBrowseButton().Text = AppGlobals.Functions.Formato(Fecha, tvTipoCampo.dcCampoFecha, 0, True, False)

    End Sub

    ''' <summary>
    ''' Shows the date picker modelessly, then disables this form and pumps messages until the
    ''' picker reports it is closed, so the user can work only in the picker. Returns False when the
    ''' picker was cancelled and True otherwise.
    ''' </summary>
    Private Function SelectDateTime() As Boolean

        Call AppGlobals.Connection.HoraServidor()

        Dim oCalendario As New DrataLor.frmSeleccionarFechaHora

        Using oCalendario

            With oCalendario
                AddHandler .Seleccionados, AddressOf OnDateSelected
                .Fecha = CDate(GetBrowseButton().Tag)
                ' The lower bound is the imported invoice date and the upper bound is unlimited,
                ' so no date earlier than the invoice can be chosen.
                Call .Cargar(_importDate, Date.MaxValue, True, 0, False)
                Call AppGlobals.Functions.CentrarForma(Me, oCalendario)
                .ShowInTaskbar = False
                Call .Show(Me)
                Me.Enabled = False

                While .Abierto = True
                    Call Application.DoEvents()
                    Call Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While

                Me.Enabled = True

                ' The handler is detached before the picker is disposed by Using, so a later
                ' picker cannot fire into this one's subscription.
                RemoveHandler .Seleccionados, AddressOf OnDateSelected

                If .Cancelado = True Then
                    Return False
                End If
            End With

        End Using

        Return True

    End Function

#End Region

End Class
