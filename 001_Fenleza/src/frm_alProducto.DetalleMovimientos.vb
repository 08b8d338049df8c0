' Shows a product's stock movements in a grid and opens the detail of one movement.
' LoadMovementRows builds one query from a movement code and the form's Indice, then fills
' LinesView with one row per result, choosing a unit value and an amount for each.
' OpenDetalleMovimiento opens the detail form for the selected capture line and keeps this form
' disabled until that form closes. The capture-event handlers pass the capture control's Adicional
' value or its current selection on to these two methods.
Imports DrataLor.MetodosComunes
Imports objCaptura
Imports DrataLor.Estructuras
Imports DrataLor
Imports objContenidos
Imports objFichas
Imports objHerramientasCorreo

Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Does nothing when the capture control has no lines or no selected line (LineaSeleccionada
    ''' below 1). Otherwise it loads the detail form with the selected line's Adicional value.
    ''' </summary>
    Private Sub OpenDetalleMovimiento()
        Dim frmDetalle As frm_alDetalleMovimiento

        If GetCaptureControl().TotalLineas = 0 Then
            Exit Sub
        End If
        If GetCaptureControl().LineaSeleccionada < 1 Then
            Exit Sub
        End If
        ' Using disposes the detail form once the wait loop below ends.
        Using frm As New frm_alDetalleMovimiento
            frmDetalle = frm
            With frmDetalle
                .Cargar(Empresa, GetCaptureControl().Adicional(StringTable.GetString(-943669230), GetCaptureControl().LineaSeleccionada), Indice, dcTipoObjeto.Almacen, _datosEmpresa.TecnicoAlmacen)
                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                ' Show is modeless, so this form is disabled while the loop pumps messages with
                ' DoEvents and sleeps between checks, until the detail form reports Abierto as
                ' false.
                Me.GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
            End With
            Me.GeneralHabilitado(True)
            frmDetalle = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Neither argument is read. The line that opens is whatever the capture control reports as
    ''' selected.
    ''' </summary>
    Private Sub OpenDetalleFromCapture(ByVal Captura As objCaptura.Captura, ByVal Fila As Integer)
        Me.OpenDetalleMovimiento()
    End Sub

    Private Sub ShowReferenceMessage(ByVal [Error] As String, ByVal Fila As Integer)
        ' Puts a button on the given grid row with the error text and a screen-reference message
        ' built from the form name and the row number.
        Me.GetLineGrid().AddButton(Fila, [Error], AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943658376), Fila, String.Empty), 0, String.Empty)
    End Sub

    Private Sub LoadMovementRows(ByVal Codigo As Long)
        ' A code of 0 returns before the grid is cleared, so the rows already shown stay in place.
        If Codigo = 0 Then
            Exit Sub
        End If

        Dim dr As DataRow
        ' Query text and values alternate in this array: the code fills six slots and Indice one,
        ' and String.Concat joins them into a single query.
        Dim Filtro As String() = {StringTable.GetString(-943644718), Codigo, StringTable.GetString(-943645063), Codigo, StringTable.GetString(-943644945), Codigo, StringTable.GetString(-943646657), Codigo, StringTable.GetString(-943646490), Codigo, StringTable.GetString(-943645735), Codigo, StringTable.GetString(-943646039), Me.Indice, StringTable.GetString(-943651486)}
        Dim Adjuntos As String = String.Concat(Filtro)

        Me.LinesView.SuspendLayout()
        ' Rows are cleared before the query runs, so a result with no rows leaves the grid empty.
        Me.LinesView.Rows.Clear()

        Using dt As DataTable = AppGlobals.Connection.Consultar(Adjuntos, True)
            For Each dr In dt.Rows
                ' Every numeric starts at 0 and every text starts empty, so a null column keeps
                ' that default.
                Dim Existencias As Decimal = 0
                Dim Cantidad As Decimal = 0
                Dim CantidadF As Decimal = 0
                Dim CantidadR As Decimal = 0
                Dim ValorUnitario As Decimal = 0
                Dim PrecioProducto As Decimal = 0
                Dim Importe As Decimal = 0
                Dim [Alias] As String = String.Empty
                Dim Referencia As String = String.Empty

                If Not dr.IsNull(StringTable.GetString(-943678923)) Then
                    [Alias] = dr.Item(StringTable.GetString(-943678923))
                End If
                If Not dr.IsNull(StringTable.GetString(-943668478)) Then
                    Referencia = dr.Item(StringTable.GetString(-943668478))
                End If
                If Not dr.IsNull(StringTable.GetString(-943651388)) Then
                    CantidadF = dr.Item(StringTable.GetString(-943651388))
                End If
                If Not dr.IsNull(StringTable.GetString(-943651350)) Then
                    Cantidad = dr.Item(StringTable.GetString(-943651350))
                End If
                If Not dr.IsNull(StringTable.GetString(-943651338)) Then
                    CantidadR = dr.Item(StringTable.GetString(-943651338))
                End If
                If Not dr.IsNull(StringTable.GetString(-943692287)) Then
                    Dim cn As String = dr.Item(StringTable.GetString(-943692287))
                End If

                ' A negative CantidadF always wins. Otherwise a flag of 0 takes Cantidad, and a
                ' non-zero flag takes CantidadR when it is positive, else Cantidad. Example:
                ' CantidadF 5, flag 1, CantidadR 0 and Cantidad 3 give 3.
                If CantidadF < 0 Then
                    ValorUnitario = CantidadF
                Else
                    If CByte(dr.Item(StringTable.GetString(-943694223))) = 0 Then
                        ValorUnitario = Cantidad
                    Else
                        If CantidadR > 0 Then
                            ValorUnitario = CantidadR
                        Else
                            ValorUnitario = Cantidad
                        End If
                    End If
                End If

                If Not dr.IsNull(StringTable.GetString(-943648223)) Then
                    PrecioProducto = dr.Item(StringTable.GetString(-943648223))
                End If

                If Not dr.IsNull(StringTable.GetString(-943681066)) Then
                    Existencias = dr.Item(StringTable.GetString(-943681066))
                End If

                With Me.LinesView
                    Dim fila As DataGridViewRow

                    ' Growing RowCount by one and taking the last row maps each result row to one
                    ' grid row, in query order.
                    .RowCount += 1
                    fila = .Rows(.Rows.Count - 1)

                    With fila.Cells
                        .Item(StringTable.GetString(-943651822)).Value = ValorUnitario
                        .Item(StringTable.GetString(-943678895)).Value = PrecioProducto
                        .Item(StringTable.GetString(-943702945)).Value = dr.Item(StringTable.GetString(-943651803))
                        ' The amount starts at 0, so a null source column or a type code not
                        ' listed below leaves it at 0.
                        .Item(StringTable.GetString(-943678907)).Value = 0D
                        .Item(StringTable.GetString(-943692287)).Value = dr.Item(StringTable.GetString(-943692287))

                        ' The type code picks which column is multiplied by the unit value. Codes
                        ' 0 and 6 read their column without a null check. Example: type 1 with a
                        ' column value of 2 and a unit value of 4 gives 8.
                        Select Case CByte(dr.Item(StringTable.GetString(-943715327)))
                            Case 0, 6
                                .Item(StringTable.GetString(-943678907)).Value = CDec(dr.Item(StringTable.GetString(-943715301))) * ValorUnitario
                            Case 1, 2
                                If Not dr.IsNull(StringTable.GetString(-943661035)) Then
                                    .Item(StringTable.GetString(-943678907)).Value = CDec(dr.Item(StringTable.GetString(-943661035))) * ValorUnitario
                                End If
                            Case 3, 4
                                If Not dr.IsNull(StringTable.GetString(-943660557)) Then
                                    .Item(StringTable.GetString(-943678907)).Value = CDec(dr.Item(StringTable.GetString(-943660557))) * ValorUnitario
                                End If
                            Case 5
                                If Not dr.IsNull(StringTable.GetString(-943660999)) Then
                                    .Item(StringTable.GetString(-943678907)).Value = CDec(dr.Item(StringTable.GetString(-943660999))) * ValorUnitario
                                End If
                        End Select

                        Importe = CDec(.Item(StringTable.GetString(-943678907)).Value)
                        ' Negative amounts are set to 0. For example, a unit value of -5 taken
                        ' from a negative CantidadF, times 2, gives -10, which shows as 0.
                        If Importe < 0 Then
                            Importe = 0
                            .Item(StringTable.GetString(-943678907)).Value = 0D
                        End If
                        .Item(StringTable.GetString(-943678907)).Tag = 1

                        .Item(StringTable.GetString(-943678923)).Value = [Alias]
                        .Item(StringTable.GetString(-943668478)).Value = Referencia
                    End With
                    ' The row's Tag holds a Long taken from a query column that is not shown in
                    ' any cell.
                    .Rows(.RowCount - 1).Tag = CType(dr.Item(StringTable.GetString(-943717056)), Long)
                End With
            Next
        End Using
        Me.LinesView.ResumeLayout()
    End Sub

    Private Sub LoadRowsFromCapture(ByVal Captura As objCaptura.Captura, ByVal Fila As Integer)
        ' Uses the same Adicional key as OpenDetalleMovimiento, but reads it from the event's row
        ' instead of the current selection.
        Me.LoadMovementRows(Captura.Adicional(StringTable.GetString(-943669230), Fila))
    End Sub

    Private Sub ActivateModifyButton(ByVal sender As Object, ByVal Valor As Boolean)
        ' Sender and Valor are ignored. The method sets the modify flag at index 1 and then sends
        ' a keystroke to the active window through SendKeys.
        Me.ObtenerFichas().BotonModificando(1) = True

        SendKeys.Send(StringTable.GetString(-943681823))
    End Sub
End Class
