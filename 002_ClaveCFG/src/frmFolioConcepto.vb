' Edits one record of the Folios table, with its type taken from the document-type argument of
' Cargar and kept for the form's lifetime. Loading sets up content page 0, hiding controls by
' type; clicking a page loads page 1 from Folios by key and then locks it. Radio changes flag page
' 1 as modified, and Guardar validates and writes only flagged pages after checking that the
' uppercase code is unique per company and type. The enabled, locked and flagged states on the
' record list control the load and save steps.
Imports DrataLor.Estructuras

Public Class frmFolioConcepto

    ''' <summary>
    ''' Record type fixed at load: it decides which controls page 0 hides, filters the duplicate
    ''' query and is stamped on new rows.
    ''' </summary>
    Private mTipoFolio As dcTipoObjeto

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, Opcion2, mTipoObjetoPropietario)
        ' The document-type argument is reused as the folio type, and the branches below read this
        ' field, so it must be set before ConfiguracionFichas(0).
        mTipoFolio = CType(mTipoDocumento, dcTipoObjeto)
        ConfiguracionFichas(0)
        TerminarCarga()
        GetCodeTextBox.CharacterCasing = CharacterCasing.Upper
        ' Associated documents take the window title and code label from language entries 2 and 3
        ' under Nombre instead of the defaults.
        If mTipoFolio = dcTipoObjeto.dcObjeto_DocumentoAsociado Then
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "", 2, "") & Titulo_FolioConcepto
            GetCodeLabel.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "", 3, "")
        End If
        TituloVentana(GetDescriptionTextBox)
        Me.GetRecordList.Visible = False
    End Sub

