Imports DrataLor

''' <summary>
''' Edit form for one person record, built on frmDatos and split into numbered content sections that
''' the record list tracks as enabled, locked (already loaded) and flagged (edited but not saved).
''' Cargar builds the menu once. Each section click then enables and loads its section through
''' CargarMenu and CargarContenido, and edits raise the section-1 flag. Guardar runs DatosValidos on
''' the flagged sections, writes them with Guardado, and then clears the flags. Saving section 1
''' writes the main row, generates activities for each row of a second query, and creates or updates
''' a linked row through MostrarAlmacenTecnico. The address boxes feed a debounced timer search into
''' pList. AsignarValor fills the chained estado, municipio and colonia ids, and Backspace in
''' Texto_KeyDown clears them again.
''' </summary>
Public Class frmPersonal
    Inherits frmDatos

    ''' <summary>
    ''' Chooses which query tmrBusqueda_Tick runs and which fields AsignarValor fills. As those
    ''' methods use it, 1 is the txtCodigoPostal lookup, 2 fills txtEstado, 3 fills txtMunicipio and
    ''' 4 fills txtColonia.
    ''' </summary>
    Private mTagDia As Byte
    ''' <summary>
    ''' Holds the text of the box that last changed, captured in Busqueda_TextChanged and read later
    ''' when the timer fires.
    ''' </summary>
    Private mValorBusqueda As String = String.Empty
    ''' <summary>
    ''' The three ids of the chosen colonia, municipio and estado. Zero means nothing is chosen. The
    ''' municipio search filters on mIndiceEstado and the colonia search filters on
    ''' mIndiceMunicipio, so each pick narrows the next list.
    ''' </summary>
    Private mIndiceColonia As Long
    Private mIndiceMunicipio As Long
    Private mIndiceEstado As Long
    ''' <summary>
    ''' Created and docked in CargarMenu(0), started when section 2 is first enabled, and removed
    ''' and disposed in BorrarPrincipal.
    ''' </summary>
    Private mDocumentos As DrataLor.ocxDocumentacion

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        ' The base load runs first. The menu setup and TerminarCarga follow, and the casing and
        ' title come last.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        CargarMenu(0)
        TerminarCarga()

        ' Upper casing makes the key and document boxes hold uppercase text. Guardado also applies
        ' ToUpper to the key before its duplicate check and before storing it.
        Me.txtClave.CharacterCasing = CharacterCasing.Upper
        Me.txtDocumento1.CharacterCasing = CharacterCasing.Upper
        Me.txtDocumento2.CharacterCasing = CharacterCasing.Upper
        Me.txtDocumento3.CharacterCasing = CharacterCasing.Upper
        Me.txtDocumento4.CharacterCasing = CharacterCasing.Upper
        TituloVentana(Me.txtClave)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the section loads, so Opcion_CheckedChanged ignores radio
        ' buttons changed by code and does not flag section 1 as edited.
        Cargando = True
        CargarMenu(IndiceContenido)
        CargarContenido(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                If Me.txtClave.Enabled Then
                    FormManager.Functions.DarFoco(Me.txtClave, False)
                Else
                    FormManager.Functions.DarFoco(Me.txtNombre, False)
                End If
            Case 2
                FormManager.Functions.DarFoco(mDocumentos, False)
            Case 5
                FormManager.Functions.DarFoco(Me.pnlDocumentos, False)
        End Select
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
        Me.txtUsuario.ReadOnly = True

        ' When a linked user is set (Tag above 0) and the form is in edit mode, the name is
        ' locked. In that case Seleccionados fills txtNombre from the user's name instead of from
        ' typing.
        If CLng(Me.txtUsuario.Tag) > 0 And Me.GuardarVisible Then
            Me.txtNombre.Enabled = False
        Else
            Me.txtNombre.Enabled = True
        End If
    End Sub

    Private Sub CargarMenu(ByVal e As Long)
        ' Zero means one-time setup from Cargar. Any other value enables that section the first
        ' time it is asked for.
        If e = 0 Then
            Call CargarDetalles()
            BotonGeneral(tsgGrupo)
            ' Menu entries are added only while the record list is empty. The section-2 entry
            ' needs an existing record; for a new record, Guardar adds it after the first save.
            If Me.GetRecordList().GetItemCount() = 0 Then
                AgregarMenuConfig(StringResolver.Decode(-2072621196), 1, 1)
                If Not Nuevo Then
                    AgregarMenuConfig(StringResolver.Decode(-2072628513), 2, 2)
                End If
            End If

            MostrarGuardar(False)

            mDocumentos = New DrataLor.ocxDocumentacion
            mDocumentos.Dock = DockStyle.Fill
            pnlDocumentacion.Controls.Add(mDocumentos)
            Dim CodigoBloqueado As Boolean = False
            Dim CodigoSugerido As String = String.Empty
            ' CodigoEntidad reports through ByRef arguments whether the code is locked and a
            ' suggested code. Only the lock flag is used here. When the code is locked, txtClave
            ' is disabled and Guardado fills a blank key on the first save.
            FormManager.Connection.CodigoEntidad(Estructuras.dcTipoObjeto.Identidad, Empresa, CodigoBloqueado, CodigoSugerido, String.Empty, 0, Nothing, 0)
            If CodigoBloqueado = True Then Me.txtClave.Enabled = False
            Me.pnlLlenarCombo.BackColor = FormManager.Colors.FondoMarco

            ' chkDocumento2 stays visible only while auditing is enabled in the session.
            If Not SessionManager.EnableAudit Then
                Me.chkDocumento2.Hide()
            End If
        Else
            ' The enabled check makes this branch run once per section, so mDocumentos.Iniciar is
            ' never repeated.
            If Me.GetRecordList().IsEnabledById(e) Then Exit Sub
            Me.GetRecordList().SetEnabledById(e, True)

            Select Case e
                Case 2
                    mDocumentos.Iniciar(MyModule.MyApplication.Info, Empresa, Estructuras.dcTipoObjeto.Identidad)
            End Select
        End If
    End Sub

    Private Sub CargarContenido(ByVal e As Long)
        ' A locked section is already loaded. Reloading it would overwrite edits, so Cancelar
        ' unlocks a section before it calls this method.
        If Me.GetRecordList().IsLockedById(e) Then
            Exit Sub
        End If

        ' A new record skips the database. It enables sections 1 and 5, sets the date to now and
        ' the user to id 0, and marks both sections locked and unflagged. Guardar still refuses to
        ' save until section 1 is flagged by an edit.
        If Nuevo Then
            ' Tag 0 means no linked user. DatosValidos then skips the duplicate-user check, and
            ' Guardado stores 0.
            Me.txtUsuario.Tag = 0
            CargarMenu(1)
            CargarMenu(5)
            Me.lblEdad.Text = String.Empty
            Me.cmdFecha.Text = FormManager.Functions.Formato(Now, Estructuras.tvTipoCampo.Fecha, 0, True, False)
            Me.cmdFecha.Tag = Now
            Me.txtUsuario.Text = FormManager.Variables.MostrarUsuario(FormManager.Connection, 0)
            Me.txtDato7.Text = StringResolver.Decode(-2072638178)
            Me.GetRecordList().SetFlaggedById(1, False)
            Me.GetRecordList().SetFlaggedById(5, False)
            Me.GetRecordList().SetLockedById(1, True)
            Me.GetRecordList().SetLockedById(5, True)
            Me.MostrarGuardar(True)
            Exit Sub
        End If

        Select Case e
            Case 1
                Dim mDatos As DataTable
                mDatos = FormManager.Connection.Consultar(StringResolver.Decode(-2072579106) & Indice, True)
                Try
                    ' The generic window fields are filled from the row first. The lines below
                    ' then set the controls that need conversion, such as the age text, the user
                    ' display and the date.
                    FormManager.Connection.CargarCamposVentana(Me, Campos, mDatos, StringResolver.Decode(-2072579531), True)
                    With mDatos.Rows(0)
                        Me.lblEdad.Text = FormManager.Functions.EdadTotal(CDate(.Item(StringResolver.Decode(-2072617040))), 1)
                        Me.txtClave.Text = CStr(.Item(StringResolver.Decode(-2072616119)))
                        Me.txtUsuario.Tag = CLng(.Item(StringResolver.Decode(-2072579538)))
                        Me.txtUsuario.Text = FormManager.Variables.MostrarUsuario(FormManager.Connection, CLng(.Item(StringResolver.Decode(-2072579538))))
                        Me.txtDocumento1.Text = CStr(.Item(StringResolver.Decode(-2072579560)))
                        Me.txtDocumento2.Text = CStr(.Item(StringResolver.Decode(-2072635827)))
                        Me.txtDocumento3.Text = CStr(.Item(StringResolver.Decode(-2072635821)))
                        Me.txtDocumento4.Text = CStr(.Item(StringResolver.Decode(-2072579566)))
                        ' cmdFecha.Tag holds the real Date and Text only holds its formatted
                        ' display. Guardado and PrecederFecha read the Tag, never the Text.
                        Me.cmdFecha.Tag = CDate(.Item(StringResolver.Decode(-2072617040)))
                        Me.cmdFecha.Text = FormManager.Functions.Formato(.Item(StringResolver.Decode(-2072617040)), Estructuras.tvTipoCampo.Fecha, 0, True, False)
                    End With
                Finally
                    ' The table is disposed even if reading a column or converting a value throws.
                    If Not mDatos Is Nothing Then
                        mDatos.Dispose()
                    End If
                End Try
            Case 2
                mDocumentos.AgregarDocumentos(Estructuras.dcTipoObjeto.Identidad, Me.Indice, 0, 0, 0, True)
        End Select

        ' Clearing the flag and locking the section record that the shown data now matches the
        ' database and must not be reloaded.
        Me.GetRecordList().SetFlaggedById(e, False)
        Me.GetRecordList().SetLockedById(e, True)
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits in section 1 is not saved. Both sections are validated before
        ' either is written, so a failure in section 5 leaves section 1 unsaved too.
        If Me.Nuevo And Not Me.GetRecordList().IsFlaggedById(1) Then Return False
        If Not DatosValidos(1) Then Return False
        If Not DatosValidos(5) Then Return False
        If Not Guardado(1) Then Return False
        ' Guardado has a branch only for section 1, so for section 5 it just returns True.
        Guardado(5)

        ' After the first save, Guardado has set Indice from the stored row. The form then adds
        ' the documentation entry, selects section 1 and rekeys itself under the new Indice.
        If Me.Nuevo Then
            Me.Nuevo = False
            AgregarMenuConfig(StringResolver.Decode(-2072628513), 2, 2)

            Me.GetRecordList().SetHighlighted(True)
            Me.GetRecordList().SelectByNumber(1)
            FormManager.RekeyForm(Me.Name, Me.Empresa, Me.Indice, 0)
        End If

        MostrarGuardar(False)

        Me.GetRecordList().SetFlaggedById(1, False)
        Me.GetRecordList().SetFlaggedById(5, False)

        Return MyBase.Guardar
    End Function

    Private Function DatosValidos(ByVal e As Long) As Boolean
        ' Unflagged sections have nothing new to check and pass.
        If Not Me.GetRecordList().IsFlaggedById(e) Then Return True

        Select Case e
            Case 1
                ' If the generic check fails, the form switches to the section holding the bad
                ' field, shows the system message numbered by MensajeError, and focuses that
                ' field.
                Dim mValidacion As Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, StringResolver.Decode(-2072579531), False)
                If Not mValidacion.Valido Then
                    Me.GetRecordList().SelectByNumber(mValidacion.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), CInt(mValidacion.MensajeError)), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    FormManager.Functions.DarFoco(mValidacion.Objeto, True)
                    Return False
                End If

                ' A linked user is checked for duplicates only when one is set (Tag above 0).
                ' Message reference 2 marks this failure.
                If CLng(Me.txtUsuario.Tag) > 0 Then
                    If FormManager.Connection.Duplicado(StringResolver.Decode(-2072579572) & Me.Empresa & StringResolver.Decode(-2072579509) & CLng(Me.txtUsuario.Tag) & StringResolver.Decode(-2072618137), Me.Indice) Then
                        Me.GetRecordList().SelectByNumber(1)
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(Me.txtUsuario, False)
                        Return False
                    End If
                End If

                ' Each non-empty document box is checked with its own query and message reference:
                ' 3 to 6 for documents 1 to 4. Reference 1 is left for the key check in Guardado.
                ' Single quotes are doubled before joining the text into the query, so a value
                ' like O'Neil is sent as O''Neil.
                If Me.txtDocumento1.Text.Length > 0 Then
                    If FormManager.Connection.Duplicado(StringResolver.Decode(-2072579395) & Me.Empresa & StringResolver.Decode(-2072579336) & Me.txtDocumento1.Text.Replace("'", "''") & StringResolver.Decode(-2072616111), Me.Indice) Then
                        Me.GetRecordList().SelectByNumber(1)
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 3, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(Me.txtDocumento1, False)
                        Return False
                    End If
                End If
                If Me.txtDocumento2.Text.Length > 0 Then
                    If FormManager.Connection.Duplicado(StringResolver.Decode(-2072579395) & Me.Empresa & StringResolver.Decode(-2072579366) & Me.txtDocumento2.Text.Replace("'", "''") & StringResolver.Decode(-2072616111), Me.Indice) Then
                        Me.GetRecordList().SelectByNumber(1)
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 4, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(Me.txtDocumento2, False)
                        Return False
                    End If
                End If
                If Me.txtDocumento3.Text.Length > 0 Then
                    If FormManager.Connection.Duplicado(StringResolver.Decode(-2072579395) & Me.Empresa & StringResolver.Decode(-2072588996) & Me.txtDocumento3.Text.Replace("'", "''") & StringResolver.Decode(-2072616111), Me.Indice) Then
                        Me.GetRecordList().SelectByNumber(1)
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 5, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(Me.txtDocumento3, False)
                        Return False
                    End If
                End If
                If Me.txtDocumento4.Text.Length > 0 Then
                    If FormManager.Connection.Duplicado(StringResolver.Decode(-2072579395) & Me.Empresa & StringResolver.Decode(-2072589026) & Me.txtDocumento4.Text.Replace("'", "''") & StringResolver.Decode(-2072616111), Me.Indice) Then
                        Me.GetRecordList().SelectByNumber(1)
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 6, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(Me.txtDocumento4, False)
                        Return False
                    End If
                End If
        End Select

        Return True
    End Function

    Private Function Guardado(ByVal e As Long) As Boolean
        ' Only section 1 has work to do. An unflagged section, or any other id, returns True at
        ' once.
        If Not Me.GetRecordList().IsFlaggedById(e) Then Return True

        Select Case e
            Case 1
                Dim NewIndiceBlanco As Boolean = False
                Dim Valor As String = String.Empty
                Valor = Me.txtClave.Text.ToUpper

                ' A blank key on a new record is replaced by the code CodigoEntidad returns in
                ' Valor. That value is written back to txtClave, so the technician row below and
                ' the user both see it.
                If Me.Nuevo And Me.txtClave.Text.Trim.Length = 0 Then
                    FormManager.Connection.CodigoEntidad(Estructuras.dcTipoObjeto.Identidad, Empresa, NewIndiceBlanco, Valor, String.Empty, 0, Nothing, 0)
                    Me.txtClave.Text = Valor
                End If

                ' The duplicate-key check runs before any row is written, so a clash leaves the
                ' database untouched and focuses txtClave.
                If FormManager.Connection.Duplicado(StringResolver.Decode(-2072588944) & Me.Empresa & StringResolver.Decode(-2072588865) & Valor.Replace("'", "''") & StringResolver.Decode(-2072616111), Me.Indice) Then
                    Me.GetRecordList().SelectByName(StringResolver.Decode(-2072621196))
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Name, StringResolver.Decode(-2072623920), 1, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    FormManager.Functions.DarFoco(Me.txtClave, False)
                    Return False
                End If

                Dim mTabla As DataTable
                Dim mFila As DataRow
                mTabla = FormManager.Connection.Consultar(StringResolver.Decode(-2072579106) & Indice, StringResolver.Decode(-2072623920), True, True)
                Try
                    ' A new record adds a fresh row with default values and the company. An
                    ' existing record edits the row loaded for Indice, which is expected to be at
                    ' position 0.
                    If Nuevo Then
                        mFila = mTabla.NewRow
                        mTabla.Rows.Add(mFila)
                        FormManager.Connection.ValoresPredeterminados(mTabla, mFila)
                        mFila.Item(StringResolver.Decode(-2072622661)) = Empresa
                    Else
                        mFila = mTabla.Rows(0)
                    End If

                    mFila.Item(StringResolver.Decode(-2072629344)) = 1
                    ' Val keeps only the leading number of the key. For example, "0012AB" stores
                    ' 12 and "AB12" stores 0, while the full text goes into the next column.
                    mFila.Item(StringResolver.Decode(-2072632052)) = Val(Valor)
                    mFila.Item(StringResolver.Decode(-2072616119)) = Valor
                    mFila.Item(StringResolver.Decode(-2072617040)) = CDate(Me.cmdFecha.Tag)
                    ' The date is also stored split into year, month and day. For example, a Tag
                    ' of 15 March 1990 writes 1990, 3 and 15.
                    mFila.Item(StringResolver.Decode(-2072620593)) = CDate(Me.cmdFecha.Tag).Year
                    mFila.Item(StringResolver.Decode(-2072630114)) = CDate(Me.cmdFecha.Tag).Month
                    mFila.Item(StringResolver.Decode(-2072588911)) = CDate(Me.cmdFecha.Tag).Day
                    mFila.Item(StringResolver.Decode(-2072579538)) = CLng(Me.txtUsuario.Tag)
                    mFila.Item(StringResolver.Decode(-2072579560)) = Me.txtDocumento1.Text
                    mFila.Item(StringResolver.Decode(-2072635827)) = Me.txtDocumento2.Text
                    mFila.Item(StringResolver.Decode(-2072635821)) = Me.txtDocumento3.Text
                    mFila.Item(StringResolver.Decode(-2072579566)) = Me.txtDocumento4.Text

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, mTabla, StringResolver.Decode(-2072579531), True)

                    ' Indice is read back from the row after the save, so a new record now carries
                    ' the id the save assigned. The later queries in this method use that value.
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
                    Indice = CLng(mFila.Item(StringResolver.Decode(-2072614484)))
                    ActualizarListaDatos(Indice, Me.txtNombre.Text, Valor, Me.txtUsuario.Text, String.Empty, String.Empty, String.Empty)
                    mFila = Nothing
                Finally
                    If Not mTabla Is Nothing Then
                        mTabla.Dispose()
                    End If
                End Try

                Dim mTablita As DataTable
                Dim DuplicarLic As Integer
                Dim DuplicarRN As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072637985) & 1 & StringResolver.Decode(-2072638447) & Me.Empresa & StringResolver.Decode(-2072638461), True)
                Try
                    ' For each row of the first query, a count query for this Indice is run.
                    ' DuplicarLic becomes 0 when the count column is zero and 1 otherwise. It is
                    ' then passed with the person's name to GenerarActividadParametro as a
                    ' PorVencer activity.
                    For Each mFILIDLIC As DataRow In DuplicarRN.Rows
                        DuplicarLic = -1
                        mTablita = FormManager.Connection.Consultar(StringResolver.Decode(-2072638379) & CStr(mFILIDLIC.Item(StringResolver.Decode(-2072638336))) & StringResolver.Decode(-2072638213) & Me.Indice & StringResolver.Decode(-2072622648) & 1 & StringResolver.Decode(-2072623046), True)
                        Try
                            If CLng(mTablita.Rows(0).Item(StringResolver.Decode(-2072625316))) = 0 Then
                                DuplicarLic = 0
                            Else
                                DuplicarLic = 1
                            End If
                        Finally
                            If mTablita IsNot Nothing Then
                                mTablita.Dispose()
                            End If
                        End Try
                        Dim mDescripcion As String = StringResolver.Decode(-2072588917) & Me.txtNombre.Text
                        FormManager.Connection.GenerarActividadParametro(Empresa, CLng(mFILIDLIC.Item(StringResolver.Decode(-2072630672))), Indice, Estructuras.dcTipoObjeto.Identidad, 0, mDescripcion, Estructuras.acTipoActividad.PorVencer, DuplicarLic)
                    Next
                Finally
                    If DuplicarRN IsNot Nothing Then
                        DuplicarRN.Dispose()
                    End If
                End Try

                ' mEmpresa stays 0 when the query returns no row. Only a newly created technician
                ' row stores it.
                Dim mEmpresa As Long = 0
                Dim mTablaEmpresa As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072637678) & Me.Empresa & StringResolver.Decode(-2072588848), True)
                Try
                    If mTablaEmpresa.Rows.Count > 0 Then
                        mEmpresa = CLng(mTablaEmpresa.Rows(0).Item(StringResolver.Decode(-2072614484)))
                    End If
                Finally
                    If mTablaEmpresa IsNot Nothing Then
                        mTablaEmpresa.Dispose()
                    End If
                End Try

                Dim AlmacenTecnico As Long = FormManager.Variables.MostrarAlmacenTecnico(FormManager.Connection, Indice)
                Dim FilaTecnico As DataRow
                Dim mTablaTecnico As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072617098) & AlmacenTecnico, StringResolver.Decode(-2072623920), True, True)
                Try
                    FilaTecnico = Nothing
                    ' When MostrarAlmacenTecnico finds no existing row, one is created with
                    ' defaults and linked to the company, mEmpresa and this Indice. Otherwise the
                    ' existing row is updated. In both cases the name and the prefixed key are
                    ' refreshed on every save.
                    If mTablaTecnico.Rows.Count = 0 Then
                        FilaTecnico = mTablaTecnico.NewRow
                        mTablaTecnico.Rows.Add(FilaTecnico)
                        FormManager.Connection.ValoresPredeterminados(mTablaTecnico, FilaTecnico)
                        FilaTecnico.Item(StringResolver.Decode(-2072623281)) = Me.Empresa
                        FilaTecnico.Item(StringResolver.Decode(-2072617146)) = mEmpresa
                        FilaTecnico.Item(StringResolver.Decode(-2072630772)) = Me.Indice
                    Else
                        FilaTecnico = mTablaTecnico.Rows(0)
                    End If
                    FilaTecnico.Item(StringResolver.Decode(-2072617040)) = 1
                    FilaTecnico.Item(StringResolver.Decode(-2072623977)) = 1
                    FilaTecnico.Item(StringResolver.Decode(-2072614497)) = Me.txtNombre.Text
                    FilaTecnico.Item(StringResolver.Decode(-2072616119)) = StringResolver.Decode(-2072589270) & Me.txtClave.Text

                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)

                    FilaTecnico = Nothing
                Finally
                    If mTablaTecnico IsNot Nothing Then
                        mTablaTecnico.Dispose()
                    End If
                End Try
        End Select

        Return True
    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Moves focus to the first field of the section being edited, then shows the save
        ' controls.
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(Me.txtClave, False)
                Me.txtClave.SelectAll()
            Case 2
                FormManager.Functions.DarFoco(mDocumentos, False)
            Case 5
                FormManager.Functions.DarFoco(Me.txtUsuario, False)
        End Select

        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Each flagged section is unlocked and reloaded, which throws away its edits and clears
        ' its flag. For a new record, CargarContenido takes its reset branch instead.
        If Me.GetRecordList().IsFlaggedById(1) Then
            Me.GetRecordList().SetLockedById(1, False)
            CargarContenido(1)
        End If

        If Me.GetRecordList().IsFlaggedById(5) Then
            Me.GetRecordList().SetLockedById(5, False)
            CargarContenido(5)
        End If

        Me.MostrarGuardar(False)
    End Sub

    Private Sub Opcion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnGrupo1A.CheckedChanged, rbnGrupo1B.CheckedChanged, rbnGrupo2A.CheckedChanged, rbnGrupo2B.CheckedChanged
        ' Changes made before the form has finished loading, or while a section is loading, are
        ' not user edits and are ignored.
        If Not Me.Cargado Or Cargando Then Exit Sub
        CType(sender, Control).Parent.BackColor = FormManager.Colors.FondoVentana(False)
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub

    Protected Overrides Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_LostFocus(sender, e)
        Dim ObjetoControl As Control = CType(sender, Control)
    End Sub

    Private Sub CargarDetalles()
        ' Only fields whose NombreObjeto equals one fixed name get a generated textbox and label
        ' in pnlDetalles.
        For Each Muestra As Estructuras.celCampo In Campos
            If Muestra.Mensaje.NombreObjeto = StringResolver.Decode(-2072637550) Then
                CargarListadoNumero(Muestra.Mensaje)
            End If
        Next
    End Sub

    Private Sub CargarListadoNumero(ByVal e As DrataLor.Estructuras.celMensaje)
        Dim mTextbox As New TextBox

        With mTextbox
            .Name = StringResolver.Decode(-2072637446) & e.NombreContenedor & StringResolver.Decode(-2072616817) & e.IndiceObjeto
            .Text = String.Empty
            .Font = Me.txtNombre.Font
            .Tag = StringResolver.Decode(-2072626740) & e.Tabla & e.Campo
            ' The rows are stacked by IndiceObjeto, starting at 1. With a txtNombre height of 20,
            ' index 3 gives a Top of (20 + 6) × 2 = 52.
            .Top = 0 + ((Me.txtNombre.Height + 6) * (e.IndiceObjeto - 1))
            .Left = Me.txtNombre.Left
            ' The width allows about 7 pixels per character plus 6, then is capped at the width of
            ' txtNombre. For example, Longitud 10 gives 76.
            .Width = 6 + (7 * e.Longitud)
            .MaxLength = e.Longitud
            If .Width > Me.txtNombre.Width Then .Width = Me.txtNombre.Width
            .BackColor = Color.White
        End With

        Dim mLabel As New Label
        With mLabel
            .Name = StringResolver.Decode(-2072637467) & e.NombreContenedor & StringResolver.Decode(-2072616817) & e.IndiceObjeto
            .Width = Me.lblClave.Width
            .Height = Me.lblClave.Height
            .TextAlign = ContentAlignment.TopRight
            .Text = e.Mensaje
            ' The label sits 2 pixels below the top of its textbox and takes lblClave's size and
            ' left edge. It is right-aligned so its text ends next to the box.
            .Top = mTextbox.Top + 2
            .Left = Me.lblClave.Left
            .AutoSize = False
        End With

        Me.pnlDetalles.Controls.Add(mTextbox)
        Me.pnlDetalles.Controls.Add(mLabel)

        mTextbox = Nothing
        mLabel = Nothing
    End Sub

    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim mTextbox As TextBox = CType(sender, TextBox)
        ' The base handler always runs. Positioning cmdUsuario is skipped until the form has
        ' finished loading.
        If Not Cargado Then Exit Sub

        Select Case mTextbox.Name
            Case StringResolver.Decode(-2072624674)
                With mTextbox
                    ' For the first name, cmdUsuario appears only in edit mode and sits 6 pixels
                    ' right of the box. Its Tag keeps the box name so cmdUsuario_Click can pass it
                    ' to ClickBoton.
                    Me.cmdUsuario.Visible = GuardarVisible
                    Me.cmdUsuario.Tag = .Name
                    Me.cmdUsuario.Parent = .Parent
                    Me.cmdUsuario.Location = New Point(.Left + .Width + 6, .Top)
                End With
            Case StringResolver.Decode(-2072626303), StringResolver.Decode(-2072626257), StringResolver.Decode(-2072609712), StringResolver.Decode(-2072578436)
                ' For these four names, the button shows only when the box has text and sits 3
                ' pixels right of it. It is shown whether or not the form is in edit mode.
                If mTextbox.Text.Length > 0 Then
                    With Me.cmdUsuario
                        .Parent = mTextbox.Parent
                        .Left = mTextbox.Left + mTextbox.Width + 3
                        .Top = mTextbox.Top
                        .Tag = mTextbox.Name
                        .Visible = True
                    End With
                End If
            Case Else
                ' Focusing any other box closes the address suggestion panel and the button.
                Me.pnlLlenarCombo.Hide()
                Me.cmdUsuario.Hide()
        End Select
    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Enter
                If Not mControl Is Nothing Then
                    Select Case mControl.Name
                        ' Enter in this one control opens the same selection as clicking
                        ' cmdUsuario. Returning True consumes the key. Every other key and control
                        ' goes to the base handler.
                        Case StringResolver.Decode(-2072624674)
                            ClickBoton(Me.ActiveControl.Name)
                            Return True
                    End Select
                End If
        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub cmdUsuario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUsuario.Click
        ClickBoton(CStr(CType(sender, Button).Tag))
    End Sub

    Private Sub ClickBoton(ByVal mBoton As String)
        ' The collection passes a starting entry, built with index -1, to SeleccionGeneral, which
        ' opens a multiple selection for the current user id and reports the choice back through
        ' Seleccionados.
        Dim mContainerClick As New Collection
        Select Case mBoton
            Case StringResolver.Decode(-2072624674)
                mContainerClick.Add(New Estructuras.celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                Dim mCancelar As Boolean = False
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, Estructuras.tsgTipoSeleccion.SeleccionMultiple, Empresa, 0, CLng(Me.txtUsuario.Tag), AddressOf Seleccionados, True, 1, String.Empty, mContainerClick, 0, mCancelar, String.Empty, String.Empty, Me, Nothing, False)
        End Select

        ' Every item is disposed and then removed, starting from the last one. Collection is
        ' 1-based, so removing at Count never shifts the items still waiting.
        Do While mContainerClick.Count > 0
            DirectCast(mContainerClick(mContainerClick.Count), Estructuras.celValores).Dispose()
            mContainerClick.Remove(mContainerClick.Count)
        Loop
    End Sub

    Private Sub Seleccionados(ByVal mEmpresa As Long, ByVal mTipoSeleccion As Integer, ByVal mContainer As Collection, ByRef mCancelar As Boolean)
        ' An empty result changes nothing. Otherwise only the first selected item is used.
        If mContainer.Count = 0 Then Exit Sub
        Dim UnatCelValores As Estructuras.celValores = CType(mContainer(1), Estructuras.celValores)
        Select Case mTipoSeleccion
            Case Estructuras.tsgTipoSeleccion.SeleccionMultiple
                Me.txtUsuario.Text = UnatCelValores.ColN(2)
                ' An index of -1 marks the no-user entry. It is stored as 0, which keeps txtNombre
                ' editable and leaves the name untouched.
                If UnatCelValores.Indice = -1 Then
                    UnatCelValores.Indice = 0
                End If
                Me.txtUsuario.Tag = UnatCelValores.Indice
                ClickBoton(StringResolver.Decode(-2072579162))

                If UnatCelValores.Indice > 0 Then
                    Me.txtNombre.Text = FormManager.Variables.MostrarNombreUsuario(FormManager.Connection, UnatCelValores.Indice)
                End If
                Me.txtNombre.Enabled = UnatCelValores.Indice = 0
        End Select

        FormManager.Functions.DarFoco(Me.txtClave, False)
        UnatCelValores = Nothing

        ' A user picked this way counts as an edit to section 1, so Guardar will validate and save
        ' it.
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' The documentation control is taken out of the panel before it is cleared and disposed,
        ' so the panel holds no disposed child.
        MyBase.BorrarPrincipal()
        Me.pnlDocumentacion.Controls.Remove(mDocumentos)
        mDocumentos.BorrarTodo()
        mDocumentos.Dispose()
    End Sub

    Private Sub Documento_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDocumento4.CheckedChanged, chkDocumento3.CheckedChanged, chkDocumento2.CheckedChanged, chkDocumento1.CheckedChanged
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)
        ' The user box stays read-only whatever the base method sets. The user can change only
        ' through the selection dialog.
        Me.txtUsuario.ReadOnly = True
    End Sub

    Private Sub cmdFecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFecha.Click
        PrecederFecha()
    End Sub

    Private Function PrecederFecha() As Boolean
        ' The date picker opens only in edit mode. It starts at the date held in cmdFecha.Tag and
        ' allows dates up to now.
        If Not Me.GuardarVisible Then Return False
        Using Forma As New DrataLor.frmSeleccionarFechaHora
            With Forma
                ' The handler is attached only for the dialog's lifetime and removed before the
                ' Using block disposes the form. FechaSeleccionada does the update, and the return
                ' value only reports whether the dialog was cancelled.
                AddHandler Forma.Seleccionados, AddressOf FechaSeleccionada
                Forma.Fecha = CDate(Me.cmdFecha.Tag)

                Forma.Cargar(#1/1/1900#, Now, True, 0, False)
                Forma.ShowDialog(Me)
                RemoveHandler Forma.Seleccionados, AddressOf FechaSeleccionada
                If Forma.DialogResult = System.Windows.Forms.DialogResult.Cancel Then Return False
            End With
        End Using
        Return True
    End Function

    Private Sub FechaSeleccionada(ByVal Fecha As Date, ByVal Cancelado As Boolean, ByVal UsuarioSeleccionado As Integer)
        ' A cancelled pick leaves the date alone. Otherwise the Tag, the display text and the age
        ' label are refreshed together, and section 1 is flagged.
        If Cancelado Then Exit Sub
        Me.cmdFecha.Tag = Fecha
        Me.cmdFecha.Text = FormManager.Functions.Formato(Fecha, Estructuras.tvTipoCampo.Fecha, 0, True, False)
        Me.lblEdad.Text = FormManager.Functions.EdadTotal(Fecha, 1)
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub Texto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtColonia.KeyDown, txtMunicipio.KeyDown, txtEstado.KeyDown, txtCodigoPostal.KeyDown
        ' Backspace clears the chained ids so a later search is not filtered by an old pick. The
        ' three filled branches form a cascade: the widest resets all three ids, the next resets
        ' municipio and colonia, and the last resets only colonia. Each also clears its own
        ' txtDato box. One listed name has an empty branch and resets nothing.
        If Not Me.GuardarVisible Then Exit Sub
        Select Case e.KeyData
            Case Keys.Back
                With CType(sender, TextBox)
                    Select Case .Name
                        Case StringResolver.Decode(-2072609712)
                        Case StringResolver.Decode(-2072611288)
                            Me.mIndiceEstado = 0
                            Me.mIndiceColonia = 0
                            Me.mIndiceMunicipio = 0
                            Me.txtDato5.Text = String.Empty
                        Case StringResolver.Decode(-2072610816)
                            Me.mIndiceColonia = 0
                            Me.mIndiceMunicipio = 0
                            Me.txtDato4.Text = String.Empty
                        Case StringResolver.Decode(-2072610986)
                            Me.mIndiceColonia = 0
                            Me.txtDato3.Text = String.Empty
                    End Select
                End With
            Case Keys.Down
                ' Down arrow moves focus into the suggestion list so it can be walked with the
                ' keyboard.
                FormManager.Functions.DarFoco(Me.pList, False)
        End Select
    End Sub

    Private Sub Busqueda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtColonia.TextChanged, txtMunicipio.TextChanged, txtEstado.TextChanged, txtCodigoPostal.TextChanged
        If Not Me.GuardarVisible Then Exit Sub
        ' ModificandoCampo is True while AsignarValor writes into these boxes, so filling them
        ' from a pick starts no new search.
        If Me.ModificandoCampo Then Exit Sub
        Dim InicioPalabra As Integer
        Select Case CType(sender, TextBox).Name
            Case StringResolver.Decode(-2072578436)
                ' Assigning Text moves the caret to the start, so its position is saved and
                ' restored around the trim. If the trim changes the text, the handler runs once
                ' more on text that is already trimmed.
                InicioPalabra = Me.txtCodigoPostal.SelectionStart
                Me.txtCodigoPostal.Text = Me.txtCodigoPostal.Text.Trim
                Me.txtCodigoPostal.SelectionStart = InicioPalabra
                Me.mTagDia = 1
            Case StringResolver.Decode(-2072626303)
                Me.mTagDia = 2
            Case StringResolver.Decode(-2072626257)
                Me.mTagDia = 3
            Case StringResolver.Decode(-2072609712)
                Me.mTagDia = 4
        End Select
        ' Restarting the timer on every change means only the last text typed before a pause gets
        ' searched.
        Me.tmrBusqueda.Stop()
        Me.tmrBusqueda.Start()
        Me.mValorBusqueda = DirectCast(sender, TextBox).Text
    End Sub

    Private Sub tmrBusqueda_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrBusqueda.Tick
        If FormManager.Connection.GeneralAplicacionDetenida Then Exit Sub
        ' The timer is stopped at once, so each pause in typing causes one search. The list is
        ' cleared first, so a search that gives up early leaves it empty.
        Me.tmrBusqueda.Stop()
        Me.pList.Items.Clear()

        If Me.mValorBusqueda = String.Empty Then Exit Sub
        Dim mConsulta, Valor As String
        Dim PosicionLista As Integer = 0

        Valor = String.Empty
        mConsulta = Me.mValorBusqueda
        FormManager.Functions.CadenaBuscar(mConsulta, StringResolver.Decode(-2072637492), Nothing)
        ' A value that is empty after CadenaBuscar is not searched. mConsulta is used for the name
        ' searches, and a cleaned copy of mValorBusqueda is used for the postal code.
        If mConsulta.Length = 0 Then Exit Sub
        mConsulta = mConsulta.Trim
        Me.mValorBusqueda = Me.mValorBusqueda.Replace(StringResolver.Decode(-2072616111), String.Empty).Replace(StringResolver.Decode(-2072637492), String.Empty).Replace(StringResolver.Decode(-2072620040), String.Empty).Replace(StringResolver.Decode(-2072613486), String.Empty).Replace(StringResolver.Decode(-2072637500), StringResolver.Decode(-2072637892)).Replace(StringResolver.Decode(-2072637897), String.Empty).Replace(StringResolver.Decode(-2072637905), String.Empty)
        Select Case mTagDia
            Case 1
                ' The postal code search waits until at least five characters remain after the
                ' cleanup above.
                If Me.mValorBusqueda.Length < 5 Then Exit Sub
                Valor = StringResolver.Decode(-2072637913) & Me.mValorBusqueda & StringResolver.Decode(-2072637871)
                PosicionLista = Me.txtCodigoPostal.Top + Me.txtCodigoPostal.Height + 5
            Case 2
                Valor = StringResolver.Decode(-2072637776) & 69 & StringResolver.Decode(-2072637818) & mConsulta & StringResolver.Decode(-2072637732)
                PosicionLista = Me.txtEstado.Top + Me.txtEstado.Height + 5
            Case 3
                ' The municipio and colonia queries filter on the id chosen one level up. That id
                ' is 0 when nothing has been picked there.
                Valor = StringResolver.Decode(-2072637776) & 70 & StringResolver.Decode(-2072637746) & Me.mIndiceEstado & StringResolver.Decode(-2072637818) & mConsulta & StringResolver.Decode(-2072637732)
                PosicionLista = Me.txtMunicipio.Top + Me.txtEstado.Height + 5
            Case 4
                Valor = StringResolver.Decode(-2072637776) & 71 & StringResolver.Decode(-2072638447) & Me.mIndiceMunicipio & StringResolver.Decode(-2072637818) & mConsulta & StringResolver.Decode(-2072637732)
                PosicionLista = Me.txtColonia.Top + Me.txtColonia.Height + 5
        End Select

        Dim mTabla As DataTable = FormManager.Connection.Consultar(Valor, True)
        Try
            For Each mFila As DataRow In mTabla.Rows
                ' Each row becomes a celValores with the row id as Indice and the display text.
                ' AsignarValor later reads the Indice back from the selected item.
                Me.pList.Items.Add(New Estructuras.celValores(CLng(mFila.Item(StringResolver.Decode(-2072614484))), CStr(mFila.Item(StringResolver.Decode(-2072639184))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        Finally
            If Not mTabla Is Nothing Then
                mTabla.Dispose()
            End If
        End Try

        ' The panel is moved below the box being searched, 5 pixels lower, and brought to the
        ' front so it covers the controls below.
        Me.pnlLlenarCombo.Top = PosicionLista
        Me.pnlLlenarCombo.BringToFront()
        Me.pnlLlenarCombo.Show()
        Me.pList.Refresh()
    End Sub

    Private Sub AsignarValor()
        If Not Me.pList.SelectedItem Is Nothing Then
            ' ModificandoCampo is raised before any text is set, so Busqueda_TextChanged ignores
            ' the writes below. The panel is hidden before the lookup.
            Me.ModificandoCampo = True
            pnlLlenarCombo.Hide()
            Dim mLocalidad As Long
            mLocalidad = CType(Me.pList.SelectedItem, Estructuras.celValores).Indice
            Select Case Me.mTagDia
                Case 1
                    Dim mTablaDom As DataTable
                    mTablaDom = FormManager.Connection.Consultar(StringResolver.Decode(-2072639185) & mLocalidad, True)
                    Try
                        If mTablaDom.Rows.Count > 0 Then
                            With mTablaDom.Rows(0)
                                ' A postal code pick replaces the whole address. The ids are
                                ' cleared, then the four boxes and three ids are filled from the
                                ' single row found.
                                Me.mIndiceColonia = 0
                                Me.mIndiceMunicipio = 0
                                Me.mIndiceEstado = 0
                                Me.txtCodigoPostal.Text = CStr(.Item(StringResolver.Decode(-2072639028)))
                                Me.txtEstado.Text = CStr(.Item(StringResolver.Decode(-2072639033)))
                                Me.txtMunicipio.Text = CStr(.Item(StringResolver.Decode(-2072639438)))
                                Me.txtColonia.Text = CStr(.Item(StringResolver.Decode(-2072639455)))
                                Me.mIndiceEstado = CLng(.Item(StringResolver.Decode(-2072639457)))
                                Me.mIndiceMunicipio = CLng(.Item(StringResolver.Decode(-2072639488)))
                                Me.mIndiceColonia = CLng(.Item(StringResolver.Decode(-2072639371)))
                            End With
                        End If
                    Finally
                        If mTablaDom IsNot Nothing Then
                            mTablaDom.Dispose()
                        End If
                    End Try

                    FormManager.Functions.DarFoco(Me.txtCalle, False)
                Case 2
                    Using mTablaEstado As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072639399) & mLocalidad, True)
                        If mTablaEstado.Rows.Count > 0 Then
                            With mTablaEstado.Rows(0)
                                ' A new estado makes the old municipio and colonia ids stale, so
                                ' they are cleared. Focus then moves to the next box in the chain.
                                Me.mIndiceColonia = 0
                                Me.mIndiceMunicipio = 0
                                Me.txtEstado.Text = CStr(.Item(StringResolver.Decode(-2072639033)))
                                Me.mIndiceEstado = CLng(.Item(StringResolver.Decode(-2072639457)))
                            End With
                        End If
                    End Using

                    FormManager.Functions.DarFoco(Me.txtMunicipio, False)
                Case 3
                    Dim mTablaMunicipio As DataTable
                    mTablaMunicipio = FormManager.Connection.Consultar(StringResolver.Decode(-2072639233) & mLocalidad, True)
                    Try
                        If mTablaMunicipio.Rows.Count > 0 Then
                            With mTablaMunicipio.Rows(0)
                                ' A new municipio clears only the colonia id. The estado id stays
                                ' as chosen.
                                Me.mIndiceColonia = 0
                                Me.txtMunicipio.Text = CStr(.Item(StringResolver.Decode(-2072639438)))
                                Me.mIndiceMunicipio = CLng(.Item(StringResolver.Decode(-2072639488)))
                            End With
                        End If
                    Finally
                        If mTablaMunicipio IsNot Nothing Then
                            mTablaMunicipio.Dispose()
                        End If
                    End Try

                    FormManager.Functions.DarFoco(Me.txtColonia, False)
                Case 4
                    Dim mTablaColonia As DataTable
                    mTablaColonia = FormManager.Connection.Consultar(StringResolver.Decode(-2072638699) & mLocalidad, True)
                    Try
                        If mTablaColonia.Rows.Count > 0 Then
                            With mTablaColonia.Rows(0)
                                Me.txtColonia.Text = CStr(.Item(StringResolver.Decode(-2072639455)))
                                Me.mIndiceColonia = CLng(.Item(StringResolver.Decode(-2072639371)))
                            End With
                        End If
                    Finally
                        If mTablaColonia IsNot Nothing Then
                            mTablaColonia.Dispose()
                        End If
                    End Try
                    FormManager.Functions.DarFoco(Me.txtCalle, False)
            End Select
            ModificandoCampo = False
        End If

    End Sub

    Private Sub AsignarValorClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pList.DoubleClick
        AsignarValor()
    End Sub

    Private Sub AsignarValorEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pList.KeyDown
        Select Case e.KeyData
            Case Keys.Enter
                AsignarValor()
                ' SuppressKeyPress stops the Enter that picked an item from also reaching other
                ' key handling.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only key-down messages are handled, that is WM_KEYDOWN (&H100) and WM_SYSKEYDOWN
        ' (&H104). Escape first closes an open suggestion panel and is consumed. It reaches the
        ' base handler only when the panel is already hidden.
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData
                Case Keys.Escape
                    If Me.pnlLlenarCombo.Visible Then
                        Me.pnlLlenarCombo.Hide()
                        Return True
                    End If
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
