' Edits the numbering configuration for one object type and manages two lists of related entries
' for that type. Cargar builds the toolbars, list columns and icons once through Menu(0), and each
' tab click goes through FichaClick to MostrarContenido, which fills the fields and both lists
' from the database. The record list's Enabled, Locked and Flagged marks act as shared state:
' Locked means a tab is already loaded, and Flagged means it has unsaved changes. Guardar runs
' ValidarCampos and then GuardarContenido, and it may also renumber the existing records of the
' type. Buttons, double-clicks and Enter open dialogs or delete entries, and each of these reloads
' the affected list afterwards.
Imports DrataLor.Estructuras

Public Class frmCodigo
#Region "Variables"
    ''' <summary>
    ''' Object type of the loaded record, set in MostrarContenido. The list queries, panel layout,
    ''' dialog parameters and renumbering branch all depend on it, so it must be set before Objetos,
    ''' Formas or GuardarContenido run.
    ''' </summary>
    Private mTipoObjeto As dcTipoObjeto
#End Region
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ' Menu(0) builds the one-time UI before TerminarCarga finishes the base class's loading.
        Menu(0)
        TerminarCarga()

        TituloVentana(LabelTitle)
    End Sub
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while content is shown, so the TextChanged and CheckedChanged
        ' handlers below do not mark the tab as modified while loading fills the fields.
        Cargando = True

        Menu(IndiceContenido)
        MostrarContenido(IndiceContenido)

        ' Focus goes to the first control of the chosen tab: the title label for 1, and each list
        ' for 2 and 3.
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(LabelTitle, False)
            Case 2
                FormManager.Functions.DarFoco(ListViewFirst, False)
            Case 3
                FormManager.Functions.DarFoco(ListViewSecond, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub
    ''' <summary>
    ''' With e = 0, builds icons, list columns and toolbar buttons, but only where each collection
    ''' is still empty, so repeated calls add nothing twice. Any other e enables that entry in the
    ''' record list, and does nothing if it is already enabled.
    ''' </summary>
    Private Sub Menu(ByVal e As Long)
        If e = 0 Then
            ButtonSearch.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
            ButtonAction.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
            ButtonFooter.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))

            BotonGeneral(ToolStripBottom)

            ' The configuration entry is added only when the record list is empty, so reopening
            ' keeps a single entry.
            If GetRecordList.GetItemCount() = 0 Then
                AgregarMenuConfig(StringResolver.Decode(-2072621196), 1, 1)
            End If

            If ListViewFirst.Columns.Count = 0 Then
                FormManager.Languages.AgregarColumna(Nombre, ListViewFirst, StringResolver.Decode(-2072617845), 1, 80, HorizontalAlignment.Left, String.Empty)

                FormManager.Languages.AgregarColumna(Nombre, ListViewFirst, StringResolver.Decode(-2072616263), 2, 350, HorizontalAlignment.Left, String.Empty)
            End If

            If ListViewSecond.Columns.Count = 0 Then
                FormManager.Languages.AgregarColumna(Nombre, ListViewSecond, StringResolver.Decode(-2072617845), 1, 80, HorizontalAlignment.Left, String.Empty)

                FormManager.Languages.AgregarColumna(Nombre, ListViewSecond, StringResolver.Decode(-2072616263), 2, 350, HorizontalAlignment.Left, String.Empty)
            End If

            If ToolStripFirst.Items.Count = 0 Then
                FormManager.AddSeparator(ToolStripFirst, StringResolver.Decode(-2072617850))

                ' Each list has its own three button names for new, edit and delete, and
                ' BotonClick tells them apart. The numbers 8, 2 and 3 are passed as given.
                FormManager.AddToolStripButton(String.Empty, ToolStripFirst, StringResolver.Decode(-2072630464), 8, StringResolver.Decode(-2072617754), String.Empty, 0, AddressOf BarraBotonClick, 1)

                FormManager.AddToolStripButton(String.Empty, ToolStripFirst, StringResolver.Decode(-2072630348), 2, StringResolver.Decode(-2072617155), String.Empty, 0, AddressOf BarraBotonClick, 1)

                FormManager.AddToolStripButton(String.Empty, ToolStripFirst, StringResolver.Decode(-2072630372), 3, StringResolver.Decode(-2072617195), String.Empty, 0, AddressOf BarraBotonClick, 1)
            End If

            If ToolStripSecond.Items.Count = 0 Then
                FormManager.AddSeparator(ToolStripSecond, StringResolver.Decode(-2072617850))

                FormManager.AddToolStripButton(String.Empty, ToolStripSecond, StringResolver.Decode(-2072630395), 8, StringResolver.Decode(-2072617754), String.Empty, 0, AddressOf BarraBotonClick, 1)

                FormManager.AddToolStripButton(String.Empty, ToolStripSecond, StringResolver.Decode(-2072630293), 2, StringResolver.Decode(-2072617155), String.Empty, 0, AddressOf BarraBotonClick, 1)

                FormManager.AddToolStripButton(String.Empty, ToolStripSecond, StringResolver.Decode(-2072630315), 3, StringResolver.Decode(-2072617195), String.Empty, 0, AddressOf BarraBotonClick, 1)
            End If

            ' One character only, so the digit count used when renumbering in GuardarContenido is
            ' a single character, at most 9 if it is a digit.
            TextDigits.MaxLength = 1

            MostrarGuardar(False)
        Else
            If GetRecordList.IsEnabledById(e) Then
                Exit Sub
            End If

            GetRecordList.SetEnabledById(e, True)
        End If
    End Sub
    ''' <summary>
    ''' Loads a tab from the database unless it is already Locked. After a load it clears Flagged
    ''' and sets Locked, so later clicks on the tab keep the user's edits instead of reloading them.
    ''' </summary>
    Private Sub MostrarContenido(ByVal e As Long)
        If GetRecordList.IsLockedById(e) Then
            Exit Sub
        End If

        ' A new record loads nothing: the tab is enabled, marked clean and locked, and the save
        ' button is shown at once.
        If Nuevo Then
            Menu(1)

            GetRecordList.SetFlaggedById(1, False)
            GetRecordList.SetLockedById(1, True)

            MostrarGuardar(True)
        Else
            Select Case e
                Case 1
                    Dim dtr As DataRow
                    Dim contador As Boolean = False
                    Dim mOrganizacion As String = String.Empty
                    Dim mUsuario As String = String.Empty
                    Dim mGrupoTrabajo As Long = 0
                    Dim ClaveT As dcTipoFolio
                    Dim IndiceT As Long = 0

                    ' The query is the decoded prefix with the current Indice appended, and only
                    ' the first row is read. CargarCamposVentana fills the bound controls before
                    ' the code below sets the fields that need lookups.
                    Using dtCampos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072630724) & Indice, True)
                        FormManager.Connection.CargarCamposVentana(Me, Campos, dtCampos, StringResolver.Decode(-2072630765), False)

                        dtr = dtCampos.Rows(0)

                        ' The type must be read here, before Objetos and Formas at the end of this
                        ' case, because their queries embed it.
                        mTipoObjeto = CType(dtr(StringResolver.Decode(-2072616119)), dcTipoObjeto)

                        TextCode.Text = FormManager.Connection.CodigoEntidad(mTipoObjeto, Empresa, contador, mOrganizacion, mUsuario, mGrupoTrabajo, ClaveT, IndiceT)
                        LabelTitle.Text = FormManager.Variables.MostrarTipoObjeto(mTipoObjeto)

                        ' Each lookup field keeps the numeric key in Tag and a display text in
                        ' Text. GuardarContenido later writes the Tag values back to the row.
                        TextSecondary.Tag = CLng(dtr(StringResolver.Decode(-2072630772)))
                        TextSecondary.Text = FormManager.Variables.MostrarFormatoImpresion(FormManager.Connection, CLng(dtr(StringResolver.Decode(-2072630772))))

                        TextFooter.Tag = CLng(dtr(StringResolver.Decode(-2072630778)))
                        TextFooter.Text = FormManager.Variables.MostrarFormatoImpresion(FormManager.Connection, CLng(dtr(StringResolver.Decode(-2072630778))))

                        TextHeader.Tag = CLng(dtr(StringResolver.Decode(-2072630672)))
                        TextHeader.Text = FormManager.Variables.MostrarNombreActividad(FormManager.Connection, CLng(dtr(StringResolver.Decode(-2072630672))))

                        dtr = Nothing
                    End Using

                    ' For the listed types, the named item is removed from the record list and the
                    ' list is highlighted. For other types the item stays.
                    If GetRecordList.Items.Contains(StringResolver.Decode(-2072624658)) Then
                        Select Case mTipoObjeto
                            Case dcTipoObjeto.Cuenta, dcTipoObjeto.Actividad, dcTipoObjeto.SubCuenta, dcTipoObjeto.SubSubCuenta, dcTipoObjeto.SubSubSubCuenta, dcTipoObjeto.Proyecto, dcTipoObjeto.SubProyecto, dcTipoObjeto.Prospecto, dcTipoObjeto.Asociado, dcTipoObjeto.AsociadoFiscal, dcTipoObjeto.Proveedor, dcTipoObjeto.Empleado, dcTipoObjeto.OrdenCompraAdquisicion, dcTipoObjeto.OrdenTrabajo, dcTipoObjeto.OrdenTrabajoDestajo, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.Requisicion, dcTipoObjeto.CotizacionAdquisicion, dcTipoObjeto.CotizacionVenta, dcTipoObjeto.Presupuesto, dcTipoObjeto.RemisionEntrada, dcTipoObjeto.RemisionSalida, dcTipoObjeto.FacturaAsociado, dcTipoObjeto.Bitacora, dcTipoObjeto.AsientoPoliza, dcTipoObjeto.Remuneracion, dcTipoObjeto.AvancePrestacion, dcTipoObjeto.RequiereDiseño, dcTipoObjeto.AplicaAvanceObra
                                GetRecordList.RemoveItem(StringResolver.Decode(-2072624658))
                                GetRecordList.SetHighlighted(True)
                        End Select
                    End If

                    PanelFooter.Hide()

                    ' Only four types use PanelFields. For the rest it is hidden and
                    ' PanelSecondary takes its place, which leaves no empty gap.
                    Select Case mTipoObjeto
                        Case dcTipoObjeto.Actividad, dcTipoObjeto.Cuenta, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.AsientoPoliza
                            PanelFields.Show()
                        Case Else
                            PanelFields.Hide()
                            PanelSecondary.Location = PanelFields.Location
                    End Select

                    Select Case mTipoObjeto
                        Case dcTipoObjeto.SubCuenta, dcTipoObjeto.SubSubCuenta, dcTipoObjeto.SubSubSubCuenta, dcTipoObjeto.Prospecto, dcTipoObjeto.CotizacionAdquisicion, dcTipoObjeto.OrdenCompraVenta, dcTipoObjeto.Bitacora
                            PanelSecondary.Show()
                        Case dcTipoObjeto.OrdenCompraAdquisicion, dcTipoObjeto.RemisionEntrada, dcTipoObjeto.RemisionSalida, dcTipoObjeto.FacturaAsociado
                            PanelSecondary.Show()
                        Case dcTipoObjeto.PresupuestoVentas, dcTipoObjeto.FacturaVenta
                            PanelSecondary.Show()
                        Case Else
                            PanelSecondary.Hide()
                    End Select

                    Objetos()

                    Formas()
            End Select

            GetRecordList.SetFlaggedById(e, False)
            GetRecordList.SetLockedById(e, True)
        End If
    End Sub
    ''' <summary>
    ''' Fills ListViewFirst with the entries of the current company and object type, using the text
    ''' column, a second column and the row key in Tag. k holds the position that ObtenerUltimo
    ''' reads before the reload, and SeleccionarUltimo uses it after the reload to reselect.
    ''' </summary>
    Private Sub Objetos()
        Dim dt As DataTable
        Dim k As Integer
        Dim it As ListViewItem


        ' Formas uses the same prefix, company and type but a different suffix, which is how the
        ' two lists split.
        dt = FormManager.Connection.Consultar(StringResolver.Decode(-2072630678) & Empresa & StringResolver.Decode(-2072630621) & mTipoObjeto & StringResolver.Decode(-2072630635), True)

        Try
            FormManager.Functions.ObtenerUltimo(ListViewFirst, k, True)

            For Each dtr As DataRow In dt.Rows
                it = New ListViewItem

                With it
                    .Text = dtr(StringResolver.Decode(-2072616119))
                    .SubItems.Add(CStr(dtr(StringResolver.Decode(-2072623971))))
                    .Tag = CLng(dtr(StringResolver.Decode(-2072614484)))
                End With

                ListViewFirst.Items.Add(it)
                it = Nothing
            Next

            FormManager.Functions.SeleccionarUltimo(ListViewFirst, k, False, False)
        Finally
            ' The table is released in Finally, so it is freed even if filling the list throws.
            If dt IsNot Nothing Then
                dt.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as Objetos but for ListViewSecond, with a different query suffix. Both lists share the
    ''' column layout and the Tag key.
    ''' </summary>
    Private Sub Formas()
        Dim dt As DataTable
        Dim k As Integer
        Dim it As ListViewItem

        dt = FormManager.Connection.Consultar(StringResolver.Decode(-2072630678) & Empresa & StringResolver.Decode(-2072630621) & mTipoObjeto & StringResolver.Decode(-2072619000), True)

        Try
            FormManager.Functions.ObtenerUltimo(ListViewSecond, k, True)

            For Each dtr As DataRow In dt.Rows
                it = New ListViewItem

                With it
                    .Text = dtr(StringResolver.Decode(-2072616119))
                    .SubItems.Add(CStr(dtr(StringResolver.Decode(-2072623971))))
                    .Tag = CLng(dtr(StringResolver.Decode(-2072614484)))
                End With

                ListViewSecond.Items.Add(it)
                it = Nothing
            Next

            FormManager.Functions.SeleccionarUltimo(ListViewSecond, k, False, False)
        Finally
            If dt IsNot Nothing Then
                dt.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns False whenever a step stops the save: a new record with no pending changes, a failed
    ''' validation or a failed content save. Only a full pass reaches MyBase.Guardar.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If Nuevo And Not GetRecordList.IsFlaggedById(1) Then
            Exit Function
        End If

        If Not ValidarCampos(1) Then
            Exit Function
        End If

        If Not GuardarContenido(1) Then
            Exit Function
        End If

        ' After a new record is saved, the window is cleared, Indice is reset to 0 and tab 1 is
        ' unlocked and reloaded, leaving the form ready for another entry. An existing record is
        ' marked clean and the form closes.
        If Nuevo Then
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)

            GetRecordList.SelectByNumber(1)
            GetRecordList.SetLockedById(1, False)
            MostrarContenido(1)
        Else
            MostrarGuardar(False)

            GetRecordList.SetFlaggedById(1, False)

            Close()
        End If

        Return MyBase.Guardar()
    End Function
    ''' <summary>
    ''' Returns True with no checks when tab e has no pending changes. For tab 1 it fails on a new
    ''' record, on any field rejected by ValidarCamposVentana, and when neither radio option is
    ''' checked.
    ''' </summary>
    Private Function ValidarCampos(ByVal e As Long) As Boolean
        'Cuando cancela la validación
        If Not GetRecordList.IsFlaggedById(e) Then
            Return True
        End If

        Select Case e
            Case 1
                Dim vc As ValidacionCampo

                'Cuando es una Nuevo ingreso
                If Nuevo Then
                    ' New records are refused here, before any field check, with a message.
                    Dim mTitulo As String = StringResolver.Decode(-2072613175)
                    Dim mMensaje As String = String.Empty

                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Name, mTitulo, 1, mMensaje), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    Return False
                End If

                'Cuando no implica un nuevo ingreso
                vc = FormManager.Connection.ValidarCamposVentana(Me, Campos, StringResolver.Decode(-2072630765), False)

                If Not vc.Valido Then
                    ' On a field error, the tab holding the bad field is selected, the message is
                    ' shown and focus moves to the offending control.
                    GetRecordList.SelectByNumber(vc.IndiceContenido)

                    MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), vc.MensajeError), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    FormManager.Functions.DarFoco(vc.Objeto, True)

                    Return False
                End If

                ' Exit Function leaves the default False, so the save stops when no option is
                ' chosen.
                If Not RadioSecondOption.Checked And Not RadioFirstOption.Checked Then
                    Exit Function
                End If
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Writes the form back to the record's row and then, if RadioFirstOption is checked, renumbers
    ''' existing records of the same company for four object types. It returns True without saving
    ''' when tab e is not flagged.
    ''' </summary>
    Private Function GuardarContenido(ByVal e As Long) As Boolean
        If Not GetRecordList.IsFlaggedById(e) Then
            Return True
        End If

        Dim dtr As DataRow
        Dim dtrActividad As DataRow

        Select Case e
            Case 1
                ' The table is fetched by the same Indice query as in MostrarContenido.
                ' GuardarCamposVentana copies the bound controls into it, and the three lookup
                ' keys come from the Tag values set in MostrarContenido or Seleccionados.
                Using dt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072630724) & Indice, StringResolver.Decode(-2072623920), True, True)
                    dtr = dt.Rows(0)

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, dt, StringResolver.Decode(-2072630765), False)

                    dtr(StringResolver.Decode(-2072630772)) = CLng(TextSecondary.Tag)
                    dtr(StringResolver.Decode(-2072630778)) = CLng(TextFooter.Tag)
                    dtr(StringResolver.Decode(-2072630672)) = CLng(TextHeader.Tag)

                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)

                    ' The key is read back after saving, so that a just-inserted row gives Indice
                    ' its real value.
                    Indice = CLng(dtr(StringResolver.Decode(-2072614484)))

                    dtr = Nothing
                End Using

                'Estructura visual (del objeto)
                ActualizarListaDatos(Indice, LabelTitle.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                If RadioFirstOption.Checked Then
                    Select Case mTipoObjeto
                        Case dcTipoObjeto.Actividad
                            Using dtActividad As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072630558) & Empresa & StringResolver.Decode(-2072632037), StringResolver.Decode(-2072623920), True, True)
                                FormManager.Functions.IniciarProgreso(1, True, dtActividad.Rows.Count, Me)

                                For Each dtrActividad In dtActividad.Rows
                                    FormManager.Functions.Avanzar()

                                    ' A row is rewritten only when its positive numeric column
                                    ' equals the numeric value of its text column. For example, 7
                                    ' with text "7" or "0007" gives Val = 7, so it matches and the
                                    ' text becomes 7 padded by the pattern. Text "A-7" gives Val =
                                    ' 0, so it is skipped.
                                    If CLng(dtrActividad(StringResolver.Decode(-2072632052))) > 0 AndAlso CLng(dtrActividad(StringResolver.Decode(-2072632052))) = CLng(Val(CStr(dtrActividad(StringResolver.Decode(-2072623971))))) Then
                                        ' The format pattern repeats one decoded character
                                        ' TextDigits times, so the digit count entered on the form
                                        ' sets the width of every renumbered value.
                                        dtrActividad(StringResolver.Decode(-2072623971)) = Format(CLng(dtrActividad(StringResolver.Decode(-2072632052))), StrDup(CInt(TextDigits.Text), StringResolver.Decode(-2072632058)))

                                        ' Each changed row also goes through a separate statement
                                        ' built from the new text and the row key, and then
                                        ' through Guardar with False. One final Guardar with True
                                        ' follows the loop.
                                        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072631938) & CStr(dtrActividad(StringResolver.Decode(-2072623971))) & StringResolver.Decode(-2072631972) & CLng(dtrActividad(StringResolver.Decode(-2072614484))) & StringResolver.Decode(-2072618526), False)
                                        FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), False)
                                    End If
                                Next

                                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                                FormManager.Functions.TerminarProgreso()
                            End Using
                        Case dcTipoObjeto.FacturaProveedor
                            Using dtFolio As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072630558) & Empresa & StringResolver.Decode(-2072631997), StringResolver.Decode(-2072623920), True, True)
                                FormManager.Functions.IniciarProgreso(1, True, dtFolio.Rows.Count, Me)

                                For Each dtrFolio As DataRow In dtFolio.Rows
                                    FormManager.Functions.Avanzar()

                                    If CLng(dtrFolio(StringResolver.Decode(-2072632052))) > 0 AndAlso CLng(dtrFolio(StringResolver.Decode(-2072632052))) = CLng(Val(CStr(dtrFolio(StringResolver.Decode(-2072623971))))) Then
                                        dtrFolio(StringResolver.Decode(-2072623971)) = Format(CLng(dtrFolio(StringResolver.Decode(-2072632052))), StrDup(CInt(TextDigits.Text), StringResolver.Decode(-2072632058)))

                                        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072631938) & CStr(dtrFolio(StringResolver.Decode(-2072623971))) & StringResolver.Decode(-2072631972) & CLng(dtrFolio(StringResolver.Decode(-2072614484))) & StringResolver.Decode(-2072618526), False)
                                        FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), False)
                                    End If
                                Next

                                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                                FormManager.Functions.TerminarProgreso()
                            End Using
                        Case dcTipoObjeto.Cuenta
                            ' Accounts use their own query and the text column read in
                            ' MostrarContenido, and only the fetched table is updated, with no
                            ' separate statement.
                            Using dtFolio As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072631884) & Empresa, StringResolver.Decode(-2072623920), True, True)
                                FormManager.Functions.IniciarProgreso(1, True, dtFolio.Rows.Count, Me)

                                For Each dtrFolio As DataRow In dtFolio.Rows
                                    FormManager.Functions.Avanzar()

                                    If CLng(dtrFolio(StringResolver.Decode(-2072632052))) > 0 AndAlso CLng(dtrFolio(StringResolver.Decode(-2072632052))) = CLng(Val(CStr(dtrFolio(StringResolver.Decode(-2072616119))))) Then
                                        dtrFolio(StringResolver.Decode(-2072616119)) = Format(CLng(dtrFolio(StringResolver.Decode(-2072632052))), StrDup(CInt(TextDigits.Text), StringResolver.Decode(-2072632058)))

                                        FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), False)
                                    End If
                                Next

                                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                                FormManager.Functions.TerminarProgreso()
                            End Using
                        Case dcTipoObjeto.AsientoPoliza
                            ' Entries use a different text column from the other cases, but the
                            ' same match rule and format.
                            Using dtFolio As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072631827) & Empresa, StringResolver.Decode(-2072623920), True, True)
                                FormManager.Functions.IniciarProgreso(1, True, dtFolio.Rows.Count, Me)

                                For Each dtrFolio As DataRow In dtFolio.Rows
                                    FormManager.Functions.Avanzar()

                                    If CLng(dtrFolio(StringResolver.Decode(-2072632052))) > 0 AndAlso CLng(dtrFolio(StringResolver.Decode(-2072632052))) = CLng(Val(CStr(dtrFolio(StringResolver.Decode(-2072632286))))) Then
                                        dtrFolio(StringResolver.Decode(-2072632286)) = Format(CLng(dtrFolio(StringResolver.Decode(-2072632052))), StrDup(CInt(TextDigits.Text), StringResolver.Decode(-2072632058)))

                                        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072631938) & CStr(dtrFolio(StringResolver.Decode(-2072632286))) & StringResolver.Decode(-2072631972) & CLng(dtrFolio(StringResolver.Decode(-2072614484))) & StringResolver.Decode(-2072618526), False)
                                        FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), False)
                                    End If
                                Next

                                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                                FormManager.Functions.TerminarProgreso()
                            End Using
                    End Select
                End If
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Editing only shows the save button. Changes are tracked through the Flagged mark.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        MostrarGuardar(True)
    End Sub
    ''' <summary>
    ''' Pending edits are thrown away by unlocking tab 1 and reloading it from the database. Without
    ''' the unlock, MostrarContenido would return early and keep the edited values.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If GetRecordList.IsFlaggedById(1) Then
            'Método de cancelación por contenido
            GetRecordList.SetLockedById(1, False)
            MostrarContenido(1)
        End If

        MostrarGuardar(False)
    End Sub
#Region "Eventos del Combo"
    ''' <summary>
    ''' Changing either radio option marks tab 1 as modified, except during loading or before the
    ''' form has finished loading.
    ''' </summary>
    Private Sub ComboHabilitado(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioFirstOption.CheckedChanged, RadioSecondOption.CheckedChanged
        If Not Cargado Or Cargando Then
            Exit Sub
        End If

        GetRecordList.SetFlaggedById(1, True)
    End Sub
#End Region
    Protected Overrides Sub Texto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)

        Dim tb As TextBox = CType(sender, TextBox)

        ' Skipped during loading, for read-only boxes, for boxes with no Tag, and while
        ' ModificandoCampo is set. That flag keeps text changes made by FormatoTexto from
        ' re-entering this handler.
        If ModificandoCampo = True Or tb.ReadOnly = True Or Cargando = True Or Not Cargado = True Or tb.Tag Is Nothing Then
            Exit Sub
        End If

        ' Any user edit of a tagged box marks the selected tab as modified.
        GetRecordList.SetFlagged(GetRecordList.GetSelectedName(), True)

        ModificandoCampo = True

        ' The two decoded names pick integer or decimal formatting for those boxes only. Other
        ' boxes are marked as modified but not formatted.
        Select Case tb.Name
            Case StringResolver.Decode(-2072632292)
                FormManager.Functions.FormatoTexto(tb, tvTipoCampo.tvtEntero, 0, False)
            Case StringResolver.Decode(-2072632308)
                FormManager.Functions.FormatoTexto(tb, tvTipoCampo.tvtDecimal, 0, False)
        End Select

        ModificandoCampo = False
    End Sub
    ''' <summary>
    ''' With SeleccionarNuevo True, k stays 0 and the dialog opens for a new entry. Otherwise the
    ''' selected item's key is used, and nothing happens when no item is selected, because ItemID
    ''' gives 0. ListViewFirst is reloaded after the dialog closes.
    ''' </summary>
    Private Sub ConceptoFolio(ByVal SeleccionarNuevo As Boolean)
        Dim k As Long

        If Not SeleccionarNuevo Then
            k = FormManager.Functions.ItemID(ListViewFirst)

            If k = 0 Then
                Exit Sub
            End If
        End If

        Using f As New frmFolioConcepto
            f.Cargar(k, Empresa, mTipoObjeto, 0, TipoObjetoPropietario)
            f.ShowDialog(Me)

            Objetos()
        End Using
    End Sub
    ''' <summary>
    ''' Counterpart of ConceptoFolio for ListViewSecond, which opens the other dialog and reloads
    ''' through Formas.
    ''' </summary>
    Private Sub generacionformas(ByVal seleccionarnuevo As Boolean)
        Dim k As Long

        If Not seleccionarnuevo Then
            k = FormManager.Functions.ItemID(ListViewSecond)

            If k = 0 Then
                Exit Sub
            End If
        End If

        Using f As New frmFolioMetodoPago
            f.Cargar(k, Empresa, mTipoObjeto, 0, TipoObjetoPropietario)
            f.ShowDialog(Me)

            Formas()
        End Using
    End Sub
    ''' <summary>
    ''' Deletes the selected ListViewFirst entry by its key after a Yes/No prompt with No as the
    ''' default button, then reloads the list. It does nothing when no item is selected.
    ''' </summary>
    Private Sub elimiminarconcepto()
        Dim k As Long
        Dim mTitulo As String
        Dim mMensaje As String

        k = FormManager.Functions.ItemID(ListViewFirst)

        If k = 0 Then
            Exit Sub
        End If

        mTitulo = StringResolver.Decode(-2072613175)
        mMensaje = String.Empty

        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, mTitulo, 4, mMensaje), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))

        ' Only an explicit No cancels. The result is also kept in FormManager.LastMessageResult.
        If MsgBoxResult.No = FormManager.LastMessageResult Then
            Exit Sub
        End If

        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072632193) & k & StringResolver.Decode(-2072618526), False)

        Objetos()
    End Sub
    ''' <summary>
    ''' Same as the delete for ListViewFirst but for ListViewSecond, with message number 5, and it
    ''' reloads through Formas.
    ''' </summary>
    Private Sub eliminarformapago()
        Dim k As Long
        Dim mTitulo As String
        Dim mMensaje As String

        k = FormManager.Functions.ItemID(ListViewSecond)

        If k = 0 Then
            Exit Sub
        End If

        mTitulo = StringResolver.Decode(-2072613175)
        mMensaje = String.Empty

        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, mTitulo, 5, mMensaje), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))

        If MsgBoxResult.No = FormManager.LastMessageResult Then
            Exit Sub
        End If

        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072632193) & k & StringResolver.Decode(-2072618526), False)

        Formas()
    End Sub
    Private Sub ListViewFirst_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewFirst.DoubleClick
        ConceptoFolio(False)
    End Sub
    Private Sub ListViewSecond_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSecond.DoubleClick
        generacionformas(False)
    End Sub
    ''' <summary>
    ''' Enter opens the selected entry like a double-click. SuppressKeyPress stops the key from also
    ''' reaching the list.
    ''' </summary>
    Private Sub ListViewFirst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewFirst.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                ConceptoFolio(False)

                e.SuppressKeyPress = True
        End Select
    End Sub
    Private Sub ListViewSecond_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewSecond.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                generacionformas(False)

                e.SuppressKeyPress = True
        End Select
    End Sub
    ''' <summary>
    ''' Returns early when the form has already been disposed. Otherwise it maps each of the six
    ''' toolbar names to its list action and then always passes the click to the base class.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then
            Exit Sub
        End If

        Select Case mNombre
            Case StringResolver.Decode(-2072630464)
                ConceptoFolio(True)
            Case StringResolver.Decode(-2072630348)
                ConceptoFolio(False)
            Case StringResolver.Decode(-2072630372)
                elimiminarconcepto()
            Case StringResolver.Decode(-2072630395)
                generacionformas(True)
            Case StringResolver.Decode(-2072630293)
                generacionformas(False)
            Case StringResolver.Decode(-2072630315)
                eliminarformapago()
        End Select
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub
    ''' <summary>
    ''' Callback for the general selection window. Only the first selected value is used: its key
    ''' goes to Tag and its first column to Text of the field chosen by Tipo, which matches the
    ''' number passed from Display. Tab 1 is then marked modified. An empty selection changes
    ''' nothing.
    ''' </summary>
    Private Sub Seleccionados(ByVal Indice As Long, ByVal Tipo As Integer, ByVal Seleccionados As Collection, ByRef Opcional As Boolean)
        If Seleccionados.Count = 0 Then
            Exit Sub
        End If

        Dim v As celValores = CType(Seleccionados(1), celValores)

        Select Case Tipo
            Case 1
                TextSecondary.Tag = v.Indice
                TextSecondary.Text = v.ColN(1)
            Case 2
                TextFooter.Tag = v.Indice
                TextFooter.Text = v.ColN(1)
            Case 3
                ' Display adds an extra entry with key -1 for case 3. Choosing it stores 0, so the
                ' saved key is never -1.
                If v.Indice = -1 Then
                    v.Indice = 0
                End If
                TextHeader.Tag = v.Indice
                TextHeader.Text = v.ColN(1)
        End Select

        GetRecordList.SetFlaggedById(1, True)
    End Sub
    Private Sub Botones(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSearch.Click, ButtonAction.Click, ButtonFooter.Click
        Dim n As String
        Dim i As Integer

        n = CType(sender, Button).Name

        'Determina el Tipo de Ventana General
        i = CInt(n.Substring(n.Length - 2))

        Display(i)
    End Sub
    ''' <summary>
    ''' Opens the general selection window with Seleccionados as the callback and i as its type, so
    ''' the choice lands in the matching field. Cases 1 and 2 differ only in i. Case 3 selects
    ''' levels and first adds the extra -1 entry.
    ''' </summary>
    Private Sub Display(ByVal i As Integer)
        Dim g As String
        Dim s As Collection

        s = New Collection

        Select Case i
            Case 1
                g = StringResolver.Decode(-2072632246) & 22

                g = g & StringResolver.Decode(-2072632133)

                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                    tsgTipoSeleccion.Unidades, Empresa, Indice, 0, AddressOf Seleccionados, True, i, g, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case 2
                g = StringResolver.Decode(-2072632246) & 22

                g = g & StringResolver.Decode(-2072632133)

                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                    tsgTipoSeleccion.Unidades, Empresa, Indice, 0, AddressOf Seleccionados, True, i, g, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case 3 'Niveles
                s.Add(New celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072632146), String.Empty))

                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, _
                                                    tsgTipoSeleccion.Niveles, Empresa, Indice, 0, AddressOf Seleccionados, True, i, StringResolver.Decode(-2072632246) & CByte(22), s, 0, False, String.Empty, String.Empty, Me, Nothing, False)
        End Select

        ' Entries added to s are disposed from last to first, because Collection indexes start at
        ' 1 and removing the last entry leaves the others in place.
        Do While s.Count > 0
            CType(s(s.Count), celValores).Dispose()
            s.Remove(s.Count)
        Loop
    End Sub
End Class
