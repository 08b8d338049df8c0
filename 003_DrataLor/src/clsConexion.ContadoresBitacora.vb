' Gathers database routines for the connection: a quantity check for order or invoice lines, a
' rebuild of a per-client search table, recomputation and validation of counter readings, a
' log-entry insert, and reading and writing of per-entity observation text. Every query goes
' through FillDataTable, ExecuteCommand, QueryNamed and ResolveSave, with SQL text built from
' ResourceStringDecoder lookups and appended numeric values. Observation text is stored through
' SecurityProbe.EncodeText and read back through DecodeText. WriteObservations and
' QueryObservations apply the same pair of resource strings in opposite directions, so the text
' that goes in comes back out the same. Most public methods forward straight to a private worker.
Imports System.Text
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Partial Public Class clsConexion
    Implements IDisposable


#Region "Miembros de IDisposable"


#End Region

    ''' <summary>
    ''' Reads only the first returned row. For Pedido it returns one column minus another, or the
    ''' first column alone when SinRestarFactura is True; for example 10 and 4 give 6, or 10 without
    ''' the subtraction. For Factura it returns a single column.
    ''' </summary>
    Public Function VerificarApartadosPartida(mTipoObjeto As Estructuras.dcTipoObjeto, mIndicePartida As Long, Optional SinRestarFactura As Boolean = False) As Decimal
        Select Case mTipoObjeto
            Case Estructuras.dcTipoObjeto.Pedido
                Using tabla As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884960644) & CStr(mIndicePartida), True)
                    If tabla.Rows.Count > 0 Then
                        If Not SinRestarFactura Then
                            Return CDec(tabla.Rows(0)(ResourceStringDecoder.GetString(1884949425))) - CDec(tabla.Rows(0)(ResourceStringDecoder.GetString(1884950311)))
                        End If
                        Return CDec(tabla.Rows(0)(ResourceStringDecoder.GetString(1884949425)))
                    End If
                End Using
            Case Estructuras.dcTipoObjeto.Factura
                Using tabla As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884960583) & CStr(mIndicePartida), True)
                    If tabla.Rows.Count > 0 Then
                        Return CDec(tabla.Rows(0)(ResourceStringDecoder.GetString(1884959890)))
                    End If
                End Using
        End Select
        ' Reached for any other object type, or when the query returns no rows.
        Return 0D
    End Function

    ''' <summary>
    ''' Passes the form straight to BuildClientIndex, which uses it as the owner of the progress
    ''' window.
    ''' </summary>
    Public Sub ReconstruirIndiceBusquedaClientes(Forma As Form)
        BuildClientIndex(Forma)
    End Sub

    ''' <summary>
    ''' Loads the three source tables once and matches each client's extra and contact rows in
    ''' memory with DataTable.Select, so no query is sent per lookup. It then executes one command
    ''' per client. Without a connection it calls Halt and does nothing else.
    ''' </summary>
    Private Sub BuildClientIndex(forma As Form)
        If _connection Is Nothing Then
            Halt()
            Return
        End If
        Dim contactos As String
        Dim nombre As String
        Dim datos As String
        Dim progreso As New frmProgreso()
        Try
            ' Runs once, before any client data is read.
            ExecuteCommand(ResourceStringDecoder.GetString(1884959843), False)
            Using clientes As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884959869), True)
                Using direcciones As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884959774) & CStr(2) & ResourceStringDecoder.GetString(1884949069) & CStr(3) & ResourceStringDecoder.GetString(1884960176), True)
                    Using adicionales As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884960135) & CStr(138), True)
                        ' Gives the progress form the client count before it is shown; Avanzar is
                        ' then called once per client row.
                        progreso(100) = clientes.Rows.Count
                        progreso.Show(forma)
                        For Each fila As DataRow In clientes.Rows
                            progreso.Avanzar()
                            ' Pumps window messages so the progress form repaints during the long
                            ' loop.
                            Application.DoEvents()
                            nombre = String.Empty
                            datos = String.Empty
                            ' Each of these three blocks has an empty Catch. CStr on a DBNull or a
                            ' missing column throws, so a bad field leaves nombre empty, or leaves
                            ' datos as it stood before that block, instead of stopping the
                            ' rebuild.
                            Try
                                nombre = SecurityProbe.DecodeText(CStr(fila(ResourceStringDecoder.GetString(1884949251)))) & ResourceStringDecoder.GetString(1884948380) & SecurityProbe.DecodeText(CStr(fila(ResourceStringDecoder.GetString(1884948583))))
                            Catch ex As Exception
                            End Try
                            Try
                                datos = SecurityProbe.DecodeText(CStr(fila(ResourceStringDecoder.GetString(1884948593)))) & ResourceStringDecoder.GetString(1884948380) & SecurityProbe.DecodeText(CStr(fila(ResourceStringDecoder.GetString(1884952096)))) & ResourceStringDecoder.GetString(1884948380) & SecurityProbe.DecodeText(CStr(fila(ResourceStringDecoder.GetString(1884952821))))
                            Catch ex As Exception
                            End Try
                            Try
                                ' Only the first matching extra row is appended, even when several
                                ' match the client key.
                                Dim encontrados As DataRow() = adicionales.Select(ResourceStringDecoder.GetString(1884960116) & CStr(fila(ResourceStringDecoder.GetString(1884948574))))
                                If encontrados.Length > 0 Then
                                    datos = datos & ResourceStringDecoder.GetString(1884948380) & SecurityProbe.DecodeText(CStr(encontrados(0)(ResourceStringDecoder.GetString(1884948583))))
                                End If
                            Catch ex As Exception
                            End Try
                            ' Reset for each client. Unlike the name and data blocks, the contact
                            ' loop has no Try, so an exception here leaves the whole loop; the
                            ' Finally still disposes the progress form.
                            contactos = String.Empty
                            Dim filasContacto As DataRow() = direcciones.Select(ResourceStringDecoder.GetString(1884960065) & CStr(fila(ResourceStringDecoder.GetString(1884948574))))
                            For Each contacto As DataRow In filasContacto
                                contactos = contactos & ResourceStringDecoder.GetString(1884954014) & CStr(CLng(contacto(ResourceStringDecoder.GetString(1884954826)))) & ResourceStringDecoder.GetString(1884954014) & SecurityProbe.DecodeText(CStr(contacto(ResourceStringDecoder.GetString(1884948660))))
                                ' Checks the numbered fields 1 through 6 and appends only the
                                ' non-empty ones, each after the same separator string.
                                For campo As Integer = 1 To 6
                                    If CStr(contacto(ResourceStringDecoder.GetString(1884960078) & CStr(campo))).Length > 0 Then
                                        contactos = contactos & ResourceStringDecoder.GetString(1884948380) & SecurityProbe.DecodeText(CStr(contacto(ResourceStringDecoder.GetString(1884960078) & CStr(campo))))
                                    End If
                                Next
                            Next
                            ' All three strings are normalised the same way: accents removed, some
                            ' characters removed, others turned into spaces, then trimmed and
                            ' lower-cased. The contact string differs: it also turns '.' into a
                            ' space, removes a different string in place of one removed here, and
                            ' does not replace '%'.
                            nombre = AppUtilities.RemoveAccents(nombre).Replace(ResourceStringDecoder.GetString(1884953947), String.Empty).Replace("/"c, " "c).Replace(ResourceStringDecoder.GetString(1884950235), String.Empty).Replace("%"c, " "c).Replace(ResourceStringDecoder.GetString(1884954306), String.Empty).Trim().ToLower()
                            datos = AppUtilities.RemoveAccents(datos).Replace(ResourceStringDecoder.GetString(1884953947), String.Empty).Replace("/"c, " "c).Replace(ResourceStringDecoder.GetString(1884950235), String.Empty).Replace("%"c, " "c).Replace(ResourceStringDecoder.GetString(1884954306), String.Empty).Trim().ToLower()
                            contactos = AppUtilities.RemoveAccents(contactos).Replace(ResourceStringDecoder.GetString(1884953947), String.Empty).Replace("/"c, " "c).Replace("."c, " "c).Replace(ResourceStringDecoder.GetString(1884960087), String.Empty).Replace(ResourceStringDecoder.GetString(1884954306), String.Empty).Trim().ToLower()
                            ' Text values go through MySqlHelper.EscapeString before they are
                            ' concatenated. Numeric fields are converted with CLng or CByte, so
                            ' only digits reach the SQL; a value above 255 makes CByte throw
                            ' OverflowException.
                            ExecuteCommand(ResourceStringDecoder.GetString(1884960095) & CStr(CLng(fila(ResourceStringDecoder.GetString(1884954826)))) & ResourceStringDecoder.GetString(1884949069) & CStr(CLng(fila(ResourceStringDecoder.GetString(1884948574)))) & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(CStr(fila(ResourceStringDecoder.GetString(1884949261)))) & ResourceStringDecoder.GetString(1884959471) & MySqlHelper.EscapeString(nombre) & ResourceStringDecoder.GetString(1884953060) & CStr(CByte(fila(ResourceStringDecoder.GetString(1884959481)))) & ResourceStringDecoder.GetString(1884949069) & CStr(CByte(fila(ResourceStringDecoder.GetString(1884959427)))) & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(contactos) & ResourceStringDecoder.GetString(1884959437) & MySqlHelper.EscapeString(datos) & ResourceStringDecoder.GetString(1884959449), False)
                        Next
                    End Using
                End Using
            End Using
        Finally
            progreso.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Goes through the readings in query order and writes back two computed values, the current
    ''' consumption and the adjustment, for each row. Running state carries from row to row. The
    ''' return value is always False.
    ''' </summary>
    Public Function OrdenarContadores(IndiceServicioNumeroSerie As Long, IndiceTipoContador As Long, TipoContadorAplicado1 As Estructuras.srTipoContadorAplicado) As Boolean
        Dim fila As DataRow
        Dim contadorActual As Decimal
        Dim contadorAjuste As Decimal
        Dim tipoAjuste As Estructuras.srTipoContadorAplicado
        Dim tipoLectura As Estructuras.srTipoContadorAplicado
        If TipoContadorAplicado1 = Estructuras.srTipoContadorAplicado.Normal Then
            tipoAjuste = Estructuras.srTipoContadorAplicado.AjusteNormal
            ' Normal readings pair with enum value 0 as the reading type; any other type pairs
            ' with LecturaMonitor.
            tipoLectura = CType(0, Estructuras.srTipoContadorAplicado)
        Else
            tipoAjuste = Estructuras.srTipoContadorAplicado.AjusteTomaLectura
            tipoLectura = Estructuras.srTipoContadorAplicado.LecturaMonitor
        End If
        Using tabla As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884959394) & CStr(IndiceServicioNumeroSerie) & ResourceStringDecoder.GetString(1884959279) & CStr(IndiceTipoContador) & ResourceStringDecoder.GetString(1884959235) & CStr(CByte(TipoContadorAplicado1)) & ResourceStringDecoder.GetString(1884949069) & CStr(CByte(tipoLectura)) & ResourceStringDecoder.GetString(1884949069) & CStr(CByte(tipoAjuste)) & ResourceStringDecoder.GetString(1884959722), True)
            contadorActual = 0D
            contadorAjuste = 0D
            Dim indiceAnterior As Long = 0L
            ' Holds the last reading seen at each position. It grows on demand, and the new slots
            ' start at 0.
            Dim lecturasPrevias As Decimal() = New Decimal() {}
            Dim lecturaAnterior As Decimal = 0D
            Dim indiceContador As Long = 0L
            Dim posicion As Integer = 0
            For Each fila In tabla.Rows
                ' When the position column is positive and differs from indiceAnterior, the array
                ' is grown to fit that position. The adjustment then becomes this reading minus
                ' the last one stored there. Example: with an empty array and position 3, ReDim
                ' gives length 4, and a reading of 150 yields 150 - 0 = 150.
                If Not fila.IsNull(ResourceStringDecoder.GetString(1884959687)) AndAlso CLng(fila(ResourceStringDecoder.GetString(1884959687))) > 0L Then
                    If indiceAnterior <> CLng(fila(ResourceStringDecoder.GetString(1884959687))) Then
                        posicion = CInt(fila(ResourceStringDecoder.GetString(1884959687)))
                        If posicion > lecturasPrevias.Length - 1 Then
                            ReDim Preserve lecturasPrevias(posicion)
                        End If
                        contadorAjuste = CDec(fila(ResourceStringDecoder.GetString(1884950311))) - lecturasPrevias(posicion)
                        indiceAnterior = CLng(fila(ResourceStringDecoder.GetString(1884947148)))
                    End If
                ElseIf Not fila.IsNull(ResourceStringDecoder.GetString(1884959687)) AndAlso CLng(fila(ResourceStringDecoder.GetString(1884959687))) = 0L Then
                    posicion = 0
                End If
                ' On adjustment rows, x + (v - x) equals v. So each running value that is already
                ' positive is replaced by the row's value; for example 40 + (55 - 40) = 55. A
                ' value of zero stays zero.
                If CByte(fila(ResourceStringDecoder.GetString(1884952096))) = CByte(tipoAjuste) Then
                    If contadorActual > 0D Then
                        contadorActual = contadorActual + (CDec(fila(ResourceStringDecoder.GetString(1884950365))) - contadorActual)
                    End If
                    If contadorAjuste > 0D Then
                        contadorAjuste = contadorAjuste + (CDec(fila(ResourceStringDecoder.GetString(1884950365))) - contadorAjuste)
                    End If
                Else
                    ' On ordinary rows, consumption is this reading minus the previous row's
                    ' reading; for example 1250 - 1000 = 250. Only these rows set indiceContador,
                    ' so an adjustment row's update goes to the last ordinary row, or to 0 if none
                    ' has been seen yet.
                    contadorActual = CDec(fila(ResourceStringDecoder.GetString(1884950311))) - lecturaAnterior
                    indiceContador = CLng(fila(ResourceStringDecoder.GetString(1884948574)))
                End If
                ' Set from every row, adjustment rows included, so the next subtraction uses this
                ' row's reading.
                lecturaAnterior = CDec(fila(ResourceStringDecoder.GetString(1884950311)))
                If posicion > 0 Then
                    lecturasPrevias(posicion) = CDec(fila(ResourceStringDecoder.GetString(1884950311)))
                End If
                ' Both values are clamped to zero, so a drop in the reading never stores a
                ' negative amount.
                If contadorAjuste < 0D Then
                    contadorAjuste = 0D
                End If
                If contadorActual < 0D Then
                    contadorActual = 0D
                End If
                ' InvariantCulture keeps '.' as the decimal separator whatever the machine's
                ' locale, so the numbers stay valid in the SQL text. One update is sent per row.
                ExecuteCommand(ResourceStringDecoder.GetString(1884959697) & contadorActual.ToString(System.Globalization.CultureInfo.InvariantCulture) & ResourceStringDecoder.GetString(1884959662) & contadorAjuste.ToString(System.Globalization.CultureInfo.InvariantCulture) & ResourceStringDecoder.GetString(1884950910) & CStr(indiceContador) & ResourceStringDecoder.GetString(1884949452), False)
            Next
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Returns False only when the first returned row's reading is greater than ContadorF. Equal
    ''' values or an empty result return True. Example: a stored 500 against 480 gives False; 500
    ''' against 500 gives True.
    ''' </summary>
    Public Function VerificarContador(IndiceServicioNumeroSerie As Long, IndiceTipoContador As Long, FechaContador As DateTime, ContadorF As Decimal, TipoContadorAplicado As Estructuras.srTipoContadorAplicado, IndiceContadorActual As Long) As Boolean
        Dim tipoAjuste As Estructuras.srTipoContadorAplicado
        If TipoContadorAplicado = Estructuras.srTipoContadorAplicado.Normal Then
            tipoAjuste = Estructuras.srTipoContadorAplicado.AjusteNormal
        Else
            tipoAjuste = Estructuras.srTipoContadorAplicado.AjusteTomaLectura
        End If
        ' The date is formatted with AppUtilities.FormatDateTime, and the current counter index is
        ' appended so the query can tell that record apart.
        Using tabla As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884959677) & CStr(IndiceServicioNumeroSerie) & ResourceStringDecoder.GetString(1884959279) & CStr(IndiceTipoContador) & ResourceStringDecoder.GetString(1884959235) & CStr(CByte(TipoContadorAplicado)) & ResourceStringDecoder.GetString(1884949069) & CStr(CByte(tipoAjuste)) & ResourceStringDecoder.GetString(1884959556) & AppUtilities.FormatDateTime(FechaContador, True) & ResourceStringDecoder.GetString(1884959578) & CStr(IndiceContadorActual) & ResourceStringDecoder.GetString(1884959534), True)
            If tabla.Rows.Count > 0 AndAlso CDec(tabla.Rows(0)(ResourceStringDecoder.GetString(1884950311))) > ContadorF Then
                Return False
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Adds one row to the table from QueryNamed and persists it with ResolveSave under the same
    ''' name. The row is added before SetColumnDefaults runs, and the explicit values written
    ''' afterwards take precedence over any defaults.
    ''' </summary>
    Public Sub GuardarBitacora(TipoObjeto As Estructuras.dcTipoObjeto, IndiceObjeto As Long, IndiceCliente As Long, Mensaje As String, Empresa As Long, TipoBitacora As Estructuras.grTipoBitacora)
        Using tabla As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884958949), ResourceStringDecoder.GetString(1884958923), True, False)
            Dim fila As DataRow = tabla.NewRow()
            tabla.Rows.Add(fila)
            SetColumnDefaults(tabla, fila)
            fila(ResourceStringDecoder.GetString(1884948637)) = SecurityProbe.CurrentUser.ID
            fila(ResourceStringDecoder.GetString(1884950365)) = TipoObjeto
            fila(ResourceStringDecoder.GetString(1884955467)) = IndiceObjeto
            fila(ResourceStringDecoder.GetString(1884957598)) = IndiceCliente
            fila(ResourceStringDecoder.GetString(1884952821)) = Mensaje
            fila(ResourceStringDecoder.GetString(1884955064)) = Empresa
            fila(ResourceStringDecoder.GetString(1884949425)) = TipoBitacora
            ' Backslashes in the machine name are stored as forward slashes.
            fila(ResourceStringDecoder.GetString(1884950311)) = ServiceAccessors.Computer.Name.Replace("\"c, "/"c)
            ResolveSave(ResourceStringDecoder.GetString(1884958923), True)
        End Using
    End Sub

    ''' <summary>
    ''' Forwards to QueryObservations.
    ''' </summary>
    Public Function LeerObservaciones(TipoObjeto As Estructuras.dcTipoObjeto, IndiceEntidad As Long) As String
        Return QueryObservations(TipoObjeto, IndiceEntidad)
    End Function

    ''' <summary>
    ''' Returns an empty string when there is no row. Otherwise it decodes the first row's text and
    ''' reverses the substitution that WriteObservations applies before saving.
    ''' </summary>
    Private Function QueryObservations(tipoEntidad As Estructuras.dcTipoObjeto, indice As Long) As String
        Using tabla As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884958881) & CStr(indice) & ResourceStringDecoder.GetString(1884953144) & CStr(CInt(tipoEntidad)), True)
            If tabla.Rows.Count = 0 Then
                Return String.Empty
            End If
            Return SecurityProbe.DecodeText(CStr(tabla.Rows(0)(ResourceStringDecoder.GetString(1884948583)))).Replace(ResourceStringDecoder.GetString(1884958879), ResourceStringDecoder.GetString(1884953930))
        End Using
    End Function

    Private Sub WriteObservations(tipoEntidad As Estructuras.dcTipoObjeto, indice As Long, texto As String)
        Dim fila As DataRow
        ' Trims the text, removes several strings, turns backslashes into slashes, and maps other
        ' strings to a common separator. The Encoding.Default round trip then drops or substitutes
        ' any character that encoding cannot represent.
        Dim bytes As Byte() = Encoding.Default.GetBytes(texto.Trim().Replace(ResourceStringDecoder.GetString(1884954014), String.Empty).Replace(ResourceStringDecoder.GetString(1884954306), String.Empty).Replace(ResourceStringDecoder.GetString(1884953958), String.Empty).Replace("\"c, "/"c).Replace(ResourceStringDecoder.GetString(1884953966), String.Empty).Replace(ResourceStringDecoder.GetString(1884953930), ResourceStringDecoder.GetString(1884958879)).Replace(ResourceStringDecoder.GetString(1884953974), ResourceStringDecoder.GetString(1884948380)).Replace(ResourceStringDecoder.GetString(1884953920), ResourceStringDecoder.GetString(1884948380)).Replace(ResourceStringDecoder.GetString(1884954620), ResourceStringDecoder.GetString(1884948380)).Replace(ResourceStringDecoder.GetString(1884954620), ResourceStringDecoder.GetString(1884948380)))
        texto = Encoding.Default.GetString(bytes)
        Using tabla As DataTable = QueryNamed(ResourceStringDecoder.GetString(1884958825) & CStr(indice) & ResourceStringDecoder.GetString(1884953144) & CStr(CInt(tipoEntidad)), ResourceStringDecoder.GetString(1884958757), False, False)
            ' With no stored row and empty text, ResolveSave runs without a new row and the method
            ' returns, so no record is created for empty text. An existing row is overwritten,
            ' even with empty text.
            If tabla.Rows.Count = 0 Then
                If texto.Length = 0 Then
                    ResolveSave(ResourceStringDecoder.GetString(1884958757), True)
                    Return
                End If
                ' A new row gets the entity index and type, so QueryObservations can find it later
                ' with the same two keys.
                fila = tabla.NewRow()
                tabla.Rows.Add(fila)
                fila(ResourceStringDecoder.GetString(1884948637)) = indice
                fila(ResourceStringDecoder.GetString(1884949251)) = tipoEntidad
            Else
                fila = tabla.Rows(0)
            End If
            ' Stored in encoded form; QueryObservations applies DecodeText when reading it back.
            fila(ResourceStringDecoder.GetString(1884948583)) = SecurityProbe.EncodeText(texto)
            ResolveSave(ResourceStringDecoder.GetString(1884958757), True)
        End Using
    End Sub

    ''' <summary>
    ''' Forwards to WriteObservations, which cleans the text before storing it.
    ''' </summary>
    Public Sub GuardarObservaciones(TipoObjeto As Estructuras.dcTipoObjeto, IndiceEntidad As Long, Observaciones As String)
        WriteObservations(TipoObjeto, IndiceEntidad, Observaciones)
    End Sub

    ''' <summary>
    ''' Passes every argument unchanged to SaveActivityRecord.
    ''' </summary>
    Public Sub GenerarActividadParametro(mEmpresa As Long, mIndiceUsuario As Long, IndiceEntidad As Long, TipoObjetoEntidad As Estructuras.dcTipoObjeto, TipoAviso As Byte, Mensaje As String, TipoActividad As Estructuras.acTipoActividad, ForzarRevisado As Integer)
        SaveActivityRecord(mEmpresa, mIndiceUsuario, IndiceEntidad, TipoObjetoEntidad, TipoAviso, Mensaje, TipoActividad, ForzarRevisado)
    End Sub

End Class
