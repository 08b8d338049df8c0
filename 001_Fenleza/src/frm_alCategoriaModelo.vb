''' <summary>
''' Edits one category record in one of two modes chosen by the element type passed to Cargar. Type
''' 1 hides the tree panel and closes after its first save; type 2 lets the user place the category
''' under a node of TreeCategories, up to five ancestor levels deep. Loading runs from Cargar to
''' CargarFicha(0), which builds the tab buttons, grid columns and check list; FichaClick then calls
''' CargarFicha and CargarPestaña to fill one tab from the database. Saving runs from Guardar to
''' GuardarFicha, which validates, and then to GuardarTablas, which writes the category row, updates
''' the tree and saves the model lines in CaptureControl. The chosen parent node (mTreeviewInicial)
''' is shared by the Categoria property, the AfterSelect handler and the save, and the handlers
''' raise BotonModificando(1) as the dirty flag that Guardar checks.
''' </summary>
Public Class frm_alCategoriaModelo
    Inherits frmDatos
    ''' <summary>
    ''' Element type from Cargar, narrowed to a byte. 1 means no tree and close on first save; 2
    ''' means tree shown and the form stays open for further new entries.
    ''' </summary>
    Dim mTipoElemento As Byte = 0

    ''' <summary>
    ''' Parent node candidate. GuardarFicha and GuardarTablas read its Tag and the Tags of up to
    ''' four ancestors. When it is Nothing, the record keeps the parent stored in mIndiceNodo.
    ''' </summary>
    Dim mTreeviewInicial As TreeNode
    ''' <summary>
    ''' Name of the node currently drawn in bold, so a later save or cancel can find it again with
    ''' Nodes.Find.
    ''' </summary>
    Dim mTreeviewID As String
    ''' <summary>
    ''' True only until Cargar finishes. CargarPestaña uses it so a new type 2 record builds the
    ''' tree on the first load only.
    ''' </summary>
    Dim mCargaInicial As Boolean = True
    ''' <summary>
    ''' Parent node key read from the stored record. It scopes the duplicate-name check when no tree
    ''' node has been chosen.
    ''' </summary>
    Dim mIndiceNodo As Long = 0
    ''' <summary>
    ''' Set when the check list was filled from defaults because the record had no stored list.
    ''' Modificar copies it into the dirty flag so those defaults get written, and GuardarTablas
    ''' clears it.
    ''' </summary>
    Dim mAplicandoCambios As Boolean = False
    ''' <summary>
    ''' Set just before SelectedIndexChanged toggles an item by code, so the ItemCheck raised by
    ''' that toggle is swallowed once.
    ''' </summary>
    Dim mAplicandoSeleccion As Boolean = False

    ''' <summary>
    ''' Last row toggled by selection. Starting at -1 makes the first click on any row toggle it,
    ''' while reselecting the same row does nothing.
    ''' </summary>
    Dim mCheckedListBoxIndex As Integer = -1

    Sub New()
        MyBase.New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The base load runs first, then CargarFicha(0) builds the tabs before TerminarCarga.
    ''' mCargaInicial turns false afterwards so later tab loads skip the one-time tree build. The
    ''' form is taller under SerieEspecial because only then is the check list panel shown.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                    ByVal mEmpresa As Long, _
                                    ByVal mTipoElemento As Long, _
                                    ByVal Opcion2 As Long, _
                                    ByVal Opcion3 As Long, _
                                    ByVal Opcion4 As Long, _
                                    ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, _
                                    ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoElemento, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' CByte raises an OverflowException for values outside 0 to 255.
        Me.mTipoElemento = CByte(mTipoElemento)
        CargarFicha(0)

        ObtenerPanelCabecera().Height = 65
        TerminarCarga(False)
        TituloVentana(TextName)
        mCargaInicial = False

        If AppGlobals.Connection.SerieEspecial Then
            Me.Height = 500
        Else
            Me.Height = 361
        End If
    End Sub

    ''' <summary>
    ''' Ignored until the form is loaded. In type 2 the value is matched by Name against this form's
    ''' tree, and Find(...)(0) throws if no node has that name. The match is bolded, expanded and
    ''' remembered, but it becomes the parent candidate only for a new record (Indice 0) or when
    ''' Forzar is set, so an existing record keeps its stored parent. Type 1 stores the node as
    ''' given.
    ''' </summary>
    Default Public WriteOnly Property Categoria(ByVal Forzar As Boolean) As TreeNode
        Set(ByVal value As TreeNode)
            If Not Cargado Then Exit Property
            If mTipoElemento = 2 Then
                ' Assigning SelectedNode raises AfterSelect, which may already store the node and
                ' set the dirty flag. The If below then overrides mTreeviewInicial.
                TreeCategories.SelectedNode = TreeCategories.Nodes.Find(value.Name, True)(0)
                mTreeviewID = value.Name
                With TreeCategories.SelectedNode
                    .NodeFont = New Font(LabelHidden.Font, FontStyle.Bold)
                    .EnsureVisible()
                    .Expand()
                End With
                If Indice = 0& Or Forzar Then
                    mTreeviewInicial = value
                Else
                    mTreeviewInicial = Nothing
                End If
            Else
                mTreeviewInicial = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cargando stays true while the tab is prepared and filled. Focus then moves to the tab's main
    ''' control (1 name box, 2 documents, 3 grid), and the base handler runs last.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        CargarFicha(IndiceContenido)
        CargarPestaña(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(TextName, False)
            Case 2
                DocumentationControl.DarFoco()
            Case 3
                CaptureControl.Focus()
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Index 0 does the form-wide set-up: tab buttons, caption, mode-dependent labels, grid columns
    ''' and the check list. Any other index runs its per-tab set-up once, tracked by BotonPreparado,
    ''' and only tab 2 has any.
    ''' </summary>
    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        Dim mFichas As objFichas.Fichas
        If IndiceContenido = 0 Then
            BotonGeneral()
            ' TotalBotones = 0 keeps the buttons from being added twice. Tab 1 is always added;
            ' tab 2 only for an existing type 2 record; tab 3 only when SerieEspecial is also set.
            If ObtenerFichas().TotalBotones = 0 Then
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1L, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringTable.GetString(-943674868), 1)
                If Not Nuevo And mTipoElemento = 2 Then
                    mFichas = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943668181), 2, StringTable.GetString(-943674868), String.Empty, 2L, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                    AgregarMenuConfig(StringTable.GetString(-943668181), 2)
                    If AppGlobals.Connection.SerieEspecial Then
                        mFichas = ObtenerFichas()
                        AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943668161), 3, StringTable.GetString(-943674868), String.Empty, 3L, Nothing, Nothing, 1)
                        EstablecerFichas(mFichas)
                        AgregarMenuConfig(StringTable.GetString(-943668161), 3)
                    End If
                End If
            End If
            MostrarGuardar(False)
            Me.Text = String.Concat(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), mTipoElemento, String.Empty), StringTable.GetString(-943711179))
            Select Case mTipoElemento
                Case 1
                    LabelNameCaption.Visible = True
                    LabelSubtitle.Visible = False
                    PanelTree.Hide()
                Case 2
                    LabelNameCaption.Visible = False
                    LabelSubtitle.Visible = True
            End Select
            ' Iniciar runs only once and the columns are added only when none exist. Dibujar is
            ' false while columns are added, which suspends drawing. The first column is editable
            ' without validation and the second is locked.
            With CaptureControl
                If Not .Cargado Then .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                If .TotalColumnas() = 0 Then
                    .Dibujar = False
                    .AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943667718), 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.cel_Texto, objCaptura.Captura.celEditable.cel_SinValidar, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.cel_Opcional, 0L)
                    .AgregarColumna(StringTable.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943667718), 2, String.Empty), 260, objCaptura.Captura.celTipoCampo.cel_Texto, objCaptura.Captura.celEditable.cel_Bloqueada, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.cel_Opcional, 0L)
                    .Dibujar = True
                End If
            End With

            ' The check list is rebuilt from a per-company query each time index 0 runs. Each row
            ' becomes a celValores whose Indice is the row key. CargarPestaña later reads its
            ' ColN(2) as a default flag, where 1 means checked.
            If AppGlobals.Connection.SerieEspecial Then
                Using mDatos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943668145), CStr(Empresa), StringTable.GetString(-943668092)), True)
                    With ListChecks.Items
                        .Clear()
                        For Each mFila As DataRow In mDatos.Rows
                            .Add(New DrataLor.Estructuras.celValores(CLng(mFila(StringTable.GetString(-943717056))), _
                                                                      CStr(mFila(StringTable.GetString(-943717029))), _
                                                                      CStr(mFila(StringTable.GetString(-943714845))), _
                                                                      String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                        Next
                    End With
                End Using
            End If
            PanelChecks.Visible = AppGlobals.Connection.SerieEspecial
        ElseIf Not ObtenerFichas().BotonPreparado(IndiceContenido) Then
            ObtenerFichas().BotonPreparado(IndiceContenido) = True
            Select Case IndiceContenido
                Case 2
                    DocumentationControl.Iniciar(My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.o56_Categoria)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' BotonCargado makes each tab fill only once until it is cleared (Guardar and Cancelar clear
    ''' it for tab 1). A new record loads only tab 1, blank and in edit mode. An existing record
    ''' loads its fields, tree, model lines and checks on tab 1, and its documents on tab 2.
    ''' </summary>
    Private Sub CargarPestaña(ByVal IndiceContenido As Long)
        If ObtenerFichas().BotonCargado(IndiceContenido) Then Exit Sub
        If Nuevo Then
            ' For a new record, tab 1 is prepared and marked loaded whatever index was asked for,
            ' and no data is read.
            CargarFicha(1)
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = True

            MostrarGuardar(True)
            PanelTree.Hide()
            ' After a type 2 save, Guardar resets the form to a new record and calls back here
            ' with mCargaInicial already false, so the tree built on the first load is reused as
            ' it is.
            If mTipoElemento = 2 And mCargaInicial Then
                CargarArbol()
            End If

            ' A new record starts with every item whose default flag is 1 checked.
            If AppGlobals.Connection.SerieEspecial Then
                For N As Integer = 0 To ListChecks.Items.Count - 1
                    With DirectCast(ListChecks.Items(N), DrataLor.Estructuras.celValores)
                        If CByte(.ColN(2)) = 1 Then
                            ListChecks.SetItemChecked(N, True)
                        End If
                    End With
                Next
            End If
            ' Reset again because the tree build and SetItemChecked raise AfterSelect and
            ' ItemCheck, which set the dirty flag while save is visible (MostrarGuardar(True)
            ' above).
            ObtenerFichas().BotonModificando(1) = False
        Else
            Select Case IndiceContenido
                Case 1
                    Dim mColoresCarroceria As String = String.Empty
                    ' Rows(0) requires the query to return the record for Indice.
                    Using mRegistroModificar As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943668059), CStr(Indice)), True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, mRegistroModificar, StringTable.GetString(-943668008), False)
                        With mRegistroModificar.Rows(0)
                            mIndiceNodo = CLng(.Item(StringTable.GetString(-943662848)))

                            If AppGlobals.Connection.SerieEspecial Then
                                mColoresCarroceria = CStr(.Item(StringTable.GetString(-943715989)))
                            End If
                        End With
                    End Using
                    ' An existing type 2 record rebuilds the tree and shows the panel. Choosing a
                    ' node is left to Categoria or to the user.
                    If mTipoElemento = 2 Then
                        CargarArbol()
                        PanelTree.Show()
                    End If
                    ' The grid is cleared and gets one line per linked row. The line ID is the
                    ' link row's key, and the first column's Adicional holds the linked record's
                    ' key, which CaptureControl_Seleccionados checks for duplicates and
                    ' GuardarTablas writes back.
                    Using mModelosModificar As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943668011), CStr(Indice), StringTable.GetString(-943667318)), True)
                        CaptureControl.Dibujar = False
                        CaptureControl.BorrarLineas(False)
                        For Each mFila As DataRow In mModelosModificar.Rows
                            Dim mLinea As objCaptura.Captura.capLinea = CaptureControl.AgregarLinea(CLng(mFila(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                            mLinea.Valor(StringTable.GetString(-943692747)) = mFila(StringTable.GetString(-943716409))
                            mLinea.Valor(StringTable.GetString(-943661157)) = mFila(StringTable.GetString(-943717029))
                            mLinea.Adicional(StringTable.GetString(-943692747)) = CLng(mFila(StringTable.GetString(-943667967)))
                        Next
                        CaptureControl.Dibujar = True
                    End Using

                    ' An empty stored list falls back to the default flags and sets
                    ' mAplicandoCambios so the defaults count as a change. Otherwise every item is
                    ' unchecked and then each non-empty token of the split string checks the items
                    ' whose Indice equals it. For example, tokens 3 and 7 check items 3 and 7
                    ' only. Every non-empty token must convert with CLng.
                    If AppGlobals.Connection.SerieEspecial Then
                        If mColoresCarroceria.Length = 0 Then
                            For N As Integer = 0 To ListChecks.Items.Count - 1
                                With DirectCast(ListChecks.Items(N), DrataLor.Estructuras.celValores)
                                    ListChecks.SetItemChecked(N, CByte(.ColN(2)) = 1)
                                End With
                            Next
                            mAplicandoCambios = True
                        Else
                            For N2 As Integer = 0 To ListChecks.Items.Count - 1
                                ListChecks.SetItemChecked(N2, False)
                            Next
                            For Each mColor As String In Split(mColoresCarroceria, StringTable.GetString(-943715399))
                                If mColor.Length > 0 Then
                                    For N2 As Integer = 0 To ListChecks.Items.Count - 1
                                        With DirectCast(ListChecks.Items(N2), DrataLor.Estructuras.celValores)
                                            If CLng(mColor) = .Indice Then
                                                ListChecks.SetItemChecked(N2, True)
                                            End If
                                        End With
                                    Next
                                End If
                            Next
                        End If
                    End If
                Case 2
                    DocumentationControl.AgregarDocumentos(DrataLor.Estructuras.dcTipoObjeto.o56_Categoria, _
                                                           Indice, 0, 0, 0, _
                                                           LicenseManager.HasPermission(StringTable.GetString(-943682601), Empresa))
            End Select
            ObtenerFichas().BotonModificando(IndiceContenido) = False
            ObtenerFichas().BotonCargado(IndiceContenido) = True
        End If
    End Sub

    ''' <summary>
    ''' A new record with no changes exits here and so returns False. Otherwise the tab is
    ''' validated, written and reported through Guardado. A new type 1 record becomes an existing
    ''' one, moves its open entry and closes the form; a new type 2 record leaves the form ready for
    ''' another entry; an existing record just leaves edit mode.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Exit Function
        If Not GuardarFicha(1) Then Return False
        If Not GuardarTablas(1) Then Return False
        Guardado(Indice, Nuevo)
        If Nuevo Then
            If mTipoElemento = 1 Then
                Nuevo = False
                AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
                MostrarGuardar(False)
                ObtenerFichas().BotonModificando(1) = False
                Close()
            Else
                ' Nuevo stays true, so CargarPestaña(1) reloads the tab as a blank new record, and
                ' the bold parent node stays selected for the next entry.
                Indice = 0
                AppGlobals.Functions.LimpiarVentana(Me)
                ObtenerFichas().BotonSeleccionado(False, False) = 1
                ObtenerFichas().BotonCargado(1) = False
                CargarPestaña(1)
            End If
        Else
            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
        End If
        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Only a dirty tab is checked. The order is: field validation, then a type 2 parent must not
    ''' be the root, then the name must be unique under its parent, then the grid cells must be
    ''' valid. The first failure shows a message and returns False.
    ''' </summary>
    Private Function GuardarFicha(ByVal IndiceContenido As Long) As Boolean
        If ObtenerFichas().BotonModificando(IndiceContenido) Then
            Select Case IndiceContenido
                Case 1
                    Dim mValidacion As DrataLor.Estructuras.ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943668008), False)
                    If Not mValidacion.Valido Then
                        ObtenerFichas().BotonSeleccionado(False, False) = mValidacion.IndiceContenido
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), CInt(mValidacion.MensajeError)), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        AppGlobals.Functions.DarFoco(mValidacion.Objeto, True)
                        Return False

                    ElseIf mTreeviewInicial IsNot Nothing AndAlso (CLng(mTreeviewInicial.Tag) = 0 And mTipoElemento = 2) Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If

                    ' The duplicate check is scoped by the chosen node's key, or by the stored
                    ' parent key when no node was chosen. The name is lowercased and single quotes
                    ' are doubled before going into the query text, so O'Neil becomes o''neil.
                    Dim mCategoriaColor As Long = mIndiceNodo
                    If mTreeviewInicial IsNot Nothing Then mCategoriaColor = CLng(mTreeviewInicial.Tag)

                    If AppGlobals.Connection.Duplicado(String.Concat(StringTable.GetString(-943667290), CStr(Empresa), StringTable.GetString(-943667233), TextName.Text.ToLower().Replace("'", "''"), StringTable.GetString(-943667207), CStr(mCategoriaColor)), Indice) Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Return False
                    End If

                    ' On a grid failure the grid is unlocked so the user can correct it.
                    If Not ValidarCeldasCaptura(CaptureControl, IndiceContenido, True) Then
                        CaptureControl.Bloqueado(True) = False
                        Return False
                    End If
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the category row, then updates the tree node, then upserts one link row per grid
    ''' line. mPosicion ends as one more than the number of non-zero ancestor keys and forms the
    ''' level part of the tree node name.
    ''' </summary>
    Private Function GuardarTablas(ByVal IndiceContenido As Long) As Boolean
        Dim mPosicion As Integer
        If ObtenerFichas().BotonModificando(IndiceContenido) Then
            Select Case IndiceContenido
                Case 1
                    ' Slots 1 to 5 hold the chosen node's Tag followed by up to four ancestor
                    ' Tags, nearest first. A missing ancestor throws on .Parent, and the empty
                    ' Catch leaves the remaining slots at 0. For example, node 12 under top-level
                    ' node 4 under the root gives 12, 4, 0, 0, 0.
                    Dim mDatos(5) As Long
                    If mTreeviewInicial IsNot Nothing Then
                        For N As Integer = 1 To 5
                            mDatos(N) = 0
                        Next
                        Try
                            mDatos(1) = CLng(mTreeviewInicial.Tag)
                            mDatos(2) = CLng(mTreeviewInicial.Parent.Tag)
                            mDatos(3) = CLng(mTreeviewInicial.Parent.Parent.Tag)
                            mDatos(4) = CLng(mTreeviewInicial.Parent.Parent.Parent.Tag)
                            mDatos(5) = CLng(mTreeviewInicial.Parent.Parent.Parent.Parent.Tag)
                        Catch : End Try
                    End If

                    ' Under SerieEspecial the stored list starts with a fixed element, followed by
                    ' the Indice of each checked item, joined by the same separator CargarPestaña
                    ' splits on.
                    Dim mColores As New List(Of String)
                    If AppGlobals.Connection.SerieEspecial Then
                        mColores.Add(StringTable.GetString(-943711661))
                        For Each mColor As DrataLor.Estructuras.celValores In ListChecks.CheckedItems
                            mColores.Add(CStr(mColor.Indice))
                        Next
                    End If

                    ' The record is read again as an editable table. A new row also gets the
                    ' company and element type.
                    Using mRegistroModificar As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943668059), CStr(Indice)), StringTable.GetString(-943681577), True, True)
                        Dim mFila As DataRow
                        Dim mContador As Integer = 0
                        If Nuevo Then
                            mFila = mRegistroModificar.NewRow
                            mRegistroModificar.Rows.Add(mFila)
                            mFila(StringTable.GetString(-943717296)) = Empresa
                            mFila(StringTable.GetString(-943716409)) = mTipoElemento
                        Else
                            mFila = mRegistroModificar.Rows(0)
                        End If

                        ' The first loop writes slots 1 to 5 nearest first. The second loop
                        ' rewrites them root-first from the farthest non-zero key. With 12, 4, 0,
                        ' 0, 0 the columns end as 4, 12, 0, 0, 0 and mPosicion is 3, which matches
                        ' the level CargarArbol derives when it rebuilds the tree.
                        If mTreeviewInicial IsNot Nothing Then
                            mFila(StringTable.GetString(-943662848)) = CLng(mTreeviewInicial.Tag)
                            For N As Integer = 1 To 5
                                mFila(String.Concat(StringTable.GetString(-943667685), Format(N, StringTable.GetString(-943684253)))) = mDatos(N)
                            Next
                            For N As Integer = 5 To 1 Step -1
                                If mDatos(N) > 0 Then
                                    mContador += 1
                                    If mPosicion = 0 Then mPosicion = N + 1
                                    mFila(String.Concat(StringTable.GetString(-943667685), Format(mContador, StringTable.GetString(-943684253)))) = mDatos(N)
                                End If
                            Next
                        End If
                        mFila(StringTable.GetString(-943696601)) = 1
                        If AppGlobals.Connection.SerieEspecial Then mFila(StringTable.GetString(-943715989)) = Join(mColores.ToArray, StringTable.GetString(-943715399))
                        AppGlobals.Connection.GuardarCamposVentana(Me, Campos, mRegistroModificar, StringTable.GetString(-943668008), False)
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        ' Indice is read from the saved row, so a new record's key is known for
                        ' the tree node and the link rows.
                        Indice = CLng(mFila(StringTable.GetString(-943717056)))
                    End Using

                    ' Type 2 removes the bold from the previously marked node and re-applies
                    ' Categoria with Forzar, so the chosen node stays the parent for the next
                    ' entry.
                    If mTipoElemento = 2 Then
                        If mTreeviewInicial IsNot Nothing Then
                            TreeCategories.Nodes.Find(mTreeviewID, True)(0).NodeFont = Nothing
                            Categoria(True) = mTreeviewInicial
                        End If
                    Else
                        ' Type 1 works on the tree that owns the node handed in through Categoria.
                        ' A new record gets a child node named from mPosicion and Indice,
                        ' defaulting to level 1. An existing record's node is found by that same
                        ' name and renamed.
                        Dim mColecciónArbol As TreeNodeCollection = mTreeviewInicial.TreeView.Nodes
                        If Nuevo Then
                            Dim mNuevoTreeNode As New TreeNode
                            With mNuevoTreeNode
                                .Tag = Indice
                                .Text = TextName.Text
                                If mPosicion = 0 Then mPosicion = 1
                                .Name = String.Concat(StringTable.GetString(-943679844), Format(mPosicion, StringTable.GetString(-943684253)), StringTable.GetString(-943716936), CStr(Indice))
                                mTreeviewInicial.Nodes.Add(mNuevoTreeNode)
                            End With
                            mTreeviewInicial.Expand()
                        Else
                            If mPosicion = 0 Then mPosicion = 1
                            mTreeviewInicial.Nodes.Find(String.Concat(StringTable.GetString(-943679844), Format(mPosicion, StringTable.GetString(-943684253)), StringTable.GetString(-943716936), CStr(Indice)), True)(0).Text = TextName.Text
                        End If
                    End If

                    ' For each grid line, the link row is found by the line ID or created with
                    ' default values and this category as owner. Each save's result key is written
                    ' back to the line ID, so a repeated save updates rather than inserts. The
                    ' link table then goes to ProcesarEliminados together with the grid.
                    Using mModelosModificar As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943667693), CStr(Indice)), StringTable.GetString(-943681577), True, True)
                        For Each mLinea As objCaptura.Captura.capLinea In CaptureControl.Lineas
                            Dim mEncontradas As DataRow() = mModelosModificar.Select(String.Concat(StringTable.GetString(-943692633), CStr(mLinea.ID)))
                            Dim mModelosModificarR As DataRow

                            If mEncontradas.Length = 0 Then
                                mModelosModificarR = mModelosModificar.NewRow
                                mModelosModificar.Rows.Add(mModelosModificarR)
                                AppGlobals.Connection.ValoresPredeterminados(mModelosModificar, mModelosModificarR)
                                mModelosModificarR(StringTable.GetString(-943717296)) = Indice
                            Else
                                mModelosModificarR = mEncontradas(0)
                            End If

                            mModelosModificarR(StringTable.GetString(-943716875)) = mLinea.Adicional(StringTable.GetString(-943692747))
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)
                            mLinea.ID = CLng(mModelosModificarR(StringTable.GetString(-943717056)))
                        Next
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        AppGlobals.Connection.ProcesarEliminados(CaptureControl, mModelosModificar, StringTable.GetString(-943667617), StringTable.GetString(-943717056))
                    End Using
            End Select
            ' Cleared so defaults applied on load are not flagged again by the next Modificar.
            mAplicandoCambios = False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Entering edit mode alone does not set the dirty flag. It copies mAplicandoCambios, which is
    ''' true only when the check list was filled from defaults.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(TextName, False)
                TextName.SelectAll()
            Case 3
                CaptureControl.Focus()
        End Select
        MostrarGuardar(True)
        ObtenerFichas().BotonModificando(1) = mAplicandoCambios
        MyBase.Modificar(IndiceContenido)
    End Sub

    ''' <summary>
    ''' When tab 1 is dirty it is reloaded from the database by clearing BotonCargado. In type 2 the
    ''' bold node is then reselected without Forzar, so an existing record does not take it as a new
    ''' parent.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            MostrarGuardar(False)
            ObtenerFichas().BotonCargado(1) = False
            CargarPestaña(1)
            If mTipoElemento = 2 AndAlso Not String.IsNullOrEmpty(mTreeviewID) Then Categoria(False) = TreeCategories.Nodes.Find(mTreeviewID, True)(0)
        End If
        MostrarGuardar(False)
    End Sub

    ''' <summary>
    ''' The grid is locked whenever save is hidden and unlocked in edit mode.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        CaptureControl.Bloqueado(True) = Not Valor
        CaptureControl.Focus()
        Return MyBase.MostrarGuardar(Valor)
    End Function

    ''' <summary>
    ''' The root node gets Tag 0. Rows whose parent column is 0 go under the root; any other row
    ''' goes under the node named from its deepest non-zero level column. For example, key 30 with
    ''' level columns 4, 12, 0, 0, 0 has parent level 2 and key 12, and its own name uses level 3
    ''' and key 30. Find(...)(0) requires the query to return each parent before its children.
    ''' </summary>
    Private Sub CargarArbol()
        Using mDatos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943667612) & CStr(Empresa) & StringTable.GetString(-943667552), True)
            TreeCategories.BeginUpdate()

            With TreeCategories.Nodes
                .Clear()
                .Add(NuevoNodo(StringTable.GetString(-943667464), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 2, String.Empty), 0, False))

                Dim mPadre As String = String.Empty
                Dim mNombre As String = String.Empty
                For Each mFila As DataRow In mDatos.Rows
                    If CLng(mFila(StringTable.GetString(-943667467))) = 0 Then
                        mPadre = StringTable.GetString(-943667464)
                        mNombre = StringTable.GetString(-943668977) & CStr(mFila(StringTable.GetString(-943668968)))
                        .Item(0).Nodes.Add(NuevoNodo(mNombre, CStr(mFila(StringTable.GetString(-943717029))), CLng(mFila(StringTable.GetString(-943668968))), False))
                    Else
                        For mX As Integer = 5 To 1 Step -1
                            If CLng(mFila(StringTable.GetString(-943667685) & Format(mX, StringTable.GetString(-943684253)))) > 0 Then
                                mPadre = StringTable.GetString(-943679844) & Format(mX, StringTable.GetString(-943684253)) & StringTable.GetString(-943716936) & CStr(CLng(mFila(StringTable.GetString(-943667685) & Format(mX, StringTable.GetString(-943684253)))))
                                mNombre = StringTable.GetString(-943679844) & Format(mX + 1, StringTable.GetString(-943684253)) & StringTable.GetString(-943716936) & CStr(CLng(mFila(StringTable.GetString(-943668968))))
                                Exit For
                            End If
                        Next
                        TreeCategories.Nodes.Find(mPadre, True)(0).Nodes.Add(NuevoNodo(mNombre, CStr(mFila(StringTable.GetString(-943717029))), CLng(mFila(StringTable.GetString(-943668968))), False))
                    End If
                Next

                ' Selecting the root raises AfterSelect. In edit mode this makes the root the
                ' candidate, which GuardarFicha rejects in type 2 until another node is chosen.
                TreeCategories.SelectedNode = TreeCategories.Nodes(0)
            End With
            TreeCategories.EndUpdate()
        End Using
    End Sub

    ''' <summary>
    ''' Tag carries the record key that the save reads. Name is the key that Nodes.Find looks up.
    ''' </summary>
    Private Function NuevoNodo(ByVal mNombreNodo As String, _
                               ByVal mTexto As String, _
                               ByVal Indice As Long, _
                               ByVal Expandir As Boolean) As TreeNode
        Dim mRecorrido As New TreeNode
        With mRecorrido
            .Text = mTexto
            .Name = mNombreNodo
            .Tag = Indice
            If Expandir Then .Expand()
        End With
        Return mRecorrido
    End Function

    ''' <summary>
    ''' The selection becomes the parent candidate and sets the dirty flag only while save is
    ''' visible. Outside edit mode, selections made by code or by the user only expand nodes.
    ''' </summary>
    Private Sub TreeCategories_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeCategories.AfterSelect
        TreeCategories.SelectedNode.Expand()
        If Not GuardarVisible Then Exit Sub
        mTreeviewInicial = TreeCategories.SelectedNode
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub DocumentationControl_GeneralHabilitado(ByVal Habilitado As Boolean) Handles DocumentationControl.GeneralHabilitado
        GeneralHabilitado(Habilitado)
    End Sub

    Private Sub CaptureControl_BotonAplicado(ByVal Objeto As objCaptura.Captura, _
                                             ByVal Columna As String, _
                                             ByVal Linea As Integer, _
                                             ByVal Valor As Object, _
                                             ByRef Cancelar As Boolean, _
                                             ByRef Seleccionado As Boolean, _
                                             ByVal Forzar As Boolean) Handles CaptureControl.BotonAplicado
        ' Columns other than the first are refused on lines that have no object yet. The first
        ' column opens a lookup seeded with the typed text and the line's current key, and the
        ' lookup reports back through CaptureControl_Seleccionados with the line number.
        If Columna <> StringTable.GetString(-943692747) AndAlso Objeto.Objeto(Linea) Is Nothing Then Cancelar = True : Exit Sub

        Select Case Columna
            Case StringTable.GetString(-943692747)
                If Valor Is Nothing Then Valor = String.Empty
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsg_ClaveDescripcion, Empresa, Linea, _
                                                    Objeto.Adicional(StringTable.GetString(-943692747), Linea), _
                                                    AddressOf CaptureControl_Seleccionados, True, 1, _
                                                    String.Concat(StringTable.GetString(-943668973), CStr(6), StringTable.GetString(-943668955), CStr(5), StringTable.GetString(-943695351)), Nothing, 0, _
                                                    Cancelar, CStr(Valor), String.Empty, Me.FindForm, Nothing, False)
        End Select
    End Sub

    Private Sub CaptureControl_CampoAplicado(ByVal Objeto As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object) Handles CaptureControl.CampoAplicado
        ' Same guard as BotonAplicado: an edit on a line without an object does not set the dirty
        ' flag.
        If Columna <> StringTable.GetString(-943692747) AndAlso Objeto.Objeto(Linea) Is Nothing Then Exit Sub
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub CaptureControl_CampoModificado(ByVal Objeto As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer) Handles CaptureControl.CampoModificado
        If Columna <> StringTable.GetString(-943692747) AndAlso Objeto.Objeto(Linea) Is Nothing Then Exit Sub
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub CaptureControl_CampoProcesando(ByVal Objeto As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Dato As Object, ByRef Cancelar As Boolean) Handles CaptureControl.CampoProcesando
        ' Cancels processing for non-first columns on lines without an object. Otherwise the edit
        ' sets the dirty flag.
        If Columna <> StringTable.GetString(-943692747) AndAlso Objeto.Objeto(Linea) Is Nothing Then Cancelar = True : Exit Sub
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub CaptureControl_Errores(ByVal Objeto As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Dato As Object, ByVal Error_ As objCaptura.Captura.celError) Handles CaptureControl.Errores
        ' Shows the system message that matches the grid's error code.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), CInt(Error_)), MsgBoxStyle.Information, StringTable.GetString(-943712925))
    End Sub

    ''' <summary>
    ''' A completed line that validates as full and is the last line gets a new empty line appended
    ''' after it; a line that does not validate cancels the completion.
    ''' </summary>
    Private Sub CaptureControl_LineaCompleta(ByVal Objeto As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean) Handles CaptureControl.LineaCompleta
        With Objeto
            If .ValidarLinea(Linea, True) = objCaptura.Captura.celEstadoLinea.lin_Llena Then
                If Linea = .TotalLineas() Then
                    .AgregarLinea(0, True, Nothing, False, 0)
                End If
            Else
                Cancelar = True
            End If
        End With
    End Sub

    Private Sub CaptureControl_LineaEliminada(ByVal Objeto As objCaptura.Captura, ByVal Linea As Integer) Handles CaptureControl.LineaEliminada
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub CaptureControl_QuitarLinea(ByVal Objeto As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean, ByRef Forzar As Boolean, ByRef Objetos As Object) Handles CaptureControl.QuitarLinea
        ' Forzar is set so that a line removal is always forced.
        Forzar = True
    End Sub

    ''' <summary>
    ''' Opcional carries the grid line index and Registros is a 1-based Collection, of which only
    ''' the first record is used. If any line, the current one included, already holds the chosen
    ''' key, the selection is reported as applied and nothing changes, so the same linked record
    ''' never appears twice.
    ''' </summary>
    Private Sub CaptureControl_Seleccionados(ByVal Opcional As Long, ByVal Campo As Integer, ByVal Registros As Collection, ByRef Aplicada As Boolean)
        Dim mValores As DrataLor.Estructuras.celValores = DirectCast(Registros(1), DrataLor.Estructuras.celValores)
        Dim mIndice As Integer = CInt(Opcional)
        Dim mLinea As objCaptura.Captura.capLinea = CaptureControl.Lineas(mIndice)
        Select Case Campo
            Case 1
                Using mDatos As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringTable.GetString(-943668940), CStr(mValores.Indice)), True)
                    Dim mFila As DataRow = mDatos.Rows(0)
                    For Each mOtraLinea As objCaptura.Captura.capLinea In CaptureControl.Lineas
                        If mOtraLinea.Adicional(StringTable.GetString(-943692747)) = CLng(mFila(StringTable.GetString(-943717056))) Then
                            Aplicada = True
                            Exit Sub
                        End If
                    Next
                    mLinea.Valor(StringTable.GetString(-943692747)) = mFila(StringTable.GetString(-943716409))
                    mLinea.Valor(StringTable.GetString(-943661157)) = mFila(StringTable.GetString(-943717029))
                    mLinea.Adicional(StringTable.GetString(-943692747)) = CLng(mFila(StringTable.GetString(-943717056)))
                End Using
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    Private Sub ListChecks_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListChecks.ItemCheck
        ' Skips the one ItemCheck raised by SelectedIndexChanged's own toggle; a user check sets
        ' the dirty flag only while save is visible.
        If mAplicandoSeleccion Then mAplicandoSeleccion = False : Exit Sub
        If GuardarVisible Then ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Selecting a different row toggles its check, so one click on the text both selects and
    ''' checks. The dirty flag is set here directly, since the flag set above makes ItemCheck skip
    ''' this toggle.
    ''' </summary>
    Private Sub ListChecks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListChecks.SelectedIndexChanged
        If mCheckedListBoxIndex = ListChecks.SelectedIndex Then Exit Sub
        If ListChecks.SelectedIndex = -1 Then Exit Sub
        mCheckedListBoxIndex = ListChecks.SelectedIndex
        mAplicandoSeleccion = True
        ListChecks.SetItemChecked(ListChecks.SelectedIndex, Not ListChecks.GetItemChecked(ListChecks.SelectedIndex))
        ObtenerFichas().BotonModificando(1) = True
    End Sub
End Class
