' Shows the rows of the GruposUsuarios table for one system in a grid, and lets the user open, add
' or delete a row. Load stores the parent and system ids. On its first call only, it also applies
' the window options, builds the grid columns and toolbar buttons, and registers the control.
' Every call then fills the grid through Leer. Toolbar buttons, a double-click and the Enter key
' all lead to AdicionarGrupo or Eliminar, which act on the selected row. Reload runs Leer again so
' callers can refresh the grid.
Partial Public NotInheritable Class ObjectGridPanel

    ''' <summary>
    ''' Set on the first Load so that later calls do not add the columns and buttons a second time.
    ''' </summary>
    Private _Carga As Boolean = False
    ''' <summary>
    ''' Set by each Load and passed as the parent argument when AdicionarGrupo opens the form.
    ''' </summary>
    Private _Padre As Long
    ''' <summary>
    ''' Set by each Load, used as the filter in Leer's query and passed on to the opened form.
    ''' </summary>
    Private _Sistema As Long

    Public Sub New()

        ' User painting with double buffering reduces flicker while the grid is refilled.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or _
             ControlStyles.UserPaint, True)
        UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The ids are stored before the guard, so a repeat call with another system refills the grid
    ''' for that system.
    ''' </summary>
    Public Shadows Sub Load(ByVal Padre As Long, ByVal Sistema As Long)

        _Padre = Padre
        _Sistema = Sistema

        If Not _Carga Then
            _Carga = True

            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)

            ' Configurar must run before Leer, because Leer writes cells through the column names
            ' that Configurar creates.
            Configurar()

            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943621777))
        End If

        Leer()

    End Sub

#Region "Configurar"

    Private Sub Configurar()

        'dg
        AppGlobals.AddGridColumn(Me.Nombre, Me.dg, "_CTEXTO_I_44", 1, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)

        AppGlobals.AddGridColumn(Me.Nombre, Me.dg, "_CTEXTO_I_179", 2, 200, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)

        AppGlobals.AddGridColumn(Me.Nombre, Me.dg, "_CTEXTO_I_194", 3, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)

        AppGlobals.AddGridColumn(Me.Nombre, Me.dg, "_CTEXTO_I_196", 4, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.tvTexto, 0, String.Empty)

        'Herramientas
        AppGlobals.AddToolStripSeparator(Me.t, StringDecoder.GetString(-943682002), String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, Me.t, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf ClickMiscelaneos, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, Me.t, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf ClickMiscelaneos, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, Me.t, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf ClickMiscelaneos, String.Empty, 1)

    End Sub

    ''' <summary>
    ''' Picks the action by the name of the clicked item, so these names must match the ones given
    ''' in Configurar. An item with any other name does nothing.
    ''' </summary>
    Private Sub ClickMiscelaneos(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name

            Case StringDecoder.GetString(-943642693)

                ' Passing True opens the form with id 0, which adds a new row, while False below
                ' opens the selected row.
                AdicionarGrupo(True, DrataLor.Estructuras.dcTipoObjeto.cg_xOtro)

            Case StringDecoder.GetString(-943684645)

                AdicionarGrupo(False, DrataLor.Estructuras.dcTipoObjeto.cg_xOtro)

            Case StringDecoder.GetString(-943684690)

                Eliminar()

        End Select

    End Sub

#End Region

#Region "Nombre"

    Public ReadOnly Property Nombre() As String
        Get
            Return "cmGruposUsuarios"
        End Get
    End Property

#End Region

#Region "Leer"

    ''' <summary>
    ''' Shows a busy cursor, fills the grid from the query ordered by Grupo and then restores the
    ''' cursor. A query that returns no rows leaves the grid empty.
    ''' </summary>
    Private Sub Leer()

        AppGlobals.SetFormCursor(Me.FindForm, True)
        Me.dg.SuspendLayout()

        Using dt As DataTable = AppGlobals.Connection.Consultar(String.Format("Select * from GruposUsuarios Where cSistema ={0} Order By Grupo", _Sistema), True)

            ' RowCount is set first so that Rows(fila) exists for each record; for example, three
            ' records fill rows 0, 1 and 2 in order.
            Me.dg.RowCount = dt.Rows.Count

            Dim fila As Integer = 0

            For Each r As DataRow In dt.Rows

                Dim c As DataGridViewCellCollection = Me.dg.Rows(fila).Cells

                ' When this field is null, the cell shows the text that MostrarSistema returns for
                ' code 16.
                If r.IsNull(StringDecoder.GetString(-943689466)) Then
                    c.Item(StringDecoder.GetString(-943689466)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
                Else
                    c.Item(StringDecoder.GetString(-943689466)).Value = r(StringDecoder.GetString(-943689466))
                End If

                c.Item(StringDecoder.GetString(-943704674)).Value = r(StringDecoder.GetString(-943716409))
                c.Item(StringDecoder.GetString(-943673052)).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(r(StringDecoder.GetString(-943717850))))
                ' This cell gets text only when the type value is 5. A byte value of 1 gives code
                ' 33 and any other value gives code 5. All other types leave the cell empty.
                If CLng(r(StringDecoder.GetString(-943717850))) = 5 Then
                    If CByte(r(StringDecoder.GetString(-943718184))) = 1 Then
                        c.Item(StringDecoder.GetString(-943696601)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 33)
                    Else
                        c.Item(StringDecoder.GetString(-943696601)).Value = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 5)
                    End If
                Else
                    c.Item(StringDecoder.GetString(-943696601)).Value = String.Empty
                End If
                c = Nothing

                ' The Tag keeps this row's id as a Long.
                Me.dg.Rows(fila).Tag = CLng(r(StringDecoder.GetString(-943717056)))
                fila += 1

            Next

        End Using

        Me.dg.ResumeLayout()
        AppGlobals.SetFormCursor(Me.FindForm, False)

    End Sub

#End Region

#Region "Eliminar"

    ''' <summary>
    ''' Returns without doing anything when ItemID gives 0. Otherwise it asks for confirmation, with
    ''' No as the default button, deletes the record and removes the selected row from the grid
    ''' without querying again.
    ''' </summary>
    Private Sub Eliminar()

        Dim _Id As Long = AppGlobals.Functions.ItemID(Me.dg)

        If _Id = 0 Then Exit Sub

        Dim Mensaje As String = StringDecoder.GetString(-943717423)
        Dim Titulo As String = String.Empty

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, Mensaje, 1, Titulo), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        AppGlobals.Connection.Ejecutar("Delete from GruposUsuarios Where cGrupoUsuario = " & CStr(_Id) & StringDecoder.GetString(-943703518), False)

        Me.dg.Rows.Remove(dg.SelectedRows(0))

    End Sub

