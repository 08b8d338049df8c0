' Switches the line-capture control between its two display modes and checks the whole form before
' it is accepted. SetEditMode reads _eventType and the mode flag it receives, and shows or hides
' grid columns, per-row button cells and the save parts of the sub-controls to match. ValidateForm
' corrects two numeric fields, runs the generic field check against _fieldValues, then the checks
' for the current event type, and then ValidateLines on capPartidas. In some radio states it also
' prunes grid rows. IsQueryMode, _eventType and capPartidas are shared by both paths, and
' StatusChangedEvent is raised on most rejections.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public NotInheritable Class LineCaptureControl
    Inherits UserControl

    ''' <summary>
    ''' BloquearVentana receives the inverse of blnConsulta. IsQueryMode is stored before the row
    ''' loop because the loop and every later visibility rule read it.
    ''' </summary>
    Public Sub SetEditMode(ByVal blnConsulta As Boolean)
        GetButton01().Visible = False
        AppGlobals.Functions.BloquearVentana(Me, Not blnConsulta)
        IsQueryMode = blnConsulta


        For Each Partida As DataGridViewRow In GetDataGridView01().Rows
            ' CByte(Nothing) is 0, so a row with no tag is treated as non-automatic. Automatic
            ' rows always have their button cell hidden, while other rows show it only while
            ' IsQueryMode is True.
            If CByte(Partida.Cells("EsAutomatico").Tag) <> 0 Then
                DirectCast(Partida.Cells(StringDecoder.GetString(-943422485)), DataGridViewDisableButtonCell).Mostrado = False
            Else
                DirectCast(Partida.Cells(StringDecoder.GetString(-943422485)), DataGridViewDisableButtonCell).Mostrado = IsQueryMode
            End If

        Next

        ' The column's visibility follows the same flag as the cells' Mostrado, so in edit mode
        ' the column is hidden as a whole.
        GetDataGridView01().Columns(StringDecoder.GetString(-943422485)).Visible = IsQueryMode

        ' Event types not listed here leave these columns as they were.
        Select Case _eventType
            Case srTipoEvento.Refrendo, srTipoEvento.Reposicion
                GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = Not IsQueryMode
            Case srTipoEvento.PagosSemanales, srTipoEvento.PagosMasivos
                GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = Not IsQueryMode
            Case srTipoEvento.ServiciosProgramados
                ' With CheckBox02 checked, both columns follow edit mode. Unchecked, the
                ' -943711106 column stays hidden even in edit mode.
                If GetCheckBox02().Checked Then
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = Not IsQueryMode
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = Not IsQueryMode
                Else
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = False
                    GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = Not IsQueryMode
                End If
                GetDataGridView01().Columns(StringDecoder.GetString(-943422637)).Visible = IsQueryMode
                ' This column appears only when the control is in query mode and CheckBox02 is
                ' checked.
                GetDataGridView01().Columns(StringDecoder.GetString(-943422645)).Visible = IsQueryMode And GetCheckBox02().Checked
                ' Only the two services event types pass the mode on to the payment, money,
                ' currency, person, account and fiscal sub-controls.
                GetPaymentMethodControl().MostrarGuardar(blnConsulta)
                GetMoneyDisplay01().MostrarGuardar(blnConsulta)
                GetCurrencyControl().MostrarGuardar(blnConsulta)
                GetPersonControl().MostrarGuardar(blnConsulta)
                GetAccountControl().MostrarGuardar(blnConsulta)
                GetFiscalCatalogControl().MostrarGuardar(blnConsulta)

            Case srTipoEvento.Servicios
                GetDataGridView01().Columns(StringDecoder.GetString(-943711106)).Visible = Not IsQueryMode
                GetDataGridView01().Columns(StringDecoder.GetString(-943711011)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943422645)).Visible = False
                GetDataGridView01().Columns(StringDecoder.GetString(-943422637)).Visible = False
                GetPaymentMethodControl().MostrarGuardar(blnConsulta)
                GetMoneyDisplay01().MostrarGuardar(blnConsulta)
                GetCurrencyControl().MostrarGuardar(blnConsulta)
                GetPersonControl().MostrarGuardar(blnConsulta)
                GetAccountControl().MostrarGuardar(blnConsulta)
                GetFiscalCatalogControl().MostrarGuardar(blnConsulta)
        End Select

        ' In query mode the capture block is unlocked, and in edit mode it is locked.
        ' ApplyEventLayout runs last so it sees the final column and lock state.
        capPartidas.Bloqueado(True) = Not IsQueryMode
        capPartidas.MostrarBloque()
        ApplyEventLayout()

    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and usually moving focus.
    ''' The field corrections below stay in place even when a later check fails.
    ''' </summary>
    Public Function ValidateForm() As Boolean
        ' Val gives 0 for empty or non-numeric text, so "" or "abc" becomes "1".
        If Val(GetCodeTextBox().Text) < 1 Then
            GetCodeTextBox().Text = "1"
            AppGlobals.Functions.FormatoTexto(GetCodeTextBox(), tvTipoCampo.Entero, 0, False)
        End If
        ' Keeps the name field's number at least equal to the code. For example, name "3" with
        ' code "5" becomes "5", while name "7" with code "5" is kept.
        If Val(GetNameTextBox().Text) < Val(GetCodeTextBox().Text) Then
            GetNameTextBox().Text = GetCodeTextBox().Text
            AppGlobals.Functions.FormatoTexto(GetNameTextBox(), tvTipoCampo.Entero, 0, False)
        End If
        Dim vfCampo As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, _fieldValues, StringDecoder.GetString(-943422498), False)
        If vfCampo.Valido = False Then
            StatusChangedEvent?.Invoke()
            MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), vfCampo.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(vfCampo.Objeto, True)
            Return False
        End If
        ' With RadioButton01 selected, TextBox01 must hold a nonzero number. Message 13 is shown
        ' otherwise.
        If GetRadioButton01().Checked AndAlso Val(GetTextBox01().Text) = 0 Then
            StatusChangedEvent?.Invoke()
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 13, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(GetTextBox01(), True)
            Return False
        End If
        ' With the tertiary radio selected, a type must be chosen in the combo box (message 31).
        If GetTertiaryRadio().Checked AndAlso GetTypeComboBox().SelectedItem Is Nothing Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 31, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            AppGlobals.Functions.DarFoco(GetTypeComboBox(), False)
            Return False
        End If
        ' The value text is reformatted before the event checks run, so it is stored formatted
        ' even when validation fails later.
        GetValueTextBox().Text = AppGlobals.Functions.Formato(GetValueTextBox().Text, tvTipoCampo.TextoPlano, 1000, True, False)
        ' Button03 and Button04 carry ids in their Tag. CLng of a missing tag is 0, so an unset
        ' button counts as missing (message 11, then 12). IndiceFormaPago 0 gives message 26.
        Select Case _eventType
            Case srTipoEvento.PagosMasivos
                If CLng(GetButton03().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                ElseIf CLng(GetButton04().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 12, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If

            Case srTipoEvento.PagosSemanales
                If CLng(GetButton03().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                ElseIf CLng(GetButton04().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 12, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
            Case srTipoEvento.ServiciosProgramados
                ' For programmed services, the button ids are required only when CheckBox02 is
                ' checked, the same condition that shows those columns in SetEditMode. The payment
                ' method is checked either way.
                If GetCheckBox02().Checked Then
                    If CLng(GetButton03().Tag) = 0 Then
                        StatusChangedEvent?.Invoke()
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    ElseIf CLng(GetButton04().Tag) = 0 Then
                        StatusChangedEvent?.Invoke()
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 12, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
                End If
                If GetPaymentMethodControl().IndiceFormaPago = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 26, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
            Case srTipoEvento.Servicios
                If CLng(GetButton03().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                ElseIf CLng(GetButton04().Tag) = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 12, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                ElseIf GetPaymentMethodControl().IndiceFormaPago = 0 Then
                    StatusChangedEvent?.Invoke()
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 26, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If
        End Select


        ' ValidateLines leaves capPartidas locked, so on failure it is unlocked again to let the
        ' user correct the lines.
        If Not ValidateLines(capPartidas) Then
            StatusChangedEvent?.Invoke()
            capPartidas.Bloqueado(True) = False
            Return False
        End If

        ' With RadioButton03 or RadioButton04 checked, only rows whose tag is exactly 1 are kept.
        ' After a removal the index steps back by one, so the row that moved into that slot is
        ' checked too. For rows [auto, manual, auto], index 1 removes the manual row, goes back to
        ' 0 and then to 1, and checks the former third row.
        If GetRadioButton03().Checked Or GetRadioButton04().Checked Then

            Dim iIndice As Integer = 0
            While iIndice <= GetDataGridView01().Rows.Count - 1
                Dim Partida As DataGridViewRow = GetDataGridView01().Rows(iIndice)
                If CByte(Partida.Cells("EsAutomatico").Tag) <> 1 Then
                    GetDataGridView01().Rows.Remove(Partida)
                    iIndice = iIndice - 1
                End If
                iIndice = iIndice + 1
            End While
        End If
        Return True
    End Function

    ''' <summary>
    ''' Commits the value still being edited and validates the last line first. It then locks the
    ''' capture and checks each line, stopping at the first Invalida. The lock is left set on both
    ''' outcomes, and an empty Lineas list returns True.
    ''' </summary>
    Private Function ValidateLines(ByVal PCaptura As objCaptura.Captura) As Boolean
        With PCaptura
            .AplicarUltimoValor()
            .ValidarUltimaLinea()
            .Bloqueado = True
            For Each Linea As capLinea In .Lineas
                If .ValidarLinea(Linea, True) = celEstadoLinea.Invalida Then
                    Return False
                End If
            Next
        End With
        Return True
    End Function

End Class
