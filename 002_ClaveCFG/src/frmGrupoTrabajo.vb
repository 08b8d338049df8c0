' Edits one work group: its name and a set of permission switches spread over nine or ten tabs of
' checkbox lists, read from and written to the database through FormManager.Connection. Cargar
' records the group key (0 for a new group), builds the toolbar and tabs once, then loads the
' stored name and checks. Each list item's Name, formed as its group name plus "/" plus an option
' code, is the key matched against the permission rows. The form switches between read-only and
' edit mode through Seleccionar, and edits raise mCambioContenido, which drives the prompt on
' close, F7 and Cancel. Saving writes the group row, then one permission row per item, and finally
' refreshes the caller's ListBox.
Imports DrataLor.Estructuras

Public Class frmGrupoTrabajo
    ''' <summary>
    ''' Holds Cargar's second argument; it is written as the company column of a new group row and
    ''' passed when workflow captions are looked up.
    ''' </summary>
    Private mGrupo As Long
    ''' <summary>
    ''' True while the form edits a group that has no stored key yet. It decides insert or update on
    ''' save, the default check state of new items and how Cancel behaves.
    ''' </summary>
    Private mNuevo As Boolean
    ''' <summary>
    ''' Key of the group being edited, where 0 means new. It filters the name and permission
    ''' queries, owns new permission rows, and after the first save holds the stored key.
    ''' </summary>
    Private mEmpresa As Long
    ''' <summary>
    ''' Pending unsaved change, raised by name edits, checks made in edit mode and the mark/unmark
    ''' buttons. It is cleared after every load and save.
    ''' </summary>
    Private mCambioContenido As Boolean = False
    Private mOpciones As Collection
    ''' <summary>
    ''' True only while Cargar runs.
    ''' </summary>
    Private mInicializar As Boolean = False
    ''' <summary>
    ''' Becomes True at the end of Cargar. Before that, CambiarTexto ignores name changes, so
    ''' filling txtGrupo during loading is not counted as an edit.
    ''' </summary>
    Private nDatosCargados As Boolean = False
    ''' <summary>
    ''' True in edit mode, as set by Seleccionar. It lets check changes through in lvw_ItemCheck and
    ''' makes MostrarBarra show the bar.
    ''' </summary>
    Private nBloqueoPantalla As Boolean = False
    ''' <summary>
    ''' Caller's list of groups, updated by GuardarDatos after each save.
    ''' </summary>
    Private mLista As ListBox
    ''' <summary>
    ''' Re-entrancy guard for lvw_ItemCheck while it reverts a check.
    ''' </summary>
    Private nBloqueoMarcado As Boolean = False

    ''' <summary>
    ''' Entry point that must run before the form is used. The first argument becomes the group key
    ''' in mEmpresa and the second goes to mGrupo. mNuevo is set before the tabs are built because
    ''' the list helpers use it as each item's default check state. nDatosCargados is raised only
    ''' after the contents load, so that filling txtGrupo is not taken as a user change.
    ''' </summary>
    Public Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mlstGrupos As ListBox)
        mInicializar = True
        mLista = mlstGrupos
        mGrupo = mEmpresa
        Me.mEmpresa = mIndice
        mOpciones = New Collection

        ' With mIndice = 0 the form starts in edit mode with every option checked except EXTRAVAR.
        ' Any other key loads the stored name and checks and starts read-only.
        mNuevo = Me.mEmpresa = 0

        ' Restores this window's saved options, keyed by Nombre, into mOpciones. FormClosing
        ' writes them back with the same index 1.
        Call FormManager.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, mOpciones, True, Nothing)

        Call FormManager.Functions.LimpiarVentana(Me)

        Call InicializarObjetosVentana()
        Call CargarContenidosPantalla()

        nDatosCargados = True
        mInicializar = False

        ' Puts the group name after the slash of the window title. This call does not touch
        ' mCambioContenido; only CambiarTexto raises it.
        Call SeleccionarLista(txtGrupo)
        pnlMaestro.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Switches an open form to creating a new group: edit mode first, then key 0 and an empty
    ''' name. Once the form is loaded, clearing txtGrupo fires CambiarTexto, which raises the change
    ''' flag and updates the title. The check boxes keep whatever state they had, and GuardarDatos
    ''' will insert a new row and append it to the list.
    ''' </summary>
    Friend Sub PrepareNewGroup()
        Call OrdenCarga()
        mEmpresa = 0
        txtGrupo.Text = String.Empty
        mNuevo = True
    End Sub
    ''' <summary>
    ''' Form name. It is the key for the saved window options and for every translated caption this
    ''' form requests.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Nombre = Me.Name
        End Get
    End Property
    ''' <summary>
    ''' With unsaved changes the user is asked Yes/No/Cancel, with Cancel as the default button.
    ''' Cancel keeps the form open. Yes saves, and keeps the form open if GuardarDatos returns
    ''' False, for example on an empty name. No closes without saving. Options are stored and pages
    ''' cleared only when the close goes ahead.
    ''' </summary>
    Private Sub frmGrupoTrabajo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Llamaremos a las acciones pertinentes si estamos modificando algún dato o si hemos realizado algún cambió deliberadamente

        If mCambioContenido Then
            FormManager.LastMessageResult = MsgBox(FormManager.Variables.MostrarSistema("868", 12), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3)

            If FormManager.LastMessageResult = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If

            If FormManager.LastMessageResult = MsgBoxResult.Yes Then
                If Not GuardarDatos() Then
                    e.Cancel = True
                    Exit Sub
                End If

            End If
        End If
        Call FormManager.Languages.GuardarOpcionesVentana(Me, 1)
        Call DescargarContenidosPantalla()
    End Sub
    ''' <summary>
    ''' Escape follows the same path as the Cancelar button. F7 toggles: with no pending change it
    ''' enters edit mode, and with one it saves. The save result is not used here, so a refused save
    ''' leaves the form as it was.
    ''' </summary>
    Private Sub frmPerfiles_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyData
            Case Keys.Escape
                Call CancelarVentana()
            Case Keys.F7
                If Not mCambioContenido Then
                    OrdenCarga()
                Else
                    GuardarDatos()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Shared click handler for the toolbar. It dispatches on the item's Name, not its caption, so
    ''' the names given to AddToolStripButton must match these strings. "Salir" closes the form,
    ''' which still runs the FormClosing prompt.
    ''' </summary>
    Private Sub Toolstrip_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ItemMenu As ToolStripItem, Texto As String

        ItemMenu = sender
        Texto = ItemMenu.Name

        'La lista de toolstrip que vamos a capturar son las siguientes

        If Texto = "Nuevo" Then
            OrdenCarga()
        ElseIf Texto = "Guardar" Then
            GuardarDatos()
        ElseIf Texto = "Cancelar" Then
            CancelarVentana()
        ElseIf Texto = "Salir" Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds the toolbar and the permission tabs, each step guarded so it runs once. Buttons are
    ''' added only to an empty strip, and tabs are rebuilt only while the tab control holds exactly
    ''' one page. Each tab gets a single docked checkbox ListView, filled by AgruparMenu and the two
    ''' AgregarOpcion helpers. Loading, saving and the mark buttons all rely on that list being the
    ''' page's Controls(0).
    ''' </summary>
    Private Sub InicializarObjetosVentana()
        Dim lv As ListView
        Dim tb2 As TabPage
        Dim i As Integer

        ' pnlBarra is moved back to the form before the pages are cleared, since MostrarBarra may
        ' have parented it to a tab page.
        Call pnlBarra.Hide()
        pnlBarra.Parent = Me

        ' Nuevo and Guardar, a separator, then Cancelar, all wired to Toolstrip_Click. Seleccionar
        ' later toggles their visibility by these same names.
        If ts.Items.Count = 0 Then
            Call FormManager.AddSeparator(ts, "Separador1")
            Call FormManager.AddToolStripButton(String.Empty, ts, "Nuevo", 4, "Nuevo", String.Empty, 0, New System.EventHandler(AddressOf Toolstrip_Click), 1)
            Call FormManager.AddToolStripButton(String.Empty, ts, "Guardar", 6, "Guardar", String.Empty, 0, New System.EventHandler(AddressOf Toolstrip_Click), 1)
            Call FormManager.AddSeparator(ts, "Separador2")
            Call FormManager.AddToolStripButton(String.Empty, ts, "Cancelar", 7, "Cancelar", String.Empty, 0, New System.EventHandler(AddressOf Toolstrip_Click), 1)
        End If

        ' The one existing page is removed and the generated pages take its place.
        If tc.TabPages.Count = 1 Then
            tc.TabPages.Clear()
            ' Index i also picks the caption, i * 100000 (tab 3 asks for reference 300000), and is
            ' kept in Tag. When auditing is off, index 8 is skipped entirely, so nine tabs are
            ' built instead of ten.
            For i = 1 To 10
                If i = 8 AndAlso Not SessionManager.EnableAudit Then
                    ' Jumps to the label just before Next, so no page or list is created for this
                    ' index.
                    GoTo ContinuarOpcionesVentana
                End If

                tb2 = New TabPage
                With tb2
                    .Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "tc", i * 100000, String.Empty)
                    .Tag = i

                    .BackColor = FormManager.Colors.FondoVentana(False)

                    .Padding = New Padding(10)
                    .BorderStyle = BorderStyle.FixedSingle
                End With

                ' Checkbox list with a single column and hidden header. Its ItemChecked handler is
                ' attached only while it has focus, through EntrarLista and SalirLista.
                lv = New ListView
                With lv
                    .Dock = DockStyle.Fill
                    .MultiSelect = False
                    .CheckBoxes = True
                    .FullRowSelect = True
                    .HeaderStyle = ColumnHeaderStyle.None
                    .BorderStyle = BorderStyle.None
                    .View = View.Details
                    .Font = FormManager.Variables.FuenteTextoNormal
                    .Columns.Add(String.Empty, 500, HorizontalAlignment.Left)

                    AddHandler .Enter, AddressOf EntrarLista
                    AddHandler .Leave, AddressOf SalirLista

                End With

                tb2.Controls.Add(lv)

                tc.TabPages.Add(tb2)
                ' Each case names the list and fills it. AgruparMenu must come before its items,
                ' because each item joins the most recently added group. An item's stored key is
                ' that group's name plus its code, so the same code under two groups gives two
                ' separate permissions. The numeric Id only picks the caption text.
                Select Case i
                    Case 1
                        lv.Name = "lvwPermisos"

                        ' The first three groups of this tab all use the name "lvwPermisos", so
                        ' their items are keyed "lvwPermisos/..." whichever of them they appear
                        ' under.
                        Call AgruparMenu(lv, 101000, "lvwPermisos")
                        'Agrupamos la opción extra de control de accesos contra ellos mismos para que a nadie se le olvide marcarla a pesar de que esté a nivel de sistema
                        Call AgregarOpcionMenu(lv, 101001, "EXTRAVAR")

                        Call AgruparMenu(lv, 102000, "lvwPermisos")
                        ' File-type options: the caption comes from MostrarTipoObjeto, and the
                        ' code is "$" followed by the enum's numeric value.
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.ContenidoTiempo), "$" & dcTipoObjeto.ContenidoTiempo)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.ContenidoEstructura), "$" & dcTipoObjeto.ContenidoEstructura)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.FormulasPRG), "$" & dcTipoObjeto.FormulasPRG)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.Criterio), "$" & dcTipoObjeto.Criterio)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.MapasDisenno), "$" & dcTipoObjeto.MapasDisenno)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.ListadosPRG), "$" & dcTipoObjeto.ListadosPRG)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.PartesTrabajo), "$" & dcTipoObjeto.PartesTrabajo)

                        Call AgruparMenu(lv, 103000, "lvwPermisos")

                        ' Workflow options keyed "My" plus a number. Named workflows take their
                        ' caption through FormManager.Connection for mGrupo, the others from
                        ' MostrarFlujoTrabajo.
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.MyE_XML), "My" & flFlujoTrabajo.MyE_XML)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.My_VRML), "My" & flFlujoTrabajo.My_VRML)

                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 3), "My" & 3)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 6), "My" & 6)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 5), "My" & 5)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 4), "My" & 4)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.ValidacionAduana), "My" & flFlujoTrabajo.ValidacionAduana)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.EdicionVideo), "My" & flFlujoTrabajo.EdicionVideo)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 12), "My" & 12)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 15), "My" & 15)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 14), "My" & 14)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 13), "My" & 13)

                        ' The same workflow list again under group "lvwPermisos2", so these are
                        ' stored separately from those above: "lvwPermisos2/My3" against
                        ' "lvwPermisos/My3".
                        Call AgruparMenu(lv, 104000, "lvwPermisos2")

                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.MyE_XML), "My" & flFlujoTrabajo.MyE_XML)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.My_VRML), "My" & flFlujoTrabajo.My_VRML)

                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 3), "My" & 3)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 6), "My" & 6)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 5), "My" & 5)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 4), "My" & 4)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.ValidacionAduana), "My" & flFlujoTrabajo.ValidacionAduana)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, mGrupo, flFlujoTrabajo.EdicionVideo), "My" & flFlujoTrabajo.EdicionVideo)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 12), "My" & 12)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 15), "My" & 15)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 14), "My" & 14)
                        Call AgregarOpcionFicheros(lv, FormManager.Variables.MostrarFlujoTrabajo("My", 13), "My" & 13)

                        Call AgruparMenu(lv, 105000, "lvwPermisos3")

                        Call AgregarOpcionMenu(lv, 105001, "SINCRONIZACION_INTERNET")
                        Call AgregarOpcionMenu(lv, 105002, "MENU_SINCRONIZACIONES")

                    Case 2
                        lv.Name = "tpFCatalogadas"
                        Call AgruparMenu(lv, 201000, "tpFCatalogadas")
                        Call AgregarOpcionMenu(lv, 201001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 201002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 201003, "ACCION_MODIFICAR_SELECCION")
                        Call AgruparMenu(lv, 202000, "gbxMenu")
                        Call AgregarOpcionMenu(lv, 202007, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 202001, "ACTIVAR_FICHAS")
                        Call AgregarOpcionMenu(lv, 202002, "ACTIVAR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 202003, "CATALOGAR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 202004, "DESCATALOGAR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 202005, "ACEPTAR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 202006, "CREACION_XML")
                        Call AgruparMenu(lv, 203000, "TpFCompuestas")
                        Call AgregarOpcionMenu(lv, 203001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 203002, "Nuevo")
                        Call AgregarOpcionMenu(lv, 203003, "ACCION_MODIFICAR_SELECCION")
                        Call AgruparMenu(lv, 204000, "TpF_DVCStates")
                        Call AgregarOpcionMenu(lv, 204001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 204002, "Nuevo")
                        Call AgregarOpcionMenu(lv, 204003, "ACCION_MODIFICAR_SELECCION")
                        Call AgruparMenu(lv, 205000, "Menu_Maps")
                        Call AgregarOpcionMenu(lv, 205001, "MENU_IMPORTAR_MAPA")
                        Call AgregarOpcionMenu(lv, 205002, "MENU_MODIFICAR_MAPA")
                        Call AgregarOpcionMenu(lv, 205003, "MENU_EXPORTAR_MAPA")
                    Case 3
                        lv.Name = "tpFParciales"

                        Call AgruparMenu(lv, 301000, "tpFParciales")
                        Call AgregarOpcionMenu(lv, 301001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 301002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 301003, "ACCION_MODIFICAR_SELECCION")
                        Call AgruparMenu(lv, 302000, "FParciales_Ficheros")
                        Call AgregarOpcionMenu(lv, 302001, "ACTIVAR_FICHAS")
                    Case 4
                        lv.Name = "tpFAlbumes"

                        Call AgruparMenu(lv, 401000, "Menu_Album")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401012, "Nuevo")
                        Call AgregarOpcionMenu(lv, 401013, "Cancelar")
                        Call AgruparMenu(lv, 402000, "Menu_B_Fichas")
                        ' Caption Ids from 401xxx are reused across this tab's groups; only the
                        ' group name keeps the stored keys apart, as in "Menu_Album/Nuevo" and
                        ' "Menu_B_Fichas/Nuevo".
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401012, "Nuevo")
                        Call AgregarOpcionMenu(lv, 401013, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401006, "ACCION_ELIMINAR_MENU")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401020, "ACTIVAR_FICHAS")
                        Call AgregarOpcionMenu(lv, 401024, "ACTIVAR_CONTENIDOS_VACIOS")
                        Call AgruparMenu(lv, 414000, "Menu_Sesion")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgruparMenu(lv, 403000, "Menu_Bloque")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401015, "MENU_SELECCIONAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401017, "ACTIVAR_FICHAS")
                        Call AgregarOpcionMenu(lv, 401018, "CATALOGAR_FICHAS")
                        Call AgregarOpcionMenu(lv, 401021, "ACCION_OCULTAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401022, "LISTA_IMAGENES_VALIDADAS")
                        Call AgregarOpcionMenu(lv, 401025, "ACTIVAR_CONTENIDOS_VACIOS")
                        Call AgruparMenu(lv, 405000, "menu_elemento")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401005, "SUBMENU_VISTA_PREVIA_CONTENIDO")
                        Call AgregarOpcionMenu(lv, 401007, "ACCION_ELIMINAR_ELEMENTO")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401010, "MARCA_PREVIO")
                        Call AgregarOpcionMenu(lv, 401025, "ACTIVAR_CONTENIDOS_VACIOS")
                        Call AgruparMenu(lv, 406000, "menu_elemento_contenido")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401009, "SUBMENU_VISTA_PREVIA_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401014, "MENU_SELECCIONAR_CONTENIDO")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                        Call AgruparMenu(lv, 407000, "Menu_Calendario")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgruparMenu(lv, 408000, "Menu_Periodo")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                        Call AgruparMenu(lv, 409000, "Menu_Seccion")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgruparMenu(lv, 410000, "Menu_Figura")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgruparMenu(lv, 412000, "Menu_Impresion_Album")
                        Call AgregarOpcionMenu(lv, 412001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 412003, "OFERTA_FICHAS")
                        Call AgregarOpcionMenu(lv, 412004, "IMAGEN_MUESTRA")
                        Call AgregarOpcionMenu(lv, 401023, "ACTIVAR_CONTENIDOS_CABECERA")
                        Call AgruparMenu(lv, 1006000, "menu_opcionesFac")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgruparMenu(lv, 411000, "Menu_Foto")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 411001, "ACCION_MODIFICAR_REFERENCIA")
                        Call AgruparMenu(lv, 413000, "tpFAlbumes")
                        Call AgregarOpcionMenu(lv, 413001, "MARCA_CERRADO")
                    Case 5
                        lv.Name = "tpFProductos"

                        Call AgruparMenu(lv, 501000, "Menu_Producto")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401003, "Nuevo")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 501001, "MENU_W_CONTROL")
                        Call AgregarOpcionMenu(lv, 501002, "ACCION_CONVERTIR_SERIE_INDIVIDUAL")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgruparMenu(lv, 502000, "Menu_Serie")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401005, "SUBMENU_VISTA_PREVIA_CONTENIDO")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                        Call AgruparMenu(lv, 503000, "Menu_Cabecera")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 401008, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                        Call AgruparMenu(lv, 506000, "menu_opcionesProd")
                        Call AgregarOpcionMenu(lv, 506001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 401023, "ACTIVAR_CONTENIDOS_CABECERA")
                        Call AgregarOpcionMenu(lv, 401004, "Cancelar")
                        Call AgregarOpcionMenu(lv, 412003, "OFERTA_FICHAS")
                        Call AgruparMenu(lv, 504000, "Menu_Foto_Activa")
                        Call AgregarOpcionMenu(lv, 401001, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 504001, "ACCION_MODIFICAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 401016, "MENU_SELECCIONAR_SELECCION")
                        Call AgruparMenu(lv, 507000, "tpFProductos")
                        Call AgregarOpcionMenu(lv, 507001, "MARCA_CERRADO")
                        Call AgruparMenu(lv, 508000, "Menu_DVC")
                        Call AgregarOpcionMenu(lv, 508001, "VISTA_FOTO_PREVIA")
                        Call AgregarOpcionMenu(lv, 508002, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 508003, "ACCION_MODIFICAR_SELECCION")

                    Case 6
                        lv.Name = "tpFFotografias"
                        Call AgruparMenu(lv, 601000, "Menu_Fotografia")
                        Call AgregarOpcionMenu(lv, 601004, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 601001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 601002, "Nuevo")
                        Call AgregarOpcionMenu(lv, 601003, "ACCION_MODIFICAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 601005, "SUBMENU_SELECCION")
                        Call AgregarOpcionMenu(lv, 601006, "VISTA_FOTO_PREVIA")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 601008, "MENU_SELECCIONAR_BLOQUE")
                        Call AgruparMenu(lv, 602000, "Menu_Fotografia_escaner")
                        Call AgregarOpcionMenu(lv, 602003, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 602001, "ACCION_ESCANEAR")
                        Call AgregarOpcionMenu(lv, 602002, "ACCION_IMPORTAR_FOTO")
                        Call AgruparMenu(lv, 603000, "Menu_W_Fichas")
                        Call AgregarOpcionMenu(lv, 603004, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 603001, "VISTA_FOTO_PREVIA")
                        Call AgregarOpcionMenu(lv, 603002, "IMAGEN_MUESTRA")
                        Call AgregarOpcionMenu(lv, 603005, "MULTIPLE_IMAGENES")
                        Call AgregarOpcionMenu(lv, 401019, "ACTIVAR_CONTENIDOS")
                    Case 7
                        lv.Name = "tpFIconograficas"
                        Call AgruparMenu(lv, 701000, "Menu_Imagen")
                        Call AgregarOpcionMenu(lv, 701005, "MENU_SELECCIONAR_REFERENCIA")
                        Call AgregarOpcionMenu(lv, 701001, "ACCION_AGREGAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 701003, "Cancelar")
                        Call AgregarOpcionMenu(lv, 701004, "SUBMENU_SUSPENDER")
                        Call AgregarOpcionMenu(lv, 701006, "MARCA_CERRADO")
                        Call AgregarOpcionMenu(lv, 701007, "MENU_SELECCIONAR_CONTENIDO")
                        ' These two groups are built only with auditing enabled. With auditing
                        ' off, their options are neither shown nor written on save.
                        If SessionManager.EnableAudit Then
                            Call AgruparMenu(lv, 702000, "Menu_Imagen_Fondo")
                            Call AgregarOpcionMenu(lv, 701001, "ACCION_AGREGAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 701002, "Nuevo")
                            Call AgregarOpcionMenu(lv, 701003, "Cancelar")
                            Call AgregarOpcionMenu(lv, 701004, "SUBMENU_SUSPENDER")
                            Call AgregarOpcionMenu(lv, 702001, "MENU_SELECCIONAR_CONTENIDO")
                            Call AgregarOpcionMenu(lv, 701006, "MARCA_CERRADO")
                            Call AgruparMenu(lv, 703000, "Menu_Mancha")
                            Call AgregarOpcionMenu(lv, 701006, "MARCA_CERRADO")
                            Call AgregarOpcionMenu(lv, 701002, "Nuevo")
                        End If
                        Call AgruparMenu(lv, 704000, "Menu_Etiqueta_base")
                        Call AgregarOpcionMenu(lv, 704001, "MARCA_CERRADO")
                    Case 8
                        If SessionManager.EnableAudit Then
                            lv.Name = "tpFFolletos"
                            Call AgruparMenu(lv, 801000, "Menu_Folleto")
                            Call AgregarOpcionMenu(lv, 801001, "MENU_SELECCIONAR_REFERENCIA")
                            Call AgregarOpcionMenu(lv, 801002, "ACCION_AGREGAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 801003, "SUBMENU_EDITAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 801004, "Nuevo")
                            Call AgregarOpcionMenu(lv, 801005, "ACCION_MODIFICAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 801006, "MENU_SELECCIONAR_REFERENCIA_2")
                            Call AgregarOpcionMenu(lv, 801007, "MENU_SELECCIONAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 801008, "SUBMENU_MODIFICACION_INDIVIDUAL")
                            Call AgruparMenu(lv, 802000, "Menu_SubFolleto")
                            Call AgregarOpcionMenu(lv, 802001, "MENU_SELECCIONAR_REFERENCIA")
                            Call AgregarOpcionMenu(lv, 802002, "ACCION_AGREGAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 802003, "Nuevo")
                            Call AgregarOpcionMenu(lv, 802004, "Cancelar")
                            Call AgruparMenu(lv, 803000, "Menu_Articulo")
                            Call AgregarOpcionMenu(lv, 803004, "MENU_SELECCIONAR_REFERENCIA")
                            Call AgregarOpcionMenu(lv, 803001, "ACCION_MODIFICAR_REFERENCIA")
                            Call AgregarOpcionMenu(lv, 803002, "Nuevo")
                            Call AgregarOpcionMenu(lv, 803003, "ACCION_MODIFICAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 803005, "VISTA_FOTO_PREVIA")
                            Call AgregarOpcionMenu(lv, 803006, "LISTA_IMAGENES_ARTICULO")
                            Call AgregarOpcionMenu(lv, 803007, "SUBMENU_BUSCAR")
                            Call AgregarOpcionMenu(lv, 803008, "SELECCIONAR_CATEGORIA")
                            ' ACTIVAR_CONTENIDOS joins the article group only when the connection
                            ' has SerieEspecial set.
                            If FormManager.Connection.SerieEspecial Then
                                Call AgregarOpcionMenu(lv, 801009, "ACTIVAR_CONTENIDOS")
                            End If
                            Call AgruparMenu(lv, 804000, "Menu_tipo_modificacion")
                            Call AgregarOpcionMenu(lv, 804001, "MENU_SELECCIONAR_REFERENCIA")
                            Call AgregarOpcionMenu(lv, 804002, "ACCION_AGREGAR_SELECCION")
                            Call AgregarOpcionMenu(lv, 804003, "Nuevo")
                            Call AgregarOpcionMenu(lv, 804004, "ACCION_MODIFICAR_SELECCION")
                        End If
                    Case 9
                        lv.Name = "tpFInterfaz"

                        Call AgruparMenu(lv, 999000, "Menu_Splash")
                        Call AgregarOpcionMenu(lv, 999001, "Menu_Splash")
                        Call AgruparMenu(lv, 905000, "Bloque_actividad")
                        Call AgregarOpcionMenu(lv, 905001, "MENU_IDIOMA")
                        Call AgregarOpcionMenu(lv, 905006, "Menu_B_Fichas")
                        Call AgregarOpcionMenu(lv, 905002, "CERRAR_VENTANA")
                        Call AgregarOpcionMenu(lv, 905003, "MINIMIZAR_VENTANA")
                        Call AgregarOpcionMenu(lv, 905004, "RESTAURAR_VENTANA")
                        Call AgregarOpcionMenu(lv, 905005, "VISOR_CALIDAD_IMAGEN")
                        Call AgruparMenu(lv, 906000, "Bloque_herramientas_estructura")
                        Call AgregarOpcionMenu(lv, 901007, "SUBMENU_UTILIDADES")
                        Call AgregarOpcionMenu(lv, 901001, "SUBMENU_MANTENIMIENTO")
                        Call AgregarOpcionMenu(lv, 906001, "SUBMENU_HERRAMIENTAS_FICHERO")
                        Call AgregarOpcionMenu(lv, 906004, "SUBMENU_MODOS_ENTRADA")
                        Call AgregarOpcionMenu(lv, 906002, "tpFCatalogadas")
                        Call AgregarOpcionMenu(lv, 906003, "tpFParciales")
                        Call AgruparMenu(lv, 901000, "Bloque_herramientas_consulta")
                        Call AgregarOpcionMenu(lv, 901006, "Menu_Bloque")
                        Call AgregarOpcionMenu(lv, 901002, "SUBMENU_HERRAMIENTAS_IMPRIMIR")
                        Call AgregarOpcionMenu(lv, 901005, "BUSCAR_FOTO")
                        Call AgregarOpcionMenu(lv, 901101, "BUSCAR_CONTENIDO")
                        Call AgregarOpcionMenu(lv, 901003, "MENU_SELECCIONAR_INTERCALAR_PARCIAL")
                        Call AgregarOpcionMenu(lv, 901004, "MENU_SELECCIONAR_INTERCALAR_PRODUCTO")
                        Call AgruparMenu(lv, 902000, "Bloque_barra_fichero")
                        Call AgregarOpcionMenu(lv, 902005, "Menu_Producto")
                        Call AgregarOpcionMenu(lv, 902002, "Menu_Serie")
                        Call AgregarOpcionMenu(lv, 902004, "MENU_W_FICHAS")
                        Call AgregarOpcionMenu(lv, 902001, "MENU_SELECCIONAR_INTERCALAR_PARCIAL")
                        Call AgregarOpcionMenu(lv, 902003, "MENU_SELECCIONAR_INTERCALAR_PRODUCTO")
                        Call AgruparMenu(lv, 903000, "Consoleta_estado")
                        Call AgregarOpcionMenu(lv, 903002, "CONTROL_ESCANER")
                        ' With auditing off, only CONTROL_ESCANER appears in the status console
                        ' group.
                        If SessionManager.EnableAudit Then
                            Call AgregarOpcionMenu(lv, 903001, "Menu_Imagen_Fondo")
                            Call AgregarOpcionMenu(lv, 903005, "Menu_Bloque")
                            Call AgregarOpcionMenu(lv, 903003, "ESTADO_CERRADO")

                            Call AgregarOpcionMenu(lv, 903004, "IMAGEN_REDUCIDA")
                            Call AgregarOpcionMenu(lv, 903100, "VISTA_COMPLEMENTARIA")
                            Call AgregarOpcionMenu(lv, 903007, "LISTA_REVISIONES")
                            Call AgregarOpcionMenu(lv, 903008, "SUBMENU_ZOOM")
                        End If
                        Call AgruparMenu(lv, 904000, "Bloque_sesion")
                        Call AgregarOpcionMenu(lv, 904002, "MENU_W_CONTROL")
                        Call AgregarOpcionMenu(lv, 904001, "ACCION_MODIFICAR_SELECCION")
                        Call AgregarOpcionMenu(lv, 904003, "MENU_AYUDA")
                        Call AgregarOpcionMenu(lv, 904004, "CONTROL_RELOJ")
                        Call AgregarOpcionMenu(lv, 904005, "ACCION_CONVERTIR_SERIE_INDIVIDUAL")
                    Case 10
                        lv.Name = "tpFConfiguracion"
                        Call AgruparMenu(lv, 1003000, "menu_gestor_tablas")
                        Call AgregarOpcionMenu(lv, 1003001, "ABRIR_GESTOR_TABLAS")
                        Call AgregarOpcionMenu(lv, 1003002, "ABRIR_GESTOR_CONSTRUCTORES")
                        Call AgregarOpcionMenu(lv, 1003003, "IMPORTAR_REFERENCIAS")
                        Call AgregarOpcionMenu(lv, 1003004, "IMPORTAR_TABLAS")
                        Call AgruparMenu(lv, 1001000, "Menu_Usuario")
                        Call AgregarOpcionMenu(lv, 1001001, "MENU_BUSCAR_USUARIO")
                        Call AgregarOpcionMenu(lv, 1001002, "MENU_AUDITORIA")
                        Call AgruparMenu(lv, 1002000, "Menu_Grupo")
                        Call AgregarOpcionMenu(lv, 1002001, "tpFCatalogadas")
                        Call AgregarOpcionMenu(lv, 1002002, "tpFParciales")
                        Call AgregarOpcionMenu(lv, 1002003, "PERSONALIZAR_FICHAS")
                        Call AgregarOpcionMenu(lv, 1002004, "PERSONALIZAR_TRABAJOS")
                        Call AgruparMenu(lv, 1004000, "Menu_servicios")
                        Call AgregarOpcionMenu(lv, 1004001, "MENU_FTP")
                        Call AgregarOpcionMenu(lv, 1004009, "MENU_EDICION")
                        Call AgregarOpcionMenu(lv, 1004002, "SERVIDOR_FOTOGRAFIAS")
                        Call AgregarOpcionMenu(lv, 1004003, "SERVIDOR_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 1004010, "SERVIDOR_DVC")
                        Call AgregarOpcionMenu(lv, 1004004, "SERVIDOR_INTERNET")
                        Call AgregarOpcionMenu(lv, 1004005, "SERVIDOR_PRODUCTOS")
                        Call AgregarOpcionMenu(lv, 1004011, "MENU_BBDD_CONTENIDOS")
                        Call AgregarOpcionMenu(lv, 1004006, "MENU_NOTIFICACION")
                        Call AgregarOpcionMenu(lv, 1004007, "MENU_AVISOS_TIEMPO")
                        Call AgregarOpcionMenu(lv, 1004012, "EMAIL_SALIDA")
                        Call AgregarOpcionMenu(lv, 1004008, "ENVIAR_EMAIL")
                        ' The security group is built only when MaxConnections exceeds 14. With 14
                        ' or fewer, its three options never appear.
                        If SessionManager.MaxConnections > 14 Then
                            Call AgruparMenu(lv, 1005000, "Menu_seguridad")
                            Call AgregarOpcionMenu(lv, 1005001, "MENU_ACCION_USUARIO")
                            Call AgregarOpcionMenu(lv, 1005002, "MENU_SESION")
                            Call AgregarOpcionMenu(lv, 1005003, "MENU_CLAVECONNECT")
                        End If
                End Select
                'Y cerramos el tema de Toolstrip y Menus de cada tab
                tb2.Name = lv.Name
                tb2 = Nothing
                lv = Nothing
ContinuarOpcionesVentana:
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Adds a group whose Name is Seccion and whose header is the translated caption Id. Items
    ''' added afterwards attach to this last group and their keys start with Seccion, so the order
    ''' of calls decides both grouping and stored keys.
    ''' </summary>
    Private Sub AgruparMenu(ByVal lv As ListView, ByVal Id As Integer, ByVal Seccion As String)
        'Creamos un nuevo Grupo de Menu a nivel de listview

        lv.Groups.Add(Seccion, FormManager.Languages.MensajePantallaReferencia(Nombre, "lvwPermisos", Id, String.Empty))

    End Sub
    ''' <summary>
    ''' Adds one translated option to the last group, keyed group name + "/" + Codigo; group
    ''' "Menu_Foto" with "ACCION_MODIFICAR_REFERENCIA" gives
    ''' "Menu_Foto/ACCION_MODIFICAR_REFERENCIA". For an existing group, the stored rows later
    ''' overwrite the check state set here.
    ''' </summary>
    Private Sub AgregarOpcionMenu(ByVal lv As ListView, ByVal Id As Integer, ByVal Codigo As String)
        Dim lvi As New ListViewItem

        With lvi
            .Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "lvwPermisos", Id, String.Empty)
            ' Groups(Count - 1) needs at least one group, so AgruparMenu has to run first.
            .Group = lv.Groups(lv.Groups.Count - 1)
            .Name = .Group.Name & "/" & Codigo

            If Codigo = "EXTRAVAR" Then
                .Checked = False
            Else
                .Checked = mNuevo
            End If
        End With
        lv.Items.Add(lvi)
    End Sub
    ''' <summary>
    ''' Like AgregarOpcionMenu, but the caption Donde is used as given rather than looked up. No
    ''' code is excluded from the default check, so every item starts checked for a new group.
    ''' </summary>
    Private Sub AgregarOpcionFicheros(ByVal lv As ListView, ByVal Donde As String, ByVal Codigo As String)
        Dim lvi As New ListViewItem
        With lvi
            .Text = Donde
            .Group = lv.Groups(lv.Groups.Count - 1)
            .Name = .Group.Name & "/" & Codigo
            .Checked = mNuevo
        End With
        lv.Items.Add(lvi)
    End Sub
    ''' <summary>
    ''' A new group just enters edit mode, keeping the default checks from creation. An existing
    ''' group reads its name and its permission rows for key mEmpresa. Every item is first
    ''' unchecked, then checked where the row for its key holds 1, so options with no stored row
    ''' stay unchecked. It ends read-only with the change flag cleared.
    ''' </summary>
    Private Sub CargarContenidosPantalla()
        Dim tb As TabPage
        Dim x As ListViewItem
        Dim rr As DataRow()

        If mNuevo Then
            Call Seleccionar(True)
        Else
            ' The key is appended to the SQL text. Row 0 is read without a count check, so the key
            ' must match a stored group. The name is decoded, the counterpart of EncodeText on
            ' save.
            Using rs As DataTable = FormManager.Connection.Consultar(SQLSeleccionarNombreGrupoTrabajo & mEmpresa, True)
                txtGrupo.Text = SessionManager.DecodeText(CStr(rs.Rows(0)(CampoNombreGrupoTrabajo)))
            End Using

            Using fs As DataTable = FormManager.Connection.Consultar(SQLSeleccionarPermisosGrupoTrabajo & mEmpresa, True)

                For Each tb In tc.TabPages
                    For Each x In CType(tb.Controls(0), ListView).Items
                        x.Checked = False
                    Next

                    For Each x In CType(tb.Controls(0), ListView).Items
                        ' The filter compares the option column with the item key in quotes, for
                        ' example 'tpFParciales/ACTIVAR_FICHAS'; only the first matching row is
                        ' used.
                        rr = fs.Select(CampoOpcion & " = '" & x.Name & "'")

                        If rr.Length > 0 Then
                            Dim rx As DataRow = rr(0)
                            ' The stored byte is compared with 1, so any other value leaves the
                            ' item unchecked.
                            x.Checked = CByte(rx(CampoSeleccionar)) = 1
                        End If
                    Next

                Next
            End Using

            Call Seleccionar(False)
        End If

        Call MostrarBarra()

        ' Cleared last because setting txtGrupo.Text fires CambiarTexto once the form is loaded,
        ' as on the reload from CancelarVentana, and would otherwise leave the form marked as
        ' changed.
        mCambioContenido = False
    End Sub
    ''' <summary>
    ''' Returns False only when the name is empty, after focusing txtGrupo and showing a message.
    ''' With no pending change it leaves edit mode and returns True without writing. Otherwise it
    ''' writes the group row, then one permission row per list item, between the overload-warning
    ''' disable and enable commands. Last, it updates the caller's list.
    ''' </summary>
    Private Function GuardarDatos() As Boolean
        Dim Fila As DataRow
        Dim tb As TabPage
        Dim x As ListViewItem
        Dim rr As DataRow()

        If txtGrupo.Text.Length = 0 Then
            Call FormManager.Functions.DarFoco(txtGrupo, True)
            MsgBox(FormManager.Variables.MostrarSistema("920", 2), MsgBoxStyle.Information, FormManager.Languages.sSoftw)
            ' Exit Function leaves the result at False, which FormClosing reads as a refused save,
            ' so the form stays open.
            Exit Function
        End If

        If Not mCambioContenido Then
            Call Seleccionar(False)
            Return True
        End If

        FormManager.Connection.Ejecutar(DeshabilitarAvisosSobrecarga, False)

        ' Opened under the name "Guardar", the same name later passed to Connection.Guardar to
        ' store the changes.
        Using rs As DataTable = FormManager.Connection.Consultar(SQLSeleccionarNombreGrupoTrabajo & mEmpresa, "Guardar", True, True)
            If mNuevo Then
                Fila = rs.NewRow
                ' A new row gets mGrupo in the company column; an existing group updates row 0 of
                ' the key query.
                Fila(CampoCodigoEmpresaGrupoTrabajo) = mGrupo
                rs.Rows.Add(Fila)
            Else
                Fila = rs.Rows(0)
            End If

            Fila(CampoValidadoIdioma) = 1
            ' Encoded with EncodeText, the counterpart of DecodeText on load. CampoValidadoIdioma
            ' is set to 1 on every save.
            Fila(CampoNombreGrupoTrabajo) = SessionManager.EncodeText(FormManager.Functions.FormatoValor(txtGrupo, tvTipoCampo.AlfaNumerico, 0))

            Call FormManager.Connection.Guardar("Guardar", True)

            ' Read back after the write, so a new group picks up its stored key here. The
            ' permission query and rows below use it, while mNuevo still marks the insert for the
            ' list update.
            mEmpresa = Fila(CampoCodigoGrupoTrabajo)
            Fila = Nothing
        End Using

        ' One row per item: a missing key gets a new row owned by mEmpresa, and an existing row is
        ' reused. Either way, the selection byte becomes 1 for checked and 0 for unchecked. Stored
        ' rows whose keys match no item are left as they are.
        Using fs As DataTable = FormManager.Connection.Consultar(SQLSeleccionarPermisosGrupoTrabajo & mEmpresa, "Guardar", True, True)
            For Each tb In tc.TabPages
                For Each x In CType(tb.Controls(0), ListView).Items
                    rr = fs.Select(CampoOpcion & " = '" & x.Name & "'")
                    If rr.Length = 0 Then
                        Fila = fs.NewRow
                        fs.Rows.Add(Fila)
                        Fila(CampoCodigoEmpresaGrupoTrabajo) = mEmpresa
                        Fila(CampoOpcion) = x.Name
                    Else
                        Fila = rr(0)
                    End If
                    Fila(CampoSeleccionar) = CByte(IIf(x.Checked, 1, 0))
                Next
            Next
            Call FormManager.Connection.Guardar("Guardar", True)
        End Using


        ' A new group is appended and selected. An existing group replaces the entry at
        ' SelectedIndex, so the list's selection must still point at this group.
        Dim lst As ListBox = mLista

        If mNuevo Then
            lst.Items.Add(New celValores(mEmpresa, txtGrupo.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            lst.SelectedItem = lst.Items(lst.Items.Count - 1)
        Else
            lst.Items(lst.SelectedIndex) = New celValores(mEmpresa, txtGrupo.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
        End If

        lst.Refresh()

        lst = Nothing

        ' Re-enables the overload warnings disabled before the writes.
        FormManager.Connection.Ejecutar(HabilitarAvisosSobrecarga, False)

        ' After the first save the form edits the stored group, so later saves update rather than
        ' insert.
        mNuevo = False
        mCambioContenido = False

        Call Seleccionar(False)

        Return True
    End Function
    ''' <summary>
    ''' Enters edit mode without reloading anything.
    ''' </summary>
    Private Sub OrdenCarga()
        Call Seleccionar(True)
    End Sub
    ''' <summary>
    ''' A new group, or an existing one with nothing changed, closes the form through the
    ''' FormClosing prompt. With pending changes to an existing group, it clears validation marks
    ''' and reloads name and checks from the database. That discards the edits and returns the form
    ''' to read-only.
    ''' </summary>
    Private Sub CancelarVentana()
        If mNuevo Then
            Close()
        Else
            If Not mCambioContenido Then
                Close()
            Else
                If Not mCambioContenido Then
                    Call Seleccionar(False)
                Else
                    Call FormManager.Functions.QuitarValidacion(Me)
                    CargarContenidosPantalla()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' value True is edit mode: Guardar, Cancelar and Separador2 show, while Nuevo, Salir and
    ''' Buscar hide; False is the reverse. BloquearVentana receives the inverse flag.
    ''' nBloqueoPantalla follows value, which decides whether lvw_ItemCheck accepts check changes
    ''' and whether MostrarBarra shows the bar.
    ''' </summary>
    Private Sub Seleccionar(Optional ByVal value As Boolean = True)
        Call FormManager.Functions.BotonVisible(ts, "Nuevo", Not value, False)
        Call FormManager.Functions.BotonVisible(ts, "Salir", Not value, False)
        Call FormManager.Functions.BotonVisible(ts, "Buscar", Not value, False)

        Call FormManager.Functions.BotonVisible(ts, "Guardar", value, False)
        Call FormManager.Functions.BotonVisible(ts, "Cancelar", value, False)

        Call FormManager.Functions.BotonVisible(ts, "Separador2", value, False)

        Call FormManager.Functions.BloquearVentana(Me, Not value)
        nBloqueoPantalla = value
        MostrarBarra()
    End Sub
    ''' <summary>
    ''' Rewrites the window title as its text before the first "/", then "/", then the control's
    ''' text; "Title/old" with name "new" becomes "Title/new". The title must already contain a
    ''' slash.
    ''' </summary>
    Private Sub SeleccionarLista(ByVal Control As Control)
        Dim Ctl As Control

        Ctl = Control

        If Ctl Is Nothing Then Exit Sub

        Me.Text = Me.Text.Substring(0, InStr(Me.Text, "/") - 1) & "/" & Control.Text

    End Sub
    ''' <summary>
    ''' Ignored until Cargar has finished loading. After that, every name edit updates the title and
    ''' marks the form as changed.
    ''' </summary>
    Private Sub CambiarTexto(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGrupo.TextChanged
        If Not nDatosCargados Then
            Exit Sub
        End If

        SeleccionarLista(txtGrupo)
        mCambioContenido = True

    End Sub
    ''' <summary>
    ''' Clearing the pages on close drops the lists built by InicializarObjetosVentana.
    ''' </summary>
    Private Sub DescargarContenidosPantalla()
        tc.TabPages.Clear()
    End Sub
    ''' <summary>
    ''' In read-only mode a user's check is reverted at once; in edit mode it marks the form as
    ''' changed. Reverting sets Checked, which raises ItemChecked again on this same handler.
    ''' nBloqueoMarcado makes that nested call return straight away.
    ''' </summary>
    Private Sub lvw_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
        If nBloqueoMarcado Then Exit Sub
        nBloqueoMarcado = True
        If Not nBloqueoPantalla Then
            e.Item.Checked = Not e.Item.Checked
        Else
            mCambioContenido = True
        End If
        nBloqueoMarcado = False
    End Sub

    ''' <summary>Checks react only while a list has focus, so filling the lists marks nothing.</summary>
    Private Sub EntrarLista(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler CType(sender, ListView).ItemChecked, AddressOf lvw_ItemCheck
    End Sub

    ''' <summary>
    ''' Detaches the handler added on Enter, so checks set on this list while it has no focus are
    ''' not handled.
    ''' </summary>
    Private Sub SalirLista(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler CType(sender, ListView).ItemChecked, AddressOf lvw_ItemCheck
    End Sub


    ''' <summary>
    ''' Checks every item on the selected tab and raises the change flag directly, since a list's
    ''' ItemChecked handler is attached only while that list has focus.
    ''' </summary>
    Private Sub MarcarTodosClick(sender As Object, e As EventArgs) Handles btnMarcarTodos.Click
        For Each lvi As ListViewItem In CType(tc.SelectedTab.Controls(0), ListView).Items
            lvi.Checked = True
        Next
        mCambioContenido = True
    End Sub

    ''' <summary>
    ''' Same as MarcarTodosClick, but unchecking every item on the selected tab.
    ''' </summary>
    Private Sub DesmarcarTodosClick(sender As Object, e As EventArgs) Handles btnDesmarcarTodos.Click
        For Each lvi As ListViewItem In CType(tc.SelectedTab.Controls(0), ListView).Items
            lvi.Checked = False
        Next
        mCambioContenido = True
    End Sub

    ''' <summary>
    ''' In edit mode the bar moves onto the selected tab page, goes to the back of its z-order and
    ''' is shown; in read-only mode it is hidden. Tab changes call it again so the bar follows the
    ''' visible page.
    ''' </summary>
    Private Sub MostrarBarra()
        If nBloqueoPantalla Then
            pnlBarra.Parent = tc.SelectedTab
            pnlBarra.SendToBack()
            pnlBarra.Show()
        Else
            pnlBarra.Hide()
        End If
    End Sub
    Private Sub CambiarSeleccionTabulador(sender As Object, e As EventArgs) Handles tc.SelectedIndexChanged
        MostrarBarra()
    End Sub
End Class
