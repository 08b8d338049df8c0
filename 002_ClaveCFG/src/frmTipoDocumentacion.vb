' Edits one TiposDocumentacion record on a tabbed form whose tabs (fichas) load lazily, using the
' record list's enabled, locked (loaded) and flagged (changed) states for each ficha id. Ficha 1
' holds the bound fields, a value chosen through a selection dialog and kept in txtRazonSocial.Tag
' (saved to the Pais column), and the lvReferencias list, which is stored as
' EstructurasDocumentacion rows. User edits set flag 1, and Guardar validates and saves only ficha
' 1. Save writes the main row, generates activities according to mTipoObjeto, and then syncs the
' reference rows in list order. Selection dialogs report back through the Seleccionados callback,
' with tipo 1 for the single value and tipo 2 for references.
Imports DrataLor.Estructuras

Public Class frmTipoDocumentacion
    ''' <summary>
    ''' Set from Opcion1 in Cargar. Save writes it to TipoObjeto on a new row and uses it to pick
    ''' the activity branch: Empresa or Documento. Any other value generates no activities.
    ''' </summary>
    Private mTipoObjeto As dcTipoObjeto

    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                               ByVal mEmpresa As Long, _
                               ByVal Opcion1 As Long, _
                               ByVal Opcion2 As Long, _
                               ByVal mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ' The Long is cast straight to the enum, so any number is accepted; values matching
        ' neither branch in Save are stored but trigger nothing else.
        mTipoObjeto = CType(Opcion1, dcTipoObjeto)

        ' Ficha 0 is the general button setup; it runs before TerminarCarga, and the window title
        ' is taken from txtAbreviatura afterwards.
        AplicacionBotones(0)
        TerminarCarga()

        TituloVentana(txtAbreviatura)
    End Sub

#Region "Fichas"
    ''' <summary>
    ''' Cargando stays True while buttons and data are applied, so the CheckedChanged handler
    ''' ignores programmatic changes and does not mark ficha 1 as changed. After every tab click
    ''' txtRazonSocial is made read-only, so its value changes only through the selection dialog.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True

        'Los Botones de funcionalidades son independientes de cargar o no los datos relaconados
        '------------------------------------------------------------------------------------
        AplicacionBotones(IndiceContenido)

        ' Returns at once if this ficha is already locked, so revisiting a tab does not query
        ' again or duplicate list items.
        AplicacionCargarDatos(IndiceContenido)
        '------------------------------------------------------------------------------------

        Select Case IndiceContenido
            ' Only ficha 1 gets an initial focus target.
            Case 1
                FormManager.Functions.DarFoco(txtAbreviatura, False)
        End Select

        Cargando = False
        'Mostrar la ficha seleccionada
        MyBase.FichaClick(mBoton, IndiceContenido)

        'Opciones no editables
        '------------------------------------------
        txtRazonSocial.ReadOnly = True
    End Sub
