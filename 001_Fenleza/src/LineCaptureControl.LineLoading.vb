' Loads a line-capture grid (capPartidas) from a server query keyed by RecordId, attaches a
' celPartida to each line, and offers lookups and UI event handlers over that grid. LoadLines is
' the main path: it stops drawing, clears the lines, builds one line per returned row with
' product, unit, group and warehouse indices, an average from AnalizarPromedio and a Decimal from
' a second per-row query, then applies the dashboard's edit mode and resumes drawing.
' FindMatchingLine depends on the Objeto and cell values that LoadLines sets. The button handlers
' raise Closed and restyle the button on hover.
Partial Public NotInheritable Class LineCaptureControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns 1 when a line has the same value, the same additional number and the same product
    ''' index, 2 when value and additional match but only the compatible group index does, and 0
    ''' when value is empty or nothing matches. Lines are scanned in order and the first hit
    ''' returns, so an earlier group match beats a later product match. For example, a line with
    ''' product 7 and group 3 checked against productIndex 8 and groupIndex 3 gives 2. The value
    ''' argument must not be Nothing, since its Length is read first.
    ''' </summary>
    Public Function FindMatchingLine(ByVal value As String, ByVal additional As Long, ByVal productIndex As Long, ByVal groupIndex As Long) As Byte
        If value.Length = 0 Then
            Return 0
        End If

        For Each line As objCaptura.Captura.capLinea In capPartidas.Lineas
            ' A line whose cell under this key is Nothing cannot match, so it is skipped before
            ' any CStr comparison.
            If line.Valor(StringDecoder.GetString(-943692287)) IsNot Nothing Then
                If line.Objeto IsNot Nothing Then
                    ' VB's And does not short-circuit, so all three operands are evaluated and the
                    ' DirectCast runs even when the value differs; any Objeto that is not a
                    ' celPartida throws here.
                    If CStr(line.Valor(StringDecoder.GetString(-943692287))) = value And _
                       line.Adicional(StringDecoder.GetString(-943640565)) = additional And _
                       DirectCast(line.Objeto, DrataLor.Estructuras.celPartida).IndiceProducto = productIndex Then
                        Return 1
                    End If
                    ' Reached only after the product test failed for this line, so a 2 means that
                    ' only the group index agrees.
                    If CStr(line.Valor(StringDecoder.GetString(-943692287))) = value And _
                       line.Adicional(StringDecoder.GetString(-943640565)) = additional And _
                       DirectCast(line.Objeto, DrataLor.Estructuras.celPartida).IndiceGrupoCompatible = groupIndex Then
                        Return 2
                    End If
                End If
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Returns True at the first row whose first cell has a nonzero Tag while its button cell has
    ''' Mostrado False, and False for an empty grid. CByte turns a Tag of Nothing into 0, so rows
    ''' without a Tag never count. Because And does not short-circuit, the cast to
    ''' DataGridViewDisableButtonCell runs on every row.
    ''' </summary>
    Public Function HasPendingButtons() As Boolean
        For Each row As System.Windows.Forms.DataGridViewRow In GetDataGridView01().Rows
            If CByte(row.Cells(StringDecoder.GetString(-943422681)).Tag) <> 0 And _
               Not DirectCast(row.Cells(StringDecoder.GetString(-943422485)), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Stores nothing itself; reads and writes go straight to the payment-method control.
    ''' </summary>
    Public Property IndiceFormaPagoRelacion As Long
        Get
            Return GetPaymentMethodControl().IndiceFormaPago
        End Get
        Set(ByVal value As Long)
            GetPaymentMethodControl().IndiceFormaPago = value
        End Set
    End Property

    Private Sub RaiseClosed(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        ' Copying the delegate first means the null check and the call use the same subscriber
        ' list.
        Dim handler As ClosedHandler = ClosedEvent
        If handler IsNot Nothing Then
            handler.Invoke(Me)
        End If
    End Sub

    Private Sub ApplyHighlightStyle(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.MouseEnter
        DirectCast(sender, System.Windows.Forms.Button).BackColor = AppGlobals.ColorPalette.FondoMarco
        DirectCast(sender, System.Windows.Forms.Button).ForeColor = AppGlobals.ColorPalette.TextoMarco
    End Sub

    Private Sub ResetButtonStyle(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.MouseLeave
        ' Restores fixed white and black, not the colors the button had before the hover.
        DirectCast(sender, System.Windows.Forms.Button).BackColor = System.Drawing.Color.White
        DirectCast(sender, System.Windows.Forms.Button).ForeColor = System.Drawing.Color.Black
    End Sub

    Public Sub LoadLines()
        Dim rs As DataRow
        Dim line As objCaptura.Captura.capLinea
        Dim partida As DrataLor.Estructuras.celPartida

        ' Drawing is off while lines are rebuilt and is turned back on at the end of the method.
        capPartidas.Dibujar = False
        ' Clearing first keeps a repeated load from duplicating lines.
        capPartidas.BorrarLineas(False)

        ' Server time is read once, so every line's average uses the same date.
        Dim FechaServidor As DateTime = AppGlobals.Connection.HoraServidor()
        ' The query text joins the decoded fragments, the constant 116 and RecordId; Using
        ' disposes the table after the loop.
        Using PartidasRelacion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943421335) & 116 & _
                                                                             StringDecoder.GetString(-943497861) & RecordId, True)
            For Each rs In PartidasRelacion.Rows
                ' Each line is created from this column's value converted to Long.
                line = capPartidas.AgregarLinea(CLng(rs.Item(StringDecoder.GetString(-943717056))), False, Nothing, False, 0)
                line.Objeto = New DrataLor.Estructuras.celPartida()
                partida = DirectCast(line.Objeto, DrataLor.Estructuras.celPartida)

                With partida
                    .UnidadEntera = CByte(rs.Item(StringDecoder.GetString(-943660562)))
                    .IndiceProducto_FactorUnidad = CLng(rs.Item(StringDecoder.GetString(-943700982)))
                    .IndiceTipoUnidad = CLng(rs.Item(StringDecoder.GetString(-943662848)))
                    .TipoProducto = CType(CInt(rs.Item(StringDecoder.GetString(-943718184))), DrataLor.Estructuras.dcTipoObjeto)
                    ' When the first group column is null, the other column supplies the
                    ' compatible group index.
                    If rs.IsNull(StringDecoder.GetString(-943660715)) Then
                        .IndiceGrupoCompatible = CLng(rs.Item(StringDecoder.GetString(-943667967)))
                    Else
                        .IndiceGrupoCompatible = CLng(rs.Item(StringDecoder.GetString(-943660715)))
                    End If

                    .IndiceProducto = CLng(rs.Item(StringDecoder.GetString(-943716875)))
                    .IndiceFactorUnidad = CLng(rs.Item(StringDecoder.GetString(-943717558)))
                    .IndiceAlmacen = CLng(rs.Item(StringDecoder.GetString(-943634451)))
                End With

                With line
                    ' When this column's text is empty, the display cell falls back to another
                    ' column; CStr requires the column to be non-null.
                    If CStr(rs.Item(StringDecoder.GetString(-943697091))).Length = 0 Then
                        .Valor(StringDecoder.GetString(-943692747)) = rs.Item(StringDecoder.GetString(-943662822))
                    Else
                        .Valor(StringDecoder.GetString(-943692747)) = rs.Item(StringDecoder.GetString(-943697091))
                    End If
                    .Valor(StringDecoder.GetString(-943661157)) = rs.Item(StringDecoder.GetString(-943705571))
                    .Valor(StringDecoder.GetString(-943661138)) = rs.Item(StringDecoder.GetString(-943662815))
                    .Adicional(StringDecoder.GetString(-943661138)) = -1
                    .Valor(StringDecoder.GetString(-943707827)) = rs.Item(StringDecoder.GetString(-943714849))
                    .Valor(StringDecoder.GetString(-943669230)) = rs.Item(StringDecoder.GetString(-943668478))
                    ' These four cells are read-only no matter what edit mode is applied later.
                    .CeldaEditable(StringDecoder.GetString(-943692747)) = objCaptura.Captura.celEditable.NoEditable
                    .CeldaEditable(StringDecoder.GetString(-943661138)) = objCaptura.Captura.celEditable.NoEditable
                    .CeldaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.NoEditable
                    .CeldaEditable(StringDecoder.GetString(-943692250)) = objCaptura.Captura.celEditable.NoEditable
                    .Adicional(StringDecoder.GetString(-943669230)) = -1
                    ' This value, together with the Adicional set just below it and the celPartida
                    ' indices, is what FindMatchingLine compares.
                    .Valor(StringDecoder.GetString(-943692287)) = rs.Item(StringDecoder.GetString(-943704707))
                    .Valor(StringDecoder.GetString(-943692250)) = rs.Item(StringDecoder.GetString(-943704674))
                    .Adicional(StringDecoder.GetString(-943692287)) = CLng(rs.Item(StringDecoder.GetString(-943656604)))
                    .Valor(StringDecoder.GetString(-943640565)) = rs.Item(StringDecoder.GetString(-943691464))
                    .Adicional(StringDecoder.GetString(-943640565)) = CLng(rs.Item(StringDecoder.GetString(-943698694)))
                    .Valor(StringDecoder.GetString(-943524481)) = rs.Item(StringDecoder.GetString(-943714825))
                    .Valor(StringDecoder.GetString(-943520216)) = rs.Item(StringDecoder.GetString(-943715327))
                    ' The partida must already hold its product and group indices, which is why
                    ' its With block runs first.
                    .Valor(StringDecoder.GetString(-943524758)) = AppGlobals.Connection.AnalizarPromedio(CLng(rs.Item(StringDecoder.GetString(-943698694))), _
                                                                                                     CLng(rs.Item(StringDecoder.GetString(-943656604))), FechaServidor.Date, _
                                                                                                     _parentId, partida.IndiceProducto, _
                                                                                                     partida.IndiceGrupoCompatible)
                    ' One extra query per line, built from _parentId, the group index and this
                    ' row's column; Using disposes each result.
                    Using TC As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943518200) & 210 _
                                                                            & StringDecoder.GetString(-943548245) & CByte(3) & _
                                                                            StringDecoder.GetString(-943518063) & _parentId & _
                                                                            StringDecoder.GetString(-943518042) & partida.IndiceGrupoCompatible & _
                                                                            StringDecoder.GetString(-943518006) & CLng(rs.Item(StringDecoder.GetString(-943656604))) & _
                                                                            StringDecoder.GetString(-943517986), True)
                        ' Only the first row is read, so the query must return at least one row.
                        With TC.Rows(0)
                            If Not .IsNull(StringDecoder.GetString(-943517978)) Then
                                line.Valor(StringDecoder.GetString(-943520232)) = CDec(.Item(StringDecoder.GetString(-943519477)))
                            Else
                                ' A null result stores 0D, so the cell always holds a Decimal.
                                line.Valor(StringDecoder.GetString(-943520232)) = 0D
                            End If
                        End With
                    End Using
                End With
            Next rs
        End Using

        ' Edit mode follows _parentDashboard.Editable and is set after every line exists, just
        ' before drawing resumes.
        SetEditMode(_parentDashboard.Editable)
        capPartidas.Dibujar = True
    End Sub

    Private Sub SetEnabledState(ByVal enabled As Boolean)
        Me.SetGeneralEnabled(enabled)
    End Sub

    ''' <summary>
    ''' Always raises RecordChanged with TextBox03's text, then moves focus according to the
    ''' sender's Name; a name that matches no case only raises the event.
    ''' </summary>
    Private Sub OnControlFocusChanged(ByVal sender As Object, ByVal e As Boolean)
        Dim handler As ChangedEventHandler = RecordChangedEvent
        If handler IsNot Nothing Then
            handler.Invoke(Me, GetTextBox03().Text)
        End If

        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case StringDecoder.GetString(-943520364)
                AppGlobals.Functions.DarFoco(GetNameTextBox(), False)
            Case StringDecoder.GetString(-943594012)
                AppGlobals.Functions.DarFoco(GetTextBox04(), False)
            Case StringDecoder.GetString(-943421758)
                GetCurrencyControl().DarFoco()
            Case StringDecoder.GetString(-943421818)
                GetPaymentMethodControl().DarFoco()
        End Select

    End Sub

    ''' <summary>
    ''' Closed passes only the control; RecordChanged also passes the text shown in TextBox03.
    ''' </summary>
    Public Delegate Sub ClosedHandler(ByVal sender As LineCaptureControl)
    Public Delegate Sub ChangedEventHandler(ByVal sender As LineCaptureControl, ByVal texto As String)
    Public Delegate Sub InvalidHandler()

End Class
