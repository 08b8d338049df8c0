' Provides lookups on the class's MySQL connection: the last average cost of a product in a
' warehouse, the server clock with reconnect and retry handling, a folio timestamp shifted by a
' fixed yearly hour rule, and the warehouses of an order whose products are in shortage. The
' public members mostly forward to private or helper routines. The batch order workflow ties these
' together: it reads the server time once, then for each order uses the shortage check to decide
' whether to run an update and save an authorized workflow step.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports DrataLor.Estructuras

Partial Public Class clsConexion
    Implements IDisposable

    Public Function VerificarUltimoCosto(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        Return Me.intVerificarUltimoCosto(mIndiceProducto, mIndiceAlmacen)
    End Function

    ''' <summary>
    ''' The ids are Long values, so concatenating them into the SQL yields plain digits. Only the
    ''' first row after sorting is used. Both an empty result and a null cost give 0, so callers
    ''' cannot tell "no movements" apart from "zero cost".
    ''' </summary>
    Public Function intVerificarUltimoCosto(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        Dim qry(4) As String
        qry(0) = "Select UltimoCostoPromedio From MovimientosInventario Where IndiceProducto = "
        qry(1) = mIndiceProducto
        qry(2) = " And IndiceAlmacen = "
        qry(3) = mIndiceAlmacen
        qry(4) = " Order by IndiceTipoMovimientoInventario asc, Orden asc  LIMIT 0,1"

        'se ordena ascendentemente por el tipomovimiento porque por ejemplo si en el almacen hay un movimiento de devolucion en pedido externo, despues otro de devolucion de traslado
        'entonces se debe considerar el ultimo costo promedio de la devolcuion de traslado, que tiene orden menor que la devolucion, pero tras el tipo de movimiento el mayor tipo de movimiento prevale
        'porque la recepcion de traslado se ha hecho despues de la devolucion en el pedido externo, y por lo tanto el costo de la recepcion del traslaodo se debe considerar en las operaciones subsecuentes
        Using qdr As DataTable = Me.FillDataTable(String.Concat(qry), True)
            If qdr.Rows.Count > 0 Then
                Dim dr As DataRow = qdr.Rows(0)
                If Not dr.Item("UltimoCostoPromedio") Is DBNull.Value Then
                    Return CDec(dr("UltimoCostoPromedio"))
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Using
    End Function

    Public Sub CargarVariablesUsuario()
        Call AppUtilities.LoadUserRecord()
    End Sub

    Public Sub GuardarVariablesUsuario()
        Call AppUtilities.SaveUserRecord()
    End Sub

    Public Function HoraServidor() As Date
        With Me
            Return .QueryServerTime()
        End With
    End Function

    Public Function HoraCentro(ByVal TipoFolio As dcTipoFolio) As DateTime
        With Me
            Return .GetFolioTimestamp(TipoFolio)
        End With
    End Function


    ''' <summary>
    ''' Returns the database server's time, falling back to the local clock when there is no
    ''' connection or the query returns no table.
    ''' </summary>
    Private Function QueryServerTime() As Date
        Dim Fecha As DateTime

        If _connection Is Nothing Then
            Return DateAndTime.Now
        End If
ReintentoHoraServidor:
        Try
            ' A failed ping triggers one reconnect attempt before the time query runs, whatever
            ' that attempt returns.
            If Not _connection.Ping Then
                Me.ReintentarConexion()
            End If
        Catch ex As MySqlException
            ' Retries happen only for deadlock errors outside a transaction. Any other MySQL error
            ' skips the ping and goes straight to the query.
            If ex.Message.ToLower.Contains("deadlock") And Not Me.ProcesoTransaccion Then
                Dim Comienzo = DateAndTime.Now
                ' Waits about one second while pumping UI messages with Application.DoEvents, then
                ' pings again. A deadlock that keeps recurring repeats this loop without limit.
                Do While Comienzo.AddSeconds(1) > DateAndTime.Now
                    Application.DoEvents()
                Loop
                GoTo ReintentoHoraServidor
            Else
                Exit Try
            End If
        End Try
ConsultaHora:
        Try
            Using tcnHoraServidor As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884962808), True)
                If tcnHoraServidor Is Nothing Then
                    Return DateAndTime.Now
                Else
                    ' Assumes the result has at least one row. The FechaGMT value is converted
                    ' implicitly to Date on return.
                    With tcnHoraServidor.Rows(0)
                        Return .Item("FechaGMT")
                    End With
                End If
            End Using
        Catch
            ' When the connection is still open, the error goes to the caller. Otherwise the query
            ' is retried only if reconnecting succeeds, and the error goes to the caller if not.
            If Not _connection.State = ConnectionState.Open Then
                If Me.ReintentarConexion = True Then
                    GoTo ConsultaHora
                End If
                Throw
            Else
                Throw
            End If

        End Try
        ' Every path above returns or throws, so this line is not reached.
        Return Fecha
    End Function
    ''' <summary>
    ''' Digital CFDi 3.3 folios take the plain server time. Every other type reads the time through
    ''' Consultar and adds one hour from the first Sunday of April until the last Sunday of October.
    ''' </summary>
    Private Function GetFolioTimestamp(ByVal TipoFolio As dcTipoFolio) As DateTime
        Dim Fecha As DateTime

        If TipoFolio = dcTipoFolio.DigitalCFDi33 Then
            Return Me.HoraServidor
        Else
            Using tcnHoraServidor As DataTable = Me.Consultar(ResourceStringDecoder.GetString(1884962728), True)
                With tcnHoraServidor.Rows(0)
                    Fecha = .Item("FechaGMT")
                End With
            End Using
                ' The Sunday is compared as midnight, so the whole of that day already counts as
                ' shifted. Example: if the first Sunday of April is the 3rd, a time on the 2nd is
                ' returned unchanged and any time on the 3rd or 5th gets one hour added.
                If Fecha.Month = 4 And Fecha.Day < 7 Then
                    Dim ChangeDate As Date = New Date(Fecha.Year, Fecha.Month, 1)
                    While Not (ChangeDate.DayOfWeek = DayOfWeek.Sunday)
                        ChangeDate = ChangeDate.AddDays(1)
                    End While
                    If Fecha < ChangeDate Then
                        Return Fecha
                    Else
                        Return DateAdd(DateInterval.Hour, 1, Fecha)
                    End If
                ElseIf Fecha.Month = 10 And Fecha.Day > 24 Then
                    ' This walks back from the 31st to the last Sunday of October. Times before
                    ' that Sunday are still shifted, and times from that Sunday on are not.
                    Dim ChangeDate As Date = New Date(Fecha.Year, Fecha.Month, 31)
                    While Not (ChangeDate.DayOfWeek = DayOfWeek.Sunday)
                        ChangeDate = ChangeDate.AddDays(-1)
                    End While
                    If Fecha < ChangeDate Then
                        Return DateAdd(DateInterval.Hour, 1, Fecha)
                    Else
                        Return Fecha
                    End If
                ElseIf (Fecha.Month > 4 And Fecha.Month < 10) Or (Fecha.Month = 4 And Fecha.Day >= 7) Or (Fecha.Month = 10 And Fecha.Day <= 24) Then
                    Return DateAdd(DateInterval.Hour, 1, Fecha)
                Else
                    Return Fecha
                End If

        End If

    End Function

    Public Function VerificarVersion(ByVal Configuracion As Boolean) As Boolean
        Return DatabaseSync.EnsureUpToDate(Configuracion)
    End Function

    Public Function PedidoFaltanteExistencia(ByVal mIndicePedido As Long, ByRef Almacenes As Collection) As Boolean
        With Me
            Return .CollectShortageWarehouses(mIndicePedido, Almacenes)
        End With
    End Function
    ''' <summary>
    ''' Returns whether the order has any shortage rows. When Almacenes is given, each warehouse
    ''' gets one ConnectionInfo keyed by its index as a string, and that item's Name collects the
    ''' product indexes in that warehouse as a comma-separated list.
    ''' </summary>
    Private Function CollectShortageWarehouses(ByVal mIndicePedido As Long, ByRef Almacenes As Collection) As Boolean
        Dim llproductos As ConnectionInfo
        Dim almacen As Integer
        Using tcnPF As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884962674) & mIndicePedido & ResourceStringDecoder.GetString(1884962003), True)
            If Not Almacenes Is Nothing Then
                For Each dr As DataRow In tcnPF.Rows
                    With dr
                        almacen = .Item("IndiceAlmacen")

                        ' The integer index is used as the Collection key, so items added by an
                        ' earlier call are found again and extended rather than duplicated.
                        If Not Almacenes.Contains(almacen) Then
                            Dim it As New ConnectionInfo
                            it.Id = almacen
                            Almacenes.Add(it, almacen)
                        End If

                        llproductos = Almacenes(CStr(almacen))

                        ' A comma goes in only before the second and later products. Example: rows
                        ' for warehouse 5 with products 10 and 12 leave Name as "10,12".
                        If llproductos.Name.Length > 0 Then
                            llproductos.Name &= ","
                        End If
                        llproductos.Name &= CStr(.Item("IndiceProducto"))
                        llproductos = Nothing
                    End With
                Next
            End If


            ' The result depends only on the row count, so passing Nothing for Almacenes gives a
            ' cheap yes/no check.
            If tcnPF.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Using

    End Function

    Public Sub ProcesarFlujoTrabajoPedidosPorExistencia(ByVal IndicePedidosAplicados() As Long)
        With Me
            Call .intProcesarFlujoTrabajoPedidosPorExistencia(IndicePedidosAplicados)
        End With
    End Sub

    ''' <summary>
    ''' Processes each applied order in turn.
    ''' </summary>
    Public Sub intProcesarFlujoTrabajoPedidosPorExistencia(ByVal IndicePedidosAplicados() As Long)
        Dim lf As clsLineaFlujoTrabajo
        ' The server time is read once, so every step saved in this batch carries the same
        ' timestamp.
        Dim fh As DateTime = Me.QueryServerTime

        For Each IndicePedido As Long In IndicePedidosAplicados

            ' Assumes the lookup returns a row. Its first row supplies the workflow line used to
            ' build the step object for this order.
            Using cn As DataTable = Me.FillDataTable(ResourceStringDecoder.GetString(1884961921) & IndicePedido, True)
                lf = New clsLineaFlujoTrabajo(cn.Rows(0)(ResourceStringDecoder.GetString(1884954639)), IndicePedido, dcTipoObjeto.Pedido, Me)
            End Using
            With Me
                Using tcn As DataTable = .FillDataTable(ResourceStringDecoder.GetString(1884961896) & lf.IndiceLineaFlujoTrabajo & _
                                                 ResourceStringDecoder.GetString(1884961845) & lf.IndiceDocumentoModelo & _
                                                 ResourceStringDecoder.GetString(1884961799) & CInt(lf.TipoDocumentoModelo) & _
                                                 ResourceStringDecoder.GetString(1884961817) & CByte(18) & _
                                                 ResourceStringDecoder.GetString(1884962283) & CByte(2), True)
                    'este if se hace para que no se marque autorizada, si es recepcion de traslado
                    If CLng(tcn.Rows(0)(ResourceStringDecoder.GetString(1884962302))) = 0 And Not Me.CollectShortageWarehouses(IndicePedido, Nothing) Then
                        ' Runs only when the count read above is zero and the order has no
                        ' shortage rows. The update is executed first, and then an authorized step
                        ' is saved for the order with the batch time.
                        Me.ExecuteCommand(ResourceStringDecoder.GetString(1884962250) & CByte(3) & ResourceStringDecoder.GetString(1884950910) & IndicePedido & ResourceStringDecoder.GetString(1884949452), False)
                        lf.GuardarPaso(IndicePedido, fh, 0, flEstadoPaso.Autorizado, 1, String.Empty, True, True, 0, False, False, True)
                    End If
                End Using
            End With
            ' Disposing each order's workflow object before the next iteration keeps only one
            ' alive at a time.
            lf.Dispose()
            lf = Nothing
        Next
    End Sub

End Class
