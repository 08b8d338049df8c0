' Handles actions on the cells of a document's line-entry grid and recalculates the tax amounts of
' a line. HandleCellAction branches on the decoded name of the column that was acted on. Most
' branches open AppGlobals.General.SeleccionGeneral with a filter string and ApplyLineAction as
' the callback. Others show an input panel over the grid or call LoadSerialLines. It reports back
' through two ByRef flags: capError for a rejected action, and capSeleccionGeneral, cleared when
' no selection dialog should follow. RecalculateLineTaxes derives a line's amount and its taxes
' and writes them into the line. For package products it rescales the component lines that follow
' and recalculates each of them.
Imports DrataLor.Estructuras
Imports DrataLor
Imports objCaptura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Every column except the first decoded one needs a celPartida object in the row, so an empty
    ''' row sets capError and stops there. That first column opens product selection, so it is the
    ''' one column allowed on an empty row.
    ''' </summary>
    Private Sub HandleCellAction(ByVal capObjeto As Captura, ByVal capNombreGrid As String, ByVal capFila As Integer, ByVal capValor As Object, ByRef capError As Boolean, ByRef capSeleccionGeneral As Boolean, ByVal capAdicional As Boolean)
        If capNombreGrid <> StringDecoder.GetString(-943692747) Then
            If capObjeto.Objeto(capFila) Is Nothing Then
                capError = True
                Exit Sub
            End If
        End If
        ' objPartida may be Nothing only in the product branch on an empty row, and that branch
        ' never reads it.
        Dim objPartida As celPartida = CType(capObjeto.Objeto(capFila), celPartida)
        ' The date put into the product filter comes from the server clock, formatted by
        ' FechaMySQL, and not from the workstation clock.
        Dim dtcValorNot As Date = AppGlobals.Connection.HoraServidor()
        Select Case capNombreGrid
            Case StringDecoder.GetString(-943692747)
                ' When the grid holds a single line and that line is empty, this is the first
                ' product of the document, so the filter depends on the document type and its
                ' workflow. Otherwise the product type of the first line decides.
                If GetCapturaControl().TotalLineas() = 1 And capObjeto.Objeto(1) Is Nothing Then
                    If capValor Is Nothing Then capValor = String.Empty
                    ' Only sales and purchase budgets that have a workflow line can get the
                    ' distinct filter tail used for the attention and repair workflows. Other
                    ' budgets share one tail, and the remaining document types use another.
                    Select Case Me._objectType
                        Case dcTipoObjeto.PresupuestoVenta, dcTipoObjeto.PresupuestoCompra
                            If Not LineaFlujoTrabajo Is Nothing Then
                                Select Case LineaFlujoTrabajo.FlujoTrabajo
                                    Case flFlujoTrabajo.Atencion, flFlujoTrabajo.Reparacion, flFlujoTrabajo.RepararArticulo, flFlujoTrabajo.RepararCliente
                                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 1, StringDecoder.GetString(-943668973) & 6 & StringDecoder.GetString(-943668955) & 5 & StringDecoder.GetString(-943501943) & 7 & StringDecoder.GetString(-943501925) & AppGlobals.Functions.FechaMySQL(dtcValorNot, True) & StringDecoder.GetString(-943501908) & 37 & StringDecoder.GetString(-943501904), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
                                    Case Else
                                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 1, StringDecoder.GetString(-943668973) & 6 & StringDecoder.GetString(-943668955) & 5 & StringDecoder.GetString(-943501943) & 7 & StringDecoder.GetString(-943501925) & AppGlobals.Functions.FechaMySQL(dtcValorNot, True) & StringDecoder.GetString(-943501881) & 37 & StringDecoder.GetString(-943501848), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
                                End Select
                            Else
                                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 1, StringDecoder.GetString(-943668973) & 6 & StringDecoder.GetString(-943668955) & 5 & StringDecoder.GetString(-943501943) & 7 & StringDecoder.GetString(-943501925) & AppGlobals.Functions.FechaMySQL(dtcValorNot, True) & StringDecoder.GetString(-943501881) & 37 & StringDecoder.GetString(-943501848), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
                            End If
                        Case Else
                            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 1, StringDecoder.GetString(-943668973) & 6 & StringDecoder.GetString(-943668955) & 5 & StringDecoder.GetString(-943501943) & 7 & StringDecoder.GetString(-943501925) & AppGlobals.Functions.FechaMySQL(dtcValorNot, True) & StringDecoder.GetString(-943662886), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
                    End Select
                Else
                    Select Case CType(GetCapturaControl().Objeto(1), celPartida).TipoProducto
                        Case dcTipoObjeto.Servicio, dcTipoObjeto.Mantenimiento
                            capError = True
                            capSeleccionGeneral = False
                            Exit Sub
                        Case Else
                            AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Productos, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 1, StringDecoder.GetString(-943668973) & 6 & StringDecoder.GetString(-943668955) & 5 & StringDecoder.GetString(-943501943) & 7 & StringDecoder.GetString(-943501925) & AppGlobals.Functions.FechaMySQL(dtcValorNot, True) & StringDecoder.GetString(-943662886), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
                    End Select
                End If
            Case StringDecoder.GetString(-943661138)
                ' Service selection is filtered by the row's product index and receives the row's
                ' unit-factor index.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Servicios, Empresa, capFila, objPartida.IndiceFactorUnidad, AddressOf ApplyLineAction, True, 2, StringDecoder.GetString(-943662891) & CStr(objPartida.IndiceProducto), Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, False)
            Case StringDecoder.GetString(-943654078)
                capSeleccionGeneral = False
                Dim pnlLocal As Panel = GetMainPanel()
                ' Centres the panel over the grid. For example, a grid at Left 100 and Width 400
                ' with a panel 200 wide gives X = 100 + 200 - 100 = 200.
                pnlLocal.Location = New Point(CInt(capObjeto.Left + capObjeto.Width / 2 - pnlLocal.Width / 2), CInt(capObjeto.Top + capObjeto.Height / 2 - pnlLocal.Height / 2))
                pnlLocal.Visible = True
                GetInputBox().Text = CStr(capValor)
                ' Not binds tighter than And, so the box is read-only only when the save button is
                ' hidden and the grid is also locked.
                GetInputBox().ReadOnly = Not GuardarVisible And GetCapturaControl().Bloqueado
                AppGlobals.Functions.DarFoco(GetInputBox(), False)
                pnlLocal = Nothing
                ' The grid is disabled while the panel is shown, so input goes to the panel's box.
                capObjeto.Enabled = False
            Case StringDecoder.GetString(-943669230)
                ' Builds the filter by appending a separator and one column value for every row
                ' returned for each of the current user's work groups. The closing piece is added
                ' after the loops.
                Dim capCadena As String = StringDecoder.GetString(-943657976)
                For Each Indice As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                    Using l_tblDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943657959) & Indice & StringDecoder.GetString(-943670263) & dcModulos.Solicitud & StringDecoder.GetString(-943708889) & dcCampos.GrupoTrabajo & StringDecoder.GetString(-943660922) & dcBooleana.Si & StringDecoder.GetString(-943660867), True)
                        For Each l_drwFila As DataRow In l_tblDatos.Rows
                            capCadena = capCadena & StringDecoder.GetString(-943717017) & CStr(l_drwFila(StringDecoder.GetString(-943717296)))
                        Next
                    End Using
                Next
                capCadena = capCadena & StringDecoder.GetString(-943695351)
                ' Passes the row's warehouse index, and True for the last argument only when the
                ' company's technician-warehouse setting is Si.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Usuarios, Empresa, capFila, objPartida.IndiceAlmacen, AddressOf ApplyLineAction, True, 4, capCadena, Nothing, 0, capError, CStr(capValor), String.Empty, Me, Nothing, _datosEmpresa.TecnicoAlmacen = dcSiNo.Si)
            Case StringDecoder.GetString(-943692287)
                capSeleccionGeneral = False
                LoadSerialLines(capFila)
            Case StringDecoder.GetString(-943640565)
                ' The dialog opens when the action is not an additional one or the value is empty.
                ' CStr(Nothing) yields an empty string, so a missing value also counts as empty.
                If capAdicional = False Or String.IsNullOrEmpty(CStr(capValor)) Then
                    ' The row must already have a value in the other decoded column before its
                    ' serial numbers can be picked.
                    If capObjeto.Valor(StringDecoder.GetString(-943512647), capFila) Is Nothing Then
                        capError = True
                        Exit Sub
                    End If
                    ' The owner passed is the containing form from FindForm rather than this
                    ' control.
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ServiciosNumerosSerie, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 5, CStr(objPartida.IndiceServicioNumeroSerie), Nothing, 0, capError, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
                End If
            Case StringDecoder.GetString(-943512682)
                ' Rejected when the product has no compatible group, or when the group index is
                ' the product's own index.
                If objPartida.IndiceGrupoCompatible = dcIndice.Sin Or objPartida.IndiceGrupoCompatible = objPartida.IndiceProducto Then
                    capError = True
                    Exit Sub
                End If
                Dim l_lngIndice(0) As Long
                l_lngIndice(0) = objPartida.IndiceProducto
                ' The literal False sits in the error argument position, so this branch cannot
                ' receive a failure flag back through capError.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ProductoRefaccion, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 6, CStr(objPartida.IndiceGrupoCompatible), Nothing, 0, False, String.Empty, String.Empty, Me, l_lngIndice, False)
            Case StringDecoder.GetString(-943512647)
                If IsSpecialSeries() Then
                    If capAdicional = False Or String.IsNullOrEmpty(CStr(capValor)) Then
                        ' Collects the IDs greater than zero from the lines of the second grid,
                        ' growing the array one slot at a time. For example, IDs 5, 0 and 9 give
                        ' {5, 9}.
                        Dim l_lngIndice() As Long = New Long() {}
                        Dim l_intActual As Integer = 0
                        For Each l_celActual As Captura.capLinea In GetSecondCapturaControl().Lineas
                            If l_celActual.ID > 0 Then
                                ReDim Preserve l_lngIndice(l_intActual)
                                l_lngIndice(l_intActual) = l_celActual.ID
                                l_intActual += 1
                            End If
                        Next
                        ' The filter carries the customer index from the customer code control.
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.SerieRefaccion, Empresa, capFila, 0, AddressOf ApplyLineAction, True, 7, StringDecoder.GetString(-943638423) & CStr(GetCustomerCodeControl().IndiceCliente), Nothing, 0, capError, CStr(capValor), String.Empty, Me.FindForm(), l_lngIndice, False)
                        ' A failed dialog also tells the caller that no general selection took
                        ' place.
                        If capError = True Then
                            capSeleccionGeneral = False
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes the amount, the per-tax values and the total of one grid line. It does nothing
    ''' when the row has no object.
    ''' </summary>
    Public Sub RecalculateLineTaxes(ByVal indice As Integer)

        Dim objPartida As celPartida = CType(GetCapturaControl().Objeto(indice), celPartida)
        If objPartida Is Nothing Then Exit Sub
        Dim lin As Captura.capLinea = GetCapturaControl().Lineas(indice)

        Dim aiv As Decimal = 0
        Dim intPartida As Integer
        Dim PartidaActual As celPartida

        ' The subtotal is the product of two decoded columns, rounded away from zero to the
        ' company's sale decimals. For example, 2 × 3 at 2 decimals gives 6.00.
        Dim decSubTotal As Decimal = Decimal.Round(CDec(lin.Valor(StringDecoder.GetString(-943706536))) * CDec(lin.Valor(StringDecoder.GetString(-943707827))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
        ' The amount is a second product minus the subtotal. For example, 12.5 × 3 - 6.00 gives
        ' 31.50.
        Dim decImporte As Decimal = Decimal.Round((CDec(lin.Valor(StringDecoder.GetString(-943655350))) * CDec(lin.Valor(StringDecoder.GetString(-943707827)))) - decSubTotal, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
        ' The same difference is kept at 6 decimals as the tax base, so taxes are not computed
        ' from the already rounded amount.
        Dim decImporte6 As Decimal = Decimal.Round((CDec(lin.Valor(StringDecoder.GetString(-943655350))) * CDec(lin.Valor(StringDecoder.GetString(-943707827)))) - decSubTotal, 6, MidpointRounding.AwayFromZero)

        'obtiene el importe de cada impuesto
        For Each l_celImpuesto As celImpuesto In _impuestos
            Dim l_decImporte As Decimal
            ' A line with independent taxes uses its own percentage for each tax, indexed by
            ' Numero - 1 because tax numbers start at 1. Otherwise the tax's general percentage is
            ' used.
            If objPartida.ImpuestoIndependiente = dcSiNo.Si Then
                l_decImporte = decImporte6 * (objPartida.ImpuestoPorcentaje(l_celImpuesto.Numero - 1) / 100)
            Else
                l_decImporte = decImporte6 * (l_celImpuesto.Porcentaje / 100)
            End If
            ' Each tax is rounded to 4 decimals. For example, 31.5 × 16 / 100 gives 5.04. The
            ' value is stored in a column named by the decoded prefix plus the tax number.
            l_decImporte = Decimal.Round(l_decImporte, 4, MidpointRounding.AwayFromZero)
            lin.Valor(StringDecoder.GetString(-943707745) & l_celImpuesto.Numero) = l_decImporte
            aiv = aiv + l_decImporte
        Next


        Dim decTotal As Decimal

        ' The total adds the amount, held at the company decimals, to taxes held at 4 decimals, so
        ' the total can carry more decimals than the amount.
        decTotal = decImporte + aiv

        lin.Valor(StringDecoder.GetString(-943605289)) = decImporte
        lin.Valor(StringDecoder.GetString(-943706520)) = decTotal

        'Revisa si la unidad es Paquete
        If objPartida.TipoProducto = dcTipoObjeto.Paquete Then
            'Situa al indice en la siguiente partida
            For intPartida = indice + 1 To GetCapturaControl().TotalLineas()
                'Revisa si existe el objeto
                If GetCapturaControl().Objeto(intPartida) Is Nothing Then Exit For
                'Instancia el objeto
                PartidaActual = CType(GetCapturaControl().Objeto(intPartida), celPartida)

                ' Component lines follow their package line. The scan stops at the first empty
                ' row, or at a visible line whose TipoComisionInteres is Falso.
                If PartidaActual.TipoComisionInteres = dcTrueFalse.Falso And PartidaActual.Visible = dcSiNo.Si Then
                    Exit For
                End If

                PartidaActual = Nothing
                ' The component quantity is the package quantity times the component's
                ' CantidadMaxima, for example 3 × 2 = 6. The recursive call then recalculates that
                ' line's taxes, and a nested package rescales its own components in the same way.
                GetCapturaControl().Valor(StringDecoder.GetString(-943707827), intPartida) = CDec(lin.Valor(StringDecoder.GetString(-943707827))) * CType(GetCapturaControl().Objeto(intPartida), celPartida).CantidadMaxima
                'Reemplaza los impuestos del item
                RecalculateLineTaxes(intPartida)
            Next
        End If
        lin = Nothing

    End Sub

End Class
