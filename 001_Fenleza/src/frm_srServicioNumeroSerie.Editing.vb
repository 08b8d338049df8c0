' Handles editing on the serial-number service form. A shared button, accBoton, is moved next to
' whichever lookup text box gets focus. Clicking it, or pressing F3/Enter in that box, calls
' ShowSelectorFor, which opens a list through AppGlobals.General.SeleccionGeneral. The list
' answers through OnItemsSelected with the option number that ShowSelectorFor passed, and the
' handler fills the matching boxes, moves focus and sets BotonModificando(1) so the record counts
' as changed. MostrarGuardar switches toolbar buttons, the capture grid and the child controls
' between view and edit mode, and the resulting GuardarVisible gates the selectors and grid
' checkbox toggling.
Imports System.Windows.Forms
Imports DrataLor.Estructuras


Partial Public Class frm_srServicioNumeroSerie
    Inherits frmDatos

#Region "Propiedades privadas para controlar lo propios de la Ficha "


#End Region
    ''' <summary>
    ''' mNombre is a text box name, taken from accBoton.Tag or from the active control. Each branch
    ''' passes its own option number (1, 2, 3, 4 or 6) as the eighth argument, and OnItemsSelected
    ''' switches on that number.
    ''' </summary>
    Private Sub ShowSelectorFor(ByVal mNombre As String)
        ' Filled by the MostrarContactosCliente, MostrarTelefonosCliente or MostrarCorreosCliente
        ' calls and handed to SeleccionGeneral as the list to show; the first two branches leave
        ' it empty.
        Dim mColeccion As New Collection
        Select Case mNombre
            Case StringDecoder.GetString(-943671023)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgModelo, Empresa, 0, GetReferenceBox().Tag, AddressOf OnItemsSelected, True, 1, String.Empty, Nothing, , Nothing, String.Empty, String.Empty, Me)
            Case StringDecoder.GetString(-943519772)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgCliente, Empresa, 0, GetCustomerCodeControl().IndiceCliente, AddressOf OnItemsSelected, True, 2, String.Empty, Nothing, , Nothing, String.Empty, String.Empty, Me)
            Case StringDecoder.GetString(-943647730)
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, mColeccion, GetCustomerCodeControl().IndiceCliente, dcTipoObjeto.dcClientes)
                ' When the customer has no entries, no list opens and focus moves straight on to
                ' the next box.
                If mColeccion.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgGeneral, Empresa, 0, 0, AddressOf OnItemsSelected, True, 3, String.Empty, mColeccion, , Nothing, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 1), Me.FindForm)
                Else
                    AppGlobals.Functions.DarFoco(GetNotesBox())
                End If
            Case StringDecoder.GetString(-943622280)
                AppGlobals.Variables.MostrarTelefonosCliente(AppGlobals.Connection, mColeccion, GetCustomerCodeControl().IndiceCliente)
                If mColeccion.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgGeneral, Empresa, 0, 0, AddressOf OnItemsSelected, True, 4, String.Empty, mColeccion, , Nothing, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 2), Me.FindForm)
                Else
                    ' With SerieEspecial set, focus goes to GetNotesTextBox and otherwise to the
                    ' quantity box; OnItemsSelected option 4 follows the same rule.
                    If AppGlobals.Connection.SerieEspecial Then
                        AppGlobals.Functions.DarFoco(GetNotesTextBox())
                    Else
                        AppGlobals.Functions.DarFoco(GetQuantityBox())
                    End If
                End If
            Case StringDecoder.GetString(-943520389)
                AppGlobals.Variables.MostrarCorreosCliente(AppGlobals.Connection, mColeccion, GetCustomerCodeControl().IndiceCliente)
                If mColeccion.Count > 0 Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgGeneral, Empresa, 0, 0, AddressOf OnItemsSelected, True, 6, String.Empty, mColeccion, , Nothing, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 3), Me.FindForm)
                Else
                    AppGlobals.Functions.DarFoco(GetQuantityBox())
                End If
        End Select
        ' Disposes each celValores entry after SeleccionGeneral returns, removing from the last
        ' index backwards because Collection indexes start at 1.
        While mColeccion.Count > 0
            CType(mColeccion.Item(mColeccion.Count), DrataLor.Estructuras.celValores).Dispose()
            mColeccion.Remove(mColeccion.Count)
        End While
    End Sub
    ''' <summary>
    ''' accBoton.Tag holds the name of the box that last got focus, as set in Texto_GotFocus.
    ''' </summary>
    Private Sub OnSelectorButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        ShowSelectorFor(CStr(CType(sender, System.Windows.Forms.Button).Tag))
    End Sub
    ''' <summary>
    ''' Only the first selected item is used, and an empty selection leaves the form untouched. For
    ''' example, a customer pick arrives with mOpcion 2 and fills the customer control from
    ''' mdt.Indice.
    ''' </summary>
    Private Sub OnItemsSelected(ByVal mIndice As Int64, ByVal mOpcion As Integer, ByVal mValores As Collection, ByRef mCancelar As Boolean)
        If mValores.Count = 0 Then
            Exit Sub
        End If
        Dim mdt As DrataLor.Estructuras.celValores = CType(mValores.Item(1), DrataLor.Estructuras.celValores)
        Select Case mOpcion
            Case 1
                ' AplicacionTecla reads a Tag of 0 as no model chosen and then reopens this
                ' selector on Enter.
                GetReferenceBox().Tag = mdt.Indice
                GetReferenceBox().Text = mdt.ColN(1)

                ObtenerFichas().BotonModificando(1) = True
                AppGlobals.Functions.DarFoco(GetSerialNumberBox())
            Case 2
                ' Changing customer resets the address index to 0 before ShowCustomerData
                ' refreshes the display.
                GetCustomerCodeControl().IndiceCliente = mdt.Indice
                GetCustomerCodeControl().IndiceDireccion = 0
                ShowCustomerData()
            Case 3
                GetValidationBox().Text = mdt.ColN(2)
                GetReceiptBox().Text = mdt.ColN(1)
                ' Typing in the box that opens this list sets StaffIndex back to 0 (see
                ' Texto_TextChanged), so the index only holds while the picked text is unchanged.
                StaffIndex = mdt.Indice
                AppGlobals.Functions.DarFoco(GetNotesBox())
            Case 4
                GetNotesBox().Text = mdt.ColN(2)
                If AppGlobals.Connection.SerieEspecial Then
                    AppGlobals.Functions.DarFoco(GetNotesTextBox())
                Else
                    AppGlobals.Functions.DarFoco(GetQuantityBox())
                End If
            Case 5
                ' Option 5 needs a numeric third column; otherwise it sets mCancelar to ask the
                ' caller to cancel. Both of its exits skip the BotonModificando flag below.
                If Not IsNumeric(mdt.ColN(3)) Then
                    mCancelar = True
                    Exit Sub
                End If
                OpenEventRecord(mdt.Indice, mdt.ColN(3), AppGlobals.Connection)
                Exit Sub
            Case 6
                AppGlobals.Functions.DarFoco(GetQuantityBox())
                GetNotesTextBox().Text = mdt.ColN(2)
        End Select
        ' Every other option marks the record as modified once the fields are filled.
        ObtenerFichas().BotonModificando(1) = True
        mdt = Nothing
    End Sub
    ''' <summary>
    ''' The value returned by the base call, not the argument, is the one passed to the child
    ''' controls and returned.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        Dim FI As Boolean
        Dim FA As Date
        FA = AppGlobals.Connection.HoraServidor
        ' Only the date parts are compared. A condition date of yesterday against a server date of
        ' today gives FI True, so the button below shows while editing an existing record; a
        ' condition date of today gives False.
        If ContractConditionDate.Date < FA.Date Then
            FI = True
        Else
            FI = False
        End If
        GetCustomerCodeControl().MostrarGuardar(False, GuardarVisible)


        AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943519772), FI And GuardarVisible And Not Nuevo, True)

        ' These two buttons appear only in view mode.
        AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943519998), Not GuardarVisible, False)
        AppGlobals.Functions.BotonVisible(GetActionToolStrip(), StringDecoder.GetString(-943519934), Not GuardarVisible, False)
        ' The capture grid is locked whenever the form is not in edit mode.
        GetCaptureControl().Bloqueado(True) = Not GuardarVisible

        ' Always read-only, so the reference value can only come from selector option 1.
        GetReferenceBox().ReadOnly = True


        ApplyRowVisibility()
        GetAvailableScheduleControl().MostrarGuardar(Valor)
        GetPersonalControl().MostrarGuardar(Valor)
        GetSupervisorControl().MostrarGuardar(Valor)


        Return Valor
    End Function
    ''' <summary>
    ''' Returning True marks the key as handled; any key not handled here goes to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        If Not (Me.ActiveControl Is Nothing) Then
            With Me.ActiveControl
                Select Case .Name

                    Case StringDecoder.GetString(-943671023)
                        '-- Modelo
                        Select Case keydata
                            Case Keys.F3
                                ShowSelectorFor(.Name)
                                Return True
                            ' Enter opens the model selector only while no model is chosen, with
                            ' Tag at 0. After that, Enter falls through to the base handling.
                            Case Keys.Enter
                                If CLng(GetReferenceBox().Tag) = 0 Then
                                    ShowSelectorFor(.Name)
                                    Return True
                                End If
                        End Select
                    Case StringDecoder.GetString(-943647730), StringDecoder.GetString(-943622280), StringDecoder.GetString(-943520389)
                        Select Case keydata
                            Case Keys.F3, Keys.Enter
                                ' In view mode these lookup boxes open nothing, and both keys go
                                ' to the base.
                                If GuardarVisible Then
                                    ShowSelectorFor(.Name)
                                    Return True
                                End If
                        End Select

                End Select
            End With
        End If

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    ''' <summary>
    ''' Setting the first column fills an empty string into the second column of the same row, but
    ''' only if that cell is still Nothing. Setting the second column stores the value formatted as
    ''' text with length 50, trimmed and upper-cased.
    ''' </summary>
    Private Sub FormatCapturaValue(ByVal mCaptura As objCaptura.Captura, ByVal mColumna As String, ByVal mFila As Integer, ByVal mValor As Object)

        Select Case mColumna
            Case StringDecoder.GetString(-943706398)
                If Not mCaptura.Valor(StringDecoder.GetString(-943692287), mFila) Is Nothing Then Exit Select
                mCaptura.Valor(StringDecoder.GetString(-943692287), mFila) = String.Empty
            Case StringDecoder.GetString(-943692287)
                mCaptura.Valor(StringDecoder.GetString(-943692287), mFila) = AppGlobals.Functions.Formato(mValor, tvTipoCampo.tvtcTexto, 50, True, False).Trim.ToUpper
        End Select

    End Sub

    ''' <summary>
    ''' Any edit in the capture grid marks the record as modified.
    ''' </summary>
    Private Sub MarkModified(ByVal mCaptura As objCaptura.Captura, ByVal mColumna As String, ByVal mFila As Integer)
        ObtenerFichas().BotonModificando(1) = True

    End Sub

    ''' <summary>
    ''' When mFila equals TotalLineas(), a new line is appended, so editing the last row adds
    ''' another one.
    ''' </summary>
    Private Sub EnsureOneLine(ByVal mCaptura As objCaptura.Captura, ByVal mFila As Integer, ByRef mCancelar As Boolean)
        Select Case mFila
            Case GetCaptureControl().TotalLineas()
                GetCaptureControl().AgregarLinea()
        End Select
    End Sub


    ''' <summary>
    ''' Sets mInvalido on every call, whatever the row.
    ''' </summary>
    Private Sub FlagCaptureInvalid(ByVal mCaptura As objCaptura.Captura, ByVal mFila As Integer, ByRef mCancelar As Boolean, ByRef mInvalido As Boolean, ByRef mStr As Object)
        mInvalido = True
    End Sub
    ''' <summary>
    ''' Lookup boxes get accBoton placed 6 pixels to their right, top-aligned and under the same
    ''' parent. It is shown only in edit mode, and its Tag records the box for the click handler.
    ''' Any other text box hides the button and gets a white background. Read-only boxes get the
    ''' caret at the start, and editable ones have their text selected.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        Select Case CType(sender, System.Windows.Forms.TextBox).Name
            Case StringDecoder.GetString(-943671023)
                With CType(sender, System.Windows.Forms.TextBox)
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Drawing.Point(.Left + .Width + 6, .Top)
                End With

            Case StringDecoder.GetString(-943647730), StringDecoder.GetString(-943622280), StringDecoder.GetString(-943520389)
                With CType(sender, System.Windows.Forms.TextBox)
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Drawing.Point(.Left + .Width + 6, .Top)
                End With

            Case Else
                If CType(sender, System.Windows.Forms.TextBox).ReadOnly Then
                    CType(sender, System.Windows.Forms.TextBox).Select(0, 0)
                Else
                    CType(sender, System.Windows.Forms.TextBox).SelectAll()
                End If
                CType(sender, System.Windows.Forms.TextBox).BackColor = System.Drawing.Color.White
                accBoton.Hide()
        End Select

    End Sub

    Private Sub HideAccessButton(ByVal sender As Object, ByVal e As System.EventArgs)
        accBoton.Hide()


    End Sub
    Private Sub SetGeneralEnabled(ByVal mValor As Boolean)
        GeneralHabilitado(mValor)
    End Sub
    ''' <summary>
    ''' Refreshes the customer display, marks the record modified, then sends a keystroke through
    ''' SendKeys to the focused control.
    ''' </summary>
    Private Sub ConfirmAndSendKey(ByVal sender As Object, ByVal mValor As Boolean)
        ShowCustomerData()
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send(StringDecoder.GetString(-943681823))
    End Sub
    Private Sub SendKeyAfterModify(ByVal sender As Object)
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send(StringDecoder.GetString(-943681823))
    End Sub
    ''' <summary>
    ''' Continues only when the toolbar item named by StringDecoder is visible or the record is new.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Int64)
        If Not GetActionToolStrip().Items(StringDecoder.GetString(-943684645)).Visible And Not Nuevo Then
            Exit Sub
        End If
        MostrarGuardar(True)

        ' Runs after MostrarGuardar so the validation box stays read-only even in edit mode.
        GetValidationBox().ReadOnly = True
    End Sub
    ''' <summary>
    ''' Edits to the model box or one other named box rebuild the window title from the customer's
    ''' RazonSocial, the reference text and the input text, joined by separators, and then refresh
    ''' the summary.
    ''' </summary>
    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        With CType(sender, System.Windows.Forms.TextBox)
            Select Case .Name
                Case StringDecoder.GetString(-943671023), StringDecoder.GetString(-943667780)
                    TituloVentana(_selectedClient.RazonSocial & StringDecoder.GetString(-943680817) & GetReferenceBox().Text & StringDecoder.GetString(-943707007) & GetInputBox().Text)
                    ShowSummaryMessage()
                Case StringDecoder.GetString(-943647730)
                    StaffIndex = 0
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Does nothing until a customer is chosen, then opens the named form for that customer index.
    ''' </summary>
    Private Sub PrintClientReport()
        If GetCustomerCodeControl().IndiceCliente = 0 Then
            Exit Sub
        End If

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, GetCustomerCodeControl().IndiceCliente, 2, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Needs a saved record (Indice not 0), but passes ContractConditionIndex to the named form
    ''' rather than Indice.
    ''' </summary>
    Private Sub PrintRecordReport()
        If Indice = 0 Then
            Exit Sub
        End If
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), Empresa, ContractConditionIndex, 0, 0, 0, 0, dcTipoObjeto.dcClientes, Nothing, Me.FindForm)

    End Sub
    ''' <summary>
    ''' RowCount is set to the query's row count first so rows can be filled by position i. Each
    ''' row's Tag keeps the row id as a Long. Layout is suspended while filling.
    ''' </summary>
    Private Sub LoadSerialRows()
        Dim i As Integer
        GetItemsGrid().SuspendLayout()
        If Nuevo Then
            ' A new record lists the rows of the company only. The checkbox column is True where
            ' the byte column equals 1, and the third column starts at 0.
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943668145) & Empresa & StringDecoder.GetString(-943668092), True)
                GetItemsGrid().RowCount = dt.Rows.Count
                i = 0
                For Each drr As DataRow In dt.Rows
                    With GetItemsGrid().Rows(i).Cells
                        .Item(StringDecoder.GetString(-943691464)).Value = drr.Item(StringDecoder.GetString(-943717029))
                        .Item(StringDecoder.GetString(-943521367)).Value = (CByte(drr.Item(StringDecoder.GetString(-943714845))) = 1)
                        .Item(StringDecoder.GetString(-943643392)).Value = 0
                    End With
                    GetItemsGrid().Rows(i).Tag = CLng(drr.Item(StringDecoder.GetString(-943717056)))
                    i += 1

                Next
            End Using

        Else
            ' An existing record uses a query keyed by Indice twice and Empresa. The checkbox
            ' column is True where a given column is not null, and the third column comes from the
            ' data.
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943521545) & Indice & StringDecoder.GetString(-943520869) & Indice & StringDecoder.GetString(-943521235) & Empresa & StringDecoder.GetString(-943680001), True)
                GetItemsGrid().RowCount = dt.Rows.Count
                i = 0
                For Each drr As DataRow In dt.Rows
                    With GetItemsGrid().Rows(i).Cells
                        .Item(StringDecoder.GetString(-943640565)).Value = drr.Item(StringDecoder.GetString(-943717029))
                        .Item(StringDecoder.GetString(-943521367)).Value = Not drr.IsNull(StringDecoder.GetString(-943696601))
                        .Item(StringDecoder.GetString(-943643392)).Value = drr.Item(StringDecoder.GetString(-943525229))
                    End With
                    GetItemsGrid().Rows(i).Tag = CLng(drr.Item(StringDecoder.GetString(-943717056)))
                    i += 1
                Next

            End Using
            ' Row visibility is applied here only for existing records; MostrarGuardar applies it
            ' in either mode.
            ApplyRowVisibility()

        End If
        GetItemsGrid().ResumeLayout()
    End Sub

    ''' <summary>
    ''' Only the named checkbox column toggles, and only in edit mode. If the flip throws, for
    ''' example on a value CBool cannot convert, the cell stays as it was and the record is not
    ''' marked modified.
    ''' </summary>
    Private Sub ToggleGridCheckbox(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Select Case GetItemsGrid().Columns(e.ColumnIndex).Name
            Case StringDecoder.GetString(-943520245)
                If Not GuardarVisible Then Exit Sub
                Try
                    GetItemsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not CBool(GetItemsGrid().Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    ObtenerFichas().BotonModificando(1) = True
                Catch
                End Try
        End Select

    End Sub

End Class
