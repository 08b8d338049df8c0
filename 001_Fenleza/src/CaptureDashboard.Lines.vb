' Drives a user control holding three capture grids: a series grid (capSeries), a counter grid
' (capContadores) and a product grid (Capture). LoadLines fills the series grid from the database,
' and for each line LoadLineColumns loads one value per counter column and RefreshLineFlags sets a
' per-column Adicional flag of 1 or 0. UpdateEditableCells turns those flags, together with two
' fields of each counter row, into editable or greyed-out cells. Typing a series into an unbound
' line goes through HandleCellChanging to ValidateAndSaveLine, which rejects blanks and
' duplicates, then either binds an existing record or, after confirmation, creates a new line with
' ID -1. Changes are reported through ContadoresChangedEvent, and the total-lines label is
' rewritten after lines are added or removed.
Imports objCaptura.Captura

Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl


#Region "Eventos-Sucesos-Delegados"
    ''' <summary>
    ''' Returns False to reject the entry and True to accept it. With idSerie 0 the typed serie is
    ''' formatted, trimmed, upper-cased and must not be empty. Otherwise the id is stored on the
    ''' line at index TotalLineas. Because serie is ByRef, the caller gets back either the
    ''' normalized text or the text loaded from the matched record.
    ''' </summary>
    Private Function ValidateAndSaveLine(ByVal idSerie As Long, ByRef serie As String, ByVal indiceLinea As Integer) As Boolean
        If idSerie = 0 Then
            serie = AppGlobals.Functions.Formato(serie, DrataLor.Estructuras.tvTipoCampo.caTexto).Trim.ToUpper
            If serie.Length = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Return False
            End If
        Else
            ' The index passed in is ignored when an id is supplied: the id goes onto the line at
            ' TotalLineas.
            indiceLinea = capSeries.TotalLineas
            capSeries.LineaID(indiceLinea) = idSerie
        End If

        ' Duplicate check, ignoring case and outer spaces, against every other line that has a
        ' value. On a match the edited cell is cleared, so the rejected text does not stay in the
        ' grid.
        For Each lineas As capLinea In capSeries.Lineas
            If lineas.Index <> indiceLinea And lineas.Valor(StringDecoder.GetString(-943692287)) IsNot Nothing Then
                If CStr(lineas.Valor(StringDecoder.GetString(-943692287))).Trim.ToUpper = serie.ToUpper Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))

                    capSeries.Valor(StringDecoder.GetString(-943692287), indiceLinea) = String.Empty

                    Return False
                End If
            End If
        Next

        ' Single quotes are doubled because the series is placed directly into the query text, and
        ' it is placed there twice.
        Dim serieSql As String = serie.Replace("'", "''")
        Dim tSQL As String = StringDecoder.GetString(-943520005) & _companyId & StringDecoder.GetString(-943638350) & serieSql & StringDecoder.GetString(-943638330) & serieSql & StringDecoder.GetString(-943638293)
        Using tRelaciones As DataTable = AppGlobals.Connection.Consultar(tSQL, True)
            ' When no record matches, the user must confirm creating a new series. No is the
            ' default button, and answering No rejects the entry.
            If tRelaciones.Rows.Count = 0 Then

                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 6, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))

                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                    Return False
                End If

                ' -1 marks a line that is new and not yet stored, unlike 0 (unbound) or a positive
                ' ID (stored). RefreshLineFlags treats any ID of 0 or less by enabling every
                ' counter column.
                capSeries.LineaID(indiceLinea) = -1

                capSeries.Valor(StringDecoder.GetString(-943692250), indiceLinea) = String.Empty
                capSeries.Adicional(StringDecoder.GetString(-943692250), indiceLinea) = 0

                ' The series cell is locked once accepted, while the other column switches to
                ' multiline text with a button so it can still be filled in.
                capSeries.CeldaEditable(StringDecoder.GetString(-943692287), indiceLinea) = objCaptura.Captura.celEditable.ceNINGUNO
                capSeries.CeldaEditable(StringDecoder.GetString(-943692643), indiceLinea) = objCaptura.Captura.celEditable.ceTextoMultilineaBoton

                LoadLineColumns(indiceLinea)

                RefreshLineFlags(capSeries.Lineas(indiceLinea))
                UpdateEditableCells(capSeries.Lineas(indiceLinea))

                GetTotalLinesLabel().Text = capSeries.TotalLineas

                ' Returns early because a new line has no stored record for the second query below
                ' to read.
                Return True
            Else
                With tRelaciones.Rows(0)
                    ' A matching record is accepted only when this field equals _firstId. In that
                    ' case the line is bound to the record's id; otherwise the entry is rejected.
                    If CLng(.Item(StringDecoder.GetString(-943716875))) <> _firstId Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 7, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    Else
                        capSeries.LineaID(indiceLinea) = CLng(.Item(StringDecoder.GetString(-943717056)))
                    End If
                End With
            End If
        End Using

        ' Loads the bound record by the line's ID, whether that ID came from idSerie or from the
        ' match above. If this returns no rows, the line keeps its ID with no values filled, and
        ' True is still returned.
        Using tDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943415498) & capSeries.LineaID(indiceLinea), True)
            If tDatos.Rows.Count > 0 Then
                Dim lineaSerie As capLinea = capSeries.Lineas(indiceLinea)
                Dim fila As DataRow = tDatos.Rows(0)
                With lineaSerie
                    serie = CStr(fila.Item(StringDecoder.GetString(-943716409)))
                    .Valor(StringDecoder.GetString(-943692287)) = fila.Item(StringDecoder.GetString(-943716409))
                    ' The stored text is passed through LicenseManager.DecodeCipherText before
                    ' display. Raw ids go into Adicional while display text goes into Valor.
                    .Valor(StringDecoder.GetString(-943692643)) = LicenseManager.DecodeCipherText(CStr(fila.Item(StringDecoder.GetString(-943631203))))
                    .Valor(StringDecoder.GetString(-943692250)) = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, CLng(fila.Item(StringDecoder.GetString(-943662848))))

                    .Adicional(StringDecoder.GetString(-943692250)) = CLng(fila.Item(StringDecoder.GetString(-943662848)))
                    .Adicional(StringDecoder.GetString(-943692643)) = CLng(fila.Item(StringDecoder.GetString(-943632159)))

                    .CeldaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.ceNINGUNO
                    .CeldaEditable(StringDecoder.GetString(-943692250)) = objCaptura.Captura.celEditable.ceNINGUNO
                    .CeldaEditable(StringDecoder.GetString(-943692643)) = objCaptura.Captura.celEditable.ceNINGUNO
                End With

                LoadLineColumns(indiceLinea)

                ' A blank line is appended so entry can continue. Flags and editability are then
                ' set for the filled line.
                capSeries.AgregarLinea(0, True)
                RefreshLineFlags(lineaSerie)
                UpdateEditableCells(lineaSerie)
            End If
        End Using
        GetTotalLinesLabel().Text = capSeries.TotalLineas
        Return True
    End Function

    ''' <summary>
    ''' For each counter row, the cell key is a fixed prefix plus the counter ID. A cell becomes a
    ''' numeric editable cell only when the line's flag is 1 and either of two byte fields equals 1.
    ''' For example, flag 1 with fields 0 and 1 is editable and transparent, while flag 0 is grey
    ''' whatever the fields hold.
    ''' </summary>
    Private Sub UpdateEditableCells(ByVal linea As capLinea)
        For Each lineas As objCaptura.Captura.capLinea In capContadores.Lineas
            Dim idCol As String = StringDecoder.GetString(-943679553) & lineas.ID
            If linea.Adicional(idCol) = 1 Then
                If CByte(lineas.Valor(StringDecoder.GetString(-943419383))) = 1 Or CByte(lineas.Valor(StringDecoder.GetString(-943419327))) = 1 Then
                    linea.CeldaEditable(idCol) = objCaptura.Captura.celEditable.ceNumero
                    linea.ColorFondoCelda(idCol) = Color.Transparent
                Else
                    linea.CeldaEditable(idCol) = objCaptura.Captura.celEditable.ceNINGUNO
                    linea.ColorFondoCelda(idCol) = Color.Gainsboro
                End If
            Else
                linea.CeldaEditable(idCol) = objCaptura.Captura.celEditable.ceNINGUNO
                linea.ColorFondoCelda(idCol) = Color.Gainsboro
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any field change in the series grid raises ContadoresChangedEvent with True.
    ''' </summary>
    Private Sub NotifyChanged(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer) Handles capSeries.CampoModificado
        If ContadoresChangedEvent IsNot Nothing Then
            ContadoresChangedEvent(True)
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the series column of an unbound line (ID 0). Setting cancelar makes the grid
    ''' discard the input. On success, valor receives the normalized series, which is formatted,
    ''' trimmed and upper-cased once more before it is stored.
    ''' </summary>
    Private Sub HandleCellChanging(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByRef cancelar As Boolean) Handles capSeries.CampoProcesando
        Select Case columna
            Case StringDecoder.GetString(-943692287)
                If capSeries.LineaID(linea) = 0 Then
                    Dim serie As String = CStr(valor)
                    If Not ValidateAndSaveLine(0, serie, linea) Then
                        cancelar = True
                    Else
                        valor = serie

                        If ContadoresChangedEvent IsNot Nothing Then
                            ContadoresChangedEvent(True)
                        End If

                        valor = AppGlobals.Functions.Formato(CStr(valor), DrataLor.Estructuras.tvTipoCampo.caTexto).Trim.ToUpper
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A single handler for errors from both the series grid and the counter grid. It shows the
    ''' system message matching the error code.
    ''' </summary>
    Private Sub ShowSystemError(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByVal errorCaptura As objCaptura.Captura.celError) Handles capContadores.Errores, capSeries.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), CInt(errorCaptura)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub
