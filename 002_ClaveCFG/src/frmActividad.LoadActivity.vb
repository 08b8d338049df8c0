' Loads a stored activity record into the activity editing form, which is part of frmActividad and
' inherits frmDatos. LoadActivity uses the record list's lock flag as its guard. For a new record
' it only sets up the icons, record-list flags and save button. Otherwise the first query reads
' the activity row, stores its type in _activityType and fills the form fields; that type then
' decides the window size, which type-specific container control is shown and which list views are
' filled by further queries keyed on Indice. The id is then locked, and a final type switch may
' resize the form, hide the record list and call Modificar.
Imports DrataLor

Partial Public Class frmActividad
    Inherits frmDatos

    ''' <summary>
    ''' e is the id of an entry in the record list. Only e = 1 loads data. Any other unlocked id
    ''' skips the loading block but still gets flagged and locked, and the final switch then runs on
    ''' whatever _activityType already holds from an earlier load.
    ''' </summary>
    Private Sub LoadActivity(ByVal e As Long)

        ' The lock set near the end of this method makes repeat calls for the same id return here.
        ' This matters because every list view below except the reminder list is appended to
        ' without being cleared, so loading twice would duplicate the items.
        If GetRecordList().IsLockedById(e) Then Exit Sub
        ' A new record runs no queries. It works on id 1 directly instead of e, marks it unflagged
        ' and locked the same way a loaded record is, and shows the save control.
        If Nuevo Then
            UpdateIcons(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            ' r, c and o are reused across the steps below and set to Nothing after each use.
            Dim r As DataRow
            Dim c As Control
            Dim o As Object

            ' Only record id 1 has a loading branch; any other id falls through to the flag and
            ' lock steps after this Select.
            Select Case e
                Case 1
                    ' The query text is a StringResolver prefix followed by Indice. The Using
                    ' block disposes the DataTable at End Using, so every value needed from the
                    ' row is copied out before then.
                    Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072621516) & Indice, True)
                        ' Passes the form, Campos and the fetched table to CargarCamposVentana so
                        ' the general fields are filled before the type-specific work below.
                        FormManager.Connection.CargarCamposVentana(Me, Campos, table, StringResolver.Decode(-2072621557), False)

                        ' This step needs the query to return at least one row; with an empty
                        ' result, Rows(0) throws before any type-specific work happens.
                        r = table.Rows(0)
                        ' The column goes through CByte before being cast to the enum, so the
                        ' stored value must be a non-null number from 0 to 255. _activityType is
                        ' read by every later Select in this method.
                        _activityType = CType(CByte(r(StringResolver.Decode(-2072616119))), Estructuras.acTipoActividad)
                        ' For crossword activities only, a binary column is copied into slot 1 of
                        ' the report viewer's ContenidoBin.
                        If _activityType = Estructuras.acTipoActividad.Crucigrama Then GetReportViewer().ContenidoBin(1) = CType(r.Item(StringResolver.Decode(-2072621564)), Byte())
                        ' For SoleMath, two string columns fill the note and description boxes;
                        ' CType to String on a DBNull value would throw, so these columns must be
                        ' non-null for this type.
                        If _activityType = Estructuras.acTipoActividad.SoleMath Then
                            GetNoteTextBox().Text = CType(r.Item(StringResolver.Decode(-2072621442)), String)
                            GetDescriptionText().Text = CType(r.Item(StringResolver.Decode(-2072621464)), String)
                        End If
                        ' When this byte column equals 1, the toolbar and primary button are
                        ' disabled for the rest of the session; nothing in this method enables
                        ' them again.
                        If CType(r.Item(StringResolver.Decode(-2072621470)), Byte) = 1 Then
                            GetToolbar().Enabled = False
                            GetPrimaryButton().Enabled = False
                        End If
                        r = Nothing
                    End Using


                    ' w marks the types that get a fixed-size, non-maximisable window. Types
                    ' listed below with an empty Case, and types not listed at all (such as
                    ' SoleMath), keep the current size and leave w False.
                    Dim w As Boolean = False
                    ' Example of the size mapping: Vestido gives 650x500 and Autoevaluación gives
                    ' 680x550. DePaseoPorLaPlaya and AdivinaAdivinanza get 650x250 here, but the
                    ' final Select later changes them to 600x300.
                    Select Case _activityType
                        Case Estructuras.acTipoActividad.Contesta, Estructuras.acTipoActividad.Comprensión, Estructuras.acTipoActividad.Ordenar, Estructuras.acTipoActividad.LaPalabraEscondida, Estructuras.acTipoActividad.DePaseoPorLaPlaya, Estructuras.acTipoActividad.AdivinaAdivinanza, Estructuras.acTipoActividad.TextoAcierta
                            Me.Size = New System.Drawing.Size(650, 250)
                            w = True
                        Case Estructuras.acTipoActividad.ElejirAcertado, Estructuras.acTipoActividad.PuzzleLetras
                            Me.Size = New System.Drawing.Size(650, 450)
                            w = True
                        Case Estructuras.acTipoActividad.Vestido
                            Me.Size = New System.Drawing.Size(650, 500)
                            w = True
                        Case Estructuras.acTipoActividad.VerdaderoFalso
                            Me.Size = New System.Drawing.Size(650, 450)
                            w = True
                        Case Estructuras.acTipoActividad.Autoevaluación
                            Me.Size = New System.Drawing.Size(680, 550)
                            w = True
                        Case Estructuras.acTipoActividad.Crucigrama
                        Case Estructuras.acTipoActividad.Letras
                        Case Estructuras.acTipoActividad.Colorear
                        Case Estructuras.acTipoActividad.Romper
                        Case Estructuras.acTipoActividad.Clasificar
                        Case Estructuras.acTipoActividad.NumerosSuma20
                        Case Estructuras.acTipoActividad.SumaMedida
                        Case Estructuras.acTipoActividad.Creacion
                        Case Estructuras.acTipoActividad.ComenzamosAContar
                        Case Estructuras.acTipoActividad.Calculo
                        Case Estructuras.acTipoActividad.RiniRoreyYNilo
                        Case Estructuras.acTipoActividad.TestDesordenado
                        Case Estructuras.acTipoActividad.ElCuerpoHumanoC
                        Case Estructuras.acTipoActividad.ElCuerpoHumanoI
                    End Select

                    ' In a single-line VB If, every colon-separated statement depends on the
                    ' condition, so the window state, the maximize box and the fixed border are
                    ' all set only when w is True.
                    If w Then Me.WindowState = FormWindowState.Normal : Me.MaximizeBox = False : Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D

                    ' The window title is the display name of the activity type followed by a
                    ' resolved suffix.
                    Me.Text = FormManager.Variables.MostrarTipoActividad(CInt(_activityType)) & StringResolver.Decode(-2072614617)
                    ' The container control is looked up by name among the form's direct children:
                    ' a resolved prefix plus the type's byte value, so a type whose value is 5
                    ' looks for prefix & "5". The string indexer returns Nothing when no child has
                    ' that name, which is why the Nothing check follows.
                    o = Me.Controls(StringResolver.Decode(-2072621476) & CByte(_activityType))
                    If Not o Is Nothing Then
                        c = CType(o, Control)
                        With c
                            ' Moving the control into the content panel also removes it from
                            ' Me.Controls, so a later lookup by the same key on the form would no
                            ' longer find it. Once layout runs, Dock Fill overrides the Top and
                            ' Left values set just after this.
                            .Parent = Me.GetContentPanel()
                            .Top = GetToolbar().Top + GetToolbar().Height + 5
                            .Left = 0
                            .Dock = DockStyle.Fill
                            ' BringToFront puts the control first in z-order, so it docks after
                            ' its docked siblings and fills only the space they leave.
                            .BringToFront()
                            .TabIndex = 1
                            .Visible = True
                        End With
                        c = Nothing
                    End If

                    ' Fills the list views that belong to the loaded type. Types without a Case
                    ' here get no list data, but UpdateControlStates still runs afterwards.
                    Select Case _activityType

                        Case Estructuras.acTipoActividad.SoleMath
                            ' Every list query below is built the same way: a resolved prefix,
                            ' Indice, the fixed 9, an acCm member, and the byte value of an
                            ' acConfiguraciones member, joined by resolved separators. Only the
                            ' prefix and the two enum members change between lists.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072621504) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.SoleMath & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.Soles) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        ' Row id convention used by most lists: a negative id is
                                        ' negated and turned into a byte to pick built-in
                                        ' configuration text. For example, id -3 shows
                                        ' MostrarConfiguracionActividad(3), while id 12 shows the
                                        ' row's name column. Ids below -255 would overflow CByte.
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = CType(row(StringResolver.Decode(-2072622667)), String)
                                        End If
                                        ' Tag keeps the raw id as Long, and Name is a resolved
                                        ' prefix plus the id text, so items can later be found by
                                        ' key in Items.
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    ' Setting lvi to Nothing only drops the local reference; the
                                    ' list view still holds the item.
                                    GetItemsList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        Case Estructuras.acTipoActividad.Crucigrama
                            ' Unlike the first query, this one may return no rows. In that case
                            ' the crossword text box keeps whatever text it already had.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622690) & Indice & StringResolver.Decode(-2072622648) & 76 & StringResolver.Decode(-2072623046), True)
                                If table.Rows.Count > 0 Then
                                    r = table.Rows(0)
                                    GetCrosswordTextBox().Text = CType(r.Item(StringResolver.Decode(-2072623077)), String)
                                    r = Nothing
                                End If
                            End Using
                            ' The letters list uses the same query shape and negative-id rule as
                            ' the SoleMath list.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072621504) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.Crucigrama & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.Letras) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = CType(row(StringResolver.Decode(-2072622667)), String)
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetLettersList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                            ' This options list is queried with acCm.ElCuerpoHumanoI and its
                            ' configuration value, even though it sits inside the Crucigrama case.
                            ' Text for non-negative ids goes through SessionManager.DecodeText
                            ' instead of being used as stored.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623083) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.ElCuerpoHumanoI & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.ElCuerpoHumanoI) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = SessionManager.DecodeText(CType(row(StringResolver.Decode(-2072622861)), String))
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetOptionsList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        ' Vestido fills two lists: the templates, which use the negative-id rule,
                        ' and the layers, which do not.
                        Case Estructuras.acTipoActividad.Vestido

                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622876) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.TestOpcion & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.VestidoPlantilla) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = SessionManager.DecodeText(CType(row(StringResolver.Decode(-2072622267)), String))
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetTemplateList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                            ' The layer list has no negative-id branch: its text always comes
                            ' straight from a column, so a negative id here shows the column text
                            ' rather than configuration text.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622167) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.ElejirAcertado & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.VestidoCapas) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        .Text = CType(row(StringResolver.Decode(-2072622562)), String)
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetLayerList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        Case Estructuras.acTipoActividad.ElejirAcertado
                            ' The choice-layer query uses the same prefix and acCm member as the
                            ' Vestido layers but a different configuration value, and it also
                            ' takes text directly from the column.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622167) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.ElejirAcertado & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.ElejirAcertadoCapas) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        .Text = CType(row(StringResolver.Decode(-2072622562)), String)
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetChoiceLayerList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                            ' The answer list follows the template pattern: configuration text for
                            ' negative ids, and DecodeText of the column for the rest.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622591) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.TestOpcion & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.TestOpcionRespuesta) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = SessionManager.DecodeText(CType(row(StringResolver.Decode(-2072622267)), String))
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetAnswerList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        Case Estructuras.acTipoActividad.VerdaderoFalso
                            ' The true/false list is queried with the AutoevaluaciónRespuesta
                            ' configuration value, not a value of its own.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622591) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.TestOpcion & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.AutoevaluaciónRespuesta) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = SessionManager.DecodeText(CType(row(StringResolver.Decode(-2072622267)), String))
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetTrueFalseList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        Case Estructuras.acTipoActividad.PuzzleLetras
                            ' The letter-puzzle list uses the same prefix and acCm.TestOpcion as
                            ' the answer list, told apart only by the PuzzleLetras configuration
                            ' value.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622591) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.TestOpcion & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.PuzzleLetras) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then
                                            .Text = FormManager.Variables.MostrarConfiguracionActividad(CByte(-CType(row(StringResolver.Decode(-2072622661)), Integer)))
                                        Else
                                            .Text = SessionManager.DecodeText(CType(row(StringResolver.Decode(-2072622267)), String))
                                        End If
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)
                                    End With
                                    GetPuzzleList().Items.Add(lvi) : lvi = Nothing
                                Next
                            End Using

                        Case Estructuras.acTipoActividad.Ordenar
                            ' The directions list gets its text from MostrarTipoObjeto for every
                            ' row, and CInt is used on the id here instead of CType to Long.
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622354) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.Ordenar & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.OrdenarDirecciones) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        .Text = FormManager.Variables.MostrarTipoObjeto(CInt(row(StringResolver.Decode(-2072622661))))
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)

                                    End With
                                    GetDirectionList().Items.Add(lvi) : lvi = Nothing

                                Next
                            End Using

                        ' In Comprensión, a negative id shows localized message 4 for this
                        ' screen's Nombre instead of an object-type name.
                        Case Estructuras.acTipoActividad.Comprensión
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622354) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.Ordenar & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.OrdenarTipos) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then .Text = FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 4, "") Else .Text = FormManager.Variables.MostrarTipoObjeto(CInt(row(StringResolver.Decode(-2072622661))))
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)

                                    End With
                                    GetTypeList().Items.Add(lvi) : lvi = Nothing
                                Next

                                ' When the query gives no rows, a placeholder with id -1 and the
                                ' same message 4 text is added through PopulateListView with 0 and
                                ' 12, so the list never opens empty. Its id follows the same
                                ' negative-id convention as stored rows.
                                If GetTypeList().Items.Count = 0 Then
                                    Dim oValores As New Collection
                                    oValores.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 4, ""), "", "", "", "", StringResolver.Decode(-2072623833), ""))
                                    Me.PopulateListView(0, 12, oValores, False)
                                End If

                            End Using
                        ' LaPalabraEscondida works like Comprensión, but uses message 5, the
                        ' detail list, and 13 in the PopulateListView call.
                        Case Estructuras.acTipoActividad.LaPalabraEscondida
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072622354) & Indice & StringResolver.Decode(-2072622810) & 9 & StringResolver.Decode(-2072622838) & acCm.Ordenar & StringResolver.Decode(-2072622722) & CByte(acConfiguraciones.LaPalabraEscondida) & StringResolver.Decode(-2072622750), True)
                                For Each row As DataRow In table.Rows
                                    Dim lvi As New ListViewItem
                                    With lvi
                                        If CType(row(StringResolver.Decode(-2072622661)), Long) < 0 Then .Text = FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 5, "") Else .Text = FormManager.Variables.MostrarTipoObjeto(CInt(row(StringResolver.Decode(-2072622661))))
                                        .Tag = CType(row(StringResolver.Decode(-2072622661)), Long)
                                        .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072622661)), String)

                                    End With
                                    GetDetailList().Items.Add(lvi) : lvi = Nothing
                                Next

                                If GetDetailList().Items.Count = 0 Then
                                    Dim oValores As New Collection
                                    oValores.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 5, ""), "", "", "", "", StringResolver.Decode(-2072623833), ""))
                                    Me.PopulateListView(0, 13, oValores, False)
                                End If

                            End Using


                        Case Estructuras.acTipoActividad.Autoevaluación

                            ' This is the only list cleared before filling, items and groups both,
                            ' because its groups are rebuilt from a separate query on every load.
                            Me.GetReminderList().Items.Clear()
                            Me.GetReminderList().Groups.Clear()
                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623842), True)
                                For Each row As DataRow In table.Rows
                                    ' The group key is one column, a resolved separator and a
                                    ' second column joined together; the header is the first
                                    ' column alone. The item loop below rebuilds the same key to
                                    ' find its group.
                                    Me.GetReminderList().Groups.Add(CType(row(StringResolver.Decode(-2072614519)), String) & StringResolver.Decode(-2072623690) & CType(row(StringResolver.Decode(-2072623698)), String), CType(row(StringResolver.Decode(-2072614519)), String))
                                Next
                            End Using

                            Using table As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623720) & Indice & StringResolver.Decode(-2072624100) & 9 & StringResolver.Decode(-2072624128) & acCm.Autoevaluación & StringResolver.Decode(-2072624012) & CByte(acConfiguraciones.TestMedida) & StringResolver.Decode(-2072624040), True)
                                For Each row As DataRow In table.Rows
                                    ' A row becomes an item only when both byte columns equal 1.
                                    ' VB's And does not short-circuit, so both columns are
                                    ' converted on every row, even when the first test already
                                    ' fails.
                                    If CType(row(StringResolver.Decode(-2072616119)), Byte) = 1 And CType(row(StringResolver.Decode(-2072623971)), Byte) = 1 Then
                                        Dim lvi As New ListViewItem
                                        With lvi
                                            .Text = CType(row(StringResolver.Decode(-2072614497)), String)
                                            .Tag = CType(row(StringResolver.Decode(-2072614484)), Long)
                                            .Name = StringResolver.Decode(-2072622682) & CType(row(StringResolver.Decode(-2072614484)), String)
                                            ' The group is looked up with the same composite key
                                            ' built in the group loop, so an item lands in a group
                                            ' only if a matching group row was returned by the
                                            ' first query.
                                            .Group = Me.GetReminderList().Groups.Item(CType(row(StringResolver.Decode(-2072614519)), String) & StringResolver.Decode(-2072623690) & CType(row(StringResolver.Decode(-2072623698)), String))
                                            ' The check state is set only when the column is
                                            ' non-null; a null leaves the item unchecked, which is
                                            ' the ListViewItem default.
                                            If Not row.IsNull(StringResolver.Decode(-2072623977)) Then lvi.Checked = CByte(row(StringResolver.Decode(-2072623977))) = 1
                                        End With
                                        Me.GetReminderList().Items.Add(lvi) : lvi = Nothing
                                    End If
                                Next
                            End Using

                    End Select
                    ' Runs once after all type-specific lists are filled, so the control states
                    ' can take into account what was loaded.
                    Me.UpdateControlStates()

            End Select

            ' Unflagging and locking the id here is what makes the check at the start of this
            ' method return early on any later call for the same id.
            Me.GetRecordList().SetFlaggedById(e, False)
            Me.GetRecordList().SetLockedById(e, True)
            ' Runs after the id is locked, on the current _activityType. For e other than 1, no
            ' type was loaded in this call, so an earlier load decides the outcome.
            Select Case _activityType

                ' These four types get a normal 600x300 window with the record list hidden, and go
                ' straight to Modificar(e). For DePaseoPorLaPlaya and AdivinaAdivinanza this
                ' replaces the 650x250 size set earlier; Calculo and RiniRoreyYNilo kept their
                ' size earlier, so they are resized only here.
                Case Estructuras.acTipoActividad.Calculo, Estructuras.acTipoActividad.RiniRoreyYNilo, Estructuras.acTipoActividad.DePaseoPorLaPlaya, Estructuras.acTipoActividad.AdivinaAdivinanza
                    Me.Size = New System.Drawing.Size(600, 300)
                    Me.WindowState = FormWindowState.Normal
                    Me.MaximizeBox = False
                    Me.GetRecordList().Hide()
                    Me.Modificar(e)

            End Select
        End If

    End Sub

End Class
