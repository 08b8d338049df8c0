' Sets up the tax-capture part of the document entry form and keeps its toolbar in step with the
' save state. InitializeTaxCapture loads the tax list into _impuestos, then builds a footer label
' table from it, sizes _taxAmounts and calls ShowTotals. It then styles the panels, moves them
' into the header panel and attaches handlers to two capture grids, six selector controls and
' several buttons. MostrarGuardar commits any open cell edit before asking the base form for its
' flag, then shows or hides toolbar buttons based on that flag, the object type and the subtype.
Imports DrataLor.Estructuras
Imports objCaptura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region "ControlCaptura"

#Region "Interface"

    ''' <summary>
    ''' Runs once per form, because each AddHandler below attaches again on every call and a second
    ''' call would fire each handler twice. The loading, building and sizing steps must come before
    ''' ShowTotals.
    ''' </summary>
    Private Sub InitializeTaxCapture()

        ' Fills _impuestos, which BuildTaxRows reads next for both the row count and the tax
        ' columns it disables, so this load must come first.
        AppGlobals.Connection.CargarImpuestos(_impuestos, Empresa, imImpuestos.TodosMovimientos, 0, dcTipoObjeto.BaseImpuesto, String.Empty, String.Empty, True)

        BuildTaxRows()

        ' Gives _taxAmounts two elements, indexes 0 and 1, and discards any earlier contents
        ' before the totals are shown.
        ReDim _taxAmounts(1)

        ShowTotals()

        GetMainPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetMainPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        ' Both panels are moved into the header panel and brought to the front so they draw above
        ' the header's other children.
        GetMainPanel().Parent = GetHeaderPanel()
        GetMainPanel().BringToFront()

        GetSearchPanel().BackColor = AppGlobals.ColorPalette.FondoMarco
        GetSearchPanel().ForeColor = AppGlobals.ColorPalette.TextoMarco
        GetSearchPanel().Parent = GetHeaderPanel()
        GetSearchPanel().BringToFront()

        GetInputBox().BackColor = Color.White
        ObtenerPanelCabecera().Height = 120

        ' The main grid's events cover button presses, field validation, applied and edited
        ' values, errors, completed lines and line removal.
        AddHandler GetCapturaControl().BotonAplicado, AddressOf HandleCellAction
        AddHandler GetCapturaControl().CampoProcesando, AddressOf ValidateQuantity
        AddHandler GetCapturaControl().CampoAplicado, AddressOf ApplyCellChange
        AddHandler GetCapturaControl().CampoModificado, AddressOf MarkEditedLine
        AddHandler GetCapturaControl().Errores, AddressOf ShowCaptureError
        AddHandler GetCapturaControl().LineaCompleta, AddressOf EnsureTrailingLine
        AddHandler GetCapturaControl().QuitarLinea, AddressOf HandleLineRemoval
        AddHandler GetCapturaControl().LineaEliminada, AddressOf RefreshAfterLineChange
        AddHandler GetSecondCapturaControl().BotonAplicado, AddressOf ValidateDateField
        AddHandler GetSecondCapturaControl().CampoAplicado, AddressOf FormatUpperField
        AddHandler GetSecondCapturaControl().QuitarLinea, AddressOf UpdateSerialFlags
        AddHandler GetSecondCapturaControl().LineaEliminada, AddressOf RenumberLines
        ' All six selector controls share one change handler.
        AddHandler GetCustomerCodeControl().Modificado, AddressOf HandleButtonClick
        AddHandler GetDocumentFolioControl().Modificado, AddressOf HandleButtonClick
        AddHandler GetPaymentMethodControl().Modificado, AddressOf HandleButtonClick
        AddHandler GetSecondPersonalControl().Modificado, AddressOf HandleButtonClick
        AddHandler GetCurrencyDisplayControl().Modificado, AddressOf HandleButtonClick
        AddHandler GetConceptDocument().Modificado, AddressOf HandleButtonClick
        ' Several buttons share a handler in pairs, such as the first two and the cancel and
        ' delete buttons.
        AddHandler GetFirstButton().Click, AddressOf FocusValueColumn_Click
        AddHandler GetSecondButton().Click, AddressOf FocusValueColumn_Click
        AddHandler GetThirdButton().Click, AddressOf ApplyValue_Click
        AddHandler GetCancelButton().Click, AddressOf FocusSerieColumn_Click
        AddHandler GetDeleteButton().Click, AddressOf FocusSerieColumn_Click
        AddHandler GetConfirmButton().Click, AddressOf ApplyLines_Click
        AddHandler GetSaveButton().Click, AddressOf OpenSerieLote_Click
        AddHandler GetExtraButton().Click, AddressOf ClearSerialLotesClick
        AddHandler GetButton01().Click, AddressOf OnActionButtonClick
        AddHandler GetButton05().Click, AddressOf OnActionButtonClick
        AddHandler GetButton02().Click, AddressOf HandleDateButtonClick
        AddHandler GetButton03().Click, AddressOf HandleDateButtonClick
        AddHandler GetPrintButton().Click, AddressOf ProcesarClicPago
        AddHandler GetButton04().Click, AddressOf EditComplement

    End Sub

    ''' <summary>
    ''' Builds a label table in the footer with one row per loaded tax and a few fixed rows. It then
    ''' locks the tax columns of the main grid that have no loaded tax.
    ''' </summary>
    Private Sub BuildTaxRows()

        Dim ctrl As Control

        Dim limp As Integer

        ' Row count must match the AddLabelPair calls below and use the same customer/supplier and
        ' amount test as the conditional row. Example: 3 taxes and a supplier movement with amount 50
        ' gives 2 + 3 + 1 + 1 = 7.
        limp = 3 + _impuestos.Count
        If (_objectType = dcTipoObjeto.MovimientosClientes Or _objectType = dcTipoObjeto.MovimientosProveedores) And _amount > 0 Then
            limp = limp + 1
        End If

        GetDetailPanel().Size = New Size(110, 110)

        ' The table is created with exactly limp rows, so every AddLabelPair call below must be
        ' counted in limp.
        ctrl = AppGlobals.CreateTwoColumnTable(GetFooterPanel(), limp)

        AppGlobals.AddLabelPair(ctrl, StringDecoder.GetString(-943658899), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 3, String.Empty))
        AppGlobals.AddLabelPair(ctrl, StringDecoder.GetString(-943706549), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943603826), 1, String.Empty))

        ' Each tax adds one row whose label is a fixed prefix joined to the tax number.
        For Each imp As celImpuesto In _impuestos
            AppGlobals.AddLabelPair(ctrl, StringDecoder.GetString(-943707745) & imp.Numero, imp.Nombre)
        Next

        AppGlobals.AddLabelPair(ctrl, StringDecoder.GetString(-943706520), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 2, String.Empty))

        ' Uses the same test as the row count above, so this row is added only when that extra row
        ' was counted.
        If (_objectType = dcTipoObjeto.MovimientosClientes Or _objectType = dcTipoObjeto.MovimientosProveedores) And _amount > 0 Then
            AppGlobals.AddLabelPair(ctrl, StringDecoder.GetString(-943710164), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943653910), 4, String.Empty))
        End If

        AppGlobals.FitHeaderPanel(GetFooterPanel())

        ctrl = Nothing

        Dim idx As Integer

        ' Handles tax slots 1 and 2. When no tax with that key is loaded and the grid has the
        ' matching column, the column becomes non-editable. For example, with only tax 1 loaded,
        ' column 2 is locked and column 1 is left as it is.
        For idx = 1 To 2
            If Not _impuestos.Contains(StringDecoder.GetString(-943694192) & idx) Then
                If GetCapturaControl().Columnas.Contains(StringDecoder.GetString(-943707745) & idx) Then
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943707745) & idx) = Captura.celEditable.No_entra
                End If
            End If
        Next

        ' Only when drawing is already on, the property is set to True again so its setter runs
        ' after the column changes. When drawing is off, it stays off.
        If GetCapturaControl().Dibujar Then
            GetCapturaControl().Dibujar = True
        End If

    End Sub

#End Region

#Region "Objetos"

    ''' <summary>
    ''' Closes the open cell edit first so the base form works with current values. The flag
    ''' returned by the base call then drives nearly every button: most are shown only when it is
    ''' False.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal a As Boolean) As Boolean

        FinishCellEdit(True, 2)

        a = MyBase.MostrarGuardar(a)

        ' GENERAR needs the flag False, a subtype of Ninguno or CapturarLineas, and an
        ' ObjectSubType other than FacturaComplemento. ACCIÓN also accepts GeneraAccion.
        AppGlobals.Functions.BotonVisible(GetToolBar(), "GENERAR", Not a And (_objectSubType = dcSubTipoObjeto.Ninguno Or _objectSubType = dcSubTipoObjeto.CapturarLineas) And ObjectSubType <> dcTipoObjeto.FacturaComplemento, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), "ACCIÓN", Not a And (_objectSubType = dcSubTipoObjeto.Ninguno Or _objectSubType = dcSubTipoObjeto.CapturarLineas Or _objectSubType = dcSubTipoObjeto.GeneraAccion), False)

        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943603936), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943604574), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620569), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620522), Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943663200), Not a, False)

        AppGlobals.Functions.BotonVisible(GetToolBar(), "COPIAR REGISTRO", Not a, True)

        ' Unlike the others, ELIMINAR stays visible when the flag is True if AgreedPriceId > 0.
        ' For example, with the flag True and AgreedPriceId = 5, it is shown.
        AppGlobals.Functions.BotonVisible(GetToolBar(), "ELIMINAR", Not a Or AgreedPriceId > 0, False)

        AppGlobals.Functions.BotonVisible(GetToolBar(), "PDF", Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), "VER ARCHIVO", Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), "ADJUNTAR ARCHIVO", Not a, False)
        AppGlobals.Functions.BotonVisible(GetToolBar(), "CDF", Not a, False)
        ' CORREO also requires _editMode = 0.
        AppGlobals.Functions.BotonVisible(GetToolBar(), "CORREO", Not a And _editMode = 0, False)

        ' These two buttons are offered only for existing customer or supplier movements.
        ' Otherwise they are hidden whatever the flag is.
        If (_objectType = dcTipoObjeto.MovimientosClientes Or _objectType = dcTipoObjeto.MovimientosProveedores) And Not Nuevo Then
            AppGlobals.Functions.BotonVisible(GetToolBar(), "MONEDA INVERSA", Not a, True)
            AppGlobals.Functions.BotonVisible(GetToolBar(), "EXPORTAR FACTURA", Not a, True)
        Else
            AppGlobals.Functions.BotonVisible(GetToolBar(), "MONEDA INVERSA", False, True)
            AppGlobals.Functions.BotonVisible(GetToolBar(), "EXPORTAR FACTURA", False, True)
        End If

        ' Returns the base result unchanged, so callers see the same flag that set the buttons.
        Return a

    End Function

#End Region

#End Region

End Class
