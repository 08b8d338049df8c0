''' <summary>
''' A user control that lists time ranges for one entity of a company, sorted into seven list groups
''' and loaded from a database query. Iniciar must run first: it stores the connection, checks the
''' calling assembly, keeps the company and object type, and builds the toolbar, columns and groups.
''' Cargar then sets the entity index and fills the list. The toolbar buttons, a double click and
''' the Enter key open frmHorarioHabil to add or edit a row, or delete the selected row, and the
''' list is reloaded after each edit.
''' </summary>
Public Class ocxHorarioHabil

    #Region "Variables Locales"

    ''' <summary>
    ''' Company, object type and entity index are combined into the query in CargarInformacion and
    ''' passed on to frmHorarioHabil.Cargar.
    ''' </summary>
    Private mIdentificadorEmpresarial As Long
    Private mTipoObjetoEntidad As Estructuras.dcTipoObjeto
    Private mIndiceEntidad As Long
    ''' <summary>
    ''' Runs both the list query and the delete statement, so Iniciar must set it before Cargar or
    ''' any button is used.
    ''' </summary>
    Private mConexion As clsConexion
    ''' <summary>
    ''' Set to True only when ValidarInformacion passes all four checks.
    ''' </summary>
    Public Cargado As Boolean = False
    #End Region

#Region "Constructor"
    Public Sub New()

        'este estilo evita el parpadeo.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()

        ' Llamado necesario para el diseñador.
        InitializeComponent()

    End Sub
#End Region

#Region "Declaraciones de Eventos"

    ''' <summary>
    ''' Raised with False when a modeless editor opens and with True when it closes, so the host can
    ''' disable and re-enable its other controls meanwhile.
    ''' </summary>
    Public Event GeneralHabilitado(ByVal Valor As Boolean)

#End Region

#Region "Declaraciones Publicas"

    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoObjetoEntidad As Estructuras.dcTipoObjeto)

        Me.mConexion = mConexion

        ' Validation runs before the company and type are stored and before the control is
        ' rebuilt.
        ValidarInformacion(mAplicacion)

        mIdentificadorEmpresarial = mEmpresa
        Me.mTipoObjetoEntidad = mTipoObjetoEntidad

        AppUtilities.ClearControls(Me)

        IniciarControl()

    End Sub

    Private Sub ValidarInformacion(ByVal mAplicacion As Object)

        ' CType throws InvalidCastException if mAplicacion is not an AssemblyInfo.
        Dim AssemblyInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(mAplicacion, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)

        ' The assembly name must equal one of five accepted strings; the checks run in order, so
        ' the first one that fails decides which message number from 50 to 53 is shown.
        If AssemblyInfo.AssemblyName <> ResourceStringDecoder.GetString(1884947680) And AssemblyInfo.AssemblyName <> ResourceStringDecoder.GetString(1884947694) And AssemblyInfo.AssemblyName <> ResourceStringDecoder.GetString(1884947709) And AssemblyInfo.AssemblyName <> ResourceStringDecoder.GetString(1884947665) And AssemblyInfo.AssemblyName <> ResourceStringDecoder.GetString(1884947616) Then
            MostrarMensaje(50)
            Exit Sub
        ElseIf AssemblyInfo.Version.Major <> 4 And AssemblyInfo.Version.Minor <> 0 Then
            MostrarMensaje(51)
            Exit Sub
        ElseIf AssemblyInfo.CompanyName <> ResourceStringDecoder.GetString(1884947467) Then
            MostrarMensaje(52)
            Exit Sub
        ElseIf AssemblyInfo.Trademark <> ResourceStringDecoder.GetString(1884947909) Then
            MostrarMensaje(53)
            Exit Sub
        End If

        AssemblyInfo = Nothing

        Cargado = True

    End Sub

    Private Sub MostrarMensaje(ByVal IdMensaje As Long)
        ' Only the numeric message id is shown, as text.
        MsgBox(CStr(IdMensaje), MsgBoxStyle.OkOnly)
        While True
        End While

    End Sub

    ''' <summary>
    ''' Stores the entity whose rows are listed and reloads at once, so it needs Iniciar to have
    ''' been called first.
    ''' </summary>
    Public Sub Cargar(ByVal mIndiceEntidad As Long)
        Me.mIndiceEntidad = mIndiceEntidad
        CargarInformacion()
    End Sub

    ''' <summary>
    ''' Shows or hides the same three toolbar items, by the same names that IniciarControl creates
    ''' and TS_Click matches.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        AppUtilities.SetToolItemVisible(tsbProgramacion, ResourceStringDecoder.GetString(1885011037), Valor, False)
        AppUtilities.SetToolItemVisible(tsbProgramacion, ResourceStringDecoder.GetString(1885010985), Valor, False)
        AppUtilities.SetToolItemVisible(tsbProgramacion, ResourceStringDecoder.GetString(1884982340), Valor, False)
    End Sub

