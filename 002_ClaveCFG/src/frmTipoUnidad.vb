''' <summary>
''' Edits a single TipoUnidad record in a tabbed form built on frmDatos. Cargar sets up the toolbar
''' and tabs, and FichaClick loads each tab the first time it is opened, tracking per-tab state in
''' the record list: enabled (configured), locked (loaded) and flagged (edited). Changes to the
''' option controls flag tab 1 as edited. Guardar then validates and writes the row; on the first
''' save it also creates a matching UnidadLongitud row, adds the second tab and rekeys the form to
''' the new ID. Cancelar reloads tab 1 from the database to discard edits.
''' </summary>
Public Class frmTipoUnidad
    Inherits frmDatos

    Public Overrides Sub Cargar(ByVal mIndice As Long,
                            ByVal mEmpresa As Long,
                            ByVal Opcion1 As Long,
                            ByVal Opcion2 As Long,
                            ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        ' Tab setup runs before TerminarCarga, so the menu entries and radio captions are ready
        ' when the form finishes loading.
        Call ConfigurarCampos(0)
        Call TerminarCarga()

        Call TituloVentana(NombreTextBox)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the tab is filled, so the CheckedChanged handlers below do not
        ' mark programmatic changes as user edits.
        Cargando = True
        Call ConfigurarCampos(IndiceContenido)
        Call CargarDatos(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                Call FormManager.Functions.DarFoco(NombreTextBox, False)
            Case 2
                Call FormManager.Functions.DarFoco(DataEditor, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub ConfigurarCampos(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 0
                Call BotonGeneral(MenuToolStrip)

                ' Menu entries are added only while the list is still empty, so later calls do not
                ' duplicate them.
                If GetRecordList().GetItemCount() = 0 Then
                    Call AgregarMenuConfig(Nombres.Ajustes, 1, 1)

                    ' The second tab needs an existing record, so a new record gets it only after
                    ' its first save in Guardar.
                    If Nuevo = False Then Call AgregarMenuConfig(Nombres.Restos, 2, 2)
                End If

                Call MostrarGuardar(False)

                '------------------------------
                PrimaryRadio.Text = FormManager.Variables.MostrarTipoObjeto(5)
                SecondaryRadio.Text = FormManager.Variables.MostrarTipoObjeto(6)
                InactiveRadio.Text = FormManager.Variables.MostrarTipoObjeto(7)
                HiddenRadio.Text = FormManager.Variables.MostrarTipoObjeto(37)
            Case Else
                ' A tab that is already enabled has been configured, so the call does nothing.
                If GetRecordList().IsEnabledById(IndiceContenido) = True Then Exit Sub
                Call GetRecordList().SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Private Sub CargarDatos(ByVal IndiceContenido As Long)

        ' A locked tab has already been loaded; returning here keeps unsaved edits when the user
        ' switches back to it.
        If GetRecordList().IsLockedById(IndiceContenido) = True Then Exit Sub


        ' A new record has no row to read, so tab 1 starts empty, unflagged and locked, and the
        ' save button is shown at once.
        If Nuevo = True Then
            Call ConfigurarCampos(1)

            Call GetRecordList().SetFlaggedById(1, False)
            Call GetRecordList().SetLockedById(1, True)
            Call MostrarGuardar(True)

        Else
            Select Case IndiceContenido
                Case 1
                    ' Indice is joined into the SQL as a number, so it must hold the current
                    ' record's ID.
                    Using RSTabla = FormManager.Connection.Consultar("SELECT * FROM TipoUnidad WHERE TipoUnidadID=" & Indice, True)
                        Call FormManager.Connection.CargarCamposVentana(Me, Campos, RSTabla, "ConfiguracionID", False)
                    End Using

                Case 2
                    Call DataEditor.Configure(False, Empresa, Indice, 0, Nothing)

            End Select

            ' After loading, the tab is clean and locked, so a later FichaClick will not reload
            ' it.
            Call GetRecordList().SetFlaggedById(IndiceContenido, False)
            Call GetRecordList().SetLockedById(IndiceContenido, True)

        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits on tab 1 is not saved at all.
        If Nuevo = True And GetRecordList().IsFlaggedById(1) = False Then Return False
        If ValidarCampos(1) = False Then Return False


        If GuardarCampos(1) = False Then Return False


        If Nuevo = True Then
            Call AgregarMenuConfig(Nombres.Restos, 2, 2)

            Nuevo = False

            ' Indice was filled from the saved row in GuardarCampos, so the form is now keyed to
            ' the new ID.
            Call FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)
        End If

        Call MostrarGuardar(False)
        Call GetRecordList().SetFlaggedById(1, False)

        Return MyBase.Guardar

    End Function

    Private Function ValidarCampos(ByVal IndiceContenido As Long) As Boolean

        ' Tabs without edits pass validation without any checks.
        If GetRecordList().IsFlaggedById(IndiceContenido) = False Then Return True

        Select Case IndiceContenido
            Case 1
                Dim VC As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, "ConfiguracionID", False)

                If VC.Valido = False Then
                    ' Switches to the tab that holds the invalid field before the message is
                    ' shown, so the focus call can reach the control.
                    Call GetRecordList().SelectByNumber(VC.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("4242", VC.MensajeError), MsgBoxStyle.Information, NombreSistema)
                    Call FormManager.Functions.DarFoco(VC.Objeto, True)

                    Return False

                Else

                    ' Doubling single quotes keeps the name a valid SQL literal, e.g. O'Brien
                    ' becomes 'O''Brien'. Indice is passed with the query so the record being
                    ' edited can be told apart from other rows that share its name in the same
                    ' company.
                    If FormManager.Connection.Duplicado("SELECT TipoUnidadID FROM TipoUnidad WHERE TipoUnidadNombre='" & Replace(NombreTextBox.Text, "'", "''") & "' AND EmpresaIndice=" & Empresa, Indice) = True Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "3306", 1, ""), MsgBoxStyle.Information, NombreSistema)
                        Call FormManager.Functions.DarFoco(NombreTextBox, True)

                        Return False
                    End If

                End If


        End Select

        Return True

    End Function


    Private Function GuardarCampos(ByVal IndiceContenido As Long) As Boolean

        If GetRecordList().IsFlaggedById(IndiceContenido) = False Then Return True

        Select Case IndiceContenido
            Case 1

                ' One query serves both cases: for a new record it returns no rows and only
                ' supplies the schema for NewRow.
                Using RS = FormManager.Connection.Consultar("SELECT * FROM TipoUnidad WHERE TipoUnidadID=" & Indice, "3306", True, True)

                    Dim NewRow As DataRow
                    If Nuevo = True Then
                        NewRow = RS.NewRow
                        FormManager.Connection.ValoresPredeterminados(RS, NewRow)

                        NewRow("EmpresaIndice") = Empresa

                        RS.Rows.Add(NewRow)
                    Else
                        NewRow = RS.Rows(0)
                    End If

                    With NewRow
                        ' Saving always marks the record active, whatever value the row held
                        ' before.
                        .Item("Activo") = 1

                        Call FormManager.Connection.GuardarCamposVentana(Me, Campos, RS, "ConfiguracionID", False)

                        Call FormManager.Connection.Guardar("3306", True)

                        ' The ID is read back after Guardar, which is how a new record gets its
                        ' Indice.
                        Me.Indice = .Item("TipoUnidadID")

                        Call ActualizarListaDatos(Indice, NombreTextBox.Text, FormManager.Variables.MostrarTipoObjeto(.Item("TipoObjeto")), "", "", "", "")

                    End With

                End Using


                ' Makes sure one UnidadLongitud row with increment 100 is linked to this type; the
                ' query finds it on later saves, so it is created only once.
                Using rsc = FormManager.Connection.Consultar("SELECT * FROM UnidadLongitud WHERE CatalogoUnidadID=" & Indice & " AND TipoUnidadIncremento=100", "3306", True, True)
                    If rsc.Rows.Count = 0 Then
                        Dim NewRow = rsc.NewRow
                        FormManager.Connection.ValoresPredeterminados(rsc, NewRow)


                        With NewRow
                            .Item("EmpresaIndice") = Empresa
                            .Item("CatalogoUnidadID") = Indice
                            .Item("TipoUnidadIncremento") = 100
                            .Item("UnidadLongitudNombre") = NombreTextBox.Text
                            ' The key is the first three characters of the name in upper case,
                            ' e.g. "metro" gives "MET"; Mid returns the whole text when it is
                            ' shorter, so "cm" gives "CM".
                            .Item("UnidadLongitudClave") = Mid(NombreTextBox.Text, 1, 3).ToUpper()
                            .Item("TipoObjeto") = 1
                            .Item("UnidadLongitudValor") = 1D
                            .Item("UnidadLongitudMedida") = ""
                            .Item("Activo") = 1

                        End With

                        rsc.Rows.Add(NewRow)
                    End If

                    ' This save runs even when the row already existed.
                    Call FormManager.Connection.Guardar("3306", True)

                End Using
        End Select

        Return True
    End Function


    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                Call FormManager.Functions.DarFoco(NombreTextBox, False)
                NombreTextBox.SelectAll()
        End Select

        ' Showing the save button is enough to enter edit mode; nothing is flagged until a control
        ' actually changes.
        Call MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) = True Then
            ' Unlocking first is required, because CargarDatos returns early for locked tabs and
            ' would otherwise keep the edited values.
            Call GetRecordList().SetLockedById(1, False)
            Call CargarDatos(1)
        End If

        Call MostrarGuardar(False)
    End Sub

    Private Sub lOX_TextoCambiado(sender As Object, e As EventArgs) _
                            Handles OptionCheck.CheckedChanged

        ' Changes made while the form is loading, being filled or inactive are ignored, so only
        ' user edits flag tab 1.
        If Cargado = False Or Cargando = True Or Activado = False Then Exit Sub
        Call GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub Opciones(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles PrimaryRadio.CheckedChanged, InactiveRadio.CheckedChanged, SecondaryRadio.CheckedChanged, HiddenRadio.CheckedChanged


        ' Uses the same guard as the checkbox handler; a change to any of the four radio buttons
        ' flags tab 1.
        If Cargado = False Or Cargando = True Or Activado = False Then Exit Sub
        Call GetRecordList().SetFlaggedById(1, True)
    End Sub

End Class
