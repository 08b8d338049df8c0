Imports DrataLor.Estructuras
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Runs the general selection flow: a direct lookup by typed code for some selection types,
''' otherwise a frmSeleccionGeneral window, with results handed back through the Seleccionados
''' event. It also reads certificate fields and shows print previews.
''' </summary>
Public Class clsGeneral
    ''' <summary>
    ''' Set by the window's cancel event or copied from a handler's ByRef flag. It is reset to False
    ''' at the start of each SeleccionGeneral call and written back to the caller's mCancelar in
    ''' that call's Finally block.
    ''' </summary>
    Private mCancelado As Boolean
    ''' <summary>
    ''' Company index captured for each call so the private lookup functions can add it to their
    ''' WHERE clauses; the ZonaColonia lookup compares it against IndPais instead.
    ''' </summary>
    Private mEmpresaSeleccion As Long
    ''' <summary>
    ''' Raw SQL fragment appended to every lookup query. Because it is concatenated as it stands, it
    ''' must be empty or begin with a space and a conjunction such as " And ...".
    ''' </summary>
    Private mFiltroSeleccion As String

    ''' <summary>
    ''' Guards against re-entry: SeleccionGeneral and VistaPrevia both return at once while it is
    ''' True, and SeleccionGeneral sets it for its whole run and clears it in Finally.
    ''' </summary>
    Public Abierto As Boolean = False

    ''' <summary>
    ''' Raised with the chosen items; a handler may set mCancelar, which SeleccionGeneral reports
    ''' back to its caller. The caller's handler is attached only for the duration of one
    ''' SeleccionGeneral call.
    ''' </summary>
    Public Event Seleccionados(IndiceOrigen As Long, Index As Integer, _
                               Seleccion As Collection, ByRef mCancelar As Boolean)

    ''' <summary>
    ''' Raised with False when a modeless window opens and with True after it closes, so the caller
    ''' can disable and re-enable its own UI. It is raised only on the modeless path.
    ''' </summary>
    Public Event GeneralHabilitado(Valor As Boolean)

    ''' <summary>
    ''' With a non-empty mCodigo and a type that has a lookup, a single database match goes straight
    ''' out through Seleccionados and no window is shown. When nothing matches, the type has no
    ''' lookup, or mCodigo is empty, frmSeleccionGeneral is loaded and shown instead. Passing
    ''' intEventoGeneralHabilitado selects a modeless window driven by a DoEvents loop; passing
    ''' Nothing uses ShowDialog.
    ''' </summary>
    Public Sub SeleccionGeneral(intEventoGeneralHabilitado As GeneralHabilitadoEventHandler, mTipoSeleccion As tsgTipoSeleccion, _
                                mEmpresa As Long, IndiceOrigen As Long, ByVal Seleccionado As Long, ByVal dSeleccionados As SeleccionadosEventHandler, _
                                Optional mCerrar As Boolean = True, Optional mIndex As Integer = 0, Optional mFiltroGeneral As String = "", _
                                Optional Adicionales As Collection = Nothing, _
                                Optional mDecimales As Integer = 0, Optional ByRef mCancelar As Boolean = False, _
                                Optional mCodigo As String = "", Optional mTituloColumna As String = "", _
                                Optional Modal As Form = Nothing, Optional IndiceSaltar As Long() = Nothing, Optional MostrarInactivos As Boolean = False)
        Dim clsDatos As clsConexion = AppUtilities.Connection
        ' Without a connection there are no lookups and no window; the call returns without
        ' raising events, and mCancelar keeps the value the caller passed.
        If (clsDatos Is Nothing) Then Exit Sub
        ' A second call while a selection is running is ignored, so each instance has only one
        ' window and one set of handlers active at a time.
        If Abierto Then Exit Sub

        Dim addColl As Collection
        Dim vlMostrar As Boolean = False
        Dim mSeleccionado As Boolean
        Dim miDatos As frmSeleccionGeneral

        mEmpresaSeleccion = mEmpresa
        mFiltroSeleccion = mFiltroGeneral
        mCancelado = False
        ' Set before the Try so the Finally below always clears it, even if a lookup query or the
        ' window throws.
        Abierto = True

        Try
            ' The caller's delegate is attached to this instance's event for this call only; the
            ' Finally removes it so it never fires during a later call.
            AddHandler Seleccionados, dSeleccionados

            ' Codes are uppercased before the lookup, so "ab-1" is searched as "AB-1".
            If mCodigo.Length > 0 Then
                Dim ssgDatos As New celValores
                mSeleccionado = False
                Select Case mTipoSeleccion
                    Case tsgTipoSeleccion.Proveedores
                        If SeleccionGeneral_Proveedores(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.FactorUnidad
                        If SeleccionGeneral_FactorUnidad(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.Productos
                        If SeleccionGeneral_Producto(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.Producto_FactorUnidad
                        If SeleccionGeneral_Producto_Factores(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.Almacen_Producto
                        If SeleccionGeneral_AlmacenProducto(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.ClasificacionClientes
                        If SeleccionGeneral_Clasificacion(mCodigo.ToUpper, ssgDatos, dcTipoObjeto.Cliente) Then mSeleccionado = True
                    Case tsgTipoSeleccion.ClasificacionProducto
                        If SeleccionGeneral_Clasificacion(mCodigo.ToUpper, ssgDatos, dcTipoObjeto.Producto) Then mSeleccionado = True
                    Case tsgTipoSeleccion.ClasificacionProveedores
                        If SeleccionGeneral_Clasificacion(mCodigo.ToUpper, ssgDatos, dcTipoObjeto.Proveedor) Then mSeleccionado = True
                    Case tsgTipoSeleccion.Almacenes
                        If SeleccionGeneral_Almacen(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    Case tsgTipoSeleccion.Ubicacion
                        If SeleccionGeneral_ZonaColonia(mCodigo.ToUpper, ssgDatos) Then mSeleccionado = True
                    ' The types from here down have no direct lookup. mSeleccionado stays False,
                    ' and the selection window opens with mCodigo passed to it.
                    Case tsgTipoSeleccion.TipoUnidad
                    Case tsgTipoSeleccion.Monedas
                    Case tsgTipoSeleccion.Clientes
                    Case tsgTipoSeleccion.DoctosVentas
                    Case tsgTipoSeleccion.FormaPago
                    Case tsgTipoSeleccion.ConceptoDocumento
                    Case tsgTipoSeleccion.TipoDocumento_Series
                    Case tsgTipoSeleccion.DocumentosPendientes_Cliente
                    Case tsgTipoSeleccion.DocumentosPendientes
                    Case tsgTipoSeleccion.GruposTrabajo
                    Case tsgTipoSeleccion.FlujosTrabajo
                    Case tsgTipoSeleccion.Usuarios
                    Case tsgTipoSeleccion.TipoContacto_Fijo
                    Case tsgTipoSeleccion.ConclusionSeguimiento_Fijo
                    Case tsgTipoSeleccion.CuentaCorreo
                    Case tsgTipoSeleccion.CategoriasModelos
                    Case tsgTipoSeleccion.ServicioNumeroSerie
                    Case tsgTipoSeleccion.Personal
                    Case tsgTipoSeleccion.ConclusionOrdenTrabajo_Fijo
                    Case tsgTipoSeleccion.TipoTicketAtencion_Fijo
                    Case tsgTipoSeleccion.TipoOrdenTrabajo_Fijo
                    Case tsgTipoSeleccion.ConclusionTicketAtencion_Fijo
                    Case tsgTipoSeleccion.VentasOrigen
                    Case tsgTipoSeleccion.VentasProceso
                    Case tsgTipoSeleccion.VentasConclusion
                    Case tsgTipoSeleccion.FormatoImpresion
                    Case tsgTipoSeleccion.Direcciones_Adicionales
                    Case tsgTipoSeleccion.Direcciones
                    Case tsgTipoSeleccion.FoliosFiscales
                    Case tsgTipoSeleccion.TipoCobertura_Fijo
                    Case tsgTipoSeleccion.MetodoPago
                    Case tsgTipoSeleccion.Empresa
                    Case tsgTipoSeleccion.ProductoCompetencia
                    Case tsgTipoSeleccion.TipoContacto
                    Case tsgTipoSeleccion.ZonaEstado
                    Case tsgTipoSeleccion.ZonaCiudad
                    Case tsgTipoSeleccion.ZonaColonia
                    Case tsgTipoSeleccion.ServicioNumeroSerie_Adicionales
                    Case tsgTipoSeleccion.TipoContadorNumeroSerie_Adicionales
                    Case tsgTipoSeleccion.TipoContadorNumeroSerie_Fijo
                    Case tsgTipoSeleccion.TipoCobertura
                    Case tsgTipoSeleccion.EstadoTicket
                    Case tsgTipoSeleccion.TipoTicketAtencion
                    Case tsgTipoSeleccion.TipoOrdenTrabajo
                    Case tsgTipoSeleccion.ConclusionOrdenTrabajo
                    Case tsgTipoSeleccion.ConclusionTicketAtencion
                    Case tsgTipoSeleccion.TipoPago
                    Case tsgTipoSeleccion.FormatoImpresion_Fijo
                    Case tsgTipoSeleccion.DocumentacionEmpresa_Fijo
                    Case tsgTipoSeleccion.ActividadesDocumento
                    Case tsgTipoSeleccion.ConclusionSeguimiento
                End Select
                ' The found record goes out as a one-item collection, the same shape the window's
                ' event delivers.
                If mSeleccionado Then
                    '
                    '   En este punto podemos tener información que se requiera retornar
                    '
                    addColl = New Collection
                    addColl.Add(ssgDatos)
                    RaiseEvent Seleccionados(IndiceOrigen, mIndex, addColl, mCancelado)

                    ' The collection is cleared and ssgDatos is disposed right after the event
                    ' returns. Handlers must therefore read or copy what they need during the
                    ' event rather than keep references to it.
                    addColl.Clear()
                    addColl = Nothing

                Else
                    vlMostrar = True
                End If

                ssgDatos.Dispose()
                ssgDatos = Nothing

            Else
                vlMostrar = True
            End If

            If vlMostrar Then
                miDatos = New frmSeleccionGeneral
                Try
                    With miDatos
                        ' Extra rows supplied by the caller go into the grid before Cargar runs,
                        ' inside BeginUpdate/EndUpdate so the grid repaints once.
                        If Not (Adicionales Is Nothing) Then
                            With .dgwDatos
                                .BeginUpdate()
                                For Each csValor As celValores In Adicionales
                                    .Items.Add(csValor)
                                Next
                                .EndUpdate()
                            End With
                        End If
                        ' Cargar receives every option, including mCodigo, so the window can start
                        ' from the code that failed the direct lookup.
                        .Cargar(mTipoSeleccion, mEmpresa, IndiceOrigen, Seleccionado, mCerrar, mIndex, mFiltroGeneral, mDecimales, mTituloColumna, mCodigo, IndiceSaltar, MostrarInactivos, Nothing)

                        ' The window's events are routed through this class. A cancel is recorded
                        ' in mCancelado, and a choice reaches the caller's handler through this
                        ' class's own Seleccionados event.
                        AddHandler miDatos.Seleccionados, AddressOf miDatos_Seleccionados
                        AddHandler miDatos.Cancelar, AddressOf miDatos_Cancelar
                        AddHandler GeneralHabilitado, intEventoGeneralHabilitado
                        ' On the modeless path the window is shown owned by Modal, the caller is
                        ' told to disable itself, and messages are pumped every 10 ms until the
                        ' window clears its Abierto flag. Only after that does the caller receive
                        ' GeneralHabilitado(True).
                        If Not (intEventoGeneralHabilitado Is Nothing) Then
                            AppUtilities.CenterFormOver(Modal, miDatos)
                            miDatos.Show(Modal)
                            RaiseEvent GeneralHabilitado(False)
                            Do Until Not .Abierto
                                Application.DoEvents()
                                Threading.Thread.Sleep(10)
                            Loop
                            RaiseEvent GeneralHabilitado(True)
                        Else
                            ' Without a GeneralHabilitado handler, the window blocks as an
                            ' ordinary modal dialog.
                            miDatos.ShowDialog(Modal)
                        End If
                        ' Focus returns to whichever control was active on Modal before the window
                        ' opened.
                        If (Not (Modal Is Nothing)) Then
                            If Not (Modal.ActiveControl Is Nothing) Then
                                Modal.ActiveControl.Select()
                            End If
                        End If
                        ' The handlers are detached before Dispose so this instance keeps no links
                        ' to the disposed window.
                        RemoveHandler GeneralHabilitado, intEventoGeneralHabilitado
                        RemoveHandler miDatos.Seleccionados, AddressOf miDatos_Seleccionados
                        RemoveHandler miDatos.Cancelar, AddressOf miDatos_Cancelar
                    End With
                Finally
                    ' Runs even if Cargar or Show throws, so the window is always released.
                    miDatos.Dispose()
                End Try

            End If

        Finally
            RemoveHandler Seleccionados, dSeleccionados
            ' Because the parameter is Optional ByRef, a caller that passes its own variable
            ' receives True when the window was cancelled or a handler set the cancel flag.
            mCancelar = mCancelado
            Abierto = False
        End Try
    End Sub


    ''' <summary>
    ''' Wired to the window's Cancelar event. It only marks the call as cancelled; the flag reaches
    ''' the caller through mCancelar in SeleccionGeneral's Finally.
    ''' </summary>
    Private Sub miDatos_Cancelar()
        mCancelado = True
    End Sub

    ''' <summary>
    ''' Forwards the window's choice to the caller's handler, then keeps whatever cancel value that
    ''' handler left in mCancelar.
    ''' </summary>
    Private Sub miDatos_Seleccionados(IndiceOrigen As Long, Index As Integer, Seleccion As Collection, ByRef mCancelar As Boolean)
        RaiseEvent Seleccionados(IndiceOrigen, Index, Seleccion, mCancelar)
        mCancelado = mCancelar
    End Sub

    ''' <summary>
    ''' Every lookup function follows the same pattern: query by the exact code, copy the first row
    ''' into mSeleccionado and return True, or return False when there are no rows so
    ''' SeleccionGeneral opens the window. Here the code is matched through vwPseudonimo rows with
    ''' IndTabla 14, limited to the selected company, and Valor(2) receives the code after
    ''' SecurityProbe.DecodeText.
    ''' </summary>
    Private Function SeleccionGeneral_Proveedores(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        ' Single quotes are doubled so the code stays inside the string literal; for example,
        ' O'NEIL becomes 'O''NEIL'.
        tblAlias = clsDatos.Consultar( _
                        "Select RZ.IndProveedor, RZ.RazonSocial, PS.Codigo " & _
                        "From Proveedores RZ WITH(NOLOCK), vwPseudonimo PS WITH(NOLOCK) " & _
                        "Where PS.Codigo = '" & Codigo.Replace("'", "''") & "' And PS.IndTabla = 14 " & mFiltroSeleccion & _
                        " And PS.IndDetalle = RZ.IndProveedor " & _
                        "And RZ.IndEmpresa = " & mEmpresaSeleccion, True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                ' When several rows match, only the first returned row is used. The query has no
                ' ORDER BY, so which row comes first is not fixed.
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = SecurityProbe.DecodeText(drwAlias(2))
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Matches FactorUnidad by Presentacion with no company condition. The filter follows a
    ''' trailing space, so it may start with either " And" or "And".
    ''' </summary>
    Private Function SeleccionGeneral_FactorUnidad(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable, drwAlias As DataRow

        tblAlias = clsDatos.Consultar( _
                        "Select FU.Indice, FU.Factor, FU.Presentacion " & _
                        "From FactorUnidad FU WITH(NOLOCK) " & _
                        "Where FU.Presentacion = '" & Codigo.Replace("'", "''") & "' " & _
                        mFiltroSeleccion, True)
        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Matches the product code within the selected company. The filter is appended right after the
    ''' company number with no space between them, so it must start with a space.
    ''' </summary>
    Private Function SeleccionGeneral_Producto(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        tblAlias = clsDatos.Consultar( _
                        "Select PD.IndProducto, PD.Descripcion, PD.CodigoProducto " & _
                          "From Productos PD WITH(NOLOCK) " & _
                         "Where PD.CodigoProducto = '" & Codigo.Replace("'", "''") & "' AND PD.IndEmpresa = " & mEmpresaSeleccion & _
                           mFiltroSeleccion, True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)

                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)

                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Finds the product by its code, then returns the first FactorUnidad row linked to it through
    ''' PrecioProductoFactor; the product subquery has no company condition. It reads
    ''' AppUtilities.Connection directly, with no null check of its own.
    ''' </summary>
    Private Function SeleccionGeneral_Producto_Factores(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim drwAlias As DataRow

        Using tblFactores As DataTable = AppUtilities.Connection.Consultar("Select FU.Indice, FU.Factor, FU.Presentacion " & _
                                 "from FactorUnidad FU WITH(NOLOCK), PrecioProductoFactor PPF WITH(NOLOCK) " & _
                                "Where PPF.IndProducto = (Select IndProducto from Productos WITH(NOLOCK) " & _
                                                         "Where CodigoProducto = '" & Codigo.Replace("'", "''") & "') " & _
                                  "And FU.Indice = PPF.IndFactor " & mFiltroSeleccion, True)

            If tblFactores.Rows.Count > 0 Then
                drwAlias = tblFactores.Rows(0)

                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)

                drwAlias = Nothing

                Return True
            End If
        End Using

        Return False
    End Function

    ''' <summary>
    ''' Matches codes of the form ValorClasif-SerieDocto from ProductoEmpresa with both parts
    ''' trimmed, so stored values ' A ' and ' 01 ' match the code "A-01".
    ''' </summary>
    Private Function SeleccionGeneral_AlmacenProducto(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        tblAlias = clsDatos.Consultar( _
                    "Select PD.IndProducto, PD.Descripcion, PD.CodigoProducto " & _
                      "From Productos PD WITH(NOLOCK), ProductoEmpresa PE WITH(NOLOCK) " & _
                     "Where Ltrim(Rtrim(PE.ValorClasif)) + '-' + Ltrim(Rtrim(PE.SerieDocto)) = '" & Codigo.Replace("'", "''") & "' AND PE.IndEmpresa = " & mEmpresaSeleccion & _
                       " And PE.IndTipoDocto = PE.IndTipoDocto " & _
                       " And PE.IndProducto = PD.IndProducto " & mFiltroSeleccion, True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Shared by three selection types, with mTipoObjeto choosing which DatosCliente rows qualify
    ''' through IdTipoCliente. Slot 4 of Valor is left untouched: Rfc goes to Valor(3) and
    ''' DiasPromedioPago goes to Valor(5).
    ''' </summary>
    Private Function SeleccionGeneral_Clasificacion(Codigo As String, ByRef mSeleccionado As celValores, mTipoObjeto As dcTipoObjeto) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        ' Str puts a leading space before non-negative numbers and LTrim removes it, so 3 becomes
        ' " 3" and then "3".
        tblAlias = clsDatos.Consultar( _
                        "Select DC.IndClienteProveedor, RZ.RazonSocial, PS.Codigo, RZ.Rfc, DC.DiasPromedioPago " & _
                        "From DatosCliente DC WITH(NOLOCK), Clientes RZ WITH(NOLOCK), vwPseudonimo PS WITH(NOLOCK) " & _
                        "Where PS.Codigo = '" & Codigo.Replace("'", "''") & "' And PS.IndTabla = 14 " & mFiltroSeleccion & _
                        " And PS.IndDetalle = DC.IndClienteProveedor " & _
                        " And DC.IndClienteProveedor = RZ.IndCliente " & _
                        "And DC.IndEmpresa = " & mEmpresaSeleccion & _
                        " And DC.IdTipoCliente = " & LTrim(Str(mTipoObjeto)), True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)
                mSeleccionado.Valor(3) = drwAlias(3)
                mSeleccionado.Valor(5) = drwAlias(4)
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Matches the code against ValorClasif-DescClasif without trimming, unlike the
    ''' product-warehouse lookup, so any spaces in the stored values must also appear in the code.
    ''' </summary>
    Private Function SeleccionGeneral_Almacen(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        tblAlias = clsDatos.Consultar( _
                        "Select CA.IndAlmacen, CA.Descripcion, CA.ValorClasif + '-' + CA.DescClasif " & _
                        "From CatalogoAlmacenes CA WITH(NOLOCK) " & _
                        "Where CA.IndEmpresa = " & mEmpresaSeleccion & _
                        " AND CA.ValorClasif + '-' + CA.DescClasif = '" & Codigo.Replace("'", "''") & "' " & mFiltroSeleccion, True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                mSeleccionado.Valor(2) = drwAlias(2)
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' For this type the mEmpresa argument is compared with ZC.IndPais, and only Valor(1) is
    ''' filled.
    ''' </summary>
    Private Function SeleccionGeneral_ZonaColonia(Codigo As String, ByRef mSeleccionado As celValores) As Boolean
        Dim clsDatos As clsConexion = AppUtilities.Connection
        Dim tblAlias As DataTable
        Dim drwAlias As DataRow

        tblAlias = clsDatos.Consultar( _
                    "Select ZC.IndColonia, ZC.Colonia " & _
                      "From ZonaColonia ZC WITH(NOLOCK) " & _
                     "Where ZC.ValorClasif + '-' + ZC.DescClasif = '" & Codigo.Replace("'", "''") & "'" & _
                       " And ZC.IndPais = " & mEmpresaSeleccion & mFiltroSeleccion, True)

        Using tblAlias
            If tblAlias.Rows.Count > 0 Then
                drwAlias = tblAlias.Rows(0)
                mSeleccionado.Indice = drwAlias(0)
                mSeleccionado.Valor(1) = drwAlias(1)
                drwAlias = Nothing
                Return True
            End If
        End Using
        Return False
    End Function


    ''' <summary>
    ''' Builds an X509Certificate from the raw bytes and returns one field as text. Bytes that
    ''' cannot be parsed give an empty string, and so does any TipoDato not handled below.
    ''' </summary>
    Public Function InformacionCertificado(DatosCertificado As Byte(), TipoDato As ctTipoDato) As String
        Dim miCert As X509Certificate
        Try
            miCert = New X509Certificate(DatosCertificado)
        Catch ex As Exception
            Return String.Empty
        End Try
        Dim binData() As Byte = New Byte() {}
        Dim objResultado As Text.StringBuilder
        Dim strRegresa As String = String.Empty
        Dim viIndex As Integer

        ' Assigning to the function name sets the default result, which is returned when TipoDato
        ' matches no Case in the second Select.
        InformacionCertificado = String.Empty
        Select Case TipoDato
            Case ctTipoDato.NumeroCertificado
                binData = miCert.GetSerialNumber
            Case ctTipoDato.Sujeto
                strRegresa = miCert.Subject
            Case ctTipoDato.FechaIni
                strRegresa = miCert.GetEffectiveDateString
            Case ctTipoDato.FechaFin
                strRegresa = miCert.GetExpirationDateString
            Case ctTipoDato.ClavePublica
                binData = miCert.GetPublicKey
        End Select

        objResultado = New Text.StringBuilder
        Select Case TipoDato
            Case ctTipoDato.ClavePublica
                ' Each byte adds only the second character of its two-digit lowercase hex text, so
                ' byte 0x3A adds "a" and 0x30 adds "0". The result therefore has one character per
                ' byte.
                For Each b In binData
                    objResultado.Append(b.ToString("x2"), 1, 1)
                Next
                Return objResultado.ToString

            Case ctTipoDato.NumeroCertificado
                ' GetSerialNumber returns the serial in little-endian order, so walking backwards
                ' yields the bytes in the order the certificate presents them, again one
                ' low-nibble hex character per byte.
                For viIndex = binData.Length - 1 To 0 Step -1
                    objResultado.Append(binData(viIndex).ToString("x2"), 1, 1)
                Next
                Return objResultado.ToString

            Case ctTipoDato.Sujeto, ctTipoDato.FechaIni, ctTipoDato.FechaFin
                Return strRegresa
        End Select
    End Function

    ''' <summary>
    ''' Shows mImpresor in frmVistaPrevia. With a handler it runs modeless, keeping the caller
    ''' disabled through GeneralHabilitado during a message-pumping loop; without one it runs as a
    ''' modal dialog. It checks Abierto but never sets it.
    ''' </summary>
    Public Sub VistaPrevia(intEventoGeneralHabilitado As GeneralHabilitadoEventHandler, mImpresor As System.Drawing.Printing.PrintDocument, _
                           Modal As Form)
        Dim clsDatos As clsConexion = AppUtilities.Connection
        If (clsDatos Is Nothing) Then Exit Sub
        If Abierto Then Exit Sub

        Using dlgEspera As New frmVistaPrevia
            With dlgEspera

                .AttachDocument(mImpresor)
                ' The preview takes Modal's icon when an owner is given.
                If (Not Modal Is Nothing) Then .Icon = Modal.Icon

                If (Not intEventoGeneralHabilitado Is Nothing) Then
                    ' Unlike in SeleccionGeneral, the handler is attached only on this path and
                    ' removed right after the loop ends.
                    AddHandler GeneralHabilitado, intEventoGeneralHabilitado
                    AppUtilities.CenterFormOver(Modal, dlgEspera)
                    dlgEspera.Show(Modal)
                    AppUtilities.StartFocusTimer(dlgEspera, False)
                    RaiseEvent GeneralHabilitado(False)
                    ' The loop ends once the preview clears its _formOpen flag.
                    Do Until Not ._formOpen
                        Application.DoEvents()
                        Threading.Thread.Sleep(AppUtilities.SessionNumber)
                    Loop
                    RaiseEvent GeneralHabilitado(True)
                    RemoveHandler GeneralHabilitado, intEventoGeneralHabilitado
                Else
                    dlgEspera.ShowDialog(Modal)
                End If
            End With
        End Using

        ' Runs after the Using block has disposed the preview and returns focus to Modal's last
        ' active control.
        If (Not (Modal Is Nothing)) Then
            If Not (Modal.ActiveControl Is Nothing) Then
                Modal.ActiveControl.Select()
            End If
        End If
    End Sub
End Class
