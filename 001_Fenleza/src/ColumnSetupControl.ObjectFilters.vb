Imports DrataLor.Estructuras

Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Child controls that the control's layout code creates and places. WithEvents lets handlers
    ''' bind to their events.
    ''' </summary>
    Friend WithEvents _resultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _textColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _commandBar As System.Windows.Forms.ToolStrip
    Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents _filterPanel As System.Windows.Forms.Panel
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _subtitleLabel As System.Windows.Forms.Label
    Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents _amountLabel As System.Windows.Forms.Label
    Friend WithEvents _statusLabel As System.Windows.Forms.Label
    Friend WithEvents _fourthLabel As System.Windows.Forms.Label
    Friend WithEvents _customerLabel As System.Windows.Forms.Label
    Friend WithEvents _documentLabel As System.Windows.Forms.Label
    Friend WithEvents _searchBox As DrataLor.ocxBuscar
    Friend WithEvents _commandBar2 As DrataLor.ocxComandos
    Friend WithEvents _bodyPanel As System.Windows.Forms.Panel
    Friend WithEvents _datePicker As DrataLor.ocxSeleccionFecha
    Friend WithEvents _filterPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _centerPanel As System.Windows.Forms.Panel
    Friend WithEvents _rightPanel As System.Windows.Forms.Panel
    Friend WithEvents _firstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _optionPending As System.Windows.Forms.RadioButton
    Friend WithEvents _optionClosed As System.Windows.Forms.RadioButton
    Friend WithEvents _groupLabel As System.Windows.Forms.Label
    Friend WithEvents _optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents _fourthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _fifthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _optionThird As System.Windows.Forms.RadioButton
    Friend WithEvents _optionFourth As System.Windows.Forms.RadioButton
    Friend WithEvents _eighthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _ninthRadio As System.Windows.Forms.RadioButton

    Public Sub SetObjectFilters(ByVal contextId As Long, ByVal documentType As dcTipoObjeto, ByVal documentNumber As Long, ByVal objectType As dcTipoObjeto, ByVal flowIndex As Long, ByVal filterObjectType As dcTipoObjeto)
        ' All six values are stored before anything is loaded, so that setup and LoadRecords can
        ' read them from the fields.
        _objectType = objectType : _documentType = documentType : _documentNumber = documentNumber : _contextId = contextId : _flowIndex = flowIndex : _filterObjectType = filterObjectType
        ' When the object type matches no case, _filterType keeps whatever value it had from an
        ' earlier call.
        Select Case _objectType
            Case dcTipoObjeto.Ficha, 30, 602, 60, 601, 209, 220
                _filterType = dcTipoObjeto.Ficha
            Case dcTipoObjeto.Archivo
                _filterType = dcTipoObjeto.Archivo
            Case dcTipoObjeto.Ubicacion
                ' For Ubicacion, customer-side documents map to Ficha and supplier-side documents
                ' map to Archivo. For example, Factura gives Ficha and Compra gives Archivo. Any
                ' other document type leaves _filterType unchanged.
                Select Case _documentType
                    Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DocumentoCargoCliente, dcTipoObjeto.DocumentoAbonoCliente, dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.PresupuestoDocumento, dcTipoObjeto.Entrega, dcTipoObjeto.DevolucionProductoIncluido, dcTipoObjeto.AnticipoCliente
                        _filterType = dcTipoObjeto.Ficha
                    Case dcTipoObjeto.OrdenCompra, dcTipoObjeto.Compra, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.DocumentoCargoProveedor, dcTipoObjeto.DocumentoAbonoProveedor
                        _filterType = dcTipoObjeto.Archivo
                End Select
        End Select

        ' The flag is set only after BuildColumnsAndToolbar returns, so if setup throws, the next
        ' call runs setup again.
        If _filterEnabled = False Then
            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943708812))
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            BuildColumnsAndToolbar()
            _filterEnabled = True
            ' This list is not the one used for _filterType: it adds Archivo, 218 and 221 and
            ' leaves out 209, 220 and Ubicacion. For example, Ubicacion with Factura sets
            ' _filterType to Ficha but loads with Inicial.
            Select Case _objectType
                Case 602, 30, dcTipoObjeto.Ficha, dcTipoObjeto.Archivo, 60, 601, 218, 221
                    LoadRecords(grTipoFiltro.Todo, String.Empty)
                Case Else
                    LoadRecords(grTipoFiltro.Inicial, String.Empty)
            End Select
        Else
            LoadRecords(CType(0, grTipoFiltro), String.Empty)
        End If
    End Sub
End Class
