' Edit form for one entry of the et_fac_Clasificacion table, shown at level 1 or 2 (Registro) for
' the object type passed to Cargar. Cargar stores the level and type, then builds the fixed parts
' of the window. Clicking the data tab lays out its controls once (CargarFicha) and loads the row
' once (CargarContenido). The record list's flags track unsaved edits and its locks track loaded
' content. Guardar validates, writes the row and, at level 1 with EnabledCheckBox ticked or at
' level 2 with FooterPanel shown, rewrites the Estructura and IndiceInterno columns of related
' rows.
Imports DrataLor.Estructuras

Public Class frmClasificacion

    ''' <summary>
    ''' Object type this form edits. Every later branch between article classifications, payment
    ''' forms, sellers and brands reads it.
    ''' </summary>
    Private TipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' Level taken from mNivel in Cargar; only 1 and 2 are tested. CByte throws OverflowException
    ''' for a level outside 0–255.
    ''' </summary>
    Private Registro As Byte

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoObjeto As Long, ByVal mNivel As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mTipoObjeto, mNivel, mTipoObjetoPropietario)

        ' Registro and TipoObjeto must be set before CargarFicha(0), which reads both to decide
        ' whether the fiscal catalog is shown.
        Registro = CByte(mNivel)
        TipoObjeto = mTipoObjeto

        CargarFicha(0)
        TerminarCarga()

        Me.CodeTextBox.CharacterCasing = CharacterCasing.Upper
        TituloVentana(Me.NameTextBox)

    End Sub

    ' Cargar ficha que se ha pinchado
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando brackets the tab load. CargarContenido clears the tab's flag at its end, so
        ' list changes fired while loading do not leave the entry marked as edited.
        Cargando = True
        CargarFicha(IndiceContenido)
        CargarContenido(IndiceContenido)
        ' Level 1 entries start on the name; other levels start on the code.
        Select Case IndiceContenido
            Case 1
                If Me.Registro = 1 Then
                    FormManager.Functions.DarFoco(Me.NameTextBox, False)
                Else
                    FormManager.Functions.DarFoco(Me.CodeTextBox, False)
                End If
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

