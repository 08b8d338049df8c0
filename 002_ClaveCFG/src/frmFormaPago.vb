' A form that edits one master record together with two ordered lists of linked items: references
' in PrimaryListView and banks in SecondaryListView. Both lists are stored as rows of formaspagor,
' and the form also hosts a ConfigEditor control. Cargar prepares the record list and the editor.
' FichaClick and CargarLista load each page once, using the record list's locked flag as an
' "already loaded" marker. Any edit sets the flagged mark on entry 1. Guardar then runs
' ComprobarPrincipal to validate and ComprobarSecundario to write the master row, the editor data
' and both link lists before the base save runs.
Option Explicit On

Imports DrataLor
Imports DrataLor.Estructuras

Public Class frmFormaPago
    Inherits frmDatos

    ''' <summary>
    ''' Object type taken from the mTipoCliente argument of Cargar; it decides which checkboxes and
    ''' panels are shown and which selection rules apply.
    ''' </summary>
    Private mTipo As dcTipoObjeto

    ''' <summary>
    ''' Procedimiento para cargar el formulario
    ''' </summary>
    ''' <param name="mIndice">Índice de Maestro a cargar</param>
    ''' <param name="mEmpresa">Empresa donde trabajamos</param>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, mTipoObjetoPropietario)
        ' mTipoCliente arrives as a Long and is cast to the enum, so its value must match a
        ' dcTipoObjeto member for the Select Case blocks below to match.
        mTipo = CType(mTipoCliente, dcTipoObjeto)

        'Configuración de los controles
        CargarFicha(0)
        ' The window title is set from NameTextBox after the base load and CargarFicha(0) have
        ' run.
        TerminarCarga()
        TituloVentana(NameTextBox)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the page content is built and is cleared before the base
        ' handler runs.
        Cargando = True
        'Cargamos el panel ActivoPanel 
        CargarFicha(IndiceContenido)
        ' CargarLista returns at once when entry 1 is already locked, so switching back to a page
        ' does not reload its data from the database.
        CargarLista(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                'Posicionar el foco
                AppGlobals.Functions.DarFoco(NameTextBox, False)
            Case 2
                ConfigEditor.DarFoco()
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Valor 0 performs one-time setup of icons, record-list entries and the editor. Any other
    ''' value enables the matching record-list entry if it is not already enabled.
    ''' </summary>
    Private Sub CargarFicha(ByVal Valor As Long)
        If Valor = 0 Then
            AddButton.Image = AppGlobals.Functions.IconosGeneral.Images("Subir")
            AddSecondaryButton.Image = AppGlobals.Functions.IconosGeneral.Images("Subir")
            RemoveButton.Image = AppGlobals.Functions.IconosGeneral.Images("Bajar")
            RemoveSecondaryButton.Image = AppGlobals.Functions.IconosGeneral.Images("Bajar")
            MoveUpButton.Image = AppGlobals.Functions.IconosGeneral.Images("Mas")
            MoveDownButton.Image = AppGlobals.Functions.IconosGeneral.Images("Menos")
            BotonGeneral(ToolStrip)

            ' The two pages are added only when the record list is empty: id 1 for basic data and
            ' id 2 for the editor's accounting page. Later code selects them by these ids.
            If GetRecordList.GetItemCount() = 0 Then
                AgregarMenuConfig("Configuración básica", 1, 1)
                AgregarMenuConfig("Contabilización", 2, 2)
            End If

            ' The editor receives the shared connection, the company and session settings, and
            ' must be prepared here before CargarLista calls its CargarDatos.
            ConfigEditor.Cargar(AppGlobals.Connection, Empresa, My.Application.Info, AppGlobals.General, SessionManager.ShowWelcome, SessionManager.EnableAudit, SessionManager.FeatureFlags)
            ConfigEditor.PrepararDatos()

            MostrarGuardar(False)
            ' Only client records show the sales and budget checkboxes and the secondary panel;
            ' for other types they keep their designer visibility.
            Select Case mTipo
                Case dcTipoObjeto.Clientes
                    SalesCheckBox.Show()
                    BudgetCheckBox.Show()
                    SecondaryPanel.Show()
            End Select
        Else
            If GetRecordList.IsEnabledById(Valor) Then Exit Sub
            GetRecordList.SetEnabledById(Valor, True)
        End If
    End Sub

    Private Sub CargarLista(ByVal Valor As Long)
        Dim dw As DataRow
        ' Entry 1 locked means the record is already loaded; Cancelar and Guardar unlock it before
        ' calling this again to force a reload.
        If GetRecordList.IsLockedById(1) Then Exit Sub

        ' A new record loads nothing from the database. Suppliers start with purchases checked,
        ' the editor gets defaults (True, no table), and the flagged mark is cleared so an
        ' untouched new record is not saved.
        If Nuevo Then
            CargarFicha(1)
            If mTipo = dcTipoObjeto.Proveedores Then PurchasesCheckBox.Checked = True
            GetRecordList.SetLockedById(1, True)
            ConfigEditor.CargarDatos(True, Nothing)
            MostrarGuardar(True)
            GetRecordList.SetFlaggedById(1, False)
        Else
            Select Case Valor
                Case 1
                    ' The master row is read by Indice and its columns are copied into the form
                    ' fields listed in Campos; the editor reads its own columns from the same
                    ' table before it is disposed.
                    Using tbDatos As DataTable = AppGlobals.Connection.Consultar(fCP & Indice, True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, tbDatos, fFrac, False)
                        ConfigEditor.CargarDatos(False, tbDatos)
                    End Using
                    Select Case mTipo
                        Case dcTipoObjeto.Clientes
                            ' For clients the purchases checkbox is shown only when the stored
                            ' record has it checked.
                            PurchasesCheckBox.Visible = PurchasesCheckBox.Checked
                    End Select

                    ' Linked references are the non-deleted formaspagor rows for this Indice with
                    ' owner type FormasPago and section Referencia, joined to referencias and
                    ' ordered by r.identidad, so the list keeps its saved order.
                    Using tbReferencias As DataTable = AppGlobals.Connection.Consultar("Select i.nombre," & fNomb & ",i.Indice from referencias i " _
                                                        & "inner join formaspagor r on i.indice = r.referencia where r.eliminado = @BOOL:0@ and " _
                                                        & "r.Formapago = @NUM:" & Indice & "@ and r.tipoObjeto = @TIPO:" & dcTipoObjeto.Referencias & _
                                                        "@ and r.tipoPropietario = @TIPO:" & dcTipoObjeto.FormasPago & _
                                                        "@ and r.seccion = @TSEC:" & tsSeccion.Referencia & "@ order by r.identidad", True)
                        For Each dw In tbReferencias.Rows
                            Dim lstItem As New ListViewItem
                            With lstItem
                                ' Each item keeps the referenced Indice in Tag for saving, and
                                ' uses "n" plus Indice as its Name so SeleccionadoGeneral can
                                ' detect duplicates with ContainsKey.
                                .Text = SessionManager.DecodeText(CStr(dw(fNomb)))
                                .Tag = CLng(dw("Indice"))
                                .Name = "n" & CStr(dw("Indice"))
                            End With
                            PrimaryListView.Items.Add(lstItem)
                            lstItem = Nothing
                        Next
                    End Using

                    ' Linked banks use the same table with owner type Bancos and section
                    ' Observaciones, joined to bancos; the items are built the same way as the
                    ' references above.
                    Using tb39 As DataTable = AppGlobals.Connection.Consultar("Select ig.nombre as " & fNomb & ",ig.Indice from formaspagor r " _
                                                       & "inner join bancos ig ON r.referencia = ig.indice where r.eliminado = @BOOL:0@ and " _
                                                       & "r.Formapago = @NUM:" & Indice & "@ and r.tipoObjeto = @TIPO:" & dcTipoObjeto.Referencias & _
                                                       "@ and r.tipoPropietario = @TIPO:" & dcTipoObjeto.Bancos & _
                                                       "@ and r.seccion = @TSEC:" & tsSeccion.Observaciones & "@ order by r.identidad", True)

                        For Each dr39 As DataRow In tb39.Rows
                            Dim lstItem As New ListViewItem
                            With lstItem
                                .Text = SessionManager.DecodeText(CStr(dr39(fNomb)))
                                .Tag = CLng(dr39("Indice"))
                                .Name = "n" & CStr(dr39("Indice"))
                            End With
                            SecondaryListView.Items.Add(lstItem)
                            lstItem = Nothing
                        Next
                    End Using

            End Select
            ' Whatever page Valor names is marked unchanged and locked after loading, including
            ' page 2, which has no load case here.
            GetRecordList.SetFlaggedById(Valor, False)
            GetRecordList.SetLockedById(Valor, True)
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record that was never edited is not saved and the method returns False.
        If Nuevo And Not GetRecordList.IsFlaggedById(1) Then Return False
        If Not ComprobarPrincipal(1) Then Return False
        If Not ComprobarSecundario(1) Then Return False

        ' After a new record is written, the form is cleared, page 1 is reselected and unlocked,
        ' and CargarLista(1) runs again while Nuevo is still set, preparing another blank entry.
        If Nuevo Then
            Indice = 0
            AppGlobals.Functions.LimpiarVentana(Me)
            ConfigEditor.LimpiarVentana()
            GetRecordList.SelectByNumber(1)
            GetRecordList.SetLockedById(1, False)
            CargarLista(1)
        Else
            MostrarGuardar(False)
            GetRecordList.SetFlaggedById(1, False)
        End If

        'guardamos la ficha DATOS
        Return MyBase.Guardar()
    End Function

    'Comprueba la información introducida de la Ficha DATOS,
    Private Function ComprobarPrincipal(ByVal IndiceFicha As Long) As Boolean
        ' Validation runs only when page 1 is flagged as changed; otherwise the page counts as
        ' valid.
        If Not GetRecordList.IsFlaggedById(IndiceFicha) Then Return True
        Select Case IndiceFicha
            Case 1

                Dim rValidacion As DrataLor.Estructuras.ValidacionCampo

                ' On failure the result carries the page to select, the message text and the
                ' control to focus.
                rValidacion = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, fFrac, False)
                'comprobamos los campos validos
                If Not rValidacion.Valido Then
                    GetRecordList.SelectByNumber(rValidacion.IndiceContenido)
                    MsgBox(AppGlobals.Variables.MostrarSistema("125", rValidacion.MensajeError), MsgBoxStyle.Information, fTitu)
                    AppGlobals.Functions.DarFoco(rValidacion.Objeto, True)
                    Return False
                End If

                'Forzar que tenga seleccionado un tipo de aplicacion
                If mTipo = dcTipoObjeto.Clientes Then

                    ' A client must have at least one of sales or budget checked; if both are
                    ' clear a message is shown and page 1 is reselected.
                    If SalesCheckBox.Checked = False And BudgetCheckBox.Checked = False Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, fC1 & fSE & fParX, 8), MsgBoxStyle.Information, fTitu)
                        GetRecordList.SelectByNumber(1)
                        Return False
                    End If
                End If

                'tabla detalle
                Dim mControlActivo As Control = ConfigEditor.ComprobarDatos(Nuevo)
                If mControlActivo IsNot Nothing Then
                    GetRecordList.SelectByNumber(2)
                    AppGlobals.Functions.DarFoco(mControlActivo, True)
                    Return False
                End If
        End Select

        Return True
    End Function

    'Comprueba la información introducida de la Ficha DATOS,
    Private Function ComprobarSecundario(ByVal IndiceFicha As Long) As Boolean
        ' Nothing is written when page 1 is not flagged, so an unchanged record leaves the
        ' database untouched.
        If Not GetRecordList.IsFlaggedById(IndiceFicha) Then Return True

        Select Case IndiceFicha
            Case 1
                'Actualizamos tabla 
                AppGlobals.Connection.Ejecutar(fSE & fParX, False)

                Dim drDatos As DataRow
                Using tbDatos As DataTable = AppGlobals.Connection.Consultar(fCP & Indice, fC1 & fSE & fParX, True, True)

                    ' A new record gets a fresh row with default values and the current company in
                    ' fCell. An existing record updates the single row returned for this Indice.
                    If Nuevo Then
                        drDatos = tbDatos.NewRow
                        tbDatos.Rows.Add(drDatos)
                        AppGlobals.Connection.ValoresPredeterminados(tbDatos, drDatos)
                        drDatos(fCell) = Empresa
                    Else
                        drDatos = tbDatos.Rows(0)
                    End If
                    ' fCEst is set to 1 on every save of the master row, new or existing.
                    drDatos(fCEst) = 1

                    'Actualizamos tabla maestra
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tbDatos, fFrac, False)

                    ConfigEditor.GuardarDatos(tbDatos)

                    ' The row is saved before Indice is read back, so a new record's key comes
                    ' from the stored row and is then used for the link rows below.
                    AppGlobals.Connection.Guardar(fC1 & fSE & fParX, True)

                    Me.Indice = CLng(drDatos("Indice"))
                    ActualizarListaDatos(Indice, NameTextBox.Text, vbNullString, vbNullString, vbNullString, vbNullString, vbNullString)
                    drDatos = Nothing
                End Using
                ' The editor is called a second time with the record key, after the master row
                ' exists.
                ConfigEditor.GuardarDatos(Indice)

                'Formamos registros lista 1
                Using tbLista1 As DataTable = AppGlobals.Connection.Consultar("Select * from formaspagor where formapago = " & Indice & " and tipoObjeto = " & dcTipoObjeto.Referencias & _
                                                       " and seccion = " & tsSeccion.Referencia & " and tipoPropietario = " & dcTipoObjeto.FormasPago, fC1 & fSE & fParX, True, True)
                    Dim dr As DataRow
                    For Each lstItem As ListViewItem In PrimaryListView.Items
                        ' Looks up an existing link row for the item's Tag; when none exists a new
                        ' row is created with owner type FormasPago, section Referencia and both
                        ' order columns set to 0.
                        Dim drD = tbLista1.Select(fParX & lstItem.Tag)
                        If CType(drD, DataRow()).Length = 0 Then
                            dr = tbLista1.NewRow
                            dr(fCell) = Indice
                            dr(fCPI) = lstItem.Tag
                            dr(fCTOB) = dcTipoObjeto.Referencias
                            dr(fCTPS) = dcTipoObjeto.FormasPago
                            dr(fCSEC) = tsSeccion.Referencia
                            dr(fCOrde) = 0
                            dr(fCOr2) = 0
                            tbLista1.Rows.Add(dr)
                        Else
                            dr = drD(0)
                        End If
                        ' Order follows list position, 1-based. The third item in the list gets
                        ' fCOrde 3, whether its row is new or existing.
                        dr(fCOrde) = lstItem.Index + 1
                        dr(fCEst) = 1
                        dr = Nothing
                    Next
                    AppGlobals.Connection.Guardar(fC1 & fSE & fParX, True)
                    ' After saving, ProcesarEliminados receives the list, the table and the order
                    ' and key columns to reconcile rows against the items still in the list.
                    AppGlobals.Connection.ProcesarEliminados(PrimaryListView, tbLista1, fCOrde, fCPI)
                End Using

                Using tbLista1R As DataTable = AppGlobals.Connection.Consultar("Select * from formaspagor where formapago = " & Indice & " and tipoObjeto = " & dcTipoObjeto.Referencias & _
                                                       " and seccion = " & tsSeccion.Observaciones & " and tipoPropietario = " & dcTipoObjeto.Bancos, fC2 & fSE & fParX, True, True)
                    Dim drR As DataRow
                    For Each lstItem As ListViewItem In SecondaryListView.Items
                        Dim drD = tbLista1R.Select(fParX & lstItem.Tag)
                        ' Bank link rows are created differently from reference rows: the row is
                        ' added first and then filled with defaults, with owner type Bancos and
                        ' section Observaciones.
                        If CType(drD, DataRow()).Length = 0 Then
                            drR = tbLista1R.NewRow
                            tbLista1R.Rows.Add(drR)
                            AppGlobals.Connection.ValoresPredeterminados(tbLista1R, drR)
                            drR(fCell) = Indice
                            drR(fCPI) = lstItem.Tag
                            drR(fCTOB) = dcTipoObjeto.Referencias
                            drR(fCTPS) = dcTipoObjeto.Bancos
                            drR(fCSEC) = tsSeccion.Observaciones
                        Else
                            drR = drD(0)
                        End If

                        drR(fCOrde) = lstItem.Index + 1
                        drR(fCEst) = 1
                        drR = Nothing
                    Next
                    AppGlobals.Connection.Guardar(fC2 & fSE & fParX, True)
                    AppGlobals.Connection.ProcesarEliminados(SecondaryListView, tbLista1R, fCOrde, fCPI)
                End Using


                AppGlobals.Connection.Ejecutar(fC1 & fSE & fParX, False)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Only page 1 has a focus action; the save buttons are shown for every page.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                'Posicionar el foco
                AppGlobals.Functions.DarFoco(NameTextBox, False)
                NameTextBox.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    'Cancelar.
    Protected Overrides Sub Cancelar()
        ' When page 1 has unsaved changes, both lists are cleared and the page is unlocked so
        ' CargarLista(1) reloads the stored data. An unchanged form only hides the save buttons.
        If GetRecordList.IsFlaggedById(1) Then
            GetRecordList.SetLockedById(1, False)
            PrimaryListView.Items.Clear()
            SecondaryListView.Items.Clear()
            CargarLista(1)
        End If
        MostrarGuardar(False)
    End Sub

#Region " Botones referencia "

    ''' <summary>
    ''' The last character of the clicked button's name is converted to the list number: 1 for the
    ''' references list and 2 for the banks list.
    ''' </summary>
    Private Sub AccionesBotonSubirBajar1(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click, AddSecondaryButton.Click
        Dim Nombre As String = CType(sender, Button).Name
        AccionesBotonSubirBajar1(CInt(Nombre.Substring(Nombre.Length - 1)))
    End Sub

    Private Sub AccionesBotonSubirBajar1(ByVal Valor As Integer)
        Dim ColIndices As New Collection
        ' Starts as an empty array. ProcesarIndiceSaltar fills it from the items already in the
        ' target list, and it is passed to SeleccionGeneral together with Valor and the
        ' SeleccionadoGeneral callback.
        Dim mSalto(-1) As Long

        Select Case Valor
            Case 1
                AppGlobals.Functions.ProcesarIndiceSaltar(mSalto, PrimaryListView)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, Estructuras.tsgTipoSeleccion.WUSU, Empresa, Indice, _
                0, AddressOf SeleccionadoGeneral, False, Valor, vbNullString, Nothing, 0, False, _
                vbNullString, vbNullString, Me, mSalto, False)

            Case 2
                AppGlobals.Functions.ProcesarIndiceSaltar(mSalto, SecondaryListView)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, Estructuras.tsgTipoSeleccion.Bancos, Empresa, Indice, _
                0, AddressOf SeleccionadoGeneral, False, Valor, vbNullString, Nothing, 0, False, _
                vbNullString, vbNullString, Me, mSalto, False)
        End Select

        Do While ColIndices.Count > 0
            CType(ColIndices(ColIndices.Count), DrataLor.Estructuras.celValores).Dispose()
            ColIndices.Remove(ColIndices.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Callback for the selector: mTipoSelector picks the list (1 primary, 2 secondary), and each
    ''' chosen entry is added unless an item with the key "n" plus its Indice already exists.
    ''' </summary>
    Private Sub SeleccionadoGeneral(ByVal mIndice As Long, ByVal mTipoSelector As Integer, ByVal mlIndices As Microsoft.VisualBasic.Collection, ByRef mCancelado As Boolean)
        Dim ilsConten As ListView = Nothing
        Select Case mTipoSelector
            Case 1
                ilsConten = PrimaryListView

            Case 2
                ilsConten = SecondaryListView
        End Select

        Dim oCol As Estructuras.celValores

        For Each oCol In mlIndices
            Dim lstItem As ListViewItem
            If ilsConten.Items.ContainsKey("n" & CStr(oCol.Indice)) = False Then
                lstItem = New ListViewItem
                With lstItem
                    ' The first value column of the selection becomes the display text; the Indice
                    ' goes into Tag and the Name key, matching how CargarLista builds its items.
                    .Text = oCol.ColN(1)
                    'Campo oculto para el codigo
                    .Tag = oCol.Indice
                    .Name = "n" & CStr(oCol.Indice)
                End With
                ilsConten.Items.Add(lstItem)
                lstItem = Nothing
                ' Page 1 is flagged only when at least one new item was actually added.
                GetRecordList.SetFlaggedById(1, True)
            End If
        Next
        AppGlobals.Functions.DarFoco(ilsConten, False)
    End Sub


    ''' <summary>
    ''' Removes the selected element from the chosen list after a confirmation message, then flags
    ''' page 1 even if nothing was removed.
    ''' </summary>
    Private Sub AccionesBotonMasMenos1(ByVal Valor As Integer)
        Select Case Valor
            Case 1 '- Boton1
                AppGlobals.Functions.QuitarElemento(PrimaryListView, _
                AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 1))
            Case 2 '- Boton2
                AppGlobals.Functions.QuitarElemento(SecondaryListView, _
                AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 1))
        End Select
        GetRecordList.SetFlaggedById(1, True)
    End Sub

    Private Sub AccionesBotonMasMenos2(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click, RemoveSecondaryButton.Click
        Dim Nombre As String = CType(sender, Button).Name
        AccionesBotonMasMenos1(CInt(Nombre.Substring(Nombre.Length - 1)))
    End Sub
#End Region

    'Metodos que se producen al hacer entradas de texto,cambios de estados,
    'o al interactuar con el control
    Private Sub cboParametros1__RealizarCambio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BudgetCheckBox.CheckedChanged, SalesCheckBox.CheckedChanged, PurchasesCheckBox.CheckedChanged
        ' Any checkbox change flags page 1 and pushes all three states to the editor, which then
        ' shows or hides its own parts.
        GetRecordList.SetFlaggedById(1, True)
        ConfigEditor.Ventas = SalesCheckBox.Checked
        ConfigEditor.Compras = PurchasesCheckBox.Checked
        ConfigEditor.Presupuesto = BudgetCheckBox.Checked
        ConfigEditor.MostrarOcultar()
    End Sub

    'Proceso principal de validación de datos
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        ' The editor gets the key first; a True result means it handled the key, and the base form
        ' never sees it.
        If ConfigEditor.AplicacionTecla(mControl, keydata) Then
            Return True
        End If
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub ucConfig_ModificadoEvent(ByVal sender As Object, ByVal mValor As Boolean) Handles ConfigEditor.Modificado
        ' The editor's modified state is copied to page 1, so a False from the editor also clears
        ' the flagged mark.
        GetRecordList.SetFlaggedById(1, mValor)
    End Sub

    Private Sub ElementosPrueba() Handles ConfigEditor.Probar
        ' The test form is shown modeless over this form. This form is disabled and messages are
        ' pumped, sleeping AppGlobals.MaxRetries milliseconds per pass, until the test form
        ' reports it is closed; the form is then re-enabled and the test form disposed.
        Using ofrmConsulta As New frmFormaPagoPrueba
            'Cargar la pantalla
            With ofrmConsulta
                .Cargar(ConfigEditor)

                Call AppGlobals.Functions.CentrarForma(Me, ofrmConsulta)
                .ShowInTaskbar = False
                .Show(Me)
                'Deshabilitar la pantalla
                GeneralHabilitado(False)

                Do While .Abierto
                    Call System.Windows.Forms.Application.DoEvents()
                    Call System.Threading.Thread.Sleep(AppGlobals.MaxRetries)
                Loop

                'Habilitar la pantalla
                GeneralHabilitado(True)
            End With
        End Using

    End Sub

    Private Sub ucConfig_GeneralHabilitadoEvent(ByVal mValor As Boolean) Handles ConfigEditor.GeneralHabilitado
        GeneralHabilitado(mValor)
    End Sub


    Protected Overrides Sub BorrarPrincipal()
        ' Editor data is cleared before the base form clears its own fields.
        ConfigEditor.BorrarTodo()
        MyBase.BorrarPrincipal()
    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)
        ' Keeps the editor's save state matched to the form's on every call.
        ConfigEditor.MostrarGuardar(Valor)
    End Sub

    Private Sub AccionesBotonSubirBajarDetalle(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveUpButton.Click
        Dim Nombre As String = CType(sender, Button).Name
        AccionesBotonSubirBajarDetalle(CInt(Nombre.Substring(Nombre.Length - 1)))
    End Sub

    Private Sub AccionesBotonSubirBajarDetalle2(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveDownButton.Click
        Dim Nombre As String = CType(sender, Button).Name
        AccionesBotonSubirBajarDetalle2(CInt(Nombre.Substring(Nombre.Length - 1)))
    End Sub

    ''' <summary>
    ''' Only list 2 can be moved up or down; any other value changes nothing but still flags page 1.
    ''' </summary>
    Private Sub AccionesBotonSubirBajarDetalle(ByVal Valor As Integer)
        Select Case Valor
            Case 2
                AppGlobals.Functions.SubirElemento(SecondaryListView)
        End Select
        GetRecordList.SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' Mirror of the move-up routine: only the secondary list moves down, and page 1 is flagged in
    ''' every case.
    ''' </summary>
    Private Sub AccionesBotonSubirBajarDetalle2(ByVal Valor As Integer)
        Select Case Valor
            Case 2
                AppGlobals.Functions.BajarElemento(SecondaryListView)
        End Select
        GetRecordList.SetFlaggedById(1, True)

    End Sub

End Class
