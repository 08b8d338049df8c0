' Keeps period-end inventory balances for a product, one row per warehouse and one general row,
' and passes stock movements on to the shared recording routine. LoadPeriodBalance takes any date,
' moves it to the last day of its month, and looks up the warehouse row and then the general row
' for that period. When a row is missing, it seeds a new one from a second lookup, saves it
' through ResolveSave, and hands the new key back through its ByRef outputs. AgregarExistencia
' passes every argument unchanged to RegistrarMovimiento.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class clsConexion
    Implements IDisposable
    ''' <summary>
    ''' Returns everything through ByRef parameters, and the two halves are independent. The
    ''' warehouse half fills indiceExistenciaAlmacen, costoTotalAlmacen and valorAlmacen. The
    ''' general half fills indiceExistenciaGeneral, costoTotal, costoPromedio and valorGeneral.
    ''' Neither half reads what the other wrote, so their order only affects the sequence of saves.
    ''' </summary>
    Private Sub LoadPeriodBalance(ByRef indiceExistenciaAlmacen As Long, ByRef indiceExistenciaGeneral As Long, ByVal indiceProducto As Long, ByVal indiceAlmacen As Long, ByVal fecha As Date, ByRef costoTotal As Decimal, ByRef costoTotalAlmacen As Decimal, ByRef costoPromedio As Decimal, ByRef valorAlmacen As Decimal, ByRef valorGeneral As Decimal, ByRef indiceEmpresa As Long)
        ' Balances are keyed by the month's last day, so any day of a month gives the same key. A
        ' day in February of a leap year becomes the 29th, and a day in April becomes the 30th.
        Dim dFecha As Date = DateSerial(fecha.Year, fecha.Month, Date.DaysInMonth(fecha.Year, fecha.Month))
        ' Builds the query text by concatenating the numeric product and warehouse indices and the
        ' formatted period date. Only the first returned row is used.
        Using dsPromedio As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884958390) & indiceProducto & ResourceStringDecoder.GetString(1884958295) & indiceAlmacen & ResourceStringDecoder.GetString(1884958251) & indiceProducto & ResourceStringDecoder.GetString(1884958658) & indiceAlmacen & ResourceStringDecoder.GetString(1884952355) & AppUtilities.FormatDate(dFecha, True), True)
            With dsPromedio
                ' An existing row for the period is read as it is and no new row is written.
                If .Rows.Count > 0 Then
                    Dim drExistencia As DataRow = dsPromedio.Rows(0)
                    With drExistencia
                        indiceExistenciaAlmacen = CType(.Item(ResourceStringDecoder.GetString(1884948574)), Long)
                        costoTotalAlmacen = CType(.Item(ResourceStringDecoder.GetString(1884948593)), Decimal)
                        valorAlmacen = CType(.Item(ResourceStringDecoder.GetString(1884958678)), Decimal)
                    End With
                Else
                    ' Unlike the first lookup, this query has no date appended. Its first row, if
                    ' any, supplies the values that seed the new period row.
                    Using dsPromedioAnterior As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884958644) & indiceProducto & ResourceStringDecoder.GetString(1884958295) & indiceAlmacen & ResourceStringDecoder.GetString(1884958557) & indiceProducto & ResourceStringDecoder.GetString(1884957880) & indiceAlmacen & ResourceStringDecoder.GetString(1884953069), True)
                        With dsPromedioAnterior
                            ' The seed values start at zero, so with no earlier row the new period
                            ' starts with zero quantity and zero costs.
                            Dim ExistenciaAnterior As Decimal = 0
                            Dim CostoPromedioAnterior As Decimal = 0
                            Dim CostoTotalAnterior As Decimal = 0
                            If .Rows.Count > 0 Then
                                Dim drPromedio As DataRow = .Rows(0)
                                With drPromedio
                                    ExistenciaAnterior = CType(.Item(ResourceStringDecoder.GetString(1884950365)), Decimal)
                                    CostoPromedioAnterior = CType(.Item(ResourceStringDecoder.GetString(1884948660)), Decimal)
                                    CostoTotalAnterior = CType(.Item(ResourceStringDecoder.GetString(1884948593)), Decimal)
                                    ' valorAlmacen is only assigned when the earlier row exists.
                                    ' Otherwise it keeps whatever value the caller passed in.
                                    valorAlmacen = CType(.Item(ResourceStringDecoder.GetString(1884958678)), Decimal)
                                End With
                            End If
                            ' Gets a table through QueryNamed so that a new row can be added to it
                            ' and saved under the same name.
                            Using dtspexist As DataTable = Me.QueryNamed(ResourceStringDecoder.GetString(1884957836), ResourceStringDecoder.GetString(1884957810), True, False)
                                With dtspexist
                                    Dim drspexist As DataRow = .NewRow
                                    drspexist(ResourceStringDecoder.GetString(1884948637)) = indiceProducto
                                    drspexist(ResourceStringDecoder.GetString(1884947148)) = indiceAlmacen
                                    ' Stores the month-end date, not the caller's date, so later
                                    ' lookups for the same period find this row.
                                    drspexist(ResourceStringDecoder.GetString(1884948583)) = dFecha
                                    drspexist(ResourceStringDecoder.GetString(1884950365)) = ExistenciaAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884948660)) = CostoPromedioAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884948593)) = CostoTotalAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884952096)) = 0D
                                    drspexist(ResourceStringDecoder.GetString(1884957762)) = indiceEmpresa
                                    .Rows.Add(drspexist)
                                    ' ResolveSave is called with the same name that QueryNamed
                                    ' used, so the added row is written under that name.
                                    Me.ResolveSave(ResourceStringDecoder.GetString(1884957810), True)
                                    ' The key is read from the row after the save. This relies on
                                    ' the save filling that column; if it does not, the conversion
                                    ' to Long fails.
                                    indiceExistenciaAlmacen = CType(drspexist(ResourceStringDecoder.GetString(1884948574)), Long)
                                End With
                            End Using
                            ' Only the total cost is copied out here. In this branch costoPromedio
                            ' is left untouched, and the general half below sets it.
                            costoTotalAlmacen = CostoTotalAnterior
                        End With
                    End Using
                End If
            End With
        End Using
        ' The general lookup filters only on the product and the period date, with no warehouse
        ' index in the text.
        Using dsLlave As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884957772) & indiceProducto & ResourceStringDecoder.GetString(1884958196) & indiceProducto & ResourceStringDecoder.GetString(1884958105) & AppUtilities.FormatDate(dFecha, True), True)
            With dsLlave
                If .Rows.Count > 0 Then
                    Dim drExistencia As DataRow = .Rows(0)
                    With drExistencia
                        indiceExistenciaGeneral = CType(.Item(ResourceStringDecoder.GetString(1884948574)), Long)
                        costoTotal = CType(.Item(ResourceStringDecoder.GetString(1884948593)), Decimal)
                        costoPromedio = CType(.Item(ResourceStringDecoder.GetString(1884948660)), Decimal)
                        valorGeneral = CType(.Item(ResourceStringDecoder.GetString(1884958075)), Decimal)
                    End With
                Else
                    ' Same dateless fallback as the warehouse half, but without a warehouse index.
                    ' It seeds the general row for the period.
                    Using dsLlaveAnterior As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884958644) & indiceProducto & ResourceStringDecoder.GetString(1884958041) & indiceProducto & ResourceStringDecoder.GetString(1884957314), True)
                        With dsLlaveAnterior
                            Dim ExistenciaAnterior As Decimal = 0
                            Dim CostoPromedioAnterior As Decimal = 0
                            Dim CostoTotalAnterior As Decimal = 0
                            If .Rows.Count > 0 Then
                                Dim drLlave As DataRow = .Rows(0)
                                With drLlave
                                    ExistenciaAnterior = CType(.Item(ResourceStringDecoder.GetString(1884950365)), Decimal)
                                    CostoPromedioAnterior = CType(.Item(ResourceStringDecoder.GetString(1884948660)), Decimal)
                                    CostoTotalAnterior = CType(.Item(ResourceStringDecoder.GetString(1884948593)), Decimal)
                                    ' As in the warehouse half, valorGeneral stays at the caller's
                                    ' value when no earlier row is found.
                                    valorGeneral = CType(.Item(ResourceStringDecoder.GetString(1884958075)), Decimal)
                                End With
                            End If
                            Using dtspexist As DataTable = Me.QueryNamed(ResourceStringDecoder.GetString(1884957836), ResourceStringDecoder.GetString(1884957810), True, False)
                                With dtspexist
                                    Dim drspexist As DataRow = .NewRow
                                    drspexist(ResourceStringDecoder.GetString(1884948637)) = indiceProducto
                                    ' Warehouse 0 marks the general row, which keeps it apart from
                                    ' the per-warehouse rows written above.
                                    drspexist(ResourceStringDecoder.GetString(1884947148)) = 0
                                    drspexist(ResourceStringDecoder.GetString(1884948583)) = dFecha
                                    drspexist(ResourceStringDecoder.GetString(1884950365)) = ExistenciaAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884948660)) = CostoPromedioAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884948593)) = CostoTotalAnterior
                                    drspexist(ResourceStringDecoder.GetString(1884952096)) = 0D
                                    drspexist(ResourceStringDecoder.GetString(1884957762)) = indiceEmpresa
                                    .Rows.Add(drspexist)
                                    ' Saved through the same ResolveSave call as the warehouse
                                    ' row. The generated key below depends on this save in the
                                    ' same way.
                                    Me.ResolveSave(ResourceStringDecoder.GetString(1884957810), True)
                                    indiceExistenciaGeneral = CType(drspexist(ResourceStringDecoder.GetString(1884948574)), Long)
                                End With
                            End Using
                            ' The new general row returns the seeded total and average cost, which
                            ' are zero when no earlier row existed.
                            costoTotal = CostoTotalAnterior
                            costoPromedio = CostoPromedioAnterior
                        End With
                    End Using
                End If
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Public entry point for recording a stock movement. The three optional flags default to False
    ''' and are forwarded as they are.
    ''' </summary>
    Public Sub AgregarExistencia(ByVal IndiceDocumento As Long, ByVal IndiceConcepto As Long, ByVal IndiceProducto As Long, ByVal IndiceAlmacen As Long, ByVal Costo As Decimal, ByVal Cantidad As Decimal, ByVal IndicePartida As Long, ByVal Fecha As Date, ByVal TipoDocumento As DrataLor.Estructuras.dcTipoObjeto, ByVal ColeccionSerieLotePedimento As Collection, ByVal ManejaIdentificador As Byte, ByVal NumeroIdentificador As Collection, ByVal Empresa As Long, Optional ByVal SoloMovimiento As Boolean = False, Optional ByVal SinIdentificador As Boolean = False, Optional ByVal SinAfectarCostoPromedio As Boolean = False)
        ' Does no work of its own. Any validation or balance update happens inside
        ' RegistrarMovimiento.
        Me.RegistrarMovimiento(IndiceDocumento, IndiceConcepto, IndiceProducto, IndiceAlmacen, Costo, Cantidad, IndicePartida, Fecha, TipoDocumento, ColeccionSerieLotePedimento, ManejaIdentificador, NumeroIdentificador, Empresa, SoloMovimiento, SinIdentificador, SinAfectarCostoPromedio)
    End Sub
End Class
