' Lets the user split the quantity of each detail line of a document across locations, or across
' lot records for RegalaSalidaDetalle lines, in an editable capture grid, and then writes that
' split back to the database. The caller calls Cargar, which stores the document keys and then
' calls CargarAyuda and CargarInformacion in that order. CargarAyuda builds the columns and the
' toolbar and maps the document type to mTipoLinea. CargarInformacion fills one row per stored
' record. While the user edits the placed amount, grid events insert or remove rows that share an
' ID so that each detail line still sums to its original quantity. Saving runs
' ConfirmarTotalUbicado and then Grabar inside a transaction, and the outcome is reported through
' Cancelado and Abierto.
Imports DrataLor
Imports objCaptura

Public Class frm_dcUbicacion
    ''' <summary>
    ''' Document key used in the WHERE clauses of CargarInformacion and Imprimir, including against
    ''' the Empresa and SUCURSAL columns.
    ''' </summary>
    Private mIndiceDocumento As Long
    ''' <summary>
    ''' Read only in CargarAyuda, where it chooses the concept column and sets mTipoLinea.
    ''' </summary>
    Private mTipoDocumento As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Derived from mTipoDocumento in CargarAyuda; every later branch (toolbar, detail table, save
    ''' checks, Grabar) selects on it, so CargarAyuda must run before CargarInformacion.
    ''' </summary>
    Private mTipoLinea As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Passed to the general selection dialog and to GridPrinter; no query here uses it.
    ''' </summary>
    Private mEmpresa As Long
    Private mMovimiento As Integer
    ''' <summary>
    ''' Set by BotonHabilitado; when False, the grid for DevolucionEntradaDetalle and
    ''' FacturaVentasDetalle lines loads locked.
    ''' </summary>
    Private mLineaConfirmada As Boolean = False
    Private mSeleccion As Collection = Nothing

    ''' <summary>
    ''' Cleared only in FormClosing, so a caller can poll whether the window is still open.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Starts True and is set False only after a successful save, so closing the window any other
    ''' way leaves it True.
    ''' </summary>
    Public Cancelado As Boolean = True

    ''' <summary>
    ''' The parameters shadow the fields of the same names, hence the Me. qualifiers; they must be
    ''' stored before the two loaders run.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceDocumento As Long, ByVal mTipoDocumento As Estructuras.dcTipoObjeto)
        Me.mIndiceDocumento = mIndiceDocumento
        Me.mEmpresa = mEmpresa
        Me.mTipoDocumento = mTipoDocumento

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)

        Call Me.CargarAyuda()
        Call Me.CargarInformacion()
    End Sub

    Private Sub CargarAyuda()
        'Limpia Ayuda
        Text = Text.Replace(sAyuda, String.Empty)

        With Me.Captura1
            'Carga Columnas
            If Not .Cargado Then
                ' Initialization happens once per control; later calls to Cargar reuse the
                ' initialized control.
                .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
            End If

            ' Columns are added only while the control has none, so calling Cargar again does not
            ' duplicate them; drawing is suspended while they are added.
            If .TotalColumnas = 0 Then
                .Dibujar = False

                .AgregarColumna(sDetalle, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 1, String.Empty), 150, Captura.celTipoCampo.Objeto, Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, Captura.celOpcional.Nunca, 0)
                .AgregarColumna(sOrigen, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 2, String.Empty), 150, Captura.celTipoCampo.Objeto, Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, Captura.celOpcional.Nunca, 0)
                .AgregarColumna(sSerie, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 7, String.Empty), 150, Captura.celTipoCampo.Objeto, Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, Captura.celOpcional.Nunca, 0)

                .AgregarColumna(sAlmacen, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 6, String.Empty), 80, Captura.celTipoCampo.Objeto, Captura.celEditable.Nunca, 0, HorizontalAlignment.Center, Captura.celOpcional.Nunca, 0)

                ' Valor of this column holds the quantity still open on a row, while its Adicional
                ' keeps the detail line's original quantity, which the split and save checks use
                ' as the target.
                .AgregarColumna(nCantidad, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 10, String.Empty), 80, Captura.celTipoCampo.Entero, Captura.celEditable.Nunca, 0, HorizontalAlignment.Center, Captura.celOpcional.Nunca, 0)

                'Columna LinkR
                Select Case Me.mTipoDocumento
                    ' Each case adds the concept column and also fixes mTipoLinea; the first
                    ' group's concept is never editable, while the other two groups share an
                    ' editable definition whose value is picked through the button handled in
                    ' Captura1_BotonAplicado.
                    Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle, Estructuras.dcTipoObjeto.RegalaDeRegistro, Estructuras.dcTipoObjeto.NotaCreditoUnilaterales
                        .AgregarColumna(sConcepto, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 3, String.Empty), 150, Captura.celTipoCampo.Objeto, Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, Captura.celOpcional.Nunca, 0)
                        Me.mTipoLinea = Estructuras.dcTipoObjeto.RegalaSalidaDetalle

                    Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.DevolucionEntrada, Estructuras.dcTipoObjeto.FacturaVentas, Estructuras.dcTipoObjeto.NotaCargo
                        .AgregarColumna(sConcepto, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 3, String.Empty), 165, Captura.celTipoCampo.Objeto, Captura.celEditable.SoloNuevas, 50, HorizontalAlignment.Left, Captura.celOpcional.Siempre, 0)
                        Me.mTipoLinea = Estructuras.dcTipoObjeto.DevolucionEntradaDetalle

                    Case Estructuras.dcTipoObjeto.FacturaVentasDetalle
                        .AgregarColumna(sConcepto, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 3, String.Empty), 165, Captura.celTipoCampo.Objeto, Captura.celEditable.SoloNuevas, 50, HorizontalAlignment.Left, Captura.celOpcional.Siempre, 0)
                        Me.mTipoLinea = Estructuras.dcTipoObjeto.FacturaVentasDetalle
                End Select

                'Columnas de Totales y Ubicación
                .AgregarColumna(nUbicado, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 9, String.Empty), 100, Captura.celTipoCampo.Objeto, Captura.celEditable.Siempre, 0, HorizontalAlignment.Right, Captura.celOpcional.Ambos, 0)
                .Dibujar = True
            End If

            'Carga Columnas DataGridView
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, sDetalle, 0, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 1, String.Empty))
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, sOrigen, 0, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 2, String.Empty))
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, sSerie, 0, 150, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 7, String.Empty))
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, sAlmacen, 0, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 6, String.Empty))
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, sConcepto, 0, 150, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 3, String.Empty))
            AppGlobals.AddGridColumn(Me.Nombre, Me.dgv_Captura, nUbicado, 0, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Objeto, 0, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 9, String.Empty))
        End With

        'Carga Toolbar
        If Me.tls_Estandar.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.tls_Estandar, StringTable.GetString(-943682002), String.Empty)

            Select Case Me.mTipoLinea
                Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                    AppGlobals.AddToolStripButton(String.Empty, Me.tls_Estandar, sGuardar, 6, sGuardar, String.Empty, 0, AddressOf Me.tls_Estandar_ItemClicked, String.Empty, 1)
                Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                    ' RegalaSalidaDetalle lines get a save button with a different label plus the
                    ' sMeter button, which prints through Imprimir.
                    AppGlobals.AddToolStripButton(Me.Nombre, Me.tls_Estandar, sGuardar, 3, StringTable.GetString(-943673723), String.Empty, 0, AddressOf Me.tls_Estandar_ItemClicked, String.Empty, 1)

                    AppGlobals.AddToolStripButton(String.Empty, Me.tls_Estandar, sMeter, 31, sMeter, String.Empty, 0, AddressOf Me.tls_Estandar_ItemClicked, String.Empty, 1)
            End Select
        End If
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_dcUbicacion"
        End Get
    End Property

    ''' <summary>
    ''' Runs on every close, including the Close issued after a successful save.
    ''' </summary>
    Private Sub frm_dcUbicacion_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

