''' <summary>
''' An editor control for an ordered list of numeric ranges. Each grid line has a text field, a
''' computed start value, an editable end value, and its own ListView of selected elements.
''' LoadForParent stores the parent ID and sets up the columns, and LoadLines then fills the grid
''' and every line's list from the database. Each edit sets the dirty flag and raises CambioValor.
''' SaveChanges validates the grid, then writes the lines, then each line's element relations, then
''' the dependent configuration rows. Every line's start is the previous line's end plus 0.000001,
''' capped at 100; the first line always starts at 0.
''' </summary>
Public NotInheritable Class CaptureEditor
    Private mbAplicando As Boolean = False
    ''' <summary>
    ''' Dirty flag. Every edit handler sets it, and only a fully completed SaveChanges clears it.
    ''' While it is False, SaveChanges returns True without touching the database.
    ''' </summary>
    Private mbCambioValor As Boolean = False
    ''' <summary>
    ''' Parent ID stored by LoadForParent. It is written into newly created line rows, passed to the
    ''' element selection, and used to filter configuration rows, so LoadForParent must run before
    ''' those paths.
    ''' </summary>
    Private mlFichaID As Long

    Public Delegate Sub ChangeCallback()

    ''' <summary>
    ''' Raised after each user change so the hosting form can react. AddChangeCallback and
    ''' RemoveChangeCallback simply attach and detach handlers on this event.
    ''' </summary>
    Public Event CambioValor As ChangeCallback

    Public Sub AddChangeCallback(ByVal handler As ChangeCallback)
        AddHandler CambioValor, handler
    End Sub
    Public Sub RemoveChangeCallback(ByVal handler As ChangeCallback)
        RemoveHandler CambioValor, handler
    End Sub

    Public Sub New()
        MyBase.New()

        'La llamada a InitializeComponent() es necesaria para el Diseñador de Windows Forms
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The ID is stored first, then the window options are loaded under the key from GetWindowKey,
    ''' and only then are the grid columns built.
    ''' </summary>
    Public Sub LoadForParent(ByVal lFichaID As Long)
        mlFichaID = lFichaID

        FormManager.Languages.CargarOpcionesVentana(Me, 2, GetWindowKey(), False, True, Nothing, True, Nothing)

        MostrarOpciones()
    End Sub

    Public Function GetWindowKey() As String
        Return StringResolver.Decode(-2072615522)
    End Function

    ''' <summary>
    ''' Assigns the toolbar icons on every call. The grid is initialised only if it is not yet
    ''' loaded, and columns are added only when it has none, so calling this again never duplicates
    ''' columns.
    ''' </summary>
    Private Sub MostrarOpciones()
        Me.SelectButton.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        Me.RemoveButton.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        Me.MoveUpButton.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        Me.MoveDownButton.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        With Grid
            If .Cargado = False Then
                .Iniciar(My.Application.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If

            'Configurar la captura
            If .TotalColumnas() = 0 Then

                ' Drawing is suspended while the three columns are added and resumed afterwards.
                .Dibujar = False

                ' Column layout: an editable required text field (width 300, length 50), a numeric
                ' start field that is never editable, and a numeric end field that is required to
                ' be greater than zero.
                .AgregarColumna(StringResolver.Decode(-2072595901), FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072595843), 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Siempre, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0L)
                .AgregarColumna(StringResolver.Decode(-2072641215), FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072595843), 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numero, objCaptura.Captura.celEditable.Nunca, 6, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Requerido, 0L)
                .AgregarColumna(StringResolver.Decode(-2072595787), FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072595843), 3, String.Empty), 100, objCaptura.Captura.celTipoCampo.Numero, objCaptura.Captura.celEditable.Siempre, 6, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.RequeridoMayorCero, 0L)

                .Dibujar = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Locks or unlocks both the grid and the window. When editable, the last grid line gets a new
    ''' empty list and its start is recomputed from the line above. When not editable, the shown
    ''' list is removed from the toolbar panel and the panel is hidden.
    ''' </summary>
    Public Sub SetEditable(ByVal bEditable As Boolean)
        Grid.Bloqueado(True) = Not bEditable
        FormManager.Functions.BloquearVentana(Me, Not bEditable)
        If bEditable Then
            CreateLineList(CType(Grid.Lineas(Grid.TotalLineas()), objCaptura.Captura.capLinea))
            UpdateLastLineStart()
        Else
            ToolbarPanel.Controls.RemoveByKey(StringResolver.Decode(-2072594535))
            ToolbarPanel.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Runs in two passes. The first pass clears the grid and rebuilds one line per stored row,
    ''' with its ID, the three values and a fresh list. After drawing resumes, the second pass
    ''' queries each line's elements by that line's ID and fills its list.
    ''' </summary>
    Public Sub LoadLines(ByVal lID As Long)
        Dim oLinea As objCaptura.Captura.capLinea
        Dim drFila As DataRow
        Dim oLineaLista As objCaptura.Captura.capLinea

        Grid.Dibujar = False
        Grid.BorrarLineas(False)

        Using dtLineas As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072595793) & CStr(lID), True)
            For Each drFila In dtLineas.Rows
                Grid.AgregarLinea(CLng(drFila(StringResolver.Decode(-2072614484))), False, Nothing, False, 0)
                ' Line indexes are 1-based, so the line just added is at TotalLineas().
                oLinea = CType(Grid.Lineas(Grid.TotalLineas()), objCaptura.Captura.capLinea)
                oLinea.Valor(StringResolver.Decode(-2072595901)) = drFila(StringResolver.Decode(-2072616119))
                oLinea.Valor(StringResolver.Decode(-2072641215)) = drFila(StringResolver.Decode(-2072623971))
                oLinea.Valor(StringResolver.Decode(-2072595787)) = drFila(StringResolver.Decode(-2072621564))
                CreateLineList(oLinea)
                oLinea = Nothing
            Next
        End Using

        Grid.Dibujar = True

        For Each oLineaLista In Grid.Lineas
            Using dtElementos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072617046) & CStr(oLineaLista.ID) & StringResolver.Decode(-2072622810) & DrataLor.Estructuras.dcTipoObjeto.UnidadReplica & StringResolver.Decode(-2072622838) & DrataLor.Estructuras.dcTipoObjeto.Elemento & StringResolver.Decode(-2072622722) & DrataLor.Estructuras.tsSeccion.Replicas & StringResolver.Decode(-2072622750), True)
                For Each drElemento As DataRow In dtElementos.Rows
                    Dim oElemento As New ListViewItem
                    With oElemento
                        ' Each item's Tag keeps the element ID that SaveChanges uses to match
                        ' relation rows. Its Name is a prefix plus the same ID, which is the key
                        ' ItemsSelected checks to skip duplicates.
                        .Text = SessionManager.DecodeText(CStr(drElemento(StringResolver.Decode(-2072623971))))
                        .Tag = CLng(drElemento(StringResolver.Decode(-2072614484)))
                        .Name = StringResolver.Decode(-2072622682) & CStr(drElemento(StringResolver.Decode(-2072614484)))
                    End With
                    CType(oLineaLista.Objeto, ListView).Items.Add(oElemento)
                    oElemento = Nothing
                Next
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Sets only the last line's start. Examples: with a single line the start is 0; if the
    ''' previous end is 40 the start becomes 40.000001; if the previous end is 100 then 100.000001
    ''' exceeds 100 and the start is set to exactly 100.
    ''' </summary>
    Private Sub UpdateLastLineStart()
        If Grid.TotalLineas() = 1 Then
            Grid.Valor(StringResolver.Decode(-2072641215), 1) = 0D
        ElseIf CDec(Grid.Valor(StringResolver.Decode(-2072595787), Grid.TotalLineas() - 1)) + 0.000001D > 100D Then
            Grid.Valor(StringResolver.Decode(-2072641215), Grid.TotalLineas()) = 100D
        Else
            Grid.Valor(StringResolver.Decode(-2072641215), Grid.TotalLineas()) = CDec(Grid.Valor(StringResolver.Decode(-2072595787), Grid.TotalLineas() - 1)) + 0.000001D
        End If
    End Sub

    ''' <summary>
    ''' Returns True at once when nothing changed. If any line is incomplete or invalid, it unlocks
    ''' editing through SetEditable(True) and returns False with the dirty flag still set. Otherwise
    ''' it saves in three stages, and each stage depends on the IDs produced by the one before.
    ''' </summary>
    Public Function SaveChanges(ByVal lID As Long) As Boolean
        Dim oLineaValidar As objCaptura.Captura.capLinea
        Dim eEstado As objCaptura.Captura.celEstadoLinea
        Dim oLineaGuardar As objCaptura.Captura.capLinea
        Dim drFilas() As DataRow
        Dim drFila As DataRow
        Dim oLinea As objCaptura.Captura.capLinea
        Dim sElementos As String
        Dim oElemento As ListViewItem
        Dim drRelaciones() As DataRow
        Dim drRelacion As DataRow
        Dim drConfig As DataRow

        If Not mbCambioValor Then
            Return True
        End If

        With Grid
            ' The pending cell value and the last line are committed before the loop, so a value
            ' still being typed is validated and saved too.
            .AplicarUltimoValor()
            .ValidarUltimaLinea()
            ' The grid stays locked after a successful save; only SetEditable unlocks it.
            .Bloqueado = True
            For Each oLineaValidar In .Lineas
                eEstado = .ValidarLinea(oLineaValidar, True)
                If eEstado = objCaptura.Captura.celEstadoLinea.Incompleta Or eEstado = objCaptura.Captura.celEstadoLinea.Invalida Then
                    SetEditable(True)
                    Return False
                End If
            Next
        End With

        Using dtLineas As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072595793) & CStr(lID), StringResolver.Decode(-2072623920), True, True)
            For Each oLineaGuardar In Grid.Lineas
                ' Grid lines are matched to stored rows by ID. A line added in the editor carries
                ' ID 0 (see Grid_LineaCompleta), finds no row, and gets a new row holding the
                ' parent ID and lID.
                drFilas = dtLineas.Select(StringResolver.Decode(-2072605415) & CStr(oLineaGuardar.ID))
                If drFilas.Length = 0 Then
                    drFila = dtLineas.NewRow()
                    dtLineas.Rows.Add(drFila)
                    drFila(StringResolver.Decode(-2072623281)) = mlFichaID
                    drFila(StringResolver.Decode(-2072622661)) = lID
                Else
                    drFila = drFilas(0)
                End If
                drFila(StringResolver.Decode(-2072616119)) = oLineaGuardar.Valor(StringResolver.Decode(-2072595901))
                drFila(StringResolver.Decode(-2072623971)) = oLineaGuardar.Valor(StringResolver.Decode(-2072641215))
                drFila(StringResolver.Decode(-2072621564)) = oLineaGuardar.Valor(StringResolver.Decode(-2072595787))
                ' Each line is saved individually so its stored ID can be read back into the grid
                ' line. The relation stage below filters by oLinea.ID, so a new line must have its
                ' real ID first.
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), False)
                oLineaGuardar.ID = CLng(drFila(StringResolver.Decode(-2072614484)))
                drFila = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
            ' Runs after the final save, once every grid line holds its stored ID.
            FormManager.Connection.ProcesarEliminados(Grid, dtLineas, StringResolver.Decode(-2072605419), StringResolver.Decode(-2072614484))
        End Using

        ' For each line, the list items are matched to relation rows by element ID. New rows get
        ' defaults, then the line ID, element ID and the three type constants. At the same time
        ' sElementos collects every element ID, each wrapped and joined with a separator in list
        ' order.
        For Each oLinea In Grid.Lineas
            Using dtRelaciones As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & CStr(oLinea.ID) & StringResolver.Decode(-2072623350) & DrataLor.Estructuras.dcTipoObjeto.UnidadReplica & StringResolver.Decode(-2072623236) & DrataLor.Estructuras.tsSeccion.Replicas & StringResolver.Decode(-2072623250) & DrataLor.Estructuras.dcTipoObjeto.Elemento, StringResolver.Decode(-2072623147), True, True)
                sElementos = String.Empty
                For Each oElemento In CType(oLinea.Objeto, ListView).Items
                    drRelaciones = dtRelaciones.Select(StringResolver.Decode(-2072623280) & CStr(oElemento.Tag))
                    If drRelaciones.Length = 0 Then
                        drRelacion = dtRelaciones.NewRow()
                        dtRelaciones.Rows.Add(drRelacion)
                        FormManager.Connection.ValoresPredeterminados(dtRelaciones, drRelacion)
                        drRelacion(StringResolver.Decode(-2072623281)) = oLinea.ID
                        drRelacion(StringResolver.Decode(-2072622661)) = oElemento.Tag
                        drRelacion(StringResolver.Decode(-2072616119)) = DrataLor.Estructuras.dcTipoObjeto.UnidadReplica
                        drRelacion(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.Elemento
                        drRelacion(StringResolver.Decode(-2072621564)) = DrataLor.Estructuras.tsSeccion.Replicas
                    Else
                        drRelacion = drRelaciones(0)
                    End If
                    ' Stores the 1-based list position, so the order set with the move buttons is
                    ' persisted: the third item gets 3.
                    drRelacion(StringResolver.Decode(-2072623181)) = oElemento.Index + 1
                    drRelacion(StringResolver.Decode(-2072623977)) = 1
                    If sElementos.Length > 0 Then
                        sElementos &= StringResolver.Decode(-2072620160)
                    End If
                    sElementos &= StringResolver.Decode(-2072597234) & CStr(oElemento.Tag) & StringResolver.Decode(-2072605318)
                    drRelacion = Nothing
                Next
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                FormManager.Connection.ProcesarEliminados(CType(oLinea.Objeto, ListView), dtRelaciones, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                ' Configuration rows for this parent, the report section and this line receive the
                ' joined element string. For each of them, the first matching detail row, if one
                ' exists, receives the same string.
                Using dtConfig As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072605323) & CStr(mlFichaID) & StringResolver.Decode(-2072605257) & DrataLor.Estructuras.tsSeccion.Reportes & StringResolver.Decode(-2072625302) & CStr(oLinea.ID), StringResolver.Decode(-2072605291), True, True)
                    For Each drConfig In dtConfig.Rows
                        drConfig(StringResolver.Decode(-2072621464)) = sElementos
                        Using dtDetalle As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072605189) & CStr(CLng(drConfig(StringResolver.Decode(-2072614484)))) & StringResolver.Decode(-2072630621) & 11, StringResolver.Decode(-2072605241), True, True)
                            If dtDetalle.Rows.Count > 0 Then
                                With dtDetalle.Rows(0)
                                    .Item(StringResolver.Decode(-2072623181)) = sElementos
                                End With
                            End If
                            FormManager.Connection.Guardar(StringResolver.Decode(-2072605241), True)
                        End Using
                    Next
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072605291), True)
                End Using
            End Using
        Next

        ' Reached only when every stage finished. If an exception is thrown earlier, the flag
        ' stays set and the next call saves again.
        mbCambioValor = False
        Return True
    End Function

    ''' <summary>
    ''' Only index 1 is handled. The IDs already in the selected line's list are collected into the
    ''' skip array, so the selection dialog leaves them out, and the chosen values come back through
    ''' ItemsSelected.
    ''' </summary>
    Private Sub SelectItems(ByVal iIndice As Integer, ByVal bMostrar As Boolean)
        Dim colSeleccion As New Collection
        Dim aOmitir(-1) As Long

        Select Case iIndice
            Case 1
                FormManager.Functions.ProcesarIndiceSaltar(aOmitir, CType(Grid.Objeto(Grid.LineaSeleccionada), ListView))
                FormManager.General.SeleccionGeneral(Nothing, DrataLor.Estructuras.tsgTipoSeleccion.Elementos, mlFichaID, 0, 0, AddressOf ItemsSelected, False, iIndice, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), aOmitir, False)
        End Select

        Do While colSeleccion.Count > 0
            CType(colSeleccion(colSeleccion.Count), DrataLor.Estructuras.celValores).Dispose()
            colSeleccion.Remove(colSeleccion.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Adds each returned value whose key (prefix plus Indice) is not already in the selected
    ''' line's list. Text comes from the value's first column and Tag from its Indice. The change
    ''' event fires once per item actually added, so a selection made only of duplicates marks
    ''' nothing as changed.
    ''' </summary>
    Private Sub ItemsSelected(ByVal lID As Long, ByVal iIndice As Integer, ByVal colValores As Collection, ByRef bCancelar As Boolean)
        Dim lvLista As ListView = Nothing
        Dim oValores As DrataLor.Estructuras.celValores

        Select Case iIndice
            Case 1
                lvLista = CType(Grid.Objeto(Grid.LineaSeleccionada), ListView)
        End Select

        For Each oValores In colValores
            If Not lvLista.Items.ContainsKey(StringResolver.Decode(-2072622682) & CStr(oValores.Indice)) Then
                Dim oElemento As New ListViewItem
                With oElemento
                    .Text = oValores.ColN(1)
                    .Tag = oValores.Indice
                    .Name = StringResolver.Decode(-2072622682) & CStr(oValores.Indice)
                End With
                lvLista.Items.Add(oElemento)
                RaiseEvent CambioValor()
                mbCambioValor = True
                oElemento = Nothing
            End If
        Next

        ' Focus returns to the list after the additions.
        FormManager.Functions.DarFoco(lvLista, False)
    End Sub

    ''' <summary>
    ''' Removes the selected item from the current line's list, passing the on-screen message text
    ''' to QuitarElemento. The change flag and event follow unconditionally.
    ''' </summary>
    Private Sub RemoveItem(ByVal iIndice As Integer)
        Select Case iIndice
            Case 1
                FormManager.Functions.QuitarElemento(CType(Grid.Objeto(Grid.LineaSeleccionada), ListView), FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072613175), 2, String.Empty))
        End Select

        RaiseEvent CambioValor()
        mbCambioValor = True
    End Sub

    ''' <summary>
    ''' Moves the selected element up one place. The new position is persisted by SaveChanges
    ''' through Index + 1.
    ''' </summary>
    Private Sub MoveItemUp(ByVal iIndice As Integer)
        Select Case iIndice
            Case 1
                FormManager.Functions.SubirElemento(CType(Grid.Objeto(Grid.LineaSeleccionada), ListView))
        End Select

        RaiseEvent CambioValor()
        mbCambioValor = True
    End Sub

    ''' <summary>
    ''' Moves the selected element down one place; SaveChanges stores the new order the same way as
    ''' MoveItemUp.
    ''' </summary>
    Private Sub MoveItemDown(ByVal iIndice As Integer)
        Select Case iIndice
            Case 1
                FormManager.Functions.BajarElemento(CType(Grid.Objeto(Grid.LineaSeleccionada), ListView))
        End Select

        RaiseEvent CambioValor()
        mbCambioValor = True
    End Sub

    ''' <summary>
    ''' Every list gets the same Name. That lets Grid_LineaClick and SetEditable(False) remove
    ''' whichever list is currently shown in the toolbar panel with a single RemoveByKey.
    ''' </summary>
    Private Sub CreateLineList(ByVal oLinea As objCaptura.Captura.capLinea)
        Dim lvLista As New ListView
        With lvLista
            .Columns.Add(String.Empty, 300)
            .FullRowSelect = True
            .HeaderStyle = ColumnHeaderStyle.None
            .HideSelection = False
            .Location = New Point(8, 24)
            .MultiSelect = False
            .Size = New Size(432, 96)
            .TabIndex = 0
            .View = View.Details
            .Name = StringResolver.Decode(-2072594535)
        End With
        ' The list is owned by the grid line through Objeto. Every later lookup reaches it with
        ' Grid.Objeto(line) or oLinea.Objeto.
        oLinea.Objeto = lvLista
    End Sub