#Region "FICHAS"

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays true while the page is configured and loaded, and is cleared before the
        ' base handler runs.
        Cargando = True
        ConfiguracionFichas(IndiceContenido)
        MostrarComponentes(IndiceContenido)
        Select Case IndiceContenido
            ' Only page 1 puts focus on the code box.
            Case 1 : AppGlobals.Functions.DarFoco(GetCodeTextBox, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Page 0 builds the toolbar and hides controls according to mTipoFolio. Any other index
    ''' enables that page once and returns early if it is already enabled, so repeated clicks change
    ''' nothing.
    ''' </summary>
    Private Sub ConfiguracionFichas(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 0
                BotonGeneral(GetToolStrip)
                ' The extra configuration menu entry is added only while the record list holds no
                ' items.
                If Me.GetRecordList.GetItemCount = 0 Then AgregarMenuConfig(OtrasOpcionesClave, 1, 1)
                MostrarGuardar(False)
                Select Case mTipoFolio
                    Case dcTipoObjeto.dcObjeto_MonedaChica, dcTipoObjeto.dcObjeto_TipoNota, dcTipoObjeto.dcObjeto_Moneda, dcTipoObjeto.dcObjeto_Impuesto, dcTipoObjeto.dcObjeto_FolioParaGenerar, dcTipoObjeto.dcObjeto_Sucursal, dcTipoObjeto.dcObjeto_DocumentoAsociado, dcTipoObjeto.dcObjeto_Representante, dcTipoObjeto.dcObjeto_FormaPago, dcTipoObjeto.dcObjeto_Deducciones, dcTipoObjeto.dcObjeto_Percepciones, dcTipoObjeto.dcObjeto_Conceptos, dcTipoObjeto.dcObjeto_CuentaBancaria, dcTipoObjeto.dcObjeto_OrigenMovimiento, dcTipoObjeto.dcObjeto_Unidades, dcTipoObjeto.dcObjeto_Competencia, dcTipoObjeto.dcObjeto_Almacen, dcTipoObjeto.dcObjeto_Departamento
                        Me.GetOptionsGroupPanel.Visible = False
                End Select
                Select Case mTipoFolio
                    Case dcTipoObjeto.dcObjeto_Formato, dcTipoObjeto.dcObjeto_FormaDeclarada, dcTipoObjeto.dcObjeto_TipoDocumento, dcTipoObjeto.dcObjeto_DocumentoAsociado
                        GetOptionsPanel.Hide()
                End Select
                ' The fixed radio appears only for Conceptos and Competencia, and the sub-panel
                ' radio and label only for Conceptos.
                Select Case mTipoFolio
                    Case dcTipoObjeto.dcObjeto_Conceptos, dcTipoObjeto.dcObjeto_Competencia
                        GetFixedRadio.Show()
                    Case Else
                        GetFixedRadio.Hide()
                End Select
                If mTipoFolio <> dcTipoObjeto.dcObjeto_Conceptos Then
                    GetSubPanelRadio.Hide()
                    GetSubPanelLabel.Hide()
                End If
                GetOptionsGroupPanel.Visible = False
                ' Option three is the default; if this changes the value, Radio_CheckedChanged
                ' flags page 1 as modified.
                GetOptionThreeRadio.Checked = True
            Case Else
                If Me.GetRecordList.IsEnabledById(IndiceContenido) Then Exit Sub
                Me.GetRecordList.SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean)
        MyBase.GeneralHabilitado(Valor)
    End Sub

#End Region
#Region "MOSTRAR COMPONENTES"
    ''' <summary>
    ''' A locked page has already been loaded and is skipped. New records get default radios and an
    ''' enabled page 1. Existing records read page 1 from Folios by Indice and bind it into the
    ''' fields. In both cases the page is unflagged and locked afterwards, so later clicks don't
    ''' reload it.
    ''' </summary>
    Private Sub MostrarComponentes(ByVal IndiceContenido As Long)
        If Me.GetRecordList.IsLockedById(IndiceContenido) Then Exit Sub
        If Nuevo Then
            GetOptionThreeRadio.Checked = True
            GetAlternateRadio.Checked = True
            ConfiguracionFichas(1)
            ' Setting the default radios above raised change events that flagged page 1, so the
            ' flag is cleared here to treat the untouched defaults as unedited.
            Me.GetRecordList.SetFlaggedById(1, False)
            Me.GetRecordList.SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    ' Indice is concatenated into the SQL as a number, and the result is copied
                    ' into the window's fields.
                    Using cDatos As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Folios WHERE llave_folio=" & Indice, True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, cDatos, Tabla_Folios, False)
                    End Using
            End Select
            Me.GetRecordList.SetFlaggedById(IndiceContenido, False)
            Me.GetRecordList.SetLockedById(IndiceContenido, True)
        End If
        ' Sub-panel visibility is resynced after the radios were set or loaded.
        MostrarComponenteten()
    End Sub


#End Region

#Region "GUARDAR - MATENIMIENTO AL CATALOGO"
    Protected Overrides Function Guardar() As Boolean
        ' A new record whose page 1 was never changed is not saved, and False is returned.
        If Nuevo And Not Me.GetRecordList.IsFlaggedById(1) Then Return False
        If Not GuardarValidar(1) Then Return False
        If Not GuardarCatalogo(1) Then Return False
        ' After a new record is saved, Indice is reset to 0 and the window cleared, then page 1 is
        ' unlocked and reloaded, leaving the form ready for the next entry.
        If Nuevo Then
            Indice = 0
            AppGlobals.Functions.LimpiarVentana(Me)
            Me.GetRecordList.SelectByNumber(1)
            Me.GetRecordList.SetLockedById(1, False)
            MostrarComponentes(1)
        Else
            MostrarGuardar(False)
            Me.GetRecordList.SetFlaggedById(1, False)
        End If
        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Unflagged pages pass without checks. When a field check fails, the page named in the result
    ''' is selected, a message is shown and the offending control gets focus.
    ''' </summary>
    Private Function GuardarValidar(ByVal IndiceContenido As Long) As Boolean
        If Not Me.GetRecordList.IsFlaggedById(IndiceContenido) Then Return True
        Select Case IndiceContenido
            Case 1
                Dim mValidacion As DrataLor.Estructuras.ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, Tabla_Folios, False)
                If Not mValidacion.Valido Then
                    Me.GetRecordList.SelectByNumber(mValidacion.IndiceContenido)
                    MsgBox(AppGlobals.Variables.MostrarSistema(Mensaje_PorFavor, mValidacion.MensajeError), vbInformation, Titulo_Validacion)
                    AppGlobals.Functions.DarFoco(mValidacion.Objeto, True)
                    Return False
                End If
                ' The code is uppercased in the box, so what is stored matches the uppercase value
                ' in the query. Single quotes are doubled for the SQL literal, so O'NEIL becomes
                ' 'O''NEIL'.
                GetCodeTextBox.Text = GetCodeTextBox.Text.ToUpper
                If AppGlobals.Connection.Duplicado("select * FROM folios WHERE (Referencia='" & GetCodeTextBox.Text.ToUpper.Replace("'", "''") & "') and (folios.empresa_llave = " & Empresa & ") and (folios.tipo_folio=" & mTipoFolio & ")", Indice) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, Tabla_Folios, 1, ""), vbInformation, Titulo_Validacion) : AppGlobals.Functions.DarFoco(GetCodeTextBox, True) : Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' For a new record the query by Indice serves as an empty table, and a new row gets defaults,
    ''' company, type and system_guid 0. Otherwise the first row is edited. Control state is set to
    ''' 1, the window fields are copied in, the table is saved and Indice is read back from the key
    ''' column.
    ''' </summary>
    Private Function GuardarCatalogo(ByVal IndiceContenido As Long) As Boolean
        If Not Me.GetRecordList.IsFlaggedById(IndiceContenido) Then Return True
        Select Case IndiceContenido
            Case 1
                Using cDatos As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Folios WHERE llave_folio=" & Indice, Tabla_Folios, True, True)
                    Dim Row As DataRow
                    If Nuevo Then
                        Row = cDatos.NewRow
                        With AppGlobals.Connection
                            .ValoresPredeterminados(cDatos, Row)
                            Row(Campo_EmpresaLlave) = Empresa
                            Row(Campo_tipo_folio) = mTipoFolio
                            Row(Campo_system_guid) = 0
                            cDatos.Rows.Add(Row)
                        End With
                    Else
                        Row = cDatos.Rows(0)
                    End If
                    Row(Campo_ControlEstados) = 1
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, cDatos, Tabla_Folios, False)
                    AppGlobals.Connection.Guardar(Tabla_Folios, True)
                    Indice = CLng(Row(Campo_LLave))
                    ' The list entry is refreshed with the saved key, code, description and the
                    ' system alias derived from Campo_EsSistema.
                    ActualizarListaDatos(Indice, GetCodeTextBox.Text, GetDescriptionTextBox.Text, AppGlobals.Variables.MostrarSistema(Mensaje_Alias, CInt(Row(Campo_EsSistema))))
                    Row = Nothing
                End Using
        End Select
        Return True
    End Function
#End Region

#Region "EVENTOS"
    ''' <summary>
    ''' Page 1 focuses and selects the code, and the save button is shown for any page.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(GetCodeTextBox, False)
                GetCodeTextBox.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' If page 1 holds unsaved edits, unlocking it lets MostrarComponentes reload it, which
    ''' discards those edits.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If Me.GetRecordList.IsFlaggedById(1) Then
            Me.GetRecordList.SetLockedById(1, False)
            MostrarComponentes(1)
        End If
        MostrarGuardar(False)
    End Sub
#End Region

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Validar configuración de compras/facturas."
        End Get
    End Property

    ''' <summary>
    ''' Any radio change marks page 1 as modified and updates the sub-panel's visibility.
    ''' </summary>
    Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs) Handles GetDefaultRadio.CheckedChanged, GetAlternateRadio.CheckedChanged, GetFixedRadio.CheckedChanged, GetSubPanelRadio.CheckedChanged, GetOptionOneRadio.CheckedChanged, GetOptionTwoRadio.CheckedChanged, GetOptionThreeRadio.CheckedChanged
        Me.GetRecordList.SetFlaggedById(1, True)
        MostrarComponenteten()
    End Sub
    Private Sub MostrarComponenteten()
        ' The sub-panel is visible exactly while its radio is checked.
        Me.GetSubPanel.Visible = Me.GetSubPanelRadio.Checked
    End Sub
    ''' <summary>
    ''' Marks page 1 as modified, the same as the radio handler.
    ''' </summary>
    Private Sub Check_CheckedChanged(sender As Object, e As EventArgs)
        Me.GetRecordList.SetFlaggedById(1, True)
    End Sub
    Private Sub Check_CheckedChanged(sender As Object, e As Boolean)
        Me.GetRecordList.SetFlaggedById(1, True)
    End Sub
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)
    End Sub
End Class
