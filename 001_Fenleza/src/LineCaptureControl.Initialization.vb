' Sets up and loads a capture control for documents of several event types. InitializeControls
' fills captions and icons, adds the columns of the summary grid and of the capPartidas capture
' grid, and starts the currency, person, payment and fiscal catalogue controls. LoadEvent then
' either prepares a new record with defaults (id below 1) or reads its DOCUMENTO row and lines,
' and finally shows the panels that suit the event type. SelectTextOnEnter, ValidateOnLeave and
' OnFieldTextChanged share _fieldValues (keyed by control Tag) and the _isFormatting, _isBusy and
' _isDirty flags, and DetachEvents unhooks them and releases _fieldValues.
Imports DrataLor.Estructuras
Imports objCaptura
Imports System.Collections.ObjectModel
Imports System.Data.OleDb
Imports System.Text

Partial Public NotInheritable Class LineCaptureControl
    Inherits UserControl

    Private Sub InitializeControls()
        Dim grid As DataGridView
        ' Both button images are looked up by key in the shared IconosGeneral image list.
        GetButton05().Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943684619))
        GetButton04().Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943620780))
        ' Every radio caption comes from the same MostrarSistema key and differs only in the index
        ' passed.
        GetRadioButton01().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 14)

        GetTertiaryRadio().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 12)
        GetSecondaryRadio().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 13)
        GetRadioButton02().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 10)
        GetRadioButton03().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 21)
        GetRadioButton04().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), 22)
        ' Keeps only the text before the first ": ". InStr is 1-based, so "Abc: x" gives 4 and
        ' Substring(0, 3) yields "Abc"; the caption must contain ": " for this to work.
        GetRadioButton01().Text = GetRadioButton01().Text.Substring(0, InStr(GetRadioButton01().Text, ": ", CompareMethod.Binary) - 1)

        With GetDataGridView01()
            ' Columns are added only while the grid is empty, so calling InitializeControls again
            ' does not duplicate them.
            If .ColumnCount = 0 Then
                ' Each column is a fetch, AddGridColumn, store-back round trip; the form name keys
                ' the captions, and the order of calls is the column order. LoadEvent later hides
                ' "Descripción" by this name.
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Codigo", 6, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Numerico, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Producto", 1, 100, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.SiNo, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Actividad", 0, 70, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Serie", 2, 100, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.SiNo, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Estacion", 10, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.MenuCatalogo, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Concepto", 9, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.MenuCatalogo, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Proyecto", 0, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Entero, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Responsable", 0, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Entero, 0, String.Empty)
                SetDataGridView01(grid)
                grid = GetDataGridView01()
                AppGlobals.AddGridColumn(Me.Nombre, grid, "Descripción", 3, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Alfanumerico, 0, String.Empty)
                SetDataGridView01(grid)
            End If
        End With

        With Me.capPartidas
            ' The capture grid is started only while Cargado is false, so an already started grid
            ' keeps its setup.
            If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)

            If .TotalColumnas = 0 Then
                ' Drawing is switched off while the columns are added and back on once all
                ' thirteen exist.
                .Dibujar = False
                ' Captions come from MensajePantallaReferencia under this form's name and
                ' "gvwCuerpo"; the caption indices do not follow column order, so keep each index
                ' with its column when reordering.
                .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 8, String.Empty), 150, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.Editable, 0, HorizontalAlignment.Left, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("CodNumerico", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 9, String.Empty), 120, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.NoEditable, 0, HorizontalAlignment.Left, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("ListaPrecios", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 10, String.Empty), 100, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.Editable, 0, HorizontalAlignment.Left, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Producto", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 1, String.Empty), 150, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.EditableConBusqueda, 50, HorizontalAlignment.Left, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Unidad", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 2, String.Empty), 150, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.NoEditable, 0, HorizontalAlignment.Left, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Existencia", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 11, String.Empty), 90, Captura.celTipoCampo.Numerico, Captura.celEditable.EditableNumerico, 0, HorizontalAlignment.Right, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Disponible", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 13, String.Empty), 90, Captura.celTipoCampo.Numerico, Captura.celEditable.NoEditable, 0, HorizontalAlignment.Right, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("TasaImpuesto", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 3, String.Empty), 80, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.EditableConBusqueda, 0, HorizontalAlignment.Center, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Impuesto", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 5, String.Empty), 80, Captura.celTipoCampo.Alfanumerico, Captura.celEditable.EditableConBusqueda, 0, HorizontalAlignment.Center, Captura.celOpcional.NoPermite, 0)
                ' Cantidad and the following numeric columns round to the company's
                ' DecimalCantidades; Cantidad is the only column marked celOpcional.NoVisible.
                .AgregarColumna("Cantidad", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 4, String.Empty), 80, Captura.celTipoCampo.Numerico, Captura.celEditable.EditableNumerico, _companyData.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.NoVisible, 0)
                .AgregarColumna("CantidadInventario", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 6, String.Empty), 80, Captura.celTipoCampo.Numerico, Captura.celEditable.NoEditable, _companyData.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Precio", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 7, String.Empty), 80, Captura.celTipoCampo.Numerico, Captura.celEditable.NoEditable, _companyData.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.NoPermite, 0)
                .AgregarColumna("Descuento", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "gvwCuerpo", 12, String.Empty), 80, Captura.celTipoCampo.Numerico, Captura.celEditable.EditableNumerico, _companyData.DecimalCantidades, HorizontalAlignment.Right, Captura.celOpcional.NoPermite, 0)
                .Dibujar = True
            End If
        End With

        ' Both currency controls use the company's exchange-rate decimals; only the object type
        ' passed differs between the two person controls below.
        GetMoneyDisplay01().Iniciar(AppGlobals.Connection, My.Application.Info, _ownerId, _companyData.DecimalTipoCambio, False, True)
        GetCurrencyControl().Iniciar(AppGlobals.Connection, My.Application.Info, _ownerId, _companyData.DecimalTipoCambio, False, True)

        GetPersonControl().Iniciar(AppGlobals.Connection, My.Application.Info, _ownerId, dcTipoObjeto.Personal, True, True)
        GetSecondPersonControl().Iniciar(AppGlobals.Connection, My.Application.Info, _ownerId, dcTipoObjeto.Empresa, True, True)

        GetPaymentMethodControl().Iniciar(AppGlobals.Connection, My.Application.Info, _ownerId, dcTipoObjeto.FormaPago, Nothing)

        GetFiscalCatalogControl().Iniciar(AppGlobals.Connection, StringDecoder.GetString(-943693350))

        ' The side panel needs more than four licensed terminals; LoadEvent applies the same test
        ' to the currency panel.
        GetSidePanel().Visible = LicenseManager.MaxTerminals > 4

        ' Item values run 1 to 7 in order, so LoadEvent can select a stored memo type by
        ' SelectedIndex = value - 1.
        For s As Integer = 1 To 7
            GetTypeComboBox().Items.Add(New celValores(s, AppGlobals.Variables.MostrarDia(s), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
        Next
    End Sub

    ''' <summary>
    ''' Form key used for grid column captions and message lookups.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943574408)
        End Get
    End Property

    ''' <summary>
    ''' Unhooks the shared handlers and empties _fieldValues by disposing and removing the item at
    ''' index Count until Count is 0, then clears and drops the collection.
    ''' </summary>
    Public Sub DetachEvents()
        _parentDashboard = Nothing

        Call AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf SelectTextOnEnter, AddressOf ValidateOnLeave, AddressOf OnFieldTextChanged, Nothing)

        If Me._fieldValues IsNot Nothing Then
            While Me._fieldValues.Count > 0
                DirectCast(Me._fieldValues.Item(_fieldValues.Count), celCampo).Dispose()
                Me._fieldValues.Remove(_fieldValues.Count)
            End While
            Me._fieldValues.Clear()
            Me._fieldValues = Nothing
        End If
    End Sub

    Private Sub HandleNoOp(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

    End Sub

    ''' <summary>
    ''' Read-only boxes get a caret at the start with nothing selected; editable boxes select all so
    ''' typing replaces the value.
    ''' </summary>
    Private Sub SelectTextOnEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, System.Windows.Forms.TextBox)
            If .ReadOnly Then
                .Select(0, 0)
            Else
                .SelectAll()
            End If
        End With
    End Sub

    Private Sub ValidateOnLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctl As System.Windows.Forms.Control = DirectCast(sender, System.Windows.Forms.Control)
        ' The Tag is the field key, so untagged controls are not validated.
        If ctl.Tag Is Nothing Then Exit Sub

        ' Controls whose name contains "lib" only get their back colour reset to white.
        If ctl.Name.Contains("lib") Then
            ctl.BackColor = Drawing.Color.White
            Exit Sub
        End If

        With DirectCast(sender, System.Windows.Forms.TextBox)
            Select Case .Name
                ' A change in either of these two boxes reapplies the event layout.
                Case "txtPeso", "txtEstatura"
                    Call ApplyEventLayout()
            End Select
        End With

        Try
            ' Only tags containing "°" are keys into _fieldValues; ValidarCampo checks the control
            ' against its field, and a failed check paints it with the required-field colour.
            If CStr(ctl.Tag).Contains("°") Then
                Dim campo As celCampo = DirectCast(Me._fieldValues(ctl.Tag), celCampo)
                Dim stcValidacion As ValidacionCampo = AppGlobals.Connection.ValidarCampo(campo, ctl, True, False)

                If stcValidacion.Valido Then
                Else
                    ctl.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
                End If

                ' The code box is forced to at least 1 and the name box is never left below it.
                ' For example, code "0" and name "0" become "1" and "1"; code "3" with name "2"
                ' sets name to "3".
                If ctl.Name = "txtDias" Then
                    If Val(GetCodeTextBox().Text) < 1 Then GetCodeTextBox().Text = "1"
                    If Val(GetNameTextBox().Text) < Val(GetCodeTextBox().Text) Then GetNameTextBox().Text = GetCodeTextBox().Text
                End If

                ' Leaving this box only raises the name box to the code box value; unlike txtDias,
                ' no minimum of 1 is imposed.
                If ctl.Name = "txtVencimiento" Then
                    If Val(GetNameTextBox().Text) < Val(GetCodeTextBox().Text) Then
                        GetNameTextBox().Text = GetCodeTextBox().Text
                    End If
                End If
            End If
        Catch : End Try
    End Sub

    Private Sub OnFieldTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtField As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)
        ' _isFormatting is True while FormatoTexto runs, so any TextChanged raised during
        ' formatting returns here. Changes made while busy, on read-only boxes, on untagged boxes
        ' or with IsLoaded off do not mark the control dirty.
        If _isFormatting Or txtField.ReadOnly Or _isBusy Or Not IsLoaded Or txtField.Tag Is Nothing Then Exit Sub

        Dim celCampoIndividual As DrataLor.Estructuras.celCampo
        ' The delegate is copied before the null check, and listeners receive the TextBox03 text,
        ' which LoadEvent fills with the event type caption.
        Dim handler As ChangedEventHandler = RecordChangedEvent
        If handler IsNot Nothing Then handler.Invoke(Me, GetTextBox03().Text)
        _isDirty = True

        If CStr(txtField.Tag).Contains("°") Then
            celCampoIndividual = DirectCast(Me._fieldValues(txtField.Tag), celCampo)
            ' Raised before FormatoTexto so the TextChanged it causes returns at the guard above;
            ' the flag is cleared below whether or not formatting ran.
            _isFormatting = True
            AppGlobals.Functions.FormatoTexto(txtField, celCampoIndividual.Mensaje.TipoCampo, celCampoIndividual.Mensaje.Longitud, False)
        End If

        _isFormatting = False
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' 256 and 260 are the Windows WM_KEYDOWN and WM_SYSKEYDOWN messages; other messages go
        ' straight to the base class.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Enter
                    If Not Me.ActiveControl Is Nothing Then
                        With Me.ActiveControl
                            ' Enter on controls with these three-letter name prefixes is turned
                            ' into Tab, and returning True stops the base class from also handling
                            ' it; other controls keep normal Enter.
                            Select Case .Name.Substring(0, 3)
                                Case "txt", "mtb", "chk", "cfp", "cla", "clb", StringDecoder.GetString(-943441479) : SendKeys.Send("{Tab}") : Return True
                            End Select
                        End With
                    End If
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' lngRegistro is the document id (below 1 means new), tipoEvento is used only for new records,
    ''' and lngTipoEvento is stored as the parent id.
    ''' </summary>
    Public Sub LoadEvent(ByVal lngRegistro As Long, ByVal tipoEvento As DrataLor.Estructuras.srTipoEvento, ByVal lngTipoEvento As Long)
        RecordId = lngRegistro
        _parentId = lngTipoEvento

        ' A new record takes its event type from the argument; an existing one reads it from
        ' DO_TIPOEVENTO below.
        If RecordId < 1 Then
            _eventType = tipoEvento
            GetCheckBox01().Checked = True
            GetRadioButton01().Checked = True

            ' The alert and cancel workflow ids are kept in the button Tags. Defaults come from
            ' keys built from prefix, event type and owner id, e.g. event type 3 and owner 12 give
            ' "Flw3Evento12", with 0 when unset.
            GetButton03().Tag = CLng(AppGlobals.ReadKeyValue("Flw" & _eventType & "Evento" & CStr(_ownerId), 0))
            GetButton06().Tag = CLng(AppGlobals.ReadKeyValue("FwCo" & _eventType & "Evento" & CStr(_ownerId), 0))

            GetTextBox03().Text = AppGlobals.Variables.MostrarTipoEvento(_eventType)
            ' Both boxes start at "1", matching the minimum ValidateOnLeave enforces for txtDias.
            GetCodeTextBox().Text = "1"
            GetNameTextBox().Text = "1"
            GetStatusControl().Text = StringDecoder.GetString(-943711661)

            ' Index 0 resets each selector before editing starts.
            GetMoneyDisplay01().IndiceMoneda(0) = 0
            GetCurrencyControl().IndiceMoneda(0) = 0
            GetPaymentMethodControl().IndiceFormaPago = 0
            GetPersonControl().IndicePersonal = 0
            GetSecondPersonControl().IndicePersonal = 0

            ' Only new records enter edit mode here.
            Call SetEditMode(True)
        Else
            ' CargarCamposVentana fills the window's fields and _fieldValues from the row before
            ' the individual columns are copied to the custom controls; the record must exist,
            ' since Rows(0) is read directly.
            Using dtDatosGenerales As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM DOCUMENTO WHERE DO_ID=" & RecordId, True)
                Call AppGlobals.Connection.CargarCamposVentana(Me, _fieldValues, dtDatosGenerales, StringDecoder.GetString(-943422498), False)

                With dtDatosGenerales.Rows(0)
                    _eventType = .Item("DO_TIPOEVENTO")

                    GetButton03().Tag = CLng(.Item("DO_FLUJOALERTA"))
                    GetButton06().Tag = CLng(.Item("DO_FLUJOCANCELA"))

                    GetMoneyDisplay01().IndiceMoneda(0) = .Item("DO_MONEDA")
                    GetCurrencyControl().IndiceMoneda(0) = .Item("DO_MONEDACOTIZA")
                    GetPaymentMethodControl().IndiceFormaPago = .Item("DO_FORMAPAGO")
                    GetPersonControl().IndicePersonal = .Item("DO_PERSONAL")
                    GetSecondPersonControl().IndicePersonal = .Item("DO_RESPONSABLECOTIZA")

                    GetFiscalCatalogControl().CodigoFiscal = .Item("DO_USOCFDI")
                    GetValueTextBox().Text = AppGlobals.Connection.LeerObservaciones(dcTipoObjeto.Documento, RecordId)

                    ' Memo types 1 to 7 with origin 2 select a day in the combo, e.g. type 3 gives
                    ' index 2, the third day; other combinations leave the combo unchanged.
                    If CByte(.Item("DO_TIPOMEMO")) > 0 And CByte(.Item("DO_TIPOMEMO")) < 8 And CByte(.Item("DO_ORIGENMEMO")) = 2 Then
                        GetTypeComboBox().SelectedIndex = CByte(.Item("DO_TIPOMEMO")) - 1
                    End If
                End With
            End Using

            ' Lines are loaded after the header so they see the header's event type and
            ' selections.
            Call LoadLines()
        End If

        ' Both panels are hidden first and reshown only for the types that use them; types not
        ' listed show no extra panels.
        GetPanel09().Hide()
        GetCurrencyPanel().Hide()
        Select Case _eventType
            Case srTipoEvento.Cobro
                GetPanel10().Show()
                GetCheckBox01().Show()
                GetRadioButton03().Show()
                GetRadioButton04().Show()
                ' The currency panel follows the same more-than-four-terminals rule as the side
                ' panel.
                GetCurrencyPanel().Visible = LicenseManager.MaxTerminals > 4
            Case srTipoEvento.OrdenSuministros
                GetCheckBox01().Show()
                GetPanel15().Show()
                GetPanel11().Show()
                GetPanel09().Show()
                GetCurrencyPanel().Visible = LicenseManager.MaxTerminals > 4
            Case srTipoEvento.OrdenServicios
                GetCheckBox01().Show()
                GetPanel11().Show()
                GetPanel09().Show()
                GetCurrencyPanel().Visible = LicenseManager.MaxTerminals > 4
            Case srTipoEvento.Contratos
                GetPanel08().Show()
                GetPanel09().Show()
            Case srTipoEvento.Cotizacion
                GetPanel08().Show()
                GetPanel09().Show()
            Case srTipoEvento.PlanTrabajo
                GetCheckBox01().Show()
                GetPanel10().Show()
                GetCurrencyPanel().Visible = LicenseManager.MaxTerminals > 4
        End Select

        GetLabel02().Text = AppGlobals.Variables.MostrarTipoEvento(_eventType)
        ' Button captions are resolved from the workflow ids stored in the Tags, which both
        ' branches above have set.
        GetButton03().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, CLng(GetButton03().Tag))
        GetButton06().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, CLng(GetButton06().Tag))

        Select Case _eventType
            Case srTipoEvento.OrdenSuministros, srTipoEvento.Cobro, srTipoEvento.PlanTrabajo
                ' The description column is hidden for these three types and is not shown again
                ' here.
                GetDataGridView01().Columns("Descripción").Visible = False
        End Select

        ' The layout is applied last, once all panels for the event type have been shown.
        Call ApplyEventLayout()
    End Sub

End Class