#End Region

#Region "AdicionarGrupo"

    ''' <summary>
    ''' When Adicionar is False, the id comes from the grid selection, and an id of 0 stops the
    ''' method before any form is opened.
    ''' </summary>
    Private Sub AdicionarGrupo(ByVal Adicionar As Boolean, ByVal Proposito As DrataLor.Estructuras.dcTipoObjeto)

        Dim NombreGrupo As Long

        If Adicionar Then
            NombreGrupo = 0
        Else
            NombreGrupo = AppGlobals.Functions.ItemID(Me.dg)
            If NombreGrupo = 0 Then Exit Sub
        End If

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943606806), _Padre, NombreGrupo, _Sistema, 0, 0, _
           0, DrataLor.Estructuras.dcTipoObjeto.cg_Grupos, Nothing, FindForm, Nothing, Nothing, False, 0, 0, 0)

    End Sub

#End Region

#Region "dg"

    Private Sub Clic(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellDoubleClick

        AdicionarGrupo(False, DrataLor.Estructuras.dcTipoObjeto.cg_xOtro)

    End Sub

    Private Sub Tecla(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown

        Select Case e.KeyData

            Case Keys.Enter

                AdicionarGrupo(False, DrataLor.Estructuras.dcTipoObjeto.cg_xOtro)

                ' Stops the grid's own handling of Enter once the form has been opened.
                e.SuppressKeyPress = True

        End Select

    End Sub

#End Region

#Region "Subrutinas"

    Public Sub FocusGrid()

        AppGlobals.Functions.DarFoco(dg, False)

    End Sub

    Public Sub Reload()

        Leer()

    End Sub

#End Region

End Class
