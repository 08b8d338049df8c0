''' <summary>
''' Edits one record of the TiposModulos table, with a description, a code, four check boxes and a
''' type chosen from a four-item combo box. The record list tracks content 1 with two flags: locked
''' means its fields are already loaded, and flagged means the user changed something. The change
''' handlers set the flag, Guardar validates and writes only flagged content, and Cancelar unlocks
''' and reloads to discard edits. Cargando is set during programmatic loads so the handlers do not
''' mark the content as changed.
''' </summary>
Public Class frmTipoContador
    ''' <summary>
    ''' The combo box is filled before TerminarCarga, and the code box is set to upper case, so
    ''' every typed code is stored in capitals.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ConfigurarContenido(0)

        TerminarCarga()
        TituloVentana(DescriptionTextBox)

        CodeTextBox.CharacterCasing = CharacterCasing.Upper
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Suppresses the change handlers while fields are filled in code, so loading a tab does
        ' not count as a user edit.
        Cargando = True

        ConfigurarContenido(IndiceContenido)
        CargarContenido(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(DescriptionTextBox, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub ConfigurarContenido(ByVal IndiceContenido As Long)
        Dim Referencia As String

        Select Case IndiceContenido
            Case 0
                'Configurar los botones de la toolbar
                BotonGeneral(ToolStrip)
                ' The configuration menu is added only when the record list has no items yet, so
                ' repeated calls do not duplicate it.
                If GetRecordList().GetItemCount() = 0 Then
                    'Añadir opciones en el menú de Configuración
                    AgregarMenuConfig(My.Resources.OpcionesContenidos, 1, 1)
                End If

                'Llenar ComboBox de tipos de visualizacion
                With TypeComboBox.Items
                    .Clear()

                    ' Item values 0 to 3 are what the combo box stores; their display texts come
                    ' from the language lookup keyed by the same numbers.
                    .Add(New DrataLor.Estructuras.celValores(0, FormManager.Languages.MensajePantallaReferencia(Nombre, Referencia, 0, ""), "", "", "", "", "", ""))
                    .Add(New DrataLor.Estructuras.celValores(1, FormManager.Languages.MensajePantallaReferencia(Nombre, Referencia, 1, ""), "", "", "", "", "", ""))
                    .Add(New DrataLor.Estructuras.celValores(2, FormManager.Languages.MensajePantallaReferencia(Nombre, Referencia, 2, ""), "", "", "", "", "", ""))
                    .Add(New DrataLor.Estructuras.celValores(3, FormManager.Languages.MensajePantallaReferencia(Nombre, Referencia, 3, ""), "", "", "", "", "", ""))
                End With

                MostrarGuardar(False)

            Case Else
                ' A content index is enabled only once; later calls return without touching it
                ' again.
                If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
                GetRecordList().SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Private Sub CargarContenido(ByVal IndiceContenido As Long)
        Dim Tabla As DataTable

        ' A locked content is already loaded, so switching back to its tab keeps the user's
        ' unsaved edits instead of reloading from the database.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' A new record gets defaults instead of a query, with FirstCheckBox checked and the save
        ' button shown.
        If Nuevo Then
            ConfigurarContenido(1)
            FirstCheckBox.Checked = True
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    Tabla = FormManager.Connection.Consultar("Select * From TiposModulos WHERE TPM_Indice = " & Indice, True)
                    Using Tabla
                        FormManager.Connection.CargarCamposVentana(Me, Campos, Tabla, "TiposModulos", False)
                    End Using
            End Select
        End If

        ' Clearing the flag after loading means only later user changes make Guardar write this
        ' content.
        GetRecordList().SetFlaggedById(IndiceContenido, False)
        GetRecordList().SetLockedById(IndiceContenido, True)
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no user changes is not saved at all.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False
        If Not ValidarContenido(1) Then Return False
        If Not GuardarContenido(1) Then Return False

        If Nuevo Then
            ' After inserting, the form resets and reloads content 1 as a blank new record, ready
            ' to enter another one.
            Indice = 0

            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)

            CargarContenido(1)
        Else
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    Private Function ValidarContenido(ByVal IndiceContenido As Long) As Boolean
        Dim Validacion As DrataLor.Estructuras.ValidacionCampo

        ' Unchanged content passes validation without checking, matching GuardarContenido, which
        ' also skips it.
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Validacion = FormManager.Connection.ValidarCamposVentana(Me, Campos, "TiposModulos", False)
                If Not Validacion.Valido Then
                    ' On a failed field check, the tab holding the offending control is selected,
                    ' the message is shown, and focus moves to that control.
                    GetRecordList().SelectByNumber(Validacion.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("10010", CInt(Validacion.MensajeError)), MsgBoxStyle.Information, CAPTION)
                    FormManager.Functions.DarFoco(Validacion.Objeto, True)
                    Return False
                End If

                ' Without a selected type the save is refused and no message is shown.
                If TypeComboBox.SelectedItem Is Nothing Then
                    Return False
                End If
        End Select

        Return True
    End Function

    Private Function GuardarContenido(ByVal IndiceContenido As Long) As Boolean
        Dim Tabla As DataTable
        Dim Fila As DataRow

        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ' For a new record, a new row is added to the table returned by this query and
                ' stamped with the current company.
                Tabla = FormManager.Connection.Consultar("Select * From TiposModulos WHERE TPM_Indice = " & Indice, "TiposModulos", True, True)
                Using Tabla
                    If Nuevo Then
                        Fila = Tabla.NewRow
                        Tabla.Rows.Add(Fila)
                        Fila("TPM_Empresa") = Empresa
                    Else
                        Fila = Tabla.Rows(0)
                    End If

                    ' The row used below is always the table's first row, whether it was added or
                    ' queried.
                    Fila = Tabla.Rows(0)
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, Tabla, "TiposModulos", False)
                    FormManager.Connection.Guardar("TiposModulos", True)
                    ' The key is read back after the write, so a new record's generated index
                    ' becomes the form's Indice and list entry.
                    Indice = CLng(Fila("TPM_Indice"))

                    ActualizarListaDatos(Indice, DescriptionTextBox.Text, "", "", "", "", "")
                    Fila = Nothing
                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Editing content 1 focuses the description with its text selected and shows the save button.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(DescriptionTextBox, False)
                DescriptionTextBox.SelectAll()
        End Select

        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Only changed content is reloaded; unlocking forces CargarContenido to query the stored
        ' values again.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            CargarContenido(1)
        End If

        MostrarGuardar(False)
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondaryCheckBox.CheckedChanged, FirstCheckBox.CheckedChanged, HiddenCheckBox.CheckedChanged, ThirdCheckBox.CheckedChanged
        ' Changes made while the form is loading, still not loaded, or inactive are ignored, so
        ' only user edits set the flag.
        If Not Cargado Or Cargando Or Not Activado Then Exit Sub

        GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub TypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypeComboBox.SelectedIndexChanged
        If Not Cargado Or Cargando Or Not Activado Then Exit Sub

        GetRecordList().SetFlaggedById(1, True)
    End Sub

End Class
