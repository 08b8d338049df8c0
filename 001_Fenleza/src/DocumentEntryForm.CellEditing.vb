' Runs the in-cell editing flow of a partial form. It resets the capture grid and detaches its
' handlers, writes a typed value or a set of serial/lot lines back to the selected grid line, runs
' the serial/lot dialog, and returns focus to the grid. Click handlers pass option 1 for the value
' column or option 2 for the serial/lot column to ApplyEdit or FinishCellEdit. Option 2 copies the
' second capture grid's lines into the selected line's celPartida, so those lines are validated
' first. FinishCellEdit closes each successful edit by hiding the editing panels.
Imports DrataLor.Estructuras
Imports objCaptura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region " campos del contenido "

#End Region

#Region " campos de descargar "
#End Region

#Region " funciones generales "

    ''' <summary>
    ''' Tax cells and each line's celPartida are disposed before BorrarTodo, because once the grid
    ''' is cleared those objects can no longer be reached through Lineas.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        Me._currentSerieLote = Nothing
        For Each icn2 As celImpuesto In Me._impuestos
            icn2.Dispose()
        Next
        Me._impuestos.Clear()
        For Each lin2 As Captura.capLinea In Me.GetCapturaControl().Lineas
            ' Lines with no attached object are skipped, so only lines holding a celPartida are
            ' disposed.
            If Not lin2.Objeto Is Nothing Then CType(lin2.Objeto, celPartida).Dispose()
        Next

        Me.GetCapturaControl().BorrarTodo(False)

        'quitar los handlers para que no "duplique" los eventos...
        RemoveHandler Me.GetCapturaControl().BotonAplicado, AddressOf Me.HandleCellAction
        RemoveHandler Me.GetCapturaControl().CampoProcesando, AddressOf Me.ValidateQuantity
        RemoveHandler Me.GetCapturaControl().CampoAplicado, AddressOf Me.ApplyCellChange
        RemoveHandler Me.GetCapturaControl().CampoModificado, AddressOf Me.MarkEditedLine
        RemoveHandler Me.GetCapturaControl().Errores, AddressOf Me.ShowCaptureError
        RemoveHandler Me.GetCapturaControl().LineaCompleta, AddressOf Me.EnsureTrailingLine
        RemoveHandler Me.GetCapturaControl().QuitarLinea, AddressOf Me.HandleLineRemoval
        RemoveHandler Me.GetCapturaControl().LineaEliminada, AddressOf Me.RefreshAfterLineChange

        ' The base reset runs last, after this form's own state and subscriptions are cleared.
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub HideAccBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        accBoton.Hide()
    End Sub

    Private Sub ApplyValue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyEdit(1)
    End Sub

    Private Sub ApplyLines_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyEdit(2)
    End Sub

    Private Sub OpenSerieLote_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenSerieLoteDialog()
    End Sub
    Private Sub OpenSerieLoteDialog()
        ' Nothing happens when the selected line has no celPartida attached.
        Dim spart As celPartida = CType(Me.GetCapturaControl().Objeto(Me.GetCapturaControl().LineaSeleccionada), celPartida)
        If spart Is Nothing Then Exit Sub

        Dim lin As Captura.capLinea = Me.GetCapturaControl().Lineas(Me.GetCapturaControl().LineaSeleccionada)

        ' The dialog is shown modeless, then a DoEvents and Sleep loop waits until Abierto turns
        ' false. The form stays disabled meanwhile through GeneralHabilitado, and Using disposes
        ' the dialog once the loop ends.
        Using frm As New Fenleza.frm_alSerieLotePedimento
            With frm
                .Cargar(Empresa, Me.GetSecondCapturaControl(), CDec(lin.Valor(StringDecoder.GetString(-943707827))), _datosEmpresa.DecimalCantidades, spart, Me.GetCapturaControl(), Me.GetCapturaControl().LineaSeleccionada, Me._objectType)
                AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)
                Me.GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                Me.GeneralHabilitado(True)
            End With
        End Using
    End Sub

    Private Sub FocusValueColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.FinishCellEdit(True, 1)
    End Sub
    Private Sub FocusSerieColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.FinishCellEdit(True, 2)
    End Sub

    ''' <summary>
    ''' Option 1 writes the input box text into the selected line, and option 2 commits the
    ''' serial/lot lines. Any other value does nothing.
    ''' </summary>
    Private Sub ApplyEdit(ByVal opcion As Integer)
        Dim linea As Captura.capLinea
        Dim spart As celPartida
        Select Case opcion
            Case 1
                With Me.GetCapturaControl()
                    .Valor(StringDecoder.GetString(-943654078), .LineaSeleccionada) = Me.GetInputBox().Text
                    Me.FinishCellEdit(False, 1)
                End With
                ' The tab is marked as being modified only while saving is possible.
                If Me.GuardarVisible Then
                    Me.ObtenerFichas().BotonModificando(1) = True
                End If
            Case 2
                ' When saving is not possible, the second grid is not read and only the panels are
                ' closed.
                If Me.GuardarVisible Then

                    With Me.GetSecondCapturaControl()
                        ' The pending cell value is committed before validation. The first invalid
                        ' line stops the apply and focuses the second grid, leaving the celPartida
                        ' unchanged.
                        .AplicarUltimoValor()
                        For Each linea In .Lineas
                            If .ValidarLinea(linea, True) = Captura.celEstadoLinea.err Then
                                AppGlobals.Functions.DarFoco(Me.GetSecondCapturaControl(), False)
                                Exit Sub
                            End If
                        Next
                    End With

                    ' When the uniqueness check fails, the selected line's serial cell is cleared
                    ' and FinishCellEdit is skipped, so the editing panels stay visible.
                    If Not Me.ValidateSerialLotUniqueness(0) Then
                        Me.GetCapturaControl().Valor(StringDecoder.GetString(-943692287), Me.GetCapturaControl().LineaSeleccionada) = String.Empty
                        Exit Sub
                    Else
                        Me.GetCapturaControl().Valor(StringDecoder.GetString(-943692287), Me.GetCapturaControl().LineaSeleccionada) = StringDecoder.GetString(-943659762)
                        spart = CType(Me.GetCapturaControl().Objeto(Me.GetCapturaControl().LineaSeleccionada), celPartida)
                        ' The collection is emptied before refilling, so it mirrors the second
                        ' grid exactly, with each grid line's ID carried into its entry.
                        spart.LimpiarSerieLotePedimento()
                        For Each linea In Me.GetSecondCapturaControl().Lineas
                            spart.AgregarSerieLotePedimento(CStr(linea.Valor(StringDecoder.GetString(-943692287))), CStr(linea.Valor(StringDecoder.GetString(-943665291))), CDate(linea.Valor(StringDecoder.GetString(-943653969))), CDate(linea.Valor(StringDecoder.GetString(-943654010))), CStr(linea.Valor(StringDecoder.GetString(-943708156))), CStr(linea.Valor(StringDecoder.GetString(-943665276))), CDate(linea.Valor(StringDecoder.GetString(-943653966))), CDec(linea.Valor(StringDecoder.GetString(-943705297))), CLng(linea.Valor(StringDecoder.GetString(-943653927))), spart.ManejaNumeroSerie, spart.ManejaLote, spart.ManejaPedimento, CDec(linea.Valor(StringDecoder.GetString(-943707827))), 0, linea.ID, 0, 0)
                        Next
                        ' Keeps the last entry added, indexed by Count. For example, three grid
                        ' lines give SerieLotePedimento(3).
                        If spart.ColeccionSerieLotePedimento.Count > 0 Then Me._currentSerieLote = spart.SerieLotePedimento(spart.ColeccionSerieLotePedimento.Count)
                        ' Existing orders are flagged so their series are updated. New documents
                        ' and other object types are left unflagged.
                        If Not Me.Nuevo And Me._objectType = dcTipoObjeto.Pedido Then spart.ActualizarSeries = True
                    End If

                End If
                Me.FinishCellEdit(False, 2)
        End Select
    End Sub
    ''' <summary>
    ''' With enfocar True, columna 1 or 2 selects that named column. With enfocar False, the grid
    ''' advances to the next column whatever columna is.
    ''' </summary>
    Private Sub FinishCellEdit(ByVal enfocar As Boolean, ByVal columna As Integer)
        Dim itemseleccionado As Captura
        itemseleccionado = Me.GetCapturaControl()
        Me.GetMainPanel().Visible = False
        Me.GetSearchPanel().Visible = False
        Me.GetSecondCapturaControl().Hide()
        itemseleccionado.Enabled = True
        itemseleccionado.Select()
        If enfocar And columna = 1 Then
            itemseleccionado.NombreColumnaSeleccionada = StringDecoder.GetString(-943654078)
        End If
        If enfocar And columna = 2 Then
            itemseleccionado.NombreColumnaSeleccionada = StringDecoder.GetString(-943692287)
        End If
        If Not enfocar Then
            itemseleccionado.SiguienteColumna()
        End If
        itemseleccionado = Nothing
    End Sub

#End Region

End Class