#End Region

#Region "Declaraciones Privadas"

    Private Sub IniciarControl()
        ' The count checks keep repeated Iniciar calls from adding the buttons and columns twice,
        ' while the groups are cleared and rebuilt every time.
        If tsbProgramacion.Items.Count = 0 Then
            AppUtilities.AddToolStripSeparator(tsbProgramacion, ResourceStringDecoder.GetString(1884982619), String.Empty)
            With tsbProgramacion
                'Creamos un botón agregar (+)
                UiHelpers.AddToolStripItem(String.Empty, CType(tsbProgramacion, Control), ResourceStringDecoder.GetString(1885011037), 8, ResourceStringDecoder.GetString(1885011037), String.Empty, 0, AddressOf TS_Click, Nothing, 1, Nothing)
                'Creamos el botón atrás (<-)
                UiHelpers.AddToolStripItem(String.Empty, CType(tsbProgramacion, Control), ResourceStringDecoder.GetString(1885010985), 2, ResourceStringDecoder.GetString(1884980360), String.Empty, 0, AddressOf TS_Click, Nothing, 1, Nothing)
                'Creamos el botón quitar (-)
                UiHelpers.AddToolStripItem(String.Empty, CType(tsbProgramacion, Control), ResourceStringDecoder.GetString(1884982340), 3, ResourceStringDecoder.GetString(1884982340), String.Empty, 0, AddressOf TS_Click, Nothing, 1, Nothing)
            End With
        End If

        If lsvHorario.Columns.Count = 0 Then
            UiHelpers.AddListViewColumn(Nombre, lsvHorario, ResourceStringDecoder.GetString(1884975370), 1, 80, HorizontalAlignment.Left, String.Empty)
            UiHelpers.AddListViewColumn(Nombre, lsvHorario, ResourceStringDecoder.GetString(1884975370), 2, 80, HorizontalAlignment.Left, String.Empty)
        End If

        lsvHorario.Groups.Clear()

        ' The group keys end in 0 to 6 (indice minus one), matching the day value read from each
        ' row in CargarInformacion, while the header shows the 1-based number.
        For indice As Integer = 1 To 7
            lsvHorario.Groups.Add(ResourceStringDecoder.GetString(1884979473) & CStr(indice - 1), DataQueries.FormatIntegerText(indice))
        Next
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return ResourceStringDecoder.GetString(1884981273)
        End Get
    End Property

    ''' <summary>
    ''' Dispatches on the clicked item's Name, which must match the names given when the buttons
    ''' were created.
    ''' </summary>
    Private Sub TS_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim mTSBTag As String = CType(sender, ToolStripItem).Name

        Select Case mTSBTag
            Case ResourceStringDecoder.GetString(1885011037)
                EditarProgramacion(True)
            Case ResourceStringDecoder.GetString(1885010985)
                EditarProgramacion(False)
            Case ResourceStringDecoder.GetString(1884982340)
                EliminarProgramacion()
        End Select

    End Sub

    ''' <summary>
    ''' Remembers the focused row before clearing so the same position can be selected after the
    ''' reload; with no focus mIndice stays 0 and the first row is selected.
    ''' </summary>
    Private Sub CargarInformacion()
        lsvHorario.BeginUpdate()
        Dim mIndice As Integer

        If Not lsvHorario.FocusedItem Is Nothing Then
            mIndice = lsvHorario.FocusedItem.Index
        End If

        lsvHorario.Items.Clear()

        ' The DataTable is disposed when the Using block ends, after every row has been copied
        ' into a ListViewItem.
        Using mDatos As DataTable = mConexion.Consultar(ResourceStringDecoder.GetString(1885027648) & _
                                                           mIdentificadorEmpresarial & _
                                                           ResourceStringDecoder.GetString(1884962529) & _
                                                           mIndiceEntidad & ResourceStringDecoder.GetString(1884952721) & Me.mTipoObjetoEntidad, True)

            For Each mFila As DataRow In mDatos.Rows
                Dim mItem As New ListViewItem

                ' The TimeSpan column is added to today's midnight to get a DateTime that Format
                ' can render; a span of 8 h 30 min becomes today at 08:30 before formatting.
                mItem.Text = Format(Now.Date.AddTicks(CType(mFila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan).Ticks), ResourceStringDecoder.GetString(1884947870))
                mItem.SubItems.Add(Format(Now.Date.AddTicks(CType(mFila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan).Ticks), ResourceStringDecoder.GetString(1884947870)))

                mItem.Name = ResourceStringDecoder.GetString(1884950503) & CType(mFila.Item(ResourceStringDecoder.GetString(1884948574)), Long)

                mItem.Group = lsvHorario.Groups.Item(ResourceStringDecoder.GetString(1884979473) & CType(mFila.Item(ResourceStringDecoder.GetString(1884949261)), Integer))
                ' The Tag keeps the row id as a Long, and the same id is part of the item Name.
                mItem.Tag = CType(mFila.Item(ResourceStringDecoder.GetString(1884948574)), Long)

                lsvHorario.Items.Add(mItem)
                mItem = Nothing
            Next

        End Using

        lsvHorario.EndUpdate()

        ' Guards against a list that shrank: a remembered index of 4 with only 3 rows after
        ' reloading selects nothing.
        If lsvHorario.Items.Count > mIndice Then
            lsvHorario.Items.Item(mIndice).Selected = True
        End If
    End Sub

    Private Sub EditarProgramacion(ByVal Agregar As Boolean)

        Dim mIndice As Long

        ' An id of 0 tells the form to create a new row; when editing, 0 from the selection means
        ' no row is selected, so nothing opens.
        If Agregar = True Then
            mIndice = 0
        Else
            mIndice = AppUtilities.GetSelectedListViewId(lsvHorario)

            If mIndice = 0 Then
                Exit Sub
            End If
        End If

        Using mHorarioHabil As New frmHorarioHabil

            With mHorarioHabil

                .Cargar(mIdentificadorEmpresarial, mIndice, mIndiceEntidad, mTipoObjetoEntidad)

                AppUtilities.CenterFormOver(Me.FindForm, mHorarioHabil)

                ' Hosts whose form name contains the given string get a modal dialog; otherwise
                ' the editor opens modeless and this loop pumps messages and sleeps until Abierto
                ' turns False, so the code below still waits for the editor to close.
                If Not Me.FindForm.Name.Contains(ResourceStringDecoder.GetString(1884993140)) Then

                    .Show(Me.FindForm())

                    RaiseEvent GeneralHabilitado(False)

                    Do While .Abierto
                        Application.DoEvents()
                        Threading.Thread.Sleep(AppUtilities.SessionNumber)
                    Loop

                    RaiseEvent GeneralHabilitado(True)

                Else
                    .ShowDialog(Me.FindForm())
                End If

            End With

            ' Reloads after the editor closes in both branches, while still inside the Using
            ' block.
            CargarInformacion()

        End Using
    End Sub

    Private Sub EliminarProgramacion()
        Dim mIndice As Long

        mIndice = AppUtilities.GetSelectedListViewId(lsvHorario)
        If mIndice = 0 Then
            Exit Sub
        End If

        ' DefaultButton2 makes No the default, so pressing Enter cancels the delete.
        If MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 1, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Exit Sub

        mConexion.Ejecutar(ResourceStringDecoder.GetString(1885027597) & mIndice & ResourceStringDecoder.GetString(1884949452), False)

        ' Removes the first selected row from the list directly instead of running the query
        ' again.
        lsvHorario.Items.Remove(lsvHorario.SelectedItems(0))

    End Sub

    Private Sub MostrarForma(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvHorario.DoubleClick
        EditarProgramacion(False)
    End Sub

    Private Sub lsvProgramacion_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lsvHorario.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                EditarProgramacion(False)
                ' Keeps the Enter key from being handled any further by the control once the
                ' editor has been opened.
                e.SuppressKeyPress = True
        End Select
    End Sub

#End Region


    Public Sub DarFoco()
        ' Focus is set through StartFocusTimer rather than by calling Focus directly.
        AppUtilities.StartFocusTimer(lsvHorario, False)
    End Sub
End Class