#End Region
#Region "Fichas: Propiedades"
    ''' <summary>
    ''' With 0 it performs the general setup; any other value enables that ficha id in the record
    ''' list, once.
    ''' </summary>
    Private Sub AplicacionBotones(ByVal Ficha As Long)
        Select Case Ficha
            Case 0
                btnReferenciaAnadir.Image = FormManager.Functions.IconosGeneral.Images("Añadir")
                btnReferencia.Image = FormManager.Functions.IconosGeneral.Images("Quitar")

                BotonGeneral(tbsFicha)
                ' The menu configuration is added only while the record list has no items, so
                ' later calls with 0 do not add it again.
                If GetRecordList().GetItemCount() = 0 Then
                    AgregarMenuConfig("Documentacion", 1, 1)
                End If

                ' Save/Cancel stay hidden until the user starts editing (Modificar) or a new
                ' record is loaded.
                MostrarGuardar(False)
            Case Else
                ' A ficha that is already enabled is left as is.
                If GetRecordList().IsEnabledById(Ficha) = True Then Exit Sub
                GetRecordList().SetEnabledById(Ficha, True)
        End Select
    End Sub

    ''' <summary>
    ''' Locked means loaded. In Nuevo mode no query runs: whichever ficha is asked for, ficha 1 gets
    ''' defaults and is locked. Otherwise the ficha's data is queried, and the ficha is unflagged
    ''' and locked.
    ''' </summary>
    Private Sub AplicacionCargarDatos(ByVal Ficha As Long)
        'Si la ficha ya está cargada, salimos
        'Si no, marcarla como cargada
        If GetRecordList().IsLockedById(Ficha) = True Then Exit Sub
        ' New record: enable ficha 1 and fill defaults instead of reading the table.
        If Nuevo = True Then
            'Valores
            'Cargarlos y Marcarla como cargada
            AplicacionBotones(1)

            'Datos por defecto
            txtRazonSocial.Tag = 0
            ' Tag 0 with the text from MostrarUsuario(…, 0) is the same pair the edit path shows
            ' when the stored Pais is 0.
            txtRazonSocial.Text = FormManager.Variables.MostrarUsuario(FormManager.Connection, 0)

            ' The flag is cleared so that defaults alone are not a change; Guardar in Nuevo mode
            ' returns False until some edit sets flag 1.
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)

            ' In Nuevo mode Save is offered straight away, without going through Modificar.
            MostrarGuardar(True)
        Else
            'Seleccionamos los datos de cada ficha por separado
            'y rellenamos sus controles con estos datos
            Select Case Ficha
                Case 1
                    'Consulta de todos los datos necesarios para construir el control 
                    Using tTipoDocumentacion As DataTable = FormManager.Connection.Consultar("TiposDocumentacion WHERE Indice = " & Indice, True)
                        ' Bound controls are filled from the table first; the row is then read
                        ' directly, so a row with this Indice must exist or Rows(0) throws.
                        FormManager.Connection.CargarCamposVentana(Me, Campos, tTipoDocumentacion, "TiposDocumentacion", False)

                        With tTipoDocumentacion.Rows(0)
                            'Pais
                            txtRazonSocial.Tag = CType(.Item("Pais"), Long)

                            ' A stored 0 shows the same text as a new record; any other value is
                            ' resolved through MostrarNombreUsuario.
                            If CLng(txtRazonSocial.Tag) = 0 Then
                                txtRazonSocial.Text = FormManager.Variables.MostrarUsuario(FormManager.Connection, 0)
                            Else
                                txtRazonSocial.Text = FormManager.Variables.MostrarNombreUsuario(FormManager.Connection, CLng(.Item("Pais")))
                            End If
                        End With
                    End Using

                    'Referencias
                    Using tEstructura As DataTable = _
                        FormManager.Connection.Consultar("SELECT EstructurasDocumentacion.*" & _
                                      " FROM EstructurasDocumentacion" & _
                                      " WHERE EstructurasDocumentacion.TipoDocumentacion = " & Indice & _
                                      " AND EstructurasDocumentacion.TipoObjeto = " & CType(dcTipoObjeto.ClasificacionDocumentacion, Integer) & _
                                      " AND EstructurasDocumentacion.TipoObjetoPropietario = " & CType(dcTipoObjeto.TipoDocumentacion, Integer) & _
                                      " AND EstructurasDocumentacion.Seccion = " & CType(tsSeccion.TiposDocumentacionClasificacionDocumentacion, Byte) & _
                                      " ORDER BY EstructurasDocumentacion.Orden", True)
                        ' Rows come in Orden order, so the list shows the saved order. Each item's
                        ' Tag holds ObjetoSeleccionado, which Save matches rows on, and its Name
                        ' is the key that Seleccionados checks: ObjetoSeleccionado 25 gives
                        ' "Tabla25".
                        For Each oRow As DataRow In tEstructura.Rows
                            Dim Item As New System.Windows.Forms.ListViewItem
                            With Item
                                ' The display text is read from the row's TipoObjeto column
                                ' through DecodeText.
                                .Text = SessionManager.DecodeText(CStr(oRow.Item("TipoObjeto")))
                                .Tag = CType(oRow.Item("ObjetoSeleccionado"), Long)

                                .Name = "Tabla" & CStr(oRow.Item("ObjetoSeleccionado"))
                            End With

                            lvReferencias.Items.Add(Item)
                            Item = Nothing
                        Next
                    End Using
            End Select

            'La ficha ha sido cargada
            GetRecordList().SetFlaggedById(Ficha, False)
            ' Marking the ficha loaded is what makes the lock check at the top skip it next time;
            ' Cancelar and Guardar unlock it to force a reload.
            GetRecordList().SetLockedById(Ficha, True)
        End If
    End Sub
#End Region
#Region "Fichas: Guardar"
    ''' <summary>
    ''' Order matters: validate ficha 1, save ficha 1, reset the form state, then return the base
    ''' Guardar result. Any earlier False stops the chain before the base call.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        ' In Nuevo mode nothing is validated or saved unless GetRecordList().IsFlaggedById(1) is True.
        If Nuevo = True And GetRecordList().IsFlaggedById(1) = False Then Return False

        'Validar solo la ficha que estamos grabando
        If Validado(1) = False Then Return False

        'Guardar solo la ficha que estamos grabando
        If Save(1) = False Then Return False

        ' If Nuevo is still True here, the reload below takes the defaults branch of
        ' AplicacionCargarDatos, leaving the form ready for another new record.
        If Nuevo = True Then
            'Puede que hayamos intentado "En Nuevo": pasamos de Nuevo a Modificar automáticamente
            'aunque dentro de Guardar existe una posibilidad de que se "Quede" en modo Nuevo
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            ' Unlocking is required; otherwise AplicacionCargarDatos(1) would return at its lock
            ' check without reloading.
            GetRecordList().SetLockedById(1, False)

            'Actualizo la ficha con los datos, dentro de Nuevo
            AplicacionCargarDatos(1)
        Else
            'Sólo si ya nos hemos salido del Modo Nuevo,
            '    pues podemos dejar de guardar y seguir con el proceso normal
            'No podremos grabar hasta que cambiemos algo
            MostrarGuardar(False)
            ' With the flag cleared, a later Guardar without edits passes through Validado and
            ' Save, which both return True for an unflagged ficha.
            GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' An unflagged ficha passes without checks, and ficha numbers other than 1 always pass. On
    ''' failure it selects the tab reported by the validation, shows the message and focuses the
    ''' offending control.
    ''' </summary>
    Private Function Validado(ByVal Ficha As Long) As Boolean
        If GetRecordList().IsFlaggedById(Ficha) = False Then Return True

        Dim mVal As ValidacionCampo
        Select Case Ficha
            Case 1
                'Validar los controles de la ficha
                mVal = FormManager.Connection.ValidarCamposVentana(Me, Campos, "TiposDocumentacion", False)
                If mVal.Valido = False Then
                    GetRecordList().SelectByNumber(mVal.IndiceContenido)
                    ' The shown text comes from a system message with the validation's error text.
                    MsgBox(FormManager.Variables.MostrarSistema("4083", mVal.MensajeError), MsgBoxStyle.Information, "Aviso")
                    FormManager.Functions.DarFoco(mVal.Objeto, True)
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Runs in three stages for ficha 1: write the main row, generate activity entries, then sync
    ''' the references. The later stages use Indice as set by the first stage.
    ''' </summary>
    Private Function Save(ByVal Ficha As Long) As Boolean
        If GetRecordList().IsFlaggedById(Ficha) = False Then Return True
        Select Case Ficha
            Case 1
                'Grabar los datos en la tabla TiposDocumentacion
                Using TDocumentacion As DataTable = FormManager.Connection.Consultar("TiposDocumentacion WHERE Indice = " & Indice, "TiposDocumentacion", True, True)
                    Dim oRow As DataRow
                    ' Only a new row gets TipoObjeto, Seccion 0 and Empresa; an existing row keeps
                    ' them and is taken as the first row of the query.
                    If Nuevo = True Then 'Nuevo
                        oRow = TDocumentacion.NewRow
                        oRow.Item("TipoObjeto") = mTipoObjeto
                        oRow.Item("Seccion") = 0
                        oRow.Item("Empresa") = Empresa

                        'Añadir la fila
                        TDocumentacion.Rows.Add(oRow)
                    Else
                        oRow = TDocumentacion.Rows(0)
                    End If

                    'Aplicar los cambios de la ficha

                    oRow.Item("Pais") = CType(txtRazonSocial.Tag, Long)
                    oRow.Item("Fecha") = 1

                    'Grabar la tabla
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, TDocumentacion, "TiposDocumentacion", False)
                    FormManager.Connection.Guardar("TiposDocumentacion", True)
                    'Actualizo la ficha con los últimos valores
                    'Si es modificacion no me da el valor y lo tengo que poner yo
                    'Si estoy Nuevo, me da el valor del resultado de guardar el nuevo indice
                    Indice = CType(oRow.Item("Indice"), Long)
                    ' Indice is read back from the row after writing, so a new record's generated
                    ' index is what the list refresh and the queries below use.
                    ActualizarListaDatos(Indice, txtAbreviatura.Text)
                    oRow = Nothing
                End Using

                'Actividades
                '-----------------------------------------------------------------------
                If mTipoObjeto = dcTipoObjeto.Empresa Then
                    ' Company branch: loads the company's data for RazonSocial, gets a 0/1 state
                    ' from the Bloqueado column of its DocumentosDocumentacion row with DT 0, and
                    ' generates one activity.
                    Dim TEmpresa As New celEmpresa
                    FormManager.Variables.MostrarDatosEmpresa(FormManager.Connection, TEmpresa, Empresa, False)

                    Dim mEstadoEmpresa As Integer = -1
                    Using tDB As DataTable = FormManager.Connection.Consultar("SELECT DocumentosDocumentacion.*" & _
                                                            " FROM DocumentosDocumentacion" & _
                                                            " WHERE DocumentosDocumentacion.TipoDocumento = " & Indice & _
                                                            " AND DocumentosDocumentacion.Empresa = " & Empresa & _
                                                            " AND DocumentosDocumentacion.TipoObjeto = " & CType(dcTipoObjeto.Empresa, Integer) & _
                                                            " AND DocumentosDocumentacion.DT = 0", True)
                        ' Bloqueado 0 gives state 0 and any other value gives 1; the query must
                        ' return a row or Rows(0) throws.
                        If CLng(tDB.Rows(0).Item("Bloqueado")) = 0 Then
                            mEstadoEmpresa = 0
                        Else
                            mEstadoEmpresa = 1
                        End If
                    End Using

                    ' The activity text key is followed by the company's RazonSocial.
                    Dim mDtxt As String = "MovsEmpresas.Objeto.TituloAcademico" & TEmpresa.RazonSocial
                    FormManager.Connection.GenerarActividadParametro(Empresa, CLng(txtRazonSocial.Tag), Empresa, dcTipoObjeto.Empresa, 0, mDtxt, acTipoActividad.crA, mEstadoEmpresa)
                End If

                ' Document branch: for each DocumentosDocumentacion row whose TipoDocumento equals
                ' Empresa and TipoObjeto is 1, its own Bloqueado state is looked up and one
                ' activity is generated for that document.
                If mTipoObjeto = dcTipoObjeto.Documento Then
                    Using tDB As DataTable = FormManager.Connection.Consultar("SELECT DocumentosDocumentacion.*" & _
                                                            " FROM DocumentosDocumentacion" & _
                                                            " WHERE DocumentosDocumentacion.TipoDocumento = " & Empresa & _
                                                            " AND DocumentosDocumentacion.TipoObjeto = 1", True)
                        For Each oRow2 As DataRow In tDB.Rows
                            Dim mEstado As Integer = -1
                            Using tBloqueado As DataTable = FormManager.Connection.Consultar("SELECT DocumentosDocumentacion.*" & _
                                                                           " FROM DocumentosDocumentacion" & _
                                                                           " WHERE DocumentosDocumentacion.TipoDocumento = " & Indice & _
                                                                           " AND DocumentosDocumentacion.Empresa = " & CLng(oRow2.Item("Indice")) & _
                                                                           " AND DocumentosDocumentacion.TipoObjeto = " & CType(dcTipoObjeto.Documento, Integer) & _
                                                                           " AND DocumentosDocumentacion.DT = 0", True)
                                If CLng(tBloqueado.Rows(0).Item("Bloqueado")) = 0 Then
                                    mEstado = 0
                                Else
                                    mEstado = 1
                                End If
                            End Using

                            ' The document name is decoded before being added to the activity
                            ' text.
                            Dim mDtxt As String = "MovsDocumentos.Objeto.TituloAcademico" & SessionManager.DecodeText(CStr(oRow2.Item("Nombre")))
                            FormManager.Connection.GenerarActividadParametro(Empresa, CLng(txtRazonSocial.Tag), CLng(oRow2.Item("Indice")), dcTipoObjeto.Documento, 0, mDtxt, acTipoActividad.crA, mEstado)
                        Next
                    End Using
                End If
                '-----------------------------------------------------------------------

                'Consulta de las referencias
                '-----------------------------------------------------------------------
                Using tReferencias As DataTable = FormManager.Connection.Consultar("SELECT EstructurasDocumentacion.*" & _
                                                                 " FROM EstructurasDocumentacion" & _
                                                                 " WHERE EstructurasDocumentacion.TipoDocumentacion = " & Indice & _
                                                                 " AND EstructurasDocumentacion.TipoObjeto = " & CType(dcTipoObjeto.ClasificacionDocumentacion, Integer) & _
                                                                 " AND EstructurasDocumentacion.Seccion = " & CType(tsSeccion.TiposDocumentacionClasificacionDocumentacion, Byte) & _
                                                                 " AND EstructurasDocumentacion.TipoObjetoPropietario = " & CType(dcTipoObjeto.TipoDocumentacion, Integer), _
                                                                 "TiposDocumentacion", _
                                                                 True, _
                                                                 True)
                    Dim oRow As DataRow
                    'Comprobar los elementos añadidos
                    For Each Item As System.Windows.Forms.ListViewItem In lvReferencias.Items
                        ' Matches by the item's Tag: Tag 25 filters "ObjetoSeleccionado = 25".
                        ' With no match a new row is built with this Indice, the fixed
                        ' TipoObjeto/TipoObjetoPropietario/Seccion values and DT 0.
                        Dim rows() As DataRow = tReferencias.Select("ObjetoSeleccionado = " & CStr(Item.Tag))
                        If rows.Length = 0 Then 'Nuevo
                            oRow = tReferencias.NewRow

                            oRow.Item("TipoDocumentacion") = Indice
                            oRow.Item("ObjetoSeleccionado") = Item.Tag
                            oRow.Item("TipoObjeto") = dcTipoObjeto.ClasificacionDocumentacion
                            oRow.Item("TipoObjetoPropietario") = dcTipoObjeto.TipoDocumentacion
                            oRow.Item("Seccion") = tsSeccion.TiposDocumentacionClasificacionDocumentacion
                            oRow.Item("Orden") = 0
                            oRow.Item("DT") = 0

                            'Añadir la fila
                            tReferencias.Rows.Add(oRow)
                        Else
                            oRow = rows(0)
                        End If
                        ' Orden is set from list position on both new and existing rows, so the
                        ' third item gets 3 and the load query's ORDER BY Orden gives the list
                        ' back in the same order.
                        oRow.Item("Orden") = Item.Index + 1
                        oRow.Item("Fecha") = 1

                        oRow = Nothing
                    Next
                    'Grabo.
                    FormManager.Connection.Guardar("TiposDocumentacion", True)

                    'Lista basica de elementos
                    FormManager.Connection.ProcesarEliminados(lvReferencias, tReferencias, "DT", "ObjetoSeleccionado")
                End Using
                '-----------------------------------------------------------------------
        End Select

        Return True
    End Function
#End Region
#Region "General"
    ''' <summary>
    ''' Besides focusing and selecting the abbreviation on ficha 1, it restores the two checkboxes'
    ''' mutual exclusion from their current state: a checked box disables the other.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(txtAbreviatura, False)
                txtAbreviatura.SelectAll()
        End Select
        MostrarGuardar(True)
        chbTematico.Enabled = Not chbTitulacion.Checked
        chbTitulacion.Enabled = Not chbTematico.Checked
    End Sub

    ''' <summary>
    ''' Only when ficha 1 has unsaved changes is it unlocked and reloaded, from the table or from
    ''' defaults in Nuevo mode; Save/Cancel are hidden either way.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) = True Then
            GetRecordList().SetLockedById(1, False)
            AplicacionCargarDatos(1)
        End If

        MostrarGuardar(False)
    End Sub

    ''' <summary>
    ''' Skipped while loading. Otherwise it marks ficha 1 as changed and keeps at most one of the
    ''' two boxes checked. If chbTematico is checked while chbTitulacion is checked, unchecking
    ''' chbTitulacion re-enters this handler and re-enables chbTematico, and then chbTitulacion is
    ''' disabled.
    ''' </summary>
    Private Sub Check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbTitulacion.CheckedChanged, chbTematico.CheckedChanged
        'Pongo el codigo en esta rutina y asi me aseguro no hacerlo 2 veces.
        If Cargado = False Or Cargando = True Then Exit Sub
        GetRecordList().SetFlaggedById(1, True)

        Select Case DirectCast(sender, System.Windows.Forms.CheckBox).Name
            Case "chbTematico"
                If chbTematico.Checked = True Then
                    chbTitulacion.Checked = False
                    chbTitulacion.Enabled = False
                Else
                    'Cuando se deselecciona
                    chbTitulacion.Enabled = True
                End If
            Case "chbTitulacion"
                If chbTitulacion.Checked = True Then
                    chbTematico.Checked = False
                    chbTematico.Enabled = False
                Else
                    'Cuando se deselecciona
                    chbTematico.Enabled = True
                End If
        End Select
    End Sub
#End Region
#Region "Texto"
    ''' <summary>
    ''' While Save is visible, focusing txtRazonSocial moves btnNumero into the same parent, 6 px to
    ''' its right: Left 100 and Width 200 give x 306. Its Tag gets the control name for
    ''' btnBoton_Click; focusing any other text box hides it.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)

        'Si el botón no está visible, no se necesita ocultar
        If GuardarVisible = False Then Exit Sub

        Select Case DirectCast(sender, Control).Name
            Case "txtRazonSocial"
                Dim ctrl As TextBox = txtRazonSocial

                btnNumero.Visible = GuardarVisible
                btnNumero.Tag = ctrl.Name
                btnNumero.Parent = ctrl.Parent
                btnNumero.Location = New Point(ctrl.Left + ctrl.Width + 6, ctrl.Top)
            Case Else
                btnNumero.Hide()
        End Select
    End Sub

    Private Sub btnBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnNumero.Click
        ' The button's Tag holds the name of the text box it was placed next to, which selects the
        ' case in BotonClick.
        BotonClick(CStr(DirectCast(sender, Button).Tag))
    End Sub

    ''' <summary>
    ''' Opens the selection dialog that matches the name. Tipo 1 has the current Tag preselected and
    ''' an extra -1 entry; tipo 2 skips the indices already in lvReferencias. Names with no case
    ''' open nothing. Results arrive in Seleccionados.
    ''' </summary>
    Private Overloads Sub BotonClick(ByVal mNombre As String)
        Dim colValores As New Collection
        ' An empty array (upper bound -1) that ProcesarIndiceSaltar fills from the list.
        Dim mIndicesSaltar(-1) As Long

        Select Case mNombre
            Case "txtRazonSocial"
                colValores.Add(New celValores(-1, FormManager.Variables.MostrarSistema("Nacional", 16), "", "", "", "", "", ""))
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Paises, Empresa, 0, CLng(txtRazonSocial.Tag), AddressOf Seleccionados, True, 1, "", colValores, 0, False, "", "", Me, Nothing, False)
            Case "btnReferenciaAnadir"
                FormManager.Functions.ProcesarIndiceSaltar(mIndicesSaltar, lvReferencias)
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.ClasificacionDocumentacion, Empresa, Indice, 0, AddressOf Seleccionados, False, 2, "", Nothing, 0, False, "", "", Me, mIndicesSaltar, False)
        End Select

        ' Collection is 1-based, so colValores(Count) is the last item; it is disposed and removed
        ' from the end until none remain.
        Do While colValores.Count > 0
            CType(colValores(colValores.Count), celValores).Dispose()
            colValores.Remove(colValores.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Tipo 1 takes the first returned value and maps the extra -1 entry to 0, the value that
    ''' loading shows as default, then marks ficha 1 changed. Tipo 2 adds each value not already
    ''' listed.
    ''' </summary>
    Private Sub Seleccionados(ByVal mIndice As Long, ByVal mTipo As Integer, ByVal mValores As Collection, ByRef mCancelar As Boolean)
        Select Case mTipo
            Case 1
                If mValores.Count = 0 Then Exit Sub
                Dim oValor As celValores = CType(mValores(1), celValores)
                Select Case mTipo
                    Case 1
                        If oValor.Indice = -1 Then oValor.Indice = 0
                        txtRazonSocial.Tag = oValor.Indice
                        BotonClick("txtPais")
                        txtRazonSocial.Text = oValor.ColN(1)
                End Select
                oValor = Nothing
                GetRecordList().SetFlaggedById(1, True)
            Case 2
                Dim lvLista As ListView = Nothing
                Select Case mTipo
                    Case 2
                        lvLista = lvReferencias
                End Select
                For Each oValor As celValores In mValores
                    ' The key "Tabla" & Indice matches the naming used when loading, so an entry
                    ' chosen again (Indice 25 → "Tabla25") is not added twice, and the flag is set
                    ' only when something is added.
                    If Not lvLista.Items.ContainsKey("Tabla" & oValor.Indice) Then
                        Dim Item As New System.Windows.Forms.ListViewItem
                        With Item
                            .Text = oValor.ColN(1)
                            .Tag = oValor.Indice
                            .Name = "Tabla" & oValor.Indice
                        End With
                        lvLista.Items.Add(Item)
                        Item = Nothing
                        GetRecordList().SetFlaggedById(1, True)
                    End If
                Next
                FormManager.Functions.DarFoco(lvLista, False)
        End Select
    End Sub

    ''' <summary>
    ''' Flag 1 is set after the call whatever QuitarElemento removed, so the next Guardar runs Save
    ''' and the references are resynced against the list.
    ''' </summary>
    Private Sub BotonEliminarPulsado(ByVal Lista As Integer)
        Select Case Lista
            Case 1
                FormManager.Functions.QuitarElemento(lvReferencias, FormManager.Languages.MensajePantallaReferencia(Nombre, "Referencia", 2, ""))
        End Select
        GetRecordList().SetFlaggedById(1, True)
    End Sub
#End Region

#Region "Otros métodos"
    ''' <summary>
    ''' btnNumero is hidden each time Save/Cancel are toggled; Texto_GotFocus shows it again only
    ''' while Save is visible.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        'Mostrar Guardar/Cancelar y ocultar los botones
        btnNumero.Hide()

        'Modificaciones
        MyBase.MostrarGuardar(Valor)
    End Sub

    ''' <summary>
    ''' Enter on txtRazonSocial opens the same dialog as btnNumero and returns True so the base does
    ''' not handle the key; everything else goes to the base.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        If mControl IsNot Nothing AndAlso mControl.Name = "txtRazonSocial" Then
            Select Case keydata
                Case Keys.Enter
                    BotonClick("txtRazonSocial")
                    Return True
            End Select
        End If

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' The button name itself is the key, and "btnReferenciaAnadir" is the case in BotonClick that
    ''' opens the reference dialog.
    ''' </summary>
    Private Sub TextoBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReferenciaAnadir.Click
        Dim V As String = DirectCast(sender, Button).Name
        BotonClick(V)
    End Sub

    ''' <summary>
    ''' List 1 in BotonEliminarPulsado is lvReferencias.
    ''' </summary>
    Private Sub Referencias_Eliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReferencia.Click
        BotonEliminarPulsado(1)
    End Sub
#End Region
End Class