#End Region

#Region "PROCESOS: Lista Series"


    '''----------------------------------------------------------------
    ''' <summary>Mostrar lista de series del contador.</summary>
    '''----------------------------------------------------------------
    Private Sub LoadLines()
        ' Drawing is switched off while the grid is cleared and rebuilt, and switched back on once
        ' every row has been added.
        Using tDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943415328) & _counterId, True)
            capSeries.Dibujar = False
            capSeries.BorrarLineas(False)

            For Each Rs As DataRow In tDatos.Rows
                ' Each line is created with its database ID, so RefreshLineFlags takes the branch
                ' that queries the database for it.
                Dim lineaSerie As capLinea = capSeries.AgregarLinea(CLng(Rs(StringDecoder.GetString(-943717056))))
                With lineaSerie

                    .Valor(StringDecoder.GetString(-943692287)) = Rs(StringDecoder.GetString(-943716409))
                    .Valor(StringDecoder.GetString(-943692250)) = Rs(StringDecoder.GetString(-943704674))
                    .Valor(StringDecoder.GetString(-943692643)) = LicenseManager.DecodeCipherText(CStr(Rs(StringDecoder.GetString(-943631203))))

                    .Adicional(StringDecoder.GetString(-943692250)) = CLng(Rs(StringDecoder.GetString(-943508434)))
                    .Adicional(StringDecoder.GetString(-943692643)) = CLng(Rs(StringDecoder.GetString(-943439462)))

                    .CeldaEditable(StringDecoder.GetString(-943692287)) = objCaptura.Captura.celEditable.ceNINGUNO
                    .CeldaEditable(StringDecoder.GetString(-943692250)) = objCaptura.Captura.celEditable.ceNINGUNO
                    .CeldaEditable(StringDecoder.GetString(-943692643)) = objCaptura.Captura.celEditable.ceNINGUNO

                    LoadLineColumns(.Index)
                End With

                RefreshLineFlags(lineaSerie)
            Next

            GetTotalLinesLabel().Text = capSeries.TotalLineas
            capSeries.Dibujar = True
        End Using
    End Sub


    '''----------------------------------------------------------------
    ''' <summary>Configurar lineas segun identificador.</summary>
    '''----------------------------------------------------------------
    Private Sub RefreshLineFlags(ByVal linea As capLinea)
        ' For a stored line, every counter column (Col.ID > 0) is first reset to 0. Only counters
        ' returned by the query are then set to 1. The reset matters because this runs again after
        ' the data form closes, and old flags would otherwise stay. Columns with ID 0 or less are
        ' never touched.
        If linea.ID > 0 Then
            'Actualizar los campos adicionales
            For Each Col As objCaptura.Captura.capColumna In capSeries.Columnas
                If Col.ID > 0 Then
                    linea.Adicional(Col.Nombre) = 0
                End If
            Next

            Using tContadores As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943417075) & linea.ID, True)
                For Each Contador As DataRow In tContadores.Rows
                    Dim idCol As String = StringDecoder.GetString(-943679553) & CLng(Contador.Item(StringDecoder.GetString(-943716875)))
                    ' Counters that have no matching column in the grid are skipped.
                    If capSeries.Columnas.Contains(idCol) = True Then
                        linea.Adicional(idCol) = 1
                    End If
                Next
            End Using
        Else
            ' Unstored lines (ID 0 or -1) get every counter column enabled.
            For Each Col As objCaptura.Captura.capColumna In capSeries.Columnas
                If Col.ID > 0 Then
                    linea.Adicional(Col.Nombre) = 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A completed line is checked with ValidarLinea. A failed check cancels the completion. A
    ''' blank line is appended only when the completed line's index equals TotalLineas.
    ''' </summary>
    Private Sub EnsureLineExists(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef cancelar As Boolean) Handles capSeries.LineaCompleta
        With sender
            If .ValidarLinea(linea, True) = objCaptura.Captura.celEstadoLinea.Validada Then
                ' Agrega nueva linea
                If linea = .TotalLineas Then .AgregarLinea(0, True)
            Else
                cancelar = True
            End If
        End With
    End Sub

    Private Sub OpenSelectedRow(ByVal sender As objCaptura.Captura, ByVal linea As Integer) Handles capSeries.LineaDobleClick
        OpenDataForm()
    End Sub

    ''' <summary>
    ''' Does nothing while the control is in edit mode, when the grid is empty, or when the selected
    ''' line has ID 0. OnDataFormClosed runs when the opened form closes.
    ''' </summary>
    Private Sub OpenDataForm()
        If Me.Editable Then Return
        If capSeries.TotalLineas = 0 Then Return

        Dim idCtl As Long = capSeries.LineaID(capSeries.LineaSeleccionada)
        If idCtl = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669760), Me._companyId, idCtl, Me._firstId, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.dtSERIE, Nothing, Nothing, AddressOf OnDataFormClosed, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Reloads flags for every line from the database and then recalculates balances, so the grid
    ''' reflects whatever the closed form stored.
    ''' </summary>
    Private Sub OnDataFormClosed(ByVal id As Long, ByVal guardado As Boolean)
        For Each Lin As capLinea In capSeries.Lineas
            RefreshLineFlags(Lin)
        Next

        RecalculateBalances()
    End Sub


    ''' <summary>
    ''' Listeners of StateChangedEvent set bReferenciado through the ByRef argument. A referenced
    ''' series cannot be removed.
    ''' </summary>
    Private Sub ValidateLineChange(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef cancelar As Boolean, ByRef quitar As Boolean, ByRef valor As Object) Handles capSeries.QuitarLinea
        Dim bReferenciado As Boolean = False

        If StateChangedEvent IsNot Nothing Then
            StateChangedEvent(CStr(sender.Valor(StringDecoder.GetString(-943692287), linea)), bReferenciado)
        End If

        If bReferenciado Then
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 20, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            cancelar = True
            Return
        End If

        ' Confirmar
        If sender.LineaID(linea) <> 0 Then
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 9, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
            If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                cancelar = True
                Return
            End If
        End If

        quitar = True

        If ContadoresChangedEvent IsNot Nothing Then
            ContadoresChangedEvent(True)
        End If

        GetTotalLinesLabel().Text = capSeries.TotalLineas
    End Sub

    ''' <summary>
    ''' Lines in the counter grid can never be removed.
    ''' </summary>
    Private Sub CancelEdit(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef cancelar As Boolean, ByRef quitar As Boolean, ByRef valor As Object) Handles capContadores.QuitarLinea
        cancelar = True
    End Sub


    ''' <summary>
    ''' Fills a product line from the first row of a query by indice, so that row must exist. When
    ''' agregar is True, the line argument is replaced by a new line from GetCapture. A fresh
    ''' celPartida is always attached, discarding any earlier one.
    ''' </summary>
    Public Function LoadProductLine(ByVal indice As Long, ByVal producto As Long, ByVal cantidad As Decimal, ByVal linea As capLinea, ByVal agregar As Boolean) As capLinea
        If agregar = True Then linea = Me.GetCapture().AgregarLinea()

        linea.Objeto = New DrataLor.Estructuras.celPartida

        With DirectCast(linea.Objeto, DrataLor.Estructuras.celPartida)

            Using tContadores As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943417053) & indice, True)
                Dim fila As DataRow = tContadores.Rows(0)

                .IndiceProducto_FactorUnidad = CLng(fila.Item(StringDecoder.GetString(-943662401)))

                ' A unit type of 0 or less is stored as -1. For example, 0 becomes -1 and 7 stays
                ' 7.
                If CLng(fila.Item(StringDecoder.GetString(-943662383))) > 0 Then
                    .IndiceTipoUnidad = CLng(fila.Item(StringDecoder.GetString(-943662383)))
                Else
                    .IndiceTipoUnidad = -1
                End If

                .TipoProducto = CInt(fila.Item(StringDecoder.GetString(-943673052)))

                ' When the factor is null, IndiceFactorUnidad keeps the value the new celPartida
                ' starts with.
                If Not fila.IsNull(StringDecoder.GetString(-943662362)) Then
                    .IndiceFactorUnidad = CLng(fila.Item(StringDecoder.GetString(-943662362)))
                End If

                .IndiceProducto = CLng(fila.Item(StringDecoder.GetString(-943667967)))

                ' The product cell is locked once it has been filled from the database.
                linea.CeldaEditable(StringDecoder.GetString(-943692747)) = objCaptura.Captura.celEditable.ceNINGUNO
                linea.Valor(StringDecoder.GetString(-943692747)) = fila.Item(StringDecoder.GetString(-943697091))
                linea.Valor(StringDecoder.GetString(-943661157)) = fila.Item(StringDecoder.GetString(-943705571))
            End Using
        End With

        Return linea
    End Function

    '''----------------------------------------------------------------
    ''' <summary>Colocar valor del contador en la serie.</summary>
    ''' <param name="indiceLinea">Posicion de la linea.</param>
    '''----------------------------------------------------------------
    Private Sub LoadLineColumns(ByVal indiceLinea As Integer)
        ' Runs one query per counter column, keyed by _counterId, the line's ID and the column ID.
        ' A line shown with N counter columns therefore costs N queries. A missing reading shows
        ' as 0D.
        Dim Partida As capLinea = capSeries.Lineas(indiceLinea)
        For Each Col As objCaptura.Captura.capColumna In capSeries.Columnas
            If Col.ID > 0 Then
                Using tLecturaTemporal As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943417155) & _counterId & StringDecoder.GetString(-943703643) & Partida.ID & StringDecoder.GetString(-943644780) & Col.ID, True)
                    If tLecturaTemporal.Rows.Count > 0 Then
                        Partida.Valor(Col.Nombre) = tLecturaTemporal.Rows(0).Item(StringDecoder.GetString(-943717850))
                    Else
                        Partida.Valor(Col.Nombre) = 0D
                    End If
                End Using
            End If
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Read from the Tag of the cancel button once the company is loaded. Before that, Nothing
    ''' gives DateTime.MinValue.
    ''' </summary>
    Public ReadOnly Property FechaInicio() As System.DateTime
        Get
            If Me._companyLoaded Then
                Return CDate(Me.GetCancelButton().Tag)
            Else : Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read from the Tag of the save button once the company is loaded. Before that, Nothing gives
    ''' DateTime.MinValue.
    ''' </summary>
    Public ReadOnly Property FechaFin() As System.DateTime
        Get
            If Me._companyLoaded Then
                Return CDate(Me.GetSaveButton().Tag)
            Else : Return Nothing
            End If
        End Get
    End Property


    Private Sub SelectGeneralItem(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object, ByRef cancelar As Boolean, ByRef manejado As Boolean, ByVal teclado As Boolean) Handles Capture.BotonAplicado
        ' In any column other than the product column, a button press is cancelled on lines that
        ' have no celPartida attached. For the product column, the general product selection
        ' opens, filtered by the typed text, which is empty when valor is Nothing.
        ' SetGeneralEnabled and HandleSelection are passed as callbacks.
        If columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(linea) Is Nothing Then
            cancelar = True
            Return
        Else
            Dim Partida As DrataLor.Estructuras.celPartida = CType(sender.Objeto(linea), DrataLor.Estructuras.celPartida)

            Select Case columna
                Case StringDecoder.GetString(-943692747)
                    If valor Is Nothing Then valor = String.Empty
                    AppGlobals.General.SeleccionGeneral(AddressOf SetGeneralEnabled, DrataLor.Estructuras.tsgTipoSeleccion.tsgProducto, _companyId, linea, 0, AddressOf HandleSelection, True, 4, StringDecoder.GetString(-943668973) & 5 & StringDecoder.GetString(-943695351), Nothing, 0, cancelar, CStr(valor), String.Empty, Me.FindForm)
            End Select
        End If
    End Sub


    Private Sub NotifyLineSelected(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer) Handles Capture.CampoModificado
        ' Change notifications are suppressed for columns other than the product column on lines
        ' that have no celPartida.
        If columna <> StringDecoder.GetString(-943692747) AndAlso sender.Objeto(linea) Is Nothing Then
            Exit Sub
        Else
            If ContadoresChangedEvent IsNot Nothing Then
                ContadoresChangedEvent(True)
            End If
        End If
    End Sub

    Private Sub ShowError(ByVal sender As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByVal errorCaptura As objCaptura.Captura.celError) Handles Capture.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943662878), CInt(errorCaptura)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
    End Sub

    ''' <summary>
    ''' Same completion rule as the series grid: the line must validate, and a blank line is
    ''' appended only at index TotalLineas.
    ''' </summary>
    Private Sub EnsureNewLineExists(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef cancelar As Boolean) Handles Capture.LineaCompleta
        With sender
            If .ValidarLinea(linea, True) = objCaptura.Captura.celEstadoLinea.Validada Then
                ' Agrega nueva linea
                If linea = .TotalLineas Then .AgregarLinea(0, True)
            Else
                cancelar = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deleting a product line raises ContadoresChangedEvent.
    ''' </summary>
    Private Sub NotifyChangedAfterEdit(ByVal sender As objCaptura.Captura, ByVal linea As Integer) Handles Capture.LineaEliminada
        If ContadoresChangedEvent IsNot Nothing Then
            ContadoresChangedEvent(True)
        End If
    End Sub

    ''' <summary>
    ''' Product lines are removed without any check or confirmation.
    ''' </summary>
    Private Sub ResetEdit(ByVal sender As objCaptura.Captura, ByVal linea As Integer, ByRef cancelar As Boolean, ByRef quitar As Boolean, ByRef valor As Object) Handles Capture.QuitarLinea
        quitar = True
    End Sub

End Class
