''' <summary>
''' The check list that a command button of ocxComandos opens: each item is an option (an index, a
''' text and an optional group) that the user ticks on or off. The ticked options become a SQL
''' filter (FiltroSeleccionado), and the unticked ones are kept in the report profile under the
''' list's name, so Recargar brings back the choice of the profile shown.
''' </summary>
Public Class ocxListaComando
    Inherits UserControl

    Public Event GeneralHabilitado(ByVal Valor As Boolean)
    Public Event UnSeleccionado(ByVal sender As ocxListaComando, ByVal Indice As Long, ByVal Seleccionado As Boolean, ByVal Texto As String)
    Public Event TodoSeleccionado(ByVal sender As ocxListaComando, ByVal Estado As Boolean)
    Public Event ElementoSeleccionado(ByVal sender As ocxListaComando, ByVal Indice As Long, ByVal Llave As String)
    Public Event Agregar(ByVal sender As ocxListaComando)
    Public Event Quitar(ByVal sender As ocxListaComando, ByVal Llave As String)
    Public Event Modificar(ByVal sender As ocxListaComando, ByVal Llave As String)

    Private WithEvents lvLista As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .CheckBoxes = True, .FullRowSelect = True, .HeaderStyle = ColumnHeaderStyle.None, .HideSelection = False}
    Private ReadOnly tsBarra As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Private WithEvents btnAgregar As New ToolStripButton("+")
    Private WithEvents btnQuitar As New ToolStripButton("-")
    Private WithEvents btnModificar As New ToolStripButton("...") With {.Visible = False}

    Private mNombre As String = String.Empty
    Private mPropietario As String = String.Empty
    Private mEmpresa As Long
    Private mTipoSeleccion As Estructuras.tsgTipoSeleccion
    Private mPerfilReporte As frmPerfilreporte
    Private mFiltro As String = String.Empty
    Private mCargando As Boolean = False
    Private mTodo As Boolean = True

    Public Sub New()
        lvLista.Columns.Add(String.Empty, 230)
        tsBarra.Items.AddRange(New ToolStripItem() {btnAgregar, btnQuitar, btnModificar})
        Controls.Add(lvLista)
        Controls.Add(tsBarra)
    End Sub

    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal Empresa As Long, ByVal TipoSeleccion As Estructuras.tsgTipoSeleccion, ByVal Nombre As String, ByVal PerfilReporte As frmPerfilreporte, ByVal Propietario As String)
        mEmpresa = Empresa
        mTipoSeleccion = TipoSeleccion
        mNombre = Nombre
        mPerfilReporte = PerfilReporte
        mPropietario = Propietario
    End Sub

    ''' <summary>
    ''' Starts the list again with the given filter; with Ninguno it offers the option 0 as well.
    ''' The options are the rows that the general selection loads for the list's selection type and
    ''' filter; a list of type Ninguno gets its options from AgregarElementoManual. The host is told
    ''' through GeneralHabilitado to stand disabled while the general selection loads.
    ''' </summary>
    Public Sub Cargar(ByVal Filtro As String, ByVal Ninguno As Boolean, ByVal MostrarInactivos As Boolean)
        mFiltro = Filtro
        IniciarCargaManual()
        If Ninguno Then AgregarElementoManual(0, String.Empty, 0)
        If mTipoSeleccion <> Estructuras.tsgTipoSeleccion.Ninguno Then
            RaiseEvent GeneralHabilitado(False)
            Using mSeleccion As New frmSeleccionGeneral
                mSeleccion.Cargar(mTipoSeleccion, mEmpresa, 0, 0, True, 0, Filtro, 0, String.Empty, String.Empty, Nothing, MostrarInactivos)
                For Each mOpcion As ListViewItem In mSeleccion.GetListView().Items
                    AgregarElementoManual(CType(mOpcion.Tag, Estructuras.celValores).Indice, mOpcion.Text, 0)
                Next
            End Using
            RaiseEvent GeneralHabilitado(True)
        End If
        TerminarCargaManual()
    End Sub

    Public ReadOnly Property Nombre As String
        Get
            Return mNombre
        End Get
    End Property

    Public ReadOnly Property Lista As ListView
        Get
            Return lvLista
        End Get
    End Property

    Public Property Checador As Boolean
        Get
            Return lvLista.CheckBoxes
        End Get
        Set(ByVal value As Boolean)
            lvLista.CheckBoxes = value
        End Set
    End Property

    Public Sub BotonVisible(ByVal Valor As Boolean)
        btnAgregar.Visible = Valor
        btnQuitar.Visible = Valor
        tsBarra.Visible = Valor Or btnModificar.Visible
    End Sub

    Public Sub ModificarVisible(ByVal Valor As Boolean)
        btnModificar.Visible = Valor
        tsBarra.Visible = Valor Or btnAgregar.Visible
    End Sub

    Public Sub IniciarCargaManual()
        mCargando = True
        lvLista.BeginUpdate()
        lvLista.Items.Clear()
    End Sub

    Public Sub AgregarGrupoManual(ByVal Llave As String, ByVal Texto As String)
        If lvLista.Groups(Llave) Is Nothing Then lvLista.Groups.Add(Llave, Texto)
    End Sub

    ''' <summary>Adds an option by index, in the group of that index when there is one.</summary>
    Public Sub AgregarElementoManual(ByVal Indice As Long, ByVal Texto As String, ByVal Grupo As Long)
        Dim mElemento As ListViewItem = lvLista.Items.Add(CStr(Indice), Texto, String.Empty)
        mElemento.Tag = Indice
        mElemento.Checked = True
        If lvLista.Groups(CStr(Grupo)) IsNot Nothing Then mElemento.Group = lvLista.Groups(CStr(Grupo))
    End Sub

    ''' <summary>Adds an option by key, ticked as Visible says, in the group named by Campo.</summary>
    Public Sub AgregarElementoManual(ByVal Llave As String, ByVal Texto As String, ByVal Visible As Byte, ByVal Campo As String)
        Dim mCargaba As Boolean = mCargando
        mCargando = True
        Dim mElemento As ListViewItem = lvLista.Items.Add(Llave, Texto, String.Empty)
        mElemento.Tag = CLng(lvLista.Items.Count - 1)
        mElemento.Checked = Visible = 1
        If lvLista.Groups(Campo) IsNot Nothing Then mElemento.Group = lvLista.Groups(Campo)
        mCargando = mCargaba
    End Sub

    Public Sub QuitarElementoManual(ByVal Llave As String)
        lvLista.Items.RemoveByKey(Llave)
    End Sub

    Public Sub TerminarCargaManual()
        lvLista.EndUpdate()
        Recargar()
    End Sub

    ''' <summary>Ticks the options again as the report profile keeps them.</summary>
    Public Sub Recargar()
        mCargando = True
        Dim mQuitados As String = String.Empty
        If mPerfilReporte IsNot Nothing Then mQuitados = CStr(mPerfilReporte.LeerValor(Llave(), String.Empty))
        Dim mLista As String() = Split(mQuitados, ",")
        For Each mElemento As ListViewItem In lvLista.Items
            mElemento.Checked = Array.IndexOf(mLista, CStr(mElemento.Tag)) < 0
        Next
        mCargando = False
        mTodo = Seleccionado(-1)
    End Sub

    ''' <summary>With -1, whether every option is ticked; else whether the option Indice is.</summary>
    Public ReadOnly Property Seleccionado(Optional ByVal Indice As Long = -1) As Boolean
        Get
            For Each mElemento As ListViewItem In lvLista.Items
                If Indice = -1 Then
                    If Not mElemento.Checked Then Return False
                ElseIf CLng(mElemento.Tag) = Indice Then
                    Return mElemento.Checked
                End If
            Next
            Return Indice = -1
        End Get
    End Property

    ''' <summary>
    ''' Empty when every option is ticked; else " AND Campo IN (...)" with the ticked indexes, which
    ''' matches nothing when none is ticked.
    ''' </summary>
    Public Function FiltroSeleccionado(ByVal Campo As String) As String
        If Seleccionado(-1) Then Return String.Empty
        Dim mIndices As New List(Of String)
        For Each mElemento As ListViewItem In lvLista.CheckedItems
            mIndices.Add(CStr(mElemento.Tag))
        Next
        If mIndices.Count = 0 Then mIndices.Add("NULL")
        Return " AND " & Campo & " IN (" & String.Join(",", mIndices) & ")"
    End Function

    Private Function Llave() As String
        Return mPropietario & mNombre
    End Function

    Private Sub lvLista_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lvLista.ItemChecked
        If mCargando Then Exit Sub
        If mPerfilReporte IsNot Nothing Then
            Dim mQuitados As New List(Of String)
            For Each mElemento As ListViewItem In lvLista.Items
                If Not mElemento.Checked Then mQuitados.Add(CStr(mElemento.Tag))
            Next
            mPerfilReporte.GuardarValor(Llave(), String.Join(",", mQuitados))
        End If
        RaiseEvent UnSeleccionado(Me, CLng(e.Item.Tag), e.Item.Checked, e.Item.Name)
        If mTodo <> Seleccionado(-1) Then
            mTodo = Not mTodo
            RaiseEvent TodoSeleccionado(Me, mTodo)
        End If
    End Sub

    Private Sub lvLista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvLista.SelectedIndexChanged
        If lvLista.SelectedItems.Count = 0 Then Exit Sub
        RaiseEvent ElementoSeleccionado(Me, CLng(lvLista.SelectedItems(0).Tag), lvLista.SelectedItems(0).Name)
    End Sub

    Private Function LlaveSeleccionada() As String
        If lvLista.SelectedItems.Count = 0 Then Return String.Empty
        Return lvLista.SelectedItems(0).Name
    End Function

    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click
        RaiseEvent Agregar(Me)
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuitar.Click
        If LlaveSeleccionada().Length > 0 Then RaiseEvent Quitar(Me, LlaveSeleccionada())
    End Sub

    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModificar.Click
        If LlaveSeleccionada().Length > 0 Then RaiseEvent Modificar(Me, LlaveSeleccionada())
    End Sub
End Class
