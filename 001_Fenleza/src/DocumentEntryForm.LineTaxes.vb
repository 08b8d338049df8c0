' Fills the cells of one capture line from its attached partida and loads the form's tax list.
' RefreshLineCells branches on _objectType; for most document types it uses the partida's serial
' service index to query the connection, fill three cells and show toolbar buttons. The
' Recoleccion type runs a separate lookup. LoadTaxes reloads _impuestos through CargarImpuestos.
' With a data row, it fills _taxAmounts and drops taxes the row flags with zero. With no row, it
' rebuilds the tax rows and totals instead.
Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' The partida comes from linea.Objeto, so any change made to it here stays with the line.
    ''' Object types not listed in the Select do nothing.
    ''' </summary>
    Public Sub RefreshLineCells(ByVal linea As objCaptura.Captura.capLinea)
        Dim partida As DrataLor.Estructuras.celPartida = CType(linea.Objeto, DrataLor.Estructuras.celPartida)
        Select Case _objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.RemSinCostos, DrataLor.Estructuras.dcTipoObjeto.Devolucion, DrataLor.Estructuras.dcTipoObjeto.CuentaConcentradora, DrataLor.Estructuras.dcTipoObjeto.ComplementoPago
                ' A positive index marks a serial-tracked item. Its two columns are locked
                ' grid-wide and the row values come from the database. Otherwise the three cells
                ' are cleared.
                If partida.IndiceServicioNumeroSerie > 0 Then
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512647)) = objCaptura.Captura.celEditable.No
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943692250)) = objCaptura.Captura.celEditable.No
                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943643069), True, True)
                    If AppGlobals.Connection.SerieEspecial Then AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943519826), True, True)
                    Using objDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943500058) & CStr(partida.TipoContador) & StringDecoder.GetString(-943499466) & CStr(partida.IndiceServicioNumeroSerie), True)
                        With objDatos.Rows(0)
                            linea.Valor(StringDecoder.GetString(-943512647)) = CStr(.Item(StringDecoder.GetString(-943716409)))
                            linea.Valor(StringDecoder.GetString(-943692250)) = CStr(.Item(StringDecoder.GetString(-943704674)))
                            linea.Valor(StringDecoder.GetString(-943640565)) = String.Empty
                            ' The third cell is filled in order of precedence. A non-null direct
                            ' column wins. Failing that, a flag column equal to 1 together with a
                            ' non-null counter column stores that counter on the partida and shows
                            ' its display name. Otherwise the cell stays empty.
                            If Not .IsNull(StringDecoder.GetString(-943691464)) Then
                                linea.Valor(StringDecoder.GetString(-943640565)) = CStr(.Item(StringDecoder.GetString(-943691464)))
                            Else
                                If Not .IsNull(StringDecoder.GetString(-943672742)) AndAlso Not .IsNull(StringDecoder.GetString(-943499706)) Then
                                    If CInt(.Item(StringDecoder.GetString(-943672742))) = 1 Then
                                        partida.TipoContador = CLng(.Item(StringDecoder.GetString(-943499706)))
                                        linea.Valor(StringDecoder.GetString(-943640565)) = AppGlobals.Variables.MostrarNombreContador(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943499706))))
                                    End If
                                End If
                            End If
                            linea.Adicional(StringDecoder.GetString(-943640565)) = -1
                        End With
                    End Using
                Else
                    linea.Valor(StringDecoder.GetString(-943512647)) = String.Empty
                    linea.Valor(StringDecoder.GetString(-943692250)) = String.Empty
                    linea.Valor(StringDecoder.GetString(-943640565)) = String.Empty
                    ' This branch only locks the third cell on this line. It does not undo the
                    ' grid-wide column locks set in the other branch.
                    linea.CeldaEditable(StringDecoder.GetString(-943640565)) = objCaptura.Captura.celEditable.No
                End If
            Case DrataLor.Estructuras.dcTipoObjeto.Recoleccion
                ' Recoleccion lines are handled only when IsSpecialSeries returns True.
                If Not IsSpecialSeries() Then Exit Sub
                Using objDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943519400) & CStr(partida.IndiceServicioNumeroSerie), True)
                    ' An empty result clears the first cell rather than leaving a stale value.
                    If objDatos.Rows.Count > 0 Then
                        AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943643069), True, True)
                        If AppGlobals.Connection.SerieEspecial Then AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943519826), True, True)
                        With objDatos.Rows(0)
                            linea.Valor(StringDecoder.GetString(-943512647)) = CStr(.Item(StringDecoder.GetString(-943716409)))
                            linea.Adicional(StringDecoder.GetString(-943512647)) = -1
                        End With
                    Else
                        linea.Valor(StringDecoder.GetString(-943512647)) = String.Empty
                    End If
                End Using

        End Select

    End Sub

    Private Sub LoadTaxes(ByVal fila As DataRow)
        If Not fila Is Nothing Then
            With fila
                ' ReDim (1) yields two Decimal slots, indices 0 and 1, both reset to zero before
                ' each load.
                ReDim _taxAmounts(1)
                AppGlobals.Connection.CargarImpuestos(_impuestos, Empresa, DrataLor.Estructuras.imImpuestos.poliza, GetCustomerCodeControl().IndiceCliente, DrataLor.Estructuras.dcTipoObjeto.Cliente, _client.RFC, _datosEmpresa.RFC, True)
                For Each impuesto As DrataLor.Estructuras.celImpuesto In _impuestos
                    ' Tax numbers start at 1, so Numero minus 1 gives the slot. The amount column
                    ' name is a prefix plus impuesto.Base. The amount is divided by TipoCambio,
                    ' for example 160 / 20 = 8. A TipoCambio of zero makes the Decimal division
                    ' throw.
                    _taxAmounts(impuesto.Numero - 1) = CDec(.Item(StringDecoder.GetString(-943677344) & impuesto.Base)) / GetCurrencyDisplayControl().TipoCambio
                    Select Case _objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.Devolucion
                            ' Only Factura and Devolucion take the percentage from the row. Other
                            ' types keep the percentage CargarImpuestos loaded.
                            impuesto.Porcentaje = CDec(.Item(StringDecoder.GetString(-943677335) & impuesto.Base))
                    End Select
                Next
                Dim indice As Integer
                indice = 1
                ' The collection is 1-based, so the loop runs while indice is at most Count.
                While _impuestos.Count >= indice
                    Dim impuestoFila As DrataLor.Estructuras.celImpuesto = CType(_impuestos(indice), DrataLor.Estructuras.celImpuesto)
                    If CByte(.Item(StringDecoder.GetString(-943677346) & impuestoFila.Base)) = 0 Then
                        impuestoFila.Dispose()
                        _impuestos.Remove(indice)
                        ' Remove shifts later items down one index, so the index steps back so
                        ' that the item now in this position is checked. For example, removing
                        ' item 2 of 3 moves the old item 3 to index 2, and indice goes from 2 to 1
                        ' and back to 2.
                        indice = indice - 1
                    End If
                    indice = indice + 1
                End While
            End With
        Else
            ReDim _taxAmounts(1)
            AppGlobals.Connection.CargarImpuestos(_impuestos, Empresa, DrataLor.Estructuras.imImpuestos.poliza, GetCustomerCodeControl().IndiceCliente, DrataLor.Estructuras.dcTipoObjeto.Cliente, _client.RFC, _datosEmpresa.RFC, False)
            ' Only this no-row path rebuilds the tax rows and totals.
            BuildTaxRows()
            ShowTotals()
        End If

    End Sub


End Class
