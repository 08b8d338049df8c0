''' <summary>
''' Lets the user choose which stock entries of the current document line's product and warehouse
''' make up its quantity, and returns the choice. Cargar stores the caller's context, then
''' IniciarControles builds the toolbar and grid columns and CargarPartidas fills one grid row per
''' usable entry returned by the query. Rows whose key is already used by another line of mPartidas
''' are hidden, but entries saved for this same line come back. Ticking rows, editing quantities or
''' AplicarAutomatico change the selection, and CalcularTotalSeleccionado keeps the selected-total
''' label in step. AplicarCambios checks that total against the target and writes the chosen rows
''' into mObjeto when given, otherwise into mPartida, then closes and Abierto turns False.
''' </summary>
Public Class frm_alSerieLotePedimento
  Private mEmpresa As Long
  ''' <summary>
  ''' When not Nothing, this grid receives the result in AplicarCambios and also supplies earlier
  ''' quantities, matched by line ID, when rows are loaded.
  ''' </summary>
  Private mObjeto As objCaptura.Captura
  ''' <summary>
  ''' Target quantity; it is shown in the objective label, and AplicarCambios and AplicarAutomatico
  ''' compare against it.
  ''' </summary>
  Private mCantidad As Decimal
  Private mDeci As Integer
  ''' <summary>
  ''' Document line being assigned: its warehouse and product drive the query, its costing method
  ''' sets the row order, and its Maneja flags set which columns can be edited.
  ''' </summary>
  Private mPartida As DrataLor.Estructuras.celPartida
  Private mPartidas As objCaptura.Captura
  ''' <summary>
  ''' Index of mPartida's line within mPartidas; that line is skipped when collecting keys in use
  ''' and instead supplies this line's saved entries.
  ''' </summary>
  Private mLineaPartidas As Integer
  ''' <summary>
  ''' AplicarCambios checks this to accept a selected total below the target for Pedido documents.
  ''' </summary>
  Private mTipoDocumento As DrataLor.Estructuras.dcTipoObjeto

  ''' <summary>
  ''' Set to False by FormClosing on every way of closing, so a caller can poll it to learn when the
  ''' form is gone.
  ''' </summary>
  Public Abierto As Boolean = True

  ''' <summary>
  ''' Must be called before the form is used: the fields are set first because IniciarControles
  ''' reads mCantidad, mDeci and mPartida, and CargarPartidas reads all of them.
  ''' </summary>
  Public Sub Cargar(ByVal mEmpresa As Long, ByVal mObjeto As objCaptura.Captura, ByVal mCantidad As Decimal, ByVal mDecimalCantidad As Integer, _
                          ByVal mPartida As DrataLor.Estructuras.celPartida, _
                          ByVal mPartidas As objCaptura.Captura, ByVal mLineaPartidas As Integer, ByVal mTipoDocumento As DrataLor.Estructuras.dcTipoObjeto)
    Me.mEmpresa = mEmpresa
    Me.mObjeto = mObjeto
    Me.mPartida = mPartida
    Me.mCantidad = mCantidad
    Me.mDeci = mDecimalCantidad
    Me.mPartidas = mPartidas
    Me.mLineaPartidas = mLineaPartidas
    Me.mTipoDocumento = mTipoDocumento
    AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
    Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661079), 2, String.Empty)
    ' Columns must exist before CargarPartidas writes values into new lines, so this order
    ' matters.
    Call IniciarControles()
    Call CargarPartidas()
  End Sub

  Private Sub IniciarControles()
    ' The target is formatted once here; the assigned and selected labels start at zero and are
    ' rewritten by CargarPartidas and CalcularTotalSeleccionado.
    LblCantidadObjetivo.Text = AppGlobals.Functions.Formato(mCantidad, DrataLor.Estructuras.tvTipoCampo.Decimal, mDeci, True, False)
    LblCantidadAsignada.Text = AppGlobals.Functions.Formato(CDec(0), DrataLor.Estructuras.tvTipoCampo.Decimal, mDeci, True, False)
    LblCantidadSeleccionada.Text = AppGlobals.Functions.Formato(CDec(0), DrataLor.Estructuras.tvTipoCampo.Decimal, mDeci, True, False)

    AppGlobals.AddToolStripSeparator(ToolBar, StringDecoder.GetString(-943682002), String.Empty)

    ' Both toolbar buttons go to BotonHandler, which tells them apart by Name, so the names given
    ' here must match its Case labels.
    AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringDecoder.GetString(-943681577), 6, StringDecoder.GetString(-943681577), _
           String.Empty, 0, AddressOf BotonHandler, String.Empty, 1)

    AppGlobals.AddToolStripSeparator(ToolBar, StringDecoder.GetString(-943671815), String.Empty)
    AppGlobals.AddToolStripButton(String.Empty, ToolBar, StringDecoder.GetString(-943685496), 7, StringDecoder.GetString(-943685496), _
           String.Empty, 0, AddressOf BotonHandler, String.Empty, 1)

    With Me.CapturaLineas
      If Not .Cargado Then
        ' The grid is initialised only once; a grid already marked Cargado keeps its setup.
        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
      End If

      ' Columns and the editability rules below are only applied to a grid with no columns, so
      ' calling Cargar again does not add duplicate columns.
      If .TotalColumnas() = 0 Then
        ' Drawing stays off through column setup and row loading and is turned back on near the
        ' end of CargarPartidas.
        .Dibujar = False
        ' Flag column: CargarPartidas and AplicarAutomatico put 1 or 0 in it, and CampoAplicado
        ' turns a change of it into a quantity.
        .AgregarColumna(StringDecoder.GetString(-943650995), String.Empty, 60, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Deshabilitado, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)

        ' Available column, filled with each row's computed availability; AplicarAutomatico reads
        ' it as the most a row can give.
        .AgregarColumna(StringDecoder.GetString(-943650982), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 12, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.Texto, mDeci, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.SiNo, 0)
        ' Chosen-quantity column; its sum over all rows is the selected total, and only rows with
        ' a value above zero are written out in AplicarCambios.
        .AgregarColumna(StringDecoder.GetString(-943707827), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 11, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.Texto, mDeci, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.SiNo, 0)

        ' The columns at this line, 58 and 62 take the three row values that form the match key in
        ' CargarPartidas and are the fields the search box looks in.
        .AgregarColumna(StringDecoder.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 1, String.Empty), 250, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Texto, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943665291), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Texto, 30, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943654010), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 3, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.Texto, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943653969), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 4, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.Texto, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)

        .AgregarColumna(StringDecoder.GetString(-943708156), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 5, String.Empty), 130, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Texto, 18, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943653966), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 10, String.Empty), 100, objCaptura.Captura.celTipoCampo.Fecha, objCaptura.Captura.celEditable.Texto, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)

        .AgregarColumna(StringDecoder.GetString(-943665276), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 6, String.Empty), 100, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Texto, 60, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943705297), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 8, String.Empty), 80, objCaptura.Captura.celTipoCampo.Decimal, objCaptura.Captura.celEditable.Texto, 4, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.SiNo, 0)
        .AgregarColumna(StringDecoder.GetString(-943653927), AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ctl_Partidas", 9, String.Empty), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.Texto, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.SiNo, 0)

        ' With ManejaNumeroSerie = 1 the first key column is locked and the flag column stays
        ' disabled; otherwise quantity becomes numeric-editable, availability is locked and the
        ' flag column becomes editable.
        If Me.mPartida.ManejaNumeroSerie = 1 Then
          .ColumnaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943650995)) = objCaptura.Captura.celEditable.Deshabilitado
        Else
          .ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Numero
          .ColumnaEditable(StringDecoder.GetString(-943650982)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943650995)) = objCaptura.Captura.celEditable.Texto
        End If

        ' The lot-related columns are locked so they keep the values loaded from the query.
        If Me.mPartida.ManejaLote = 1 Then
          .ColumnaEditable(StringDecoder.GetString(-943665291)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943654010)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943653969)) = objCaptura.Captura.celEditable.NoEditable
        End If

        ' Same for the five columns filled from the query's remaining values when ManejaPedimento
        ' = 1.
        If Me.mPartida.ManejaPedimento = 1 Then
          .ColumnaEditable(StringDecoder.GetString(-943708156)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943653966)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943665276)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943705297)) = objCaptura.Captura.celEditable.NoEditable
          .ColumnaEditable(StringDecoder.GetString(-943653927)) = objCaptura.Captura.celEditable.NoEditable
        End If
      End If
    End With

    ' Prepares the search box whose Anterior, Buscar and Siguiente events are handled at the end
    ' of this class.
    BuscadorLote.Cargar(True)
  End Sub

  ''' <summary>
  ''' Fixed screen key passed to every language lookup of this form.
  ''' </summary>
  Public ReadOnly Property Nombre() As String
    Get
      Return "SerieLote"
    End Get
  End Property

  ''' <summary>
  ''' Loads the grid: collects keys used by the other document lines, queries stock entries, walks
  ''' them in costing-method order, filters, fills rows, then updates the assigned and selected
  ''' labels.
  ''' </summary>
  Private Sub CargarPartidas()
    ' Grows by one element per entry found, using ReDim Preserve; with no other lines it stays
    ' empty and nothing is excluded as used.
    Dim lSeleccionados As String() = New String() {}
    ' Stays Nothing unless a line of mPartidas has index mLineaPartidas; the restore loop further
    ' down iterates it whenever a row has been excluded.
    Dim mCargados As Collection = Nothing
    Dim lDesde As Integer
    Dim lHasta As Integer
    Dim lPaso As Integer
    Dim lFila As DataRow
    Dim lNueva As objCaptura.Captura.capLinea
    Dim lIncluir As Byte
    Dim lDisponible As Decimal
    Dim lClave As String

    'Reune las series, lotes y pedimentos usados en las demas partidas
    For Each lLinea As objCaptura.Captura.capLinea In mPartidas.Lineas
      Dim lPartida As DrataLor.Estructuras.celPartida = CType(lLinea.Objeto, DrataLor.Estructuras.celPartida)
      ' Lines other than this one add every entry of their ColeccionSerieLotePedimento to the
      ' used-key list; And evaluates both sides.
      If Not lPartida Is Nothing And Not lLinea.Index = mLineaPartidas Then
        For Each lSerie As DrataLor.Estructuras.celSerieLotePedimento In lPartida.ColeccionSerieLotePedimento
          ReDim Preserve lSeleccionados(lSeleccionados.Length)
          lSeleccionados(lSeleccionados.Length - 1) = CStr(lPartida.IndiceProducto) & StringDecoder.GetString(-943716936) & lSerie.NumeroSerie & StringDecoder.GetString(-943716936) & lSerie.NumeroLote & StringDecoder.GetString(-943716936) & lSerie.NumeroPedimento
        Next
      ElseIf Not mPartida Is Nothing And lLinea.Index = mLineaPartidas Then
        ' For this document line, entries already saved under its IndiceMovimientoOrigen are
        ' loaded, so they can be offered again below.
        mCargados = AppGlobals.Connection.CargarSerieLotePedimento(lPartida.IndiceMovimientoOrigen)
      End If
    Next

    Dim lTotal As Decimal = 0
    ' The query text is built by joining the warehouse and product indices into it; the table is
    ' disposed when the Using block ends.
    Using lTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943650963) & CStr(mPartida.IndiceAlmacen) & StringDecoder.GetString(-943651240) & CStr(mPartida.IndiceProducto) & StringDecoder.GetString(-943691127), True)
      ' The costing method sets the walk direction, and so the grid order that AplicarAutomatico
      ' fills in: UEPS visits rows last to first (3 rows: 2, 1, 0), the other listed methods first
      ' to last.
      Select Case mPartida.MetodoCosteo
        Case DrataLor.Estructuras.prMetodoCosteo.Promedio, DrataLor.Estructuras.prMetodoCosteo.UltimoCosto, DrataLor.Estructuras.prMetodoCosteo.Estandar, _
             DrataLor.Estructuras.prMetodoCosteo.PEPS, DrataLor.Estructuras.prMetodoCosteo.Identificado, DrataLor.Estructuras.prMetodoCosteo.PromedioAlmacen
          lDesde = 0
          ' An empty table gives From 0 To -1, so the loop runs no times; UEPS on an empty table
          ' gives From -1 To 0 Step -1, which also runs none.
          lHasta = lTabla.Rows.Count - 1
          lPaso = 1
        Case DrataLor.Estructuras.prMetodoCosteo.UEPS
          lDesde = lTabla.Rows.Count - 1
          lHasta = 0
          lPaso = -1
        ' A costing method not listed above shows a message here and lists no rows.
        Case Else
          MsgBox(StringDecoder.GetString(-943651190), MsgBoxStyle.OkOnly)
          lDesde = 0
          lHasta = -1
          lPaso = 1
      End Select

      ' Drawing is held off while lines are added and restored after the loop.
      CapturaLineas.Dibujar = False
      For lIndice As Integer = lDesde To lHasta Step lPaso
        lFila = lTabla.Rows(lIndice)
        ' Row key from three row columns, in the same layout as the collected keys.
        lClave = CStr(mPartida.IndiceProducto) & StringDecoder.GetString(-943716936) & CStr(lFila(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943716936) & CStr(lFila(StringDecoder.GetString(-943716409))) & StringDecoder.GetString(-943716936) & CStr(lFila(StringDecoder.GetString(-943714839)))
        lIncluir = 1
        ' A match with any key used by another line excludes the row; Exit For stops at the first
        ' match.
        For Each lSeleccionado As String In lSeleccionados
          If lClave = lSeleccionado Then
            lIncluir = 0
            Exit For
          End If
        Next

        ' Available is the difference of two row columns. A zero or negative result hides the
        ' entry.
        lDisponible = CDec(lFila(StringDecoder.GetString(-943651137))) - CDec(lFila(StringDecoder.GetString(-943651122)))
        If lDisponible <= 0 Then
          lIncluir = 0
        End If

        'Lo ya asignado a esta partida vuelve a estar disponible
        If lIncluir = 0 Then
          ' Either reason for exclusion, used elsewhere or nothing left, is undone when the key
          ' matches one of this line's saved entries, whose Cantidad is added back; e.g.
          ' availability 0 plus a saved 2 shows the row with 2.
          For Each lCargado As DrataLor.Estructuras.celSerieLotePedimento In mCargados
            If CStr(mPartida.IndiceProducto) & StringDecoder.GetString(-943716936) & lCargado.NumeroSerie & StringDecoder.GetString(-943716936) & lCargado.NumeroLote & StringDecoder.GetString(-943716936) & lCargado.NumeroPedimento = lClave Then
              lIncluir = 1
              lDisponible += lCargado.Cantidad
              Exit For
            End If
          Next
        End If

        If lIncluir = 1 Then
          ' The line ID comes from a row column; it is what mObjeto lines are matched against
          ' below and what AplicarCambios passes on as the entry's ID.
          lNueva = CapturaLineas.AgregarLinea(CLng(lFila(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
          lNueva.Valor(StringDecoder.GetString(-943692287)) = lFila(StringDecoder.GetString(-943717029))
          lNueva.Valor(StringDecoder.GetString(-943665291)) = lFila(StringDecoder.GetString(-943716409))
          lNueva.Valor(StringDecoder.GetString(-943653969)) = lFila(StringDecoder.GetString(-943717850))
          lNueva.Valor(StringDecoder.GetString(-943654010)) = lFila(StringDecoder.GetString(-943718184))
          lNueva.Valor(StringDecoder.GetString(-943708156)) = lFila(StringDecoder.GetString(-943714839))
          lNueva.Valor(StringDecoder.GetString(-943665276)) = lFila(StringDecoder.GetString(-943714845))
          lNueva.Valor(StringDecoder.GetString(-943653966)) = lFila(StringDecoder.GetString(-943717442))
          lNueva.Valor(StringDecoder.GetString(-943705297)) = lFila(StringDecoder.GetString(-943714825))
          lNueva.Valor(StringDecoder.GetString(-943653927)) = lFila(StringDecoder.GetString(-943715327))
          ' Quantity starts at zero and is replaced by the quantity of a mObjeto line with the
          ' same ID; the loop has no Exit, so with several matches the last one wins.
          lNueva.Valor(StringDecoder.GetString(-943707827)) = CDec(0)
          If Not mObjeto Is Nothing Then
            For Each lObjeto As objCaptura.Captura.capLinea In mObjeto.Lineas
              If lObjeto.ID = lNueva.ID Then
                lNueva.Valor(StringDecoder.GetString(-943707827)) = CDec(lObjeto.Valor(StringDecoder.GetString(-943707827)))
              End If
            Next
          End If
          ' The flag starts at 1 exactly when a restored quantity is above zero, so a reopened
          ' selection shows its rows already marked.
          lNueva.Valor(StringDecoder.GetString(-943650995)) = CByte(IIf(CDec(lNueva.Valor(StringDecoder.GetString(-943707827))) > 0, 1, 0))
          lNueva.Valor(StringDecoder.GetString(-943650982)) = lDisponible
          ' A row value is kept as an extra value of the line under the first key column's name;
          ' AplicarCambios carries it to mObjeto or to AgregarSerieLotePedimento.
          lNueva.Adicional(StringDecoder.GetString(-943692287)) = CLng(lFila(StringDecoder.GetString(-943706937)))
          lNueva = Nothing
          ' Only rows actually shown add their availability to the assigned total.
          lTotal += lDisponible
        End If
        lFila = Nothing
      Next
      CapturaLineas.Dibujar = True
      CapturaLineas.Bloqueado = False
    End Using

    ' The assigned total is divided by CantidadUnidades, e.g. 24 available with CantidadUnidades
    ' 12 shows 2; a zero CantidadUnidades makes Decimal division throw DivideByZeroException.
    lTotal = lTotal / mPartida.CantidadUnidades
    LblCantidadAsignada.Text = AppGlobals.Functions.Formato(lTotal, DrataLor.Estructuras.tvTipoCampo.Decimal, mDeci, True, False)
    ' Run once after loading so the selected label and its colour reflect any restored quantities.
    Call CalcularTotalSeleccionado()
  End Sub

  ''' <summary>
  ''' Sums the quantity column over all rows and writes it to the selected label; both labels are
  ''' read back through CDec, so the match is on values formatted to mDeci decimals. Target 5 with
  ''' rows 2 and 3 gives black and True; 2 and 2 gives 4, red and False.
  ''' </summary>
  Private Function CalcularTotalSeleccionado() As Boolean
    Dim lTotal As Decimal = 0
    For Each lLinea As objCaptura.Captura.capLinea In CapturaLineas.Lineas
      lTotal += CDec(lLinea.Valor(StringDecoder.GetString(-943707827)))
    Next
    LblCantidadSeleccionada.Text = AppGlobals.Functions.Formato(lTotal, DrataLor.Estructuras.tvTipoCampo.Decimal, mDeci, True, False)
    LblCantidadSeleccionada.ForeColor = Color.Black
    If CDec(LblCantidadObjetivo.Text) <> CDec(LblCantidadSeleccionada.Text) Then
      LblCantidadSeleccionada.ForeColor = Color.Red
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Changing the flag sets that row's quantity to exactly 1 when it becomes 1 and to 0 otherwise,
  ''' whatever the row's availability; any change to the flag or quantity then recomputes the
  ''' selected total.
  ''' </summary>
  Private Sub CapturaLineas_CampoAplicado(ByVal sender As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object) Handles CapturaLineas.CampoAplicado
    Select Case Columna
      Case StringDecoder.GetString(-943650995)
        If CByte(Valor) = 1 Then
          CapturaLineas.Valor(StringDecoder.GetString(-943707827), Linea) = 1
        Else
          CapturaLineas.Valor(StringDecoder.GetString(-943707827), Linea) = 0
        End If
    End Select
    Select Case Columna
      Case StringDecoder.GetString(-943650995), StringDecoder.GetString(-943707827)
        Call CalcularTotalSeleccionado()
    End Select
  End Sub

  ''' <summary>
  ''' Cancelar is always set, so no row can be removed and the grid only holds rows loaded by
  ''' CargarPartidas.
  ''' </summary>
  Private Sub CapturaLineas_QuitarLinea(ByVal sender As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean, ByRef Manejado As Boolean, ByRef Valor As Object) Handles CapturaLineas.QuitarLinea
    Cancelar = True
  End Sub

#Region "Teclas rapidas"

  ''' <summary>
  ''' Messages 256 and 260 are the Windows key-down and system key-down messages; Escape closes
  ''' without applying, F7 applies without forcing, and the key still goes on to the base class.
  ''' </summary>
  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If ((msg.Msg = 256) Or (msg.Msg = 260)) Then
      Select Case keyData
        Case Keys.Escape
          Call Me.Close()
        Case Keys.F7
          Call Me.AplicarCambios(False)
      End Select
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

#End Region

#Region "Boton"

  ''' <summary>
  ''' Forzar skips both quantity checks; both read the label texts, so they compare the formatted
  ''' values.
  ''' </summary>
  Public Sub AplicarCambios(ByVal Forzar As Boolean)
    ' A total below the target is accepted without Forzar only for document type Pedido. A total
    ' above the target always needs Forzar.
    If CDec(LblCantidadObjetivo.Text) > CDec(LblCantidadSeleccionada.Text) And _
      Not (mTipoDocumento = DrataLor.Estructuras.dcTipoObjeto.Pedido) AndAlso Not Forzar Then
      ' After the message Return leaves the form open so the selection can be corrected.
      Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 18, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
      Return
    End If

    If CDec(LblCantidadObjetivo.Text) < CDec(LblCantidadSeleccionada.Text) AndAlso Not Forzar Then
      Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 19, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
      Return
    End If

    ' When the caller gave a grid, its lines are replaced by the chosen rows; otherwise the
    ' entries are stored on mPartida itself.
    If Not mObjeto Is Nothing Then 'Si el objeto está cargado automaticamente lo agrega
      mObjeto.Dibujar = False
      ' Clearing first makes the result replace any earlier choice instead of adding to it; with
      ' the restore in CargarPartidas this lets the form be reopened on the same grid.
      mObjeto.BorrarLineas(False)

      Dim lCantidad As objCaptura.Captura.capLinea
      Dim lSerieLote As objCaptura.Captura.capLinea
      For Each lSerieLote In CapturaLineas.Lineas
        If CDec(lSerieLote.Valor(StringDecoder.GetString(-943707827))) > 0 Then
          ' Each row with a quantity above zero becomes one line of mObjeto keeping the row's ID,
          ' so CargarPartidas can match it on the next opening.
          lCantidad = Me.mObjeto.AgregarLinea(lSerieLote.ID, False, Nothing, False, 0)
          ' This column exists only in mObjeto and receives the new line's own Index.
          lCantidad.Valor(StringDecoder.GetString(-943654005)) = lCantidad.Index
          lCantidad.Valor(StringDecoder.GetString(-943707827)) = lSerieLote.Valor(StringDecoder.GetString(-943707827))
          lCantidad.Valor(StringDecoder.GetString(-943692287)) = lSerieLote.Valor(StringDecoder.GetString(-943692287))
          lCantidad.Valor(StringDecoder.GetString(-943665291)) = lSerieLote.Valor(StringDecoder.GetString(-943665291))
          lCantidad.Valor(StringDecoder.GetString(-943654010)) = lSerieLote.Valor(StringDecoder.GetString(-943654010))
          lCantidad.Valor(StringDecoder.GetString(-943653969)) = lSerieLote.Valor(StringDecoder.GetString(-943653969))
          lCantidad.Valor(StringDecoder.GetString(-943708156)) = lSerieLote.Valor(StringDecoder.GetString(-943708156))
          lCantidad.Valor(StringDecoder.GetString(-943653966)) = lSerieLote.Valor(StringDecoder.GetString(-943653966))
          lCantidad.Valor(StringDecoder.GetString(-943665276)) = lSerieLote.Valor(StringDecoder.GetString(-943665276))
          lCantidad.Valor(StringDecoder.GetString(-943705297)) = lSerieLote.Valor(StringDecoder.GetString(-943705297))
          lCantidad.Valor(StringDecoder.GetString(-943653927)) = lSerieLote.Valor(StringDecoder.GetString(-943653927))
          ' The extra value 1 is set under the names of the three date columns, and the stored row
          ' value from CargarPartidas is copied over.
          lCantidad.Adicional(StringDecoder.GetString(-943654010)) = 1
          lCantidad.Adicional(StringDecoder.GetString(-943653969)) = 1
          lCantidad.Adicional(StringDecoder.GetString(-943653966)) = 1
          lCantidad.Adicional(StringDecoder.GetString(-943692287)) = lSerieLote.Adicional(StringDecoder.GetString(-943692287))

          lCantidad = Nothing
        End If
      Next
      mObjeto.Dibujar = True
    Else
      'Borra todas las serielotes asociadas a la partida
      Me.mPartida.LimpiarSerieLotePedimento()
      Dim SerieLoteAgrega As objCaptura.Captura.capLinea
      ' One entry per row with a quantity above zero; values are converted with CStr, CDate, CDec
      ' and CLng, the three Maneja flags come from mPartida, and the row ID and stored extra value
      ' come from CargarPartidas.
      For Each SerieLoteAgrega In CapturaLineas.Lineas
        If CDec(SerieLoteAgrega.Valor(StringDecoder.GetString(-943707827))) > 0 Then
          mPartida.AgregarSerieLotePedimento(CStr(SerieLoteAgrega.Valor(StringDecoder.GetString(-943692287))), CStr(SerieLoteAgrega.Valor(StringDecoder.GetString(-943665291))), CDate(SerieLoteAgrega.Valor(StringDecoder.GetString(-943653969))), _
            CDate(SerieLoteAgrega.Valor(StringDecoder.GetString(-943654010))), CStr(SerieLoteAgrega.Valor(StringDecoder.GetString(-943708156))), CStr(SerieLoteAgrega.Valor(StringDecoder.GetString(-943665276))), _
            CDate(SerieLoteAgrega.Valor(StringDecoder.GetString(-943653966))), CDec(SerieLoteAgrega.Valor(StringDecoder.GetString(-943705297))), CLng(SerieLoteAgrega.Valor(StringDecoder.GetString(-943653927))), _
            Me.mPartida.ManejaNumeroSerie, Me.mPartida.ManejaLote, Me.mPartida.ManejaPedimento, CDec(SerieLoteAgrega.Valor(StringDecoder.GetString(-943707827))), 0, SerieLoteAgrega.ID, SerieLoteAgrega.Adicional(StringDecoder.GetString(-943692287)), 0)
        End If
      Next
    End If

    ' Closing raises FormClosing, which sets Abierto to False.
    Call Me.Close()
  End Sub

  Private Sub BotonHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Dispatch uses the names given to the buttons in IniciarControles: one closes without saving,
    ' the other applies without forcing.
    Select Case DirectCast(sender, ToolStripItem).Name
      Case StringDecoder.GetString(-943685496)
        Call Me.Close()
      Case StringDecoder.GetString(-943681577)
        Call Me.AplicarCambios(False)
    End Select
  End Sub

#End Region

#Region "Automatico"

  ''' <summary>
  ''' Clears every row, then fills rows in grid order, taking from each the smaller of its
  ''' availability and what is still needed. Target 10 with availabilities 4, 3 and 8 gives 4, 3 and
  ''' 3 and stops at the third row; when all rows together are short, every row is filled and False
  ''' is returned.
  ''' </summary>
  Public Function AplicarAutomatico() As Boolean
    For Each iLinea As objCaptura.Captura.capLinea In CapturaLineas.Lineas
      iLinea.Valor(StringDecoder.GetString(-943707827)) = 0
      iLinea.Valor(StringDecoder.GetString(-943650995)) = 0
    Next

    Dim cLinea As objCaptura.Captura.capLinea
    ' This local copy shadows the field, so the field's target is left unchanged while the
    ' remaining quantity counts down.
    Dim mCantidad As Decimal = Me.mCantidad

    For Each cLinea In Me.CapturaLineas.Lineas
      Dim mDiferencia As Decimal = CDec(cLinea.Valor(StringDecoder.GetString(-943650982))) - mCantidad

      ' A row that can cover the rest takes exactly the rest and ends the walk; target 7 with 4
      ' and 3 takes 4, then 3 with a difference of 0. A target of 0 marks the first row with
      ' quantity 0.
      If mDiferencia >= 0 Then
        cLinea.Valor(StringDecoder.GetString(-943707827)) = mCantidad
        cLinea.Valor(StringDecoder.GetString(-943650995)) = 1
        Exit For
      ElseIf mDiferencia < 0 Then
        cLinea.Valor(StringDecoder.GetString(-943707827)) = cLinea.Valor(StringDecoder.GetString(-943650982))
        cLinea.Valor(StringDecoder.GetString(-943650995)) = 1
      End If

      mCantidad -= CDec(cLinea.Valor(StringDecoder.GetString(-943707827)))
    Next

    ' The result is the label check, True only when the selected total equals the target.
    If Not CalcularTotalSeleccionado() Then
      Return False
    Else
      Return True
    End If
  End Function

#End Region

#Region "Eventos"

  Private Sub frm_SerieLote_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ' Each time the form is activated, focus goes to the automatic-fill button.
    AppGlobals.Functions.DarFoco(BtnAplicarAutomatico, False)
  End Sub

  Private Sub frm_SerieLote_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Abierto = False
  End Sub

  Private Sub BtnAplicarAutomatico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAplicarAutomatico.Click
    ' Filling runs first, then applying without force, so a short fill shows the shortfall message
    ' and leaves the form open unless the document is a Pedido.
    Call Me.AplicarAutomatico()
    Call Me.AplicarCambios(False)
  End Sub

#End Region

  ''' <summary>
  ''' Walks back from the line before the selected one down to index 1 and selects the first row
  ''' whose three key columns contain the search text.
  ''' </summary>
  Private Sub BuscadorLote_Anterior() Handles BuscadorLote.Anterior
    If BuscadorLote.CadenaOriginal.Length = 0 Then Exit Sub
    Dim lCosto As objCaptura.Captura.capLinea
    For i As Integer = CapturaLineas.LineaSeleccionada - 1 To 1 Step -1
      lCosto = CapturaLineas.Lineas.Item(i)
      ' The search text is upper-cased and String.Contains compares case-sensitively; an empty
      ' cell counts as no match; the three Integer results are combined with Or, and any nonzero
      ' value counts as found.
      Dim lExiste As Integer = If(lCosto.Valor(StringDecoder.GetString(-943692287)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943692287))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)

      Dim lExisteA As Integer = If(lCosto.Valor(StringDecoder.GetString(-943665291)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943665291))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      Dim lExisteC As Integer = If(lCosto.Valor(StringDecoder.GetString(-943708156)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943708156))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      If lExiste Or lExisteA Or lExisteC Then
        'ir a la linea
        CapturaLineas.LineaSeleccionada = i
        CapturaLineas.ForzarMostrarLinea(i)
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Every highlight is cleared first, so an empty search leaves none; then all matching rows are
  ''' highlighted and the first match is selected and brought into view.
  ''' </summary>
  Private Sub BuscadorLote_Buscar(ByRef dgv As DataGridView, ByRef tlb As ToolStrip) Handles BuscadorLote.Buscar
    Dim lCosto As objCaptura.Captura.capLinea
    For Each lCosto In CapturaLineas.Lineas
      lCosto.ColorFondoCelda(StringDecoder.GetString(-943692287)) = Color.Transparent
      lCosto.ColorFondoCelda(StringDecoder.GetString(-943665291)) = Color.Transparent
      lCosto.ColorFondoCelda(StringDecoder.GetString(-943708156)) = Color.Transparent
    Next

    Dim Selecciono As Byte = 0
    If BuscadorLote.CadenaOriginal.Length = 0 Then Exit Sub
    For Each lCosto In CapturaLineas.Lineas
      Dim lExiste As Integer = If(lCosto.Valor(StringDecoder.GetString(-943692287)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943692287))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      Dim lExisteA As Integer = If(lCosto.Valor(StringDecoder.GetString(-943665291)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943665291))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      Dim lExisteC As Integer = If(lCosto.Valor(StringDecoder.GetString(-943708156)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943708156))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      If lExiste Or lExisteA Or lExisteC Then
        lCosto.ColorFondoCelda(StringDecoder.GetString(-943692287)) = Color.Yellow
        lCosto.ColorFondoCelda(StringDecoder.GetString(-943665291)) = Color.Yellow
        lCosto.ColorFondoCelda(StringDecoder.GetString(-943708156)) = Color.Yellow
        ' Selecciono makes only the first match take the selection and focus, while later matches
        ' are still highlighted.
        If Selecciono = 0 Then
          Selecciono = 1
          CapturaLineas.LineaSeleccionada = lCosto.Index
          CapturaLineas.ForzarMostrarLinea(lCosto.Index)
          BuscadorLote.DarFoco(String.Empty, True)
        End If
      End If
    Next
  End Sub

  ''' <summary>
  ''' Walks forward from the line after the selected one up to TotalLineas inclusive and selects the
  ''' first row that matches the same way.
  ''' </summary>
  Private Sub BuscadorLote_Siguiente() Handles BuscadorLote.Siguiente
    If BuscadorLote.CadenaOriginal.Length = 0 Then Exit Sub
    Dim lSiguiente As Integer = CapturaLineas.LineaSeleccionada + 1
    Dim lTotalLineas As Integer = CapturaLineas.TotalLineas()
    Dim lCosto As objCaptura.Captura.capLinea
    For i As Integer = lSiguiente To lTotalLineas

      lCosto = CapturaLineas.Lineas.Item(i)
      Dim lExiste As Integer = If(lCosto.Valor(StringDecoder.GetString(-943692287)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943692287))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)

      Dim lExisteA As Integer = If(lCosto.Valor(StringDecoder.GetString(-943665291)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943665291))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      Dim lExisteC As Integer = If(lCosto.Valor(StringDecoder.GetString(-943708156)) Is Nothing OrElse Not CStr(lCosto.Valor(StringDecoder.GetString(-943708156))).Contains(BuscadorLote.CadenaOriginal.ToUpper), 0, 1)
      If lExiste Or lExisteA Or lExisteC Then
        'ir a la linea
        CapturaLineas.LineaSeleccionada = i
        CapturaLineas.ForzarMostrarLinea(i)
        Exit For
      End If
    Next
  End Sub

End Class
