' Loads, validates and saves one record of the frmDatos-derived form, whose data is split into
' sections tracked by numeric ids in the record list. InitializeFormState(0) does one-time setup,
' and any other value enables a record-list entry. LoadFolio either fills defaults for a new
' record or queries section 1 for record Indice, then unflags and locks the section so it is not
' loaded again. Guardar refuses an unflagged new record, runs ValidateFields(1) and then
' SaveFolioData(1), and afterwards either closes the form (new) or hides the save button
' (existing).
Imports FormManager

Partial Public Class frmFolioFiscal
    Inherits frmDatos
    ''' <summary>
    ''' When e is 0, performs the form's first-time setup. Any other value is treated as a
    ''' record-list id: that entry is enabled once, and the call returns early if it is already
    ''' enabled.
    ''' </summary>
    Private Sub InitializeFormState(ByVal e As Long)
        Select Case e
            Case 0
                Me.GetTbNuevo().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
                Me.GetButton1().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
                Me.GetButton4().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
                Me.GetTbEliminar().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))

                Me.GetTbCerrar().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
                Me.GetTbVentana().Image = Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))

                Me.BotonGeneral(Me.GetDefaultButtons())

                ' Menu entries are added only while the record list is empty, so calling this
                ' again with 0 does not add them twice. Their numeric arguments 1 to 4 are the
                ' same ids that LoadFolio later locks.
                If Me.GetRecordList().GetItemCount() = 0 Then
                    Me.AgregarMenuConfig(StringResolver.Decode(-2072621196), 1, 1)

                    Me.AgregarMenuConfig(StringResolver.Decode(-2072616734), 4, 4)
                    Me.AgregarMenuConfig(StringResolver.Decode(-2072635854), 3, 3)
                    Me.AgregarMenuConfig(StringResolver.Decode(-2072635872), 2, 2)
                End If

                Me.MostrarGuardar(False)

                Me.GetContentTable().Cargar(DrataLor.Estructuras.dcTipoObjeto.Facturas)

                ' The serie-tim option is shown only when MaxConnections is above 16. For example,
                ' 16 hides it and 17 shows it.
                Me.GetRdSerieTim().Visible = SessionManager.MaxConnections > 16
            Case Else
                If Me.GetRecordList().IsEnabledById(e) Then Exit Sub

                Me.GetRecordList().SetEnabledById(e, True)

        End Select
    End Sub

    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean)
        MyBase.GeneralHabilitado(Valor)


    End Sub

    ''' <summary>
    ''' e is a section id. A locked section returns at once, so each section's data is read at most
    ''' once until something unlocks it.
    ''' </summary>
    Private Sub LoadFolio(ByVal e As Long)
        If Me.GetRecordList().IsLockedById(e) Then Exit Sub

        If Me.Nuevo Then
            ' Passing 1 takes the Case Else branch of InitializeFormState, which enables
            ' record-list entry 1.
            Me.InitializeFormState(1)

            Call Me.UpdateControlVisibility()

            Me.GetLabel6().Visible = False

            Me.GetTextBox5().Visible = False

            Me.GetDateTimePicker1().Value = Now

            Me.GetDateTimePicker1().Enabled = False

            ' These Tags hold the numeric ids behind the two text boxes. A new record starts with
            ' 0, while an existing one gets the stored column values as Long.
            Me.GetTextBox8().Tag = 0
            Me.GetTxtMoneda().Tag = 0
            Me.GetRdSerieVacia().Checked = True

            Me.LoadFolioComboItems()
            Me.LoadStatusComboItems()
            Me.LoadTypeComboItems()

            ' A new record has nothing stored to read, so sections 1 to 4 are all locked
            ' immediately. Section 1 is left unflagged, and Guardar refuses to save a new record
            ' until that flag is set.
            Me.GetRecordList().SetFlaggedById(1, False)

            Me.GetRecordList().SetLockedById(1, True) 'Datos
            Me.GetRecordList().SetLockedById(2, True) 'Impresión
            Me.GetRecordList().SetLockedById(3, True) 'Conceptos + Aduana
            Me.GetRecordList().SetLockedById(4, True) 'Notas

            Me.MostrarGuardar(True)
        Else
            ' For existing records the three combo lists are refilled on every call, whatever e
            ' is. Only section 1 has loading code below; other ids go straight to the
            ' unflag-and-lock step.
            Me.LoadFolioComboItems()
            Me.LoadStatusComboItems()
            Me.LoadTypeComboItems()
            Select Case e
                Case 1
                    'Datos
                    Using Tabla As DataTable = Connection.Consultar(StringResolver.Decode(-2072635873) & Me.Indice, True)
                        Call Connection.CargarCamposVentana(Me, Me.Campos, Tabla, StringResolver.Decode(-2072635790), False)

                        ' A result of -1 or lower leaves the folio number as loaded from the
                        ' table. Only values from 0 upward overwrite it.
                        Dim Ultimo As Long = Connection.ObtenerUltimoFolio(DrataLor.Estructuras.dcTipoObjeto.Facturas, Empresa, Me.GetTextBox1().Text.Trim, Me.Indice)

                        If Ultimo > -1 Then Me.GetNuFolio().Text = Ultimo

                        ' Rows(0) requires the first query to return at least one row; an empty
                        ' result raises an exception here.
                        With Tabla.Rows(0)
                            Me.GetTextBox8().Tag = CLng(.Item(StringResolver.Decode(-2072635793)))
                            Me.GetTextBox8().Text = Variables.MostrarFormatoImpresion(Connection, .Item(StringResolver.Decode(-2072635793)))

                            Me.GetTxtMoneda().Tag = CLng(.Item(StringResolver.Decode(-2072635815)))
                            Me.GetTxtMoneda().Text = Variables.MostrarCuentaCorreo(Connection, .Item(StringResolver.Decode(-2072635815)))

                            ' A DateTimePicker throws if Value is set below MinDate, so stored
                            ' dates earlier than MinDate are raised to MinDate. A non-date value
                            ' also falls back to MinDate.
                            If IsDate(.Item(StringResolver.Decode(-2072632286))) Then
                                Dim Totvis As Date = CDate(.Item(StringResolver.Decode(-2072632286)))
                                If Totvis.Date < Me.GetDateTimePicker1().MinDate Then
                                    Me.GetDateTimePicker1().Value = Me.GetDateTimePicker1().MinDate
                                Else
                                    Me.GetDateTimePicker1().Value = .Item(StringResolver.Decode(-2072632286))
                                End If
                            Else
                                Me.GetDateTimePicker1().Value = Me.GetDateTimePicker1().MinDate
                            End If

                            Me.GetContentTable().ContenidoBin(.Item(StringResolver.Decode(-2072635821))) = .Item(StringResolver.Decode(-2072635827))
                            Me._binaryContent = .Item(StringResolver.Decode(-2072635833))

                            ' Content shorter than 10 bytes counts as absent: it is replaced by an
                            ' empty array and the button gets the first caption. A 9-byte value,
                            ' for example, becomes empty.
                            If Me._binaryContent.Length < 10 Then
                                Me.GetBtCertificado().Text = StringResolver.Decode(-2072635727)
                                Me._binaryContent = New Byte() {}
                            Else
                                Me.GetBtCertificado().Text = StringResolver.Decode(-2072635750)
                            End If

                            ' With the sel or tim series option checked, the upper-limit box is
                            ' overwritten with a fixed text, the same one ValidateFields writes.
                            If Me.GetRdSerieSel().Checked Or Me.GetRdSerieTim().Checked Then
                                Me.GetTextBox2().Text = StringResolver.Decode(-2072635768)
                            End If
                        End With
                    End Using

                    ' The query combines Indice with the literal values 52, 12 and byte 33. Each
                    ' row becomes a ListViewItem whose Tag is the row id as Long and whose Name is
                    ' a prefix joined to that id. The item text is passed through DecodeText.
                    Using Tabla As DataTable = Connection.Consultar(StringResolver.Decode(-2072617046) & Me.Indice & StringResolver.Decode(-2072622810) & 52 & StringResolver.Decode(-2072622838) & 12 & StringResolver.Decode(-2072622722) & CByte(33) & StringResolver.Decode(-2072622750), True)
                        For Each Dr As DataRow In Tabla.Rows
                            Dim Item As New ListViewItem
                            With Item
                                .Text = SessionManager.DecodeText(Dr.Item(StringResolver.Decode(-2072623971)))
                                .Tag = CLng(Dr.Item(StringResolver.Decode(-2072614484)))
                                .Name = StringResolver.Decode(-2072622682) & Dr.Item(StringResolver.Decode(-2072614484))
                            End With
                            Me.GetFsDocumentoReferencia().Items.Add(Item)
                        Next
                    End Using

                    ' Same pattern as the previous list, with 94 and byte 42, except the item text
                    ' is taken from the row as is, without DecodeText.
                    Using Tabla As DataTable = Connection.Consultar(StringResolver.Decode(-2072635656) & Me.Indice & StringResolver.Decode(-2072622810) & 52 & StringResolver.Decode(-2072622838) & 94 & StringResolver.Decode(-2072622722) & CByte(42) & StringResolver.Decode(-2072622750), True)
                        For Each Dr As DataRow In Tabla.Rows
                            Dim Item As New ListViewItem
                            With Item
                                .Text = Dr.Item(StringResolver.Decode(-2072614497))
                                .Tag = CLng(Dr.Item(StringResolver.Decode(-2072614484)))
                                .Name = StringResolver.Decode(-2072622682) & Dr.Item(StringResolver.Decode(-2072614484))
                            End With
                            Me.GetFsDocumentoRelacionado().Items.Add(Item)
                        Next
                    End Using

                    Call UpdateControlVisibility()
            End Select

            ' Clearing the flag marks the section as unchanged, and locking it makes the next
            ' LoadFolio(e) exit at its first line.
            Me.GetRecordList().SetFlaggedById(e, False)
            Me.GetRecordList().SetLockedById(e, True)
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record whose section 1 was never flagged is not saved, and False is returned
        ' without calling the base class.
        If Me.Nuevo And Not Me.GetRecordList().IsFlaggedById(1) Then Return False

        If Not Me.ValidateFields(1) Then Return False

        If Not Me.SaveFolioData(1) Then Return False

        ' For a new record, RekeyForm is given the form name, company, Indice and 0 before the
        ' form closes. MyBase.Guardar still runs after Close in both branches.
        If Me.Nuevo Then
            Me.GetRecordList().SetFlaggedById(1, False)
            RekeyForm(Me.Name, Empresa, Me.Indice, 0)

            Me.Close()
        Else
            Me.MostrarGuardar(False)
            Me.GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Returns True at once for a section that is not flagged, so unchanged sections are not
    ''' rechecked. Only section 1 has checks.
    ''' </summary>
    Private Function ValidateFields(ByVal e As Long) As Boolean
        If Not Me.GetRecordList().IsFlaggedById(e) Then Return True

        Select Case e
            Case 1
                ' The two combos are required only while their buttons are visible. A selection
                ' whose ColN(1) equals the fixed comparison text is rejected just like no
                ' selection.
                If Me.GetBtCuentaContable().Visible Then
                    If Me.GetComboBox1().SelectedItem Is Nothing Then Return False

                    If CType(Me.GetComboBox1().SelectedItem, DrataLor.Estructuras.celValores).ColN(1) = StringResolver.Decode(-2072637072) Then Return False
                End If

                If Me.GetBtReferencia().Visible Then
                    If Me.GetCbReferencia().SelectedItem Is Nothing Then Return False

                    If CType(Me.GetCbReferencia().SelectedItem, DrataLor.Estructuras.celValores).ColN(1) = StringResolver.Decode(-2072637072) Then Return False
                End If


                ' On failure the record list jumps to the content index reported by the
                ' validation, the message is shown, and focus moves to the offending control.
                Dim va As DrataLor.Estructuras.ValidacionCampo = Connection.ValidarCamposVentana(Me, Me.Campos, StringResolver.Decode(-2072635790), False)

                If Not va.Valido Then
                    Me.GetRecordList().SelectByNumber(va.IndiceContenido)

                    MsgBox(Variables.MostrarSistema(StringResolver.Decode(-2072623998), va.MensajeError), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))

                    Functions.DarFoco(va.Objeto, True)

                    Return False
                End If

                Me.GetTextBox1().Text = Me.GetTextBox1().Text.ToUpper

                Dim LimInf As Long, LimSup As Long, FolFis As Long

                ' If any direct conversion fails, all three values are recomputed with Val, which
                ' reads leading digits. For example, "12a" gives 12 and an empty box gives 0.
                Try

                    FolFis = Me.GetNuFolio().Text
                    LimInf = Me.GetTextBox3().Text
                    LimSup = Me.GetTextBox2().Text

                Catch ex As Exception
                    FolFis = Val(Me.GetNuFolio().Text)
                    LimInf = Val(Me.GetTextBox3().Text)
                    LimSup = Val(Me.GetTextBox2().Text)


                End Try


                ' LimSup was parsed above, before the box is overwritten here, so the overwrite
                ' does not change LimSup. LimSup becomes 1000000000 when the lookup for company,
                ' series and Indice returns no rows, or when the record is new.
                If Me.GetRdSerieSel().Checked Or Me.GetRdSerieTim().Checked Then
                    Me.Cargando = True
                    Me.GetTextBox2().Text = StringResolver.Decode(-2072635768)
                    Me.Cargando = False

                    Using Tabla As DataTable = Connection.Consultar(StringResolver.Decode(-2072637077) & Empresa & StringResolver.Decode(-2072618239) & Me.GetTextBox1().Text.Replace("'", "''") & StringResolver.Decode(-2072637120) & Me.Indice, True)
                        If Tabla.Rows.Count = 0 Then
                            LimSup = 1000000000
                        End If
                    End Using


                    If Me.Nuevo Then
                        LimSup = 1000000000
                    End If
                End If


                ' MensajePantallaReferencia receives message numbers 1 to 6 across these checks,
                ' each tied to the control that gets focus.
                If Me.GetRadioButton3().Checked Or Me.GetRdSerieSel().Checked Or Me.GetRdSerieTim().Checked Then
                    If Me.GetComboBox1().SelectedItem Is Nothing Then
                        Functions.DarFoco(Me.GetComboBox1(), False)
                        MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 1, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        Return False
                    End If
                End If

                If (Me.GetRdSerieSel().Checked Or Me.GetRdSerieTim().Checked) AndAlso Me.GetCbReferencia().SelectedItem Is Nothing Then
                    Functions.DarFoco(Me.GetCbReferencia(), False)
                    MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 6, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    Return False
                End If

                If Me.GetCbFechaCertificado().SelectedItem Is Nothing Then
                    Functions.DarFoco(Me.GetCbFechaCertificado(), False)
                    MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 5, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    Return False
                End If

                ' An inverted range is refused. For example, LimInf 100 with LimSup 50 shows
                ' message 2 and focuses the lower-limit box.
                If LimSup < LimInf Then
                    MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 2, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    Functions.DarFoco(Me.GetTextBox3(), True)

                    Return False
                End If

                ' And binds tighter than Or, so the range check applies when RadioButton4 is
                ' checked, or when the combo item has Indice above 0 and RadioButton3 is checked.
                ' The accepted folios run from LimInf - 1 to LimSup. With limits 100 and 200, 99
                ' passes while 98 and 201 fail.
                If (FolFis < LimInf - 1 Or FolFis > LimSup) And (Me.GetRadioButton4().Checked Or (Me.GetComboBox1().SelectedItem IsNot Nothing AndAlso CType(Me.GetComboBox1().SelectedItem, DrataLor.Estructuras.celValores).Indice > 0) And Me.GetRadioButton3().Checked) Then
                    MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 3, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    Functions.DarFoco(Me.GetNuFolio(), True)

                    Return False
                End If

                ' New sel or tim records skip the final database check.
                If (Me.GetRdSerieSel().Checked Or Me.GetRdSerieTim().Checked) And Me.Nuevo Then Return True

                ' Single quotes in the series are doubled before being embedded in the query text.
                ' The query uses the company, series, both limits and Indice, and a value above
                ' zero in the first row rejects the data with message 4.
                Using Tabla As DataTable = Connection.Consultar(StringResolver.Decode(-2072637047) & Empresa & StringResolver.Decode(-2072618239) & Me.GetTextBox1().Text.Replace("'", "''") & StringResolver.Decode(-2072636987) & LimInf & StringResolver.Decode(-2072637405) & LimInf & StringResolver.Decode(-2072637420) & LimSup & StringResolver.Decode(-2072637405) & LimSup & StringResolver.Decode(-2072637320) & Me.Indice, True)
                    If CLng(Tabla.Rows(0).Item(StringResolver.Decode(-2072625316))) > 0 Then
                        MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072623920), 4, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        Return False
                    End If
                End Using
        End Select

        ' Reached when every check passes, or for any section id other than 1.
        Return True
    End Function


End Class