#Region " Funciones y Procedimientos "
    ''' <summary>
    ''' Decides first whether saving is allowed, then loads one grid row per record of the detail
    ''' table chosen by mTipoLinea.
    ''' </summary>
    Private Sub CargarInformacion()
        Me.mSeleccion = New Collection

        Select Case Me.mTipoLinea
            Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                'Revisar Almacenes
                Using Tabla As DataTable = AppGlobals.Connection.Consultar("select * from Almacenes where Empresa = " & Me.mIndiceDocumento, True)
                    ' Only the first returned row is read, so the query must return at least one;
                    ' a zero in that column hides the save button through BotonHabilitado.
                    If CLng(Tabla.Rows(0)(StringTable.GetString(-943711212))) = 0 Then
                        Call Me.BotonHabilitado(False)
                    Else
                        Call Me.BotonHabilitado(True)
                    End If
                End Using
            Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                'Revisar Ubicaciones Default
                Using Tabla As DataTable = AppGlobals.Connection.Consultar("select * from Facturas_Parametros where SUCURSAL = " & Me.mIndiceDocumento, True)
                    If CLng(Tabla.Rows(0)(StringTable.GetString(-943711212))) = 0 Then
                        Call Me.BotonHabilitado(False)
                    Else
                        Call Me.BotonHabilitado(True)
                    End If
                End Using
        End Select

        Dim sTabla As String = String.Empty

        ' Location records serve the two document groups, and lot records serve
        ' RegalaSalidaDetalle.
        Select Case Me.mTipoLinea
            Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                sTabla = "DocumentosDetalleAlmacen"
            Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                sTabla = "DocumentosDetalleLote"
        End Select

        ' The aliases give each field the name the loop reads; rows are added in Indice order,
        ' which sets the initial row order that the grouping walk in ConfirmarTotalUbicado depends
        ' on.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar("SELECT Cantidad.Valor AS Cantidad, Almacen.Valor AS Almacen, Concepto.Valor AS LinkR, Concepto.Adicional AS LinkDetalle, LinkDetalle AS NoLinea, " & _
                                         "Ubicacion.Valor AS Ubicacion, Ubicacion.Adicional AS LinkUbicacion, UnidadMedida, ClavePresentacion, Cantidad AS NoCantidad, " & _
                                         "NoSerie AS LineaNoSerie, NoUbicacion AS LineaNoUbicacion, Almacen AS LinkAlmacen, Concepto AS LinkConcepto, LinkPartidas, LinkRPartida, NoUbicaciones " & _
                                         "FROM " & sTabla & " WHERE Empresa = " & Me.mIndiceDocumento & " ORDER BY Indice", True)

            'Bloquear Grid
            Me.Captura1.Dibujar = False

            'Cargar
            For Each Linea As DataRow In Tabla.Rows
                Dim UUID As String = String.Empty

                ' The presentation key is shown as the concept only when it has a value.
                If Linea.IsNull("ClavePresentacion") = False Then
                    UUID = Linea("ClavePresentacion")
                End If

                ' Each record becomes a new capture row, where Valor holds what is shown and
                ' Adicional holds the key behind it.
                With Me.Captura1.AgregarLinea(0, False, Nothing, False, 0)
                    .Valor(sDetalle) = Linea("Cantidad")
                    .Adicional(sDetalle) = Linea("LinkDetalle")

                    .Valor(sOrigen) = Linea("Almacen")

                    .Valor(sConcepto) = UUID

                    Select Case Me.mTipoLinea
                        Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                            .Valor(sAlmacen) = Linea("Ubicacion")
                            .Adicional(sAlmacen) = Linea("LinkUbicacion")

                            ' LinkPartidas becomes the concept only when ClavePresentacion left
                            ' the concept empty, and LinkRPartida is then stored as its key.
                            If (Not CBool(Linea.IsNull("LinkPartidas"))) And (UUID.Length = 0) Then
                                .Valor(sConcepto) = Linea("LinkPartidas")
                                .Adicional(sConcepto) = Linea("LinkRPartida")
                            End If

                        ' For FacturaVentasDetalle the sAlmacen column shows the warehouse instead
                        ' of the location.
                        Case Estructuras.dcTipoObjeto.FacturaVentasDetalle
                            .Valor(sAlmacen) = Linea("Almacen")
                            .Adicional(sAlmacen) = Linea("LinkAlmacen")

                    End Select

                    ' Both start at the full quantity; Valor shrinks on rows created by splitting,
                    ' and Adicional keeps the original for comparison.
                    .Valor(nCantidad) = Linea("NoCantidad")
                    .Adicional(nCantidad) = Linea("NoCantidad")

                    ' The whole quantity starts on one row, so the total per ID equals the target
                    ' and no split happens until the user lowers it.
                    .Valor(nUbicado) = CInt(Linea("NoCantidad"))

                    ' The ID ties every row, including later split rows, to its detail line; the
                    ' summing, deletion, validation and Grabar steps all group by it.
                    .ID = Linea("NoLinea")

                    If Not Linea.IsNull("LineaNoSerie") Then
                        .Valor(sSerie) = Linea("LineaNoSerie")
                        .Adicional(sSerie) = Linea("LineaNoUbicacion")
                    Else
                        .Valor(sSerie) = String.Empty
                    End If

                    ' When exactly one location is allowed, the placed amount is locked, so this
                    ' row can never be split.
                    If CByte(Linea("NoUbicaciones")) = 1 Then
                        .CeldaEditable(nUbicado) = Captura.celEditable.Nunca
                    End If
                End With
            Next

            'Desbloquear Grid
            Me.Captura1.Dibujar = True

            ' For the two document groups the grid stays locked when saving was disabled, so
            ' nothing can be placed.
            Select Case Me.mTipoLinea
                Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                    'Bloquear Grid para no Meter
                    Me.Captura1.Bloqueado = Not Me.mLineaConfirmada
            End Select
        End Using
    End Sub

    Private Sub Captura1_BotonAplicado(Columna As objCaptura.Captura, Clave As String, Linea As Integer, ValorActual As Object, ByRef Cancelar As Boolean, ByRef Recargar As Boolean, Filtrado As Boolean) Handles Captura1.BotonAplicado
        Dim mPartida As Estructuras.celPartida = Columna.Objeto(Linea)

        Select Case Clave
            Case sConcepto
                ' Opens a selection of type AlmacenLinea; the grid row index goes in as the record
                ' ID and list ID 1 is used, which BotonAplicadoSeleccionados uses to write the
                ' choice back to this row. GeneralHabilitado is passed so the form can be disabled
                ' while the selection is open.
                AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, Estructuras.tsgTipoSeleccion.AlmacenLinea, Me.mEmpresa, Linea, Columna.Adicional(sConcepto, Linea), AddressOf Me.BotonAplicadoSeleccionados, True, 1, Columna.Adicional(sAlmacen, Linea), Nothing, 0, Cancelar, ValorActual, String.Empty, Me, Nothing, False)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the rows of one detail line summing to its original quantity after a placed amount is
    ''' applied.
    ''' </summary>
    Private Sub Captura1_CampoAplicado(Columna As objCaptura.Captura, Clave As String, Linea As Integer, ValorActual As Object) Handles Captura1.CampoAplicado
        Select Case Clave
            Case nUbicado
                Dim mLinea As Captura.capLinea = CType(Me.Captura1.Lineas(Linea), Captura.capLinea)

                Dim mTotal As Integer = 0

                ' Sums the placed amounts over every row that shares the edited row's ID, wherever
                ' those rows sit.
                For Each Ubicacion As Captura.capLinea In Me.Captura1.Lineas
                    If CLng(Ubicacion.ID) = mLinea.ID Then
                        mTotal += CInt(Ubicacion.Valor(nUbicado))
                    End If
                Next

                ' Example: a line of 10 on a single row; entering 4 gives a total of 4, so a row
                ' with quantity 10 − 4 = 6 and placed 6 is inserted, bringing the total back to
                ' 10. Entering 2 on that new row then inserts another row with 6 − 2 = 4.
                If mTotal < mLinea.Adicional(nCantidad) Then
                    Me.Captura1.Dibujar = False

                    ' Inserting directly after the edited row keeps rows of one ID adjacent, which
                    ' ConfirmarTotalUbicado relies on.
                    Dim NuevaLinea As Captura.capLinea = Me.Captura1.AgregarLinea(0, False, Nothing, False, Linea + 1)

                    ' Concept and serial are not copied, so the new row's concept has to be picked
                    ' separately.
                    NuevaLinea.Valor(sDetalle) = mLinea.Valor(sDetalle)
                    NuevaLinea.Adicional(sDetalle) = mLinea.Adicional(sDetalle)

                    NuevaLinea.Valor(sOrigen) = mLinea.Valor(sOrigen)

                    NuevaLinea.Valor(sAlmacen) = mLinea.Valor(sAlmacen)
                    NuevaLinea.Adicional(sAlmacen) = mLinea.Adicional(sAlmacen)
                    NuevaLinea.Valor(nCantidad) = CInt(mLinea.Valor(nCantidad)) - CInt(ValorActual)
                    NuevaLinea.Valor(nUbicado) = NuevaLinea.Valor(nCantidad)
                    NuevaLinea.Adicional(nCantidad) = mLinea.Adicional(nCantidad)
                    NuevaLinea.ID = mLinea.ID

                    Me.Captura1.Dibujar = True
                ElseIf mTotal > mLinea.Adicional(nCantidad) Then
                    Me.Captura1.Dibujar = False

                    Dim Linea_ As Captura.capLinea 'Ubicaciones

                    Dim i As Integer = Linea + 1

                    Do While i <= Me.Captura1.TotalLineas
                        Linea_ = CType(Me.Captura1.Lineas(i), Captura.capLinea)

                        ' After a deletion the next row shifts into position i, so i is stepped
                        ' back before the increment to check that position again; TotalLineas is
                        ' read again on each pass as the grid shrinks.
                        If Linea_.ID = mLinea.ID Then
                            Me.Captura1.EliminarLinea(i, False)
                            i -= 1
                        End If

                        i += 1
                    Loop

                    Me.Captura1.Dibujar = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs before a value is accepted. The placed amount may not exceed the row's own open
    ''' quantity (its Valor, not the original), so a split row of 6 rejects 7.
    ''' </summary>
    Private Sub Captura1_CampoProcesando(Columna As objCaptura.Captura, Clave As String, Linea As Integer, ByRef ValorNuevo As Object, ByRef Cancelar As Boolean) Handles Captura1.CampoProcesando
        Select Case Clave
            Case nUbicado
                If CInt(ValorNuevo) > CInt(Columna.Valor(nCantidad, Linea)) Then
                    'No se puede repartir mas de lo recibido, da error en la suma.
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, sSistema)
                    Cancelar = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Every error the control reports is shown as an information message built from its error
    ''' value.
    ''' </summary>
    Private Sub Captura1_Errores(Columna As objCaptura.Captura, Clave As String, Linea As Integer, ByRef ValorNuevo As Object, Error_ As objCaptura.Captura.celError) Handles Captura1.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema("Errores:40", Error_), MsgBoxStyle.Information, sSistema)
    End Sub

    Private Sub Captura1_QuitarLinea(Columna As objCaptura.Captura, Linea As Integer, ByRef Cancel As Boolean, ByRef Forzar As Boolean, ByRef ValorAnterior As Object) Handles Captura1.QuitarLinea
        ' Rows can never be removed directly; they disappear only through the total check in
        ' Captura1_CampoAplicado.
        Cancel = True
    End Sub

    Private Sub tls_Estandar_ItemClicked(sender As Object, e As System.EventArgs)
        ' Both save branches behave the same, and ConfirmarGuardado itself closes the form on
        ' success.
        Select Case CType(sender, ToolStripItem).Name
            Case sGuardar
                Select Case Me.mTipoLinea
                    Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                        If Me.ConfirmarGuardado Then Me.Close()
                    Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                        If Me.ConfirmarGuardado Then Me.Close()
                End Select
            Case sMeter
                Call Me.Imprimir()
        End Select
    End Sub


    ''' <summary>
    ''' This is the save precondition. It returns True for RegalaSalidaDetalle without checks, and
    ''' False for any line type outside the three groups.
    ''' </summary>
    Private Function ConfirmarTotalUbicado() As Boolean
        Select Case Me.mTipoLinea
            Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                For Each mLineaCaptura As Captura.capLinea In Me.Captura1.Lineas
                    ' A concept key of zero means no location was chosen; the offending row is
                    ' selected and the grid unlocked so the user can correct it.
                    If mLineaCaptura.Adicional(sConcepto) = 0 Then
                        'Faltan Ubicaciones
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, sSistema)
                        Me.Captura1.LineaSeleccionada = mLineaCaptura.Index
                        Me.Captura1.Select()
                        Me.Captura1.Bloqueado = False
                        Return False
                    End If
                Next

                ' This validation locks the grid and it is unlocked here only on failure, so after
                ' a success it stays locked through the save.
                If Not Me.ConfirmarGuardado_Linea(Me.Captura1) Then
                    Me.Captura1.Bloqueado = False
                    Return False
                End If

                'Revision de Existencias
                Dim LineaActual As Long = 0
                Dim CantidadProducto As Integer = 0
                Dim CantidadUbicada As Integer = 0

                ' Walks the rows in grid order and treats a change of ID as the end of a group,
                ' which requires the rows of one ID to be contiguous. Example: ID 7 with quantity
                ' 10 and rows placing 4 and 5 totals 9 < 10 and fails. Only shortfalls fail here.
                For Each Ubicacion As Captura.capLinea In Me.Captura1.Lineas 'Ubicaciones
                    If LineaActual <> Ubicacion.ID Then
                        ' LineaActual starts at 0, so the first group switch has nothing to check.
                        If LineaActual > 0 Then
                            If CantidadProducto > CantidadUbicada Then
                                'El Producto no tiene todas las ubicaciones para ubicar
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, sSistema)
                                Me.Captura1.Bloqueado = False
                                Return False
                            End If
                        End If

                        LineaActual = Ubicacion.ID
                        CantidadProducto = Ubicacion.Adicional(nCantidad)
                        CantidadUbicada = 0
                    End If

                    CantidadUbicada += CInt(Ubicacion.Valor(nUbicado))
                Next

                ' The last group has no following ID change, so it is checked after the loop.
                If LineaActual > 0 Then
                    If CantidadProducto > CantidadUbicada Then
                        'El Producto no tiene todas las ubicaciones para ubicar
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, sSistema)
                        Me.Captura1.Bloqueado = False
                        Return False
                    End If
                End If

                Return True
            Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Steps run in order: validation, busy state, transaction-start statement, Grabar,
    ''' transaction-end statement. If Grabar throws, a third statement runs and the busy state is
    ''' cleared before the exception propagates, leaving Cancelado True.
    ''' </summary>
    Private Function ConfirmarGuardado() As Boolean
        If Not Me.ConfirmarTotalUbicado() Then Return False

        AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        'Inicio Transaccion
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        'Grabar
        Try
            Me.Grabar()
        Catch
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            AppGlobals.SetFormBusy(Me, False, String.Empty, String.Empty)
            Throw
        End Try

        'Fin Transaccion
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        AppGlobals.SetFormBusy(Me, False, String.Empty, String.Empty)

        'Actualizamos Informacion de la ventana para futuras llamadas.
        Me.Cancelado = False

        ' Cancelado was cleared just before this, so the caller sees the save as successful;
        ' closing also raises FormClosing, which clears Abierto.
        Me.Close()

        Return True
    End Function

    ''' <summary>
    ''' For each distinct ID, the fetched records are used one per placed unit, moving across that
    ''' ID's rows in grid order.
    ''' </summary>
    Private Sub Grabar()
        Select Case Me.mTipoLinea
            Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                'Diccionario de ubicaciones a guardar.
                Dim mLineas As New Collection

                'Encontramos las ubicaciones y las guardamos en la colleccion.
                For Each mLinea As Captura.capLinea In Me.Captura1.Lineas
                    ' The ID is used as a string key so the Collection keeps each ID once, in
                    ' order of first appearance.
                    Dim sID As String = mLinea.ID

                    If Not mLineas.Contains(sID) Then
                        Dim mLineaDetalle As Long = mLinea.ID
                        mLineas.Add(mLineaDetalle, sID)
                    End If
                Next

                'Guardamos los registros.
                Dim LineaDetalle As Long

                For Each LineaDetalle In mLineas
                    ' Linea indexes one record per placed unit, so this result must hold at least
                    ' as many records as units placed for the ID. Example: rows placing 4 at
                    ' location A and 6 at B update records 0–3 with A's key and 4–9 with B's.
                    Using Rows As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943589151) & CStr(LineaDetalle) & StringTable.GetString(-943588449), True)

                        Dim Linea As Int32 = 0

                        For Each mLinea As Captura.capLinea In Me.Captura1.Lineas
                            If mLinea.ID = LineaDetalle Then 'Ubicaciones

                                For i As Integer = 1 To mLinea.Valor(nUbicado)
                                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943650329) & CStr(mLinea.Adicional(sConcepto)) & StringTable.GetString(-943703865) & CStr(Rows.Rows(Linea)("Indice")) & StringTable.GetString(-943703518), False)

                                    ' For a serialized row, the first grid row whose serial key
                                    ' matches the record's LinkLinea leads to
                                    ' DocumentosDetalleSeries being updated with the location key,
                                    ' but only if a series record for that line exists.
                                    If mLinea.Adicional(sSerie) > 0 Then
                                        For Each mSerie As Captura.capLinea In Me.Captura1.Lineas
                                            If mSerie.Adicional(sSerie) = CLng(Rows.Rows(Linea)("LinkLinea")) Then
                                                Using Serie_ As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM DocumentosDetalleSeries WHERE De = " & CStr(CLng(Rows.Rows(Linea)("LinkLinea"))), True)

                                                    If Serie_.Rows.Count > 0 Then
                                                        AppGlobals.Connection.Ejecutar("UPDATE DocumentosDetalleSeries SET Empresa = " & CStr(mLinea.Adicional(sConcepto)) & StringTable.GetString(-943703865) & CStr(CLng(Rows.Rows(Linea)("LinkLinea"))) & StringTable.GetString(-943703518), False)
                                                        AppGlobals.Connection.Ejecutar("UPDATE DocumentosDetalleSeries SET Empresa = " & CStr(mLinea.Adicional(sConcepto)) & ", De = " & CStr(CLng(Rows.Rows(Linea)("LinkLinea"))) & StringTable.GetString(-943703865) & CStr(CLng(Rows.Rows(Linea)("LinkLinea"))) & StringTable.GetString(-943703518), False)
                                                    End If
                                                End Using

                                                Exit For
                                            End If
                                        Next
                                    End If

                                    Linea += 1
                                Next
                            End If
                        Next
                    End Using
                Next

            ' Uses the same one-record-per-unit walk, but each statement uses only the record's
            ' Indice and no location key.
            Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                'Diccionario de ubicaciones a guardar.
                Dim mLineas As New Collection

                'Encontramos las Series y las guardamos en la colleccion.
                For Each mLinea As Captura.capLinea In Me.Captura1.Lineas
                    Dim sClave As String = mLinea.ID

                    If Not mLineas.Contains(sClave) Then
                        mLineas.Add(mLinea.ID, sClave) 'Guardamos Indice que el Capturado.
                    End If
                Next

                'Guardamos los registros.
                For Each Linea As Long In mLineas
                    Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943588446) & CStr(Linea) & StringTable.GetString(-943588810), True)
                        Dim Indice As Integer = 0

                        For Each mSerie As Captura.capLinea In Me.Captura1.Lineas
                            If mSerie.ID = Linea Then
                                'Guardamos Ubicaciones
                                For i As Integer = 1 To mSerie.Valor(nUbicado)
                                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943588771) & CStr(Tabla.Rows(Indice)("Indice")) & StringTable.GetString(-943703518), False)
                                    Indice += 1
                                Next
                            End If
                        Next
                    End Using
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Callback given to the selection dialog and to the printer to disable the panel and toolbar
    ''' while they are open. The IsDisposed check covers calls that arrive after the form is gone,
    ''' and re-enabling brings the form back to the front.
    ''' </summary>
    Public Overridable Sub GeneralHabilitado(ByVal Valor As Boolean)
        If Not Me.IsDisposed Then
            'Encendemos todos los campos
            Me.pnl_Contenido.Enabled = Valor
            Me.tls_Estandar.Enabled = Valor

            If Valor Then
                Me.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Callback for the selection started in Captura1_BotonAplicado: IDRegistro carries the grid
    ''' row index, only the first selected item is used, and an empty selection changes nothing.
    ''' </summary>
    Private Sub BotonAplicadoSeleccionados(ByVal IDRegistro As Long, ByVal IDLista As Integer, ByVal Seleccionados As Collection, ByRef ErrorValidar As Boolean)
        Dim mLinea As Integer

        If Seleccionados.Count = 0 Then Exit Sub

        'Variables
        Dim mSeleccionado As Estructuras.celValores = Seleccionados(1)

        'Proceso de Cambio. 
        mLinea = CInt(IDRegistro)

        Dim Linea As Captura.capLinea

        Select Case IDLista
            Case 1
                Linea = CType(Me.Captura1.Lineas(mLinea), Captura.capLinea)
                ' Stores the chosen key, which ConfirmarTotalUbicado checks against zero and
                ' Grabar writes, and shows the item's first column.
                Linea.Adicional(sConcepto) = mSeleccionado.Indice
                Linea.Valor(sConcepto) = mSeleccionado.ColN(1)
        End Select

        'Limpiamos Seleccion  
        mSeleccionado = Nothing
    End Sub

    Private Function ConfirmarGuardado_Totales() As Boolean
        Return Me.ConfirmarGuardado
    End Function

    ''' <summary>
    ''' Shows or hides the save button. For RegalaSalidaDetalle the quantity column is disabled
    ''' whether or not saving is enabled. The recorded flag decides in CargarInformacion whether the
    ''' grid loads locked.
    ''' </summary>
    Private Sub BotonHabilitado(ByVal Activado As Boolean)
        AppGlobals.Functions.BotonVisible(Me.tls_Estandar, sGuardar, Activado, False)

        Select Case Me.mTipoLinea
            Case Estructuras.dcTipoObjeto.DevolucionEntradaDetalle, Estructuras.dcTipoObjeto.FacturaVentasDetalle
                If Not Activado Then
                    Me.Captura1.ColumnaEditable(nUbicado) = Captura.celEditable.Inhabilitado
                End If
            Case Estructuras.dcTipoObjeto.RegalaSalidaDetalle
                Me.Captura1.ColumnaEditable(nCantidad) = Captura.celEditable.Inhabilitado
        End Select

        Me.mLineaConfirmada = Activado
    End Sub

    ''' <summary>
    ''' Commits the pending edit and validates the last row, then locks the grid and validates every
    ''' row; it returns False at the first row in error and leaves the grid locked for the caller to
    ''' unlock.
    ''' </summary>
    Private Function ConfirmarGuardado_Linea(ByVal mLineas As Captura) As Boolean
        'Validamos
        mLineas.AplicarUltimoValor()

        mLineas.ValidarUltimaLinea()

        mLineas.Bloqueado = True

        For Each mLineaCaptura As Captura.capLinea In mLineas.Lineas
            If mLineas.ValidarLinea(mLineaCaptura, True) = Captura.celEstadoLinea.Err Then
                Return False
            End If
        Next

        mLineas = Nothing

        Return True
    End Function

    Private Sub Imprimir()
        ' The mirror grid is sized to the capture rows and filled row by row in the same order.
        Me.dgv_Captura.RowCount = Me.Captura1.TotalLineas

        Dim Fila As DataRow
        Dim Indice As Integer = 0

        For Each mLinea As Captura.capLinea In Me.Captura1.Lineas
            With Me.dgv_Captura.Rows(Indice).Cells
                .Item("Cantidad").Value = mLinea.Valor(sDetalle)
                .Item(StringTable.GetString(-943672996)).Value = mLinea.Valor(sOrigen)
                .Item("LineaNoSerie").Value = mLinea.Valor(sSerie)
                .Item("Ubicacion").Value = mLinea.Valor(sAlmacen)
                .Item("ClavePresentacion").Value = mLinea.Valor(sConcepto)
                .Item(StringTable.GetString(-943702986)).Value = mLinea.Valor(nUbicado)
            End With

            Indice += 1
        Next

        Dim Titulo As String
        Dim mPie As String() = New String() {}
        Dim mEncabezado As String() = New String() {}

        Titulo = String.Empty

        ' The title comes from the first record of a header query for mIndiceDocumento, so at
        ' least one record is expected.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943588745) & Me.mIndiceDocumento, True)
            Fila = Tabla.Rows(0)
            Titulo = AppGlobals.Variables.MostrarTipoObjeto(CInt(Fila(StringTable.GetString(-943717850)))) & StringTable.GetString(-943718069) & CStr(Fila(StringTable.GetString(-943715989))) & CStr(Fila(StringTable.GetString(-943715995)))
            Fila = Nothing
        End Using

        ' While the print or preview is open, GeneralHabilitado disables the form; the header and
        ' footer arrays are empty.
        Using Impresion As New GridPrinter(Me.dgv_Captura, StringTable.GetString(-943588698) & Titulo, Me.mEmpresa, True, mEncabezado, mPie, False)
            Impresion.PrintOrPreview(AddressOf Me.GeneralHabilitado, Me)
        End Using
    End Sub
#End Region

#Region " Sub-Controles "
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' &H100 and &H104 are the Windows key-down and system-key-down messages, so the check
        ' fires when the key is pressed and not when it is released.
        If ((msg.Msg = &H100) Or (msg.Msg = &H104)) Then
            Select Case keyData

                Case Keys.F7
                    ' F7 saves only when the save button is visible, but the key is consumed
                    ' either way.
                    If Me.tls_Estandar.Items.Item(sGuardar).Visible Then Call Me.ConfirmarGuardado()
                    Return True

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region
End Class