#Region " Controles "
    ''' <summary>
    ''' Grid errors are shown to the user as an informational message built from the error code.
    ''' </summary>
    Private Sub Grid_Errores(ByVal sender As objCaptura.Captura, ByVal sMetodo As String, ByVal iNumeroError As Integer, ByRef vRetorno As Object, ByVal iError As objCaptura.Captura.celError) Handles Grid.Errores
        MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072589067), iError), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
    End Sub

    Private Sub Grid_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Grid.Load
    End Sub

    ''' <summary>
    ''' Applies only to the end column. The value is clamped to 100, then every line's start is
    ''' rebuilt from the end of the line above. Example: ends 30, 60 and 80 give starts 0, 30.000001
    ''' and 60.000001.
    ''' </summary>
    Private Sub Grid_CampoAplicado(ByVal sender As objCaptura.Captura, ByVal sCampo As String, ByVal lLinea As Integer, ByVal vValor As Object) Handles Grid.CampoAplicado
        Dim oLinea As objCaptura.Captura.capLinea

        If sCampo = StringResolver.Decode(-2072595787) Then
            If CDec(vValor) > 100D Then
                sender.Valor(sCampo, lLinea) = 100D
                vValor = 100D
            End If
            For Each oLinea In Grid.Lineas
                If oLinea.Index = 1 Then
                    oLinea.Valor(StringResolver.Decode(-2072641215)) = 0D
                Else
                    ' The line above's end plus 0.000001, capped at 100, gives the next start, so
                    ' adjacent ranges below the cap never share a value.
                    oLinea.Valor(StringResolver.Decode(-2072641215)) = Math.Min(CDec(sender.Valor(StringResolver.Decode(-2072595787), oLinea.Index - 1)) + 0.000001D, 100D)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any modified cell marks the editor dirty and notifies listeners.
    ''' </summary>
    Private Sub Grid_CampoModificado(ByVal sender As objCaptura.Captura, ByVal sCampo As String, ByVal lLinea As Integer) Handles Grid.CampoModificado
        mbCambioValor = True

        RaiseEvent CambioValor()
    End Sub

    ''' <summary>
    ''' Swaps the list shown in the toolbar panel for the clicked line's own list.
    ''' </summary>
    Private Sub Grid_LineaClick(ByVal sender As objCaptura.Captura, ByVal lLinea As Integer) Handles Grid.LineaClick
        ToolbarPanel.Controls.RemoveByKey(StringResolver.Decode(-2072594535))
        ToolbarPanel.Controls.Add(CType(Grid.Objeto(lLinea), ListView))

        ToolbarPanel.Show()
    End Sub

    ''' <summary>
    ''' Only completing the last line appends a new line. It gets ID 0, its own list, and a start
    ''' derived from the line above.
    ''' </summary>
    Private Sub Grid_LineaCompleta(ByVal sender As objCaptura.Captura, ByVal lLinea As Integer, ByRef bCancelar As Boolean) Handles Grid.LineaCompleta
        If lLinea = sender.TotalLineas() Then
            Grid.AgregarLinea(0L, True, Nothing, False, 0)
            CreateLineList(CType(Grid.Lineas(Grid.TotalLineas()), objCaptura.Captura.capLinea))
            UpdateLastLineStart()
        End If
    End Sub

    ''' <summary>
    ''' After a deletion the last line's start is recomputed from its new predecessor.
    ''' </summary>
    Private Sub Grid_LineaEliminada(ByVal sender As objCaptura.Captura, ByVal lLinea As Integer) Handles Grid.LineaEliminada
        UpdateLastLineStart()
        mbCambioValor = True
        RaiseEvent CambioValor()
    End Sub

    Private Sub Grid_QuitarLinea(ByVal sender As objCaptura.Captura, ByVal lLinea As Integer, ByRef bCancelar As Boolean, ByRef bEliminar As Boolean, ByRef vRetorno As Object) Handles Grid.QuitarLinea
        If lLinea <> sender.TotalLineas() - 1 Then
            MsgBox(FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
            bCancelar = True
            Return
        End If

        Using dtUso As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072595733) & CStr(sender.LineaID(lLinea)), True)
            If CLng(dtUso.Rows(0)(StringResolver.Decode(-2072625316))) > 0 Then
                MsgBox(FormManager.Languages.MensajePantallaReferencia(GetWindowKey(), StringResolver.Decode(-2072613175), 3, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                bCancelar = True
                Return
            End If
        End Using

        bEliminar = True
    End Sub

    ''' <summary>
    ''' Each button passes the number parsed from the last two characters of its Name; a name ending
    ''' in 01 yields 1, the only index the handlers act on.
    ''' </summary>
    Private Sub SelectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectButton.Click
        Dim sNombre As String = CType(sender, Button).Name
        SelectItems(CInt(sNombre.Substring(sNombre.Length - 2)), True)
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        Dim sNombre As String = CType(sender, Button).Name
        RemoveItem(CInt(sNombre.Substring(sNombre.Length - 2)))
    End Sub

    Private Sub MoveUpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveUpButton.Click
        Dim sNombre As String = CType(sender, Button).Name
        MoveItemUp(CInt(sNombre.Substring(sNombre.Length - 2)))
    End Sub

    Private Sub MoveDownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveDownButton.Click
        Dim sNombre As String = CType(sender, Button).Name
        MoveItemDown(CInt(sNombre.Substring(sNombre.Length - 2)))
    End Sub

#End Region

End Class