#Region "Crear ficha"
    ''' <summary>
    ''' Builds controls. Index 0 is the fixed toolbar and catalog setup. Any other index is tab
    ''' layout, which runs only the first time because the tab is then marked enabled.
    ''' </summary>
    Private Sub CargarFicha(ByVal IndiceContenido As Long)

        'Crear las fichas
        Select Case IndiceContenido
            Case 0
                BotonGeneral(Me.ToolStrip)
                ' The data-tab menu entry is added only when the record list is still empty, so a
                ' repeated call does not add a second tab.
                If GetRecordList().GetItemCount() = 0 Then
                    'Cargar las fichas de datos
                    AgregarMenuConfig("1082", 1, 1)
                End If

                ' The fiscal catalog is only used for level-2 article classifications. Everywhere
                ' else it and its label are hidden.
                If Registro = 2 And TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
                    Me.FiscalCatalog.Iniciar(FormManager.Connection, "1140")
                Else
                    Me.FiscalCatalog.Hide()
                    Me.FiscalCodeLabel.Hide()
                End If

                MostrarGuardar(False)
            Case Else
                ' An enabled tab has already been laid out. Leaving here also stops
                ' PoblarOpcionesLista from adding the same list items twice.
                If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
                GetRecordList().SetEnabledById(IndiceContenido, True)
                Select Case IndiceContenido
                    Case 1
                        ' Level 1 has no type or subtype list, so none of AUXILIAR2, AUXILIAR or
                        ' GRUPO is required. DetailsPanel moves up into the space of the hidden
                        ' IdentityPanel. EnabledCheckBox appears only when
                        ' SessionManager.GracePeriod is above 4.
                        If Me.Registro = 1 Then
                            Me.EnabledCheckBox.Visible = (SessionManager.GracePeriod > 4)
                            Me.SubtypePanel.Hide()
                            Me.IdentityPanel.Hide()
                            CType(Campos.Item("AUXILIAR2"), celCampo).Mensaje.Requerido = 0
                            CType(Campos.Item("AUXILIAR"), celCampo).Mensaje.Requerido = 0
                            CType(Campos.Item("GRUPO"), celCampo).Mensaje.Requerido = 0
                            Me.SubtypeListBox.Tag = String.Empty
                            Me.TypeListBox.Tag = String.Empty
                            Me.DetailsPanel.Location = Me.IdentityPanel.Location
                        ElseIf TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
                            Me.SubtypePanel.Hide()
                            CType(Campos.Item("AUXILIAR2"), celCampo).Mensaje.Requerido = 1
                            CType(Campos.Item("AUXILIAR"), celCampo).Mensaje.Requerido = 0
                            CType(Campos.Item("GRUPO"), celCampo).Mensaje.Requerido = 1
                            Me.SubtypeListBox.Tag = String.Empty
                            Me.TypeListBox.Tag = "GRUPO"
                            Me.TypePanel.Show()
                            PoblarOpcionesLista()
                        Else
                            ' All other object types use SubtypeListBox, tagged "AUXILIAR", and
                            ' require AUXILIAR and AUXILIAR2.
                            CType(Campos.Item("AUXILIAR2"), celCampo).Mensaje.Requerido = 1
                            CType(Campos.Item("AUXILIAR"), celCampo).Mensaje.Requerido = 1
                            CType(Campos.Item("GRUPO"), celCampo).Mensaje.Requerido = 0
                            Me.SubtypeListBox.Tag = "AUXILIAR"
                            Me.TypeListBox.Tag = String.Empty
                            Me.SubtypePanel.Show()
                            PoblarOpcionesLista()
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Fills whichever list the layout above made visible.
    ''' </summary>
    Private Sub PoblarOpcionesLista()

        ' For article classifications the list holds three fixed options, indices 1 to 3. Their
        ' texts come from system message group "1036".
        If Me.TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
            Me.TypeListBox.Items.Add(New celValores(1, FormManager.Variables.MostrarSistema("1036", 1), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Me.TypeListBox.Items.Add(New celValores(2, FormManager.Variables.MostrarSistema("1036", 2), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Me.TypeListBox.Items.Add(New celValores(3, FormManager.Variables.MostrarSistema("1036", 3), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
        Else
            Dim R As DataRow
            ' For other types the options are every classification row of the same company and
            ' object type, ordered by Indice. Each item stores Indice, the short text and the
            ' company.
            Using dt As DataTable = FormManager.Connection.Consultar("SELECT Empresa, Indice, Corto FROM et_fac_Clasificacion " & _
                "WHERE Empresa = " & Empresa & _
                " AND TipoObjeto = " & CInt(TipoObjeto) & _
                " ORDER BY Indice", True)
                For Each R In dt.Rows
                    Me.SubtypeListBox.Items.Add(New celValores(CLng(R.Item("Indice")), CStr(R.Item("Corto")), CStr(R.Item("Empresa")), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next R
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Forwards the catalog's GeneralHabilitado event to the base form, so the catalog can enable
    ''' or disable the form's general controls.
    ''' </summary>
    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean) Handles FiscalCatalog.GeneralHabilitado
        MyBase.GeneralHabilitado(Valor)
    End Sub

    ''' <summary>
    ''' Loads tab data once. A locked tab is already loaded, and Cancelar unlocks it to force a
    ''' reload.
    ''' </summary>
    Private Sub CargarContenido(ByVal IndiceContenido As Long)

        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' Caso de Nuevo carga valores predeterminados
        If Nuevo Then
            ' A new entry has no row to read. The tab layout is forced, the fiscal code is
            ' emptied, and the tab is marked loaded and unchanged, with saving offered at once.
            CargarFicha(1)
            Me.FiscalCatalog.CodigoFiscal = String.Empty
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    ' Leer la tabla para rellenar las propiedades
                    Using dt As DataTable = FormManager.Connection.Consultar("SELECT * FROM et_fac_Clasificacion " & _
                        "WHERE Indice = " & Indice, True)
                        FormManager.Connection.CargarCamposVentana(Me, Campos, dt, String.Empty, False)
                        With dt.Rows(0)
                            ' Only level-2 sellers and brands keep a colour. The stored ARGB
                            ' integer becomes the button's background.
                            If Registro = 2 And (TipoObjeto = dcTipoObjeto.dTVendedor Or TipoObjeto = dcTipoObjeto.dTMarca) Then
                                Me.ColorButton.BackColor = Color.FromArgb(CInt(.Item("Color")))
                            End If
                            ' IndiceBase holds the fiscal code shown in the catalog;
                            ' GuardarContenidos writes it back to the same column.
                            Me.FiscalCatalog.CodigoFiscal = CStr(.Item("IndiceBase"))
                        End With
                    End Using
            End Select

            ' Clearing the flag after loading discards change marks raised by the load itself.
            ' Locking stops the next tab click from reloading over edits.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Returns False without saving when a new entry was never changed. It also returns False when
    ''' validation or the write fails.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Exit Function

        If Not ValidarContenidos(1) Then Exit Function
        If Not GuardarContenidos(1) Then Exit Function
        ' After saving a new entry the window is cleared and reloaded with Indice 0. Nuevo still
        ' holds, so CargarContenido refills defaults for the next new entry.
        If Nuevo Then
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)
            CargarContenido(1)
        Else
            ' An existing entry just leaves edit mode, and its tab is no longer marked changed.
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()

    End Function

    ''' <summary>
    ''' Checks the tab only when it has unsaved changes. On failure it selects the offending tab,
    ''' shows a message, focuses the control and returns False.
    ''' </summary>
    Private Function ValidarContenidos(ByVal IndiceContenido As Long) As Boolean

        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Dim VC As ValidacionCampo
                ' Generic field rules come first. VC carries the tab number, message number in
                ' group "190" and control of the first failing field.
                VC = FormManager.Connection.ValidarCamposVentana(Me, Campos, String.Empty, False)

                If Not VC.Valido Then
                    GetRecordList().SelectByNumber(VC.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("190", CInt(VC.MensajeError)), MsgBoxStyle.Information, "Validación de campos")
                    FormManager.Functions.DarFoco(VC.Objeto, True)
                    Return False
                End If

                ' Code is compared in upper case. This matches the Upper casing set in Cargar,
                ' which covers typed text but not values set in code.
                Me.CodeTextBox.Text = Me.CodeTextBox.Text.ToUpper

                If Registro = 1 Then
                    ' Level 1 codes must be unique within company and object type. The query ends
                    ' with "Indice <>" and the current Indice is passed alongside it, so the entry
                    ' being edited is not counted against itself.
                    If FormManager.Connection.Duplicado("SELECT Indice FROM et_fac_Clasificacion " & _
                            "WHERE Codigo = '" & Replace(Me.CodeTextBox.Text, "'", "''") & _
                            "' AND Empresa = " & Empresa & _
                            " AND TipoObjeto = " & CInt(TipoObjeto) & _
                            " AND Indice <> ", Indice) Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "-", 3, String.Empty), MsgBoxStyle.Information, "Validación de campos")
                        FormManager.Functions.DarFoco(Me.CodeTextBox, True)
                        Return False
                    End If
                    ' Ticking EnabledCheckBox triggers the deletes and structure rebuild in
                    ' GuardarContenidos, so the user must confirm first. Answering No cancels the
                    ' save.
                    If Me.EnabledCheckBox.Checked Then
                        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "-", 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Validación de campos")
                        If FormManager.LastMessageResult = MsgBoxResult.No Then Return False
                    End If

                ElseIf TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
                    ' For article classifications the code is checked only against rows whose
                    ' Registro column is 1, not against all levels.
                    If FormManager.Connection.Duplicado("SELECT Indice FROM et_fac_Clasificacion " & _
                           "WHERE Codigo = '" & Replace(Me.CodeTextBox.Text, "'", "''") & _
                           "' AND Empresa = " & Empresa & _
                           " AND TipoObjeto = " & CInt(TipoObjeto) & _
                           " AND Registro = 1 AND Indice <> ", Indice) Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "-", 1, String.Empty), MsgBoxStyle.Information, "Validación de campos")
                        FormManager.Functions.DarFoco(Me.CodeTextBox, True)
                        Return False
                    End If

                Else
                    ' A subtype must be chosen: GuardarContenidos casts the selected item and
                    ' reads its Indice.
                    If Me.SubtypeListBox.SelectedItem Is Nothing Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "-", 2, String.Empty), MsgBoxStyle.Information, "Validación de campos")
                        GetRecordList().SelectByNumber(1)
                        Return False
                    End If

                    If FormManager.Connection.Duplicado("SELECT Indice FROM et_fac_Clasificacion " & _
                        "WHERE Codigo = '" & Replace(Me.CodeTextBox.Text, "'", "''") & _
                        "' AND Empresa = " & Empresa & _
                        " AND TipoObjeto = " & CInt(TipoObjeto) & _
                        " AND Indice <> ", Indice) Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "-", 1, String.Empty), MsgBoxStyle.Information, "Validación de campos")
                        FormManager.Functions.DarFoco(Me.CodeTextBox, True)
                        Return False
                    End If
                End If
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Writes the tab's row when it has unsaved changes, then updates the record list and related
    ''' rows.
    ''' </summary>
    Private Function GuardarContenidos(ByVal IndiceContenido As Long) As Boolean

        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ' With EnabledCheckBox ticked, every et_fac_BasesAlmacenPadre row for this
                ' company, level and object type is deleted before the row is written.
                If Me.EnabledCheckBox.Checked Then FormManager.Connection.Ejecutar("DELETE FROM et_fac_BasesAlmacenPadre WHERE Empresa = " & Empresa & " AND Registro = " & Registro & " AND TipoObjeto = " & CInt(TipoObjeto), False)

                ' For a new entry, Indice does not match an existing row. A row is added to the
                ' returned table with defaults, company, object type and level.
                Using DT As DataTable = FormManager.Connection.Consultar("SELECT * FROM et_fac_Clasificacion WHERE Indice = " & Indice, "-", True, True)
                    With DT
                        Dim R As DataRow
                        If Nuevo Then
                            R = .NewRow
                            .Rows.Add(R)
                            FormManager.Connection.ValoresPredeterminados(DT, R)
                            R.Item("Empresa") = Empresa
                            R.Item("TipoObjeto") = TipoObjeto
                            R.Item("Registro") = Registro
                        Else
                            R = .Rows(0)
                        End If

                        ' Tabla is set to 1 for both new and existing rows.
                        R.Item("Tabla") = 1

                        FormManager.Connection.GuardarCamposVentana(Me, Campos, DT, String.Empty, False)

                        ' Payment forms and article classifications store 0 in CuentaContableC.
                        ' Level-2 sellers and brands store the button colour only while
                        ' FooterPanel is visible, otherwise 0.
                        If TipoObjeto = dcTipoObjeto.dTFormasPago Or TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
                            R.Item("CuentaContableC") = 0
                        ElseIf Registro = 2 And (TipoObjeto = dcTipoObjeto.dTVendedor Or TipoObjeto = dcTipoObjeto.dTMarca) Then
                            If Me.FooterPanel.Visible Then
                                R.Item("Color") = Me.ColorButton.BackColor.ToArgb
                            Else
                                R.Item("Color") = 0
                            End If
                        End If

                        R.Item("IndiceBase") = Me.FiscalCatalog.CodigoFiscal

                        FormManager.Connection.Guardar("-", True)

                        ' Indice is read back from the row after saving. The list update, the
                        ' et_fac_Estilos update and the structure passes below all use it.
                        Indice = CLng(R.Item("Indice"))
                        If Registro = 1 Then
                            ActualizarListaDatos(Indice, Me.NameTextBox.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                        ElseIf TipoObjeto = dcTipoObjeto.dTClasificacionArticulos Then
                            ' The list's fourth column is "1027" joined with the chosen option's
                            ' index. For example, option 2 gives "10272".
                            ActualizarListaDatos(Indice, Me.CodeTextBox.Text, Me.NameTextBox.Text, Me.FiscalCatalog.CodigoFiscal, "1027" & CType(Me.TypeListBox.SelectedItem, celValores).Indice, String.Empty, String.Empty)
                        Else
                            ActualizarListaDatos(Indice, Me.CodeTextBox.Text, Me.NameTextBox.Text, String.Empty, "1027" & CType(Me.SubtypeListBox.SelectedItem, celValores).Indice, String.Empty, String.Empty)
                            ' Rows in et_fac_Estilos whose Clasificacion equals this entry's
                            ' Indice are given the selected subtype's Indice instead.
                            FormManager.Connection.Ejecutar("UPDATE et_fac_Estilos SET Clasificacion" & _
                            " = '" & CType(Me.SubtypeListBox.SelectedItem, celValores).Indice & _
                            "' WHERE Clasificacion" & _
                            " = " & Indice, False)

                        End If

                        ' Rebuilding the internal structure is two passes and the order
                        ' matters. First, Estructura is cleared for every row of the company
                        ' with this object type. Then only the rows
                        ' referenced from this entry are marked. Running the marking first
                        ' would have it wiped by the reset.
                        If Registro = 1 And Me.EnabledCheckBox.Checked Then

                            ' The reset runs as one statement, so its progress bar has a single
                            ' step.
                            FormManager.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
                            FormManager.Functions.MostrarMensajeAvance("Покрасив текущий внутренний уровень")
                            FormManager.Connection.Ejecutar("UPDATE et_fac_Clasificacion SET Estructura = 0 WHERE Empresa = " & Empresa & " AND TipoObjeto = " & CInt(TipoObjeto), False)
                            FormManager.Functions.TerminarProgreso()

                            ' For each row whose IndiceBase is this entry, the row named by its
                            ' Registro column is marked. That row's IndiceInterno is the
                            ' referencing row's own Indice.
                            Using dtRaiz As DataTable = FormManager.Connection.Consultar("SELECT Indice, Registro FROM et_fac_Clasificacion WHERE IndiceBase = " & Indice, True)
                                FormManager.Functions.IniciarProgreso(1, True, dtRaiz.Rows.Count, Me.FindForm)
                                FormManager.Functions.MostrarMensajeAvance("Покрасив текущий внутренний уровень")
                                For Each RRaiz As DataRow In dtRaiz.Rows
                                    FormManager.Connection.Ejecutar("UPDATE et_fac_Clasificacion " & _
                                         "SET Estructura = 1, IndiceInterno = " & CLng(RRaiz.Item("Indice")) & _
                                        " WHERE Indice = " & CLng(RRaiz.Item("Registro")), False)
                                    FormManager.Functions.Avanzar()
                                Next
                                FormManager.Functions.TerminarProgreso()
                            End Using

                        ElseIf Registro = 2 And Me.FooterPanel.Visible Then
                            ' At level 2 there is no reset pass. Rows named by Registro in rows
                            ' based on this entry are marked, and their IndiceInterno is this
                            ' entry's Indice. It runs only while FooterPanel is visible, which
                            ' SubtypeListBox_SelectedIndexChanged decides.
                            Using DTPadres As DataTable = FormManager.Connection.Consultar("SELECT * FROM et_fac_Clasificacion WHERE IndiceBase = " & Indice, True)
                                FormManager.Functions.IniciarProgreso(1, True, DTPadres.Rows.Count, Me.FindForm)
                                FormManager.Functions.MostrarMensajeAvance("Покрасив текущий внутренний уровень")
                                For Each RPadre As DataRow In DTPadres.Rows
                                    FormManager.Connection.Ejecutar("UPDATE et_fac_Clasificacion " & _
                                         "SET Estructura = 1, IndiceInterno = " & Indice & _
                                        " WHERE Indice = " & CLng(RPadre.Item("Registro")), False)
                                    FormManager.Functions.Avanzar()
                                Next
                                FormManager.Functions.TerminarProgreso()
                            End Using
                        End If
                        R = Nothing
                    End With
                End Using

        End Select

        Return True

    End Function

    ''' <summary>
    ''' Starts editing. The field that opens the tab in FichaClick gets focus and its text is
    ''' selected.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido
            Case 1
                If Me.Registro = 1 Then
                    FormManager.Functions.DarFoco(Me.NameTextBox, False)
                    Me.NameTextBox.SelectAll()
                Else
                    FormManager.Functions.DarFoco(Me.CodeTextBox, False)
                    Me.CodeTextBox.SelectAll()
                End If
        End Select
        MostrarGuardar(True)

    End Sub

    ''' <summary>
    ''' Unsaved changes are thrown away by unlocking the tab and reloading it. For a new entry, the
    ''' reload restores defaults.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            CargarContenido(1)
        End If
        MostrarGuardar(False)

    End Sub

    ''' <summary>
    ''' Every change of subtype marks the tab as edited. That includes changes made while loading,
    ''' which CargarContenido then clears.
    ''' </summary>
    Private Sub SubtypeListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubtypeListBox.SelectedIndexChanged
        GetRecordList().SetFlaggedById(1, True)

        If Me.SubtypeListBox.SelectedItem Is Nothing Then
            Me.FooterPanel.Hide()
        Else
            With CType(Me.SubtypeListBox.SelectedItem, celValores)
                ' FooterPanel is shown only when the subtype's ColN(2) equals 1 and GracePeriod is
                ' above 4. "And" evaluates both sides, so ColN(2) must convert to a Byte.
                Me.FooterPanel.Visible = CByte(.ColN(2)) = 1 And (SessionManager.GracePeriod > 4)
            End With
        End If

    End Sub

    Private Sub TypeListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypeListBox.SelectedIndexChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub ColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorButton.Click
        ' The colour can only change while the form is editing. Picking the colour already shown
        ' leaves the tab unmarked.
        If Not GuardarVisible Then Exit Sub
        With Me.ColorDialog
            .ShowDialog(FindForm)
            If Me.ColorButton.BackColor = .Color Then Exit Sub
            Me.ColorButton.BackColor = .Color
            GetRecordList().SetFlaggedById(1, True)
        End With
    End Sub

    Private Sub EnabledCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnabledCheckBox.CheckedChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' A catalog change marks the tab edited, and the Tab key press moves focus past the catalog.
    ''' </summary>
    Private Sub FiscalCatalog_Modificado(ByVal sender As Object, ByVal Valor As Boolean) Handles FiscalCatalog.Modificado
        GetRecordList().SetFlaggedById(1, True)
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' The embedded catalog follows the form's edit state, so its own editing controls show and
    ''' hide with the save button.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)
        Me.FiscalCatalog.MostrarGuardar(Valor)
    End Sub

End Class
