' Lets the user choose which knowledge item, among those listed in ItemsConocimiento, is stored as
' the default in a parameters record, shows that item's presentation texts in the right panel, and
' saves the choice. LoadData does the one-time tab and toolbar setup, reads the stored code, fills
' the combo with that entry preselected, loads the presentation values and leaves the form in view
' mode. Toolbar clicks go through eventoBarraHerramientas: edit unlocks the panel, undo reloads,
' and save writes the selected code. Two flags work together: mblnCargandoRenglones stops
' selection events raised while loading from counting as changes, and mblnCambios decides whether
' save writes anything.
Option Explicit On
Option Strict On

Imports objContenidos
Imports DrataLor.Estructuras


Public NotInheritable Class KeyConfigControl
    ''' <summary>
    ''' mblnObjetoCargado stays False until the first LoadData finishes; it gates the one-time setup
    ''' and ClearItems.
    ''' </summary>
    Private mblnObjetoCargado As Boolean = False, mblnCargandoRenglones As Boolean
    ''' <summary>
    ''' Set only by a user selection change and cleared at the end of each LoadData.
    ''' </summary>
    Private mblnCambios As Boolean
    ''' <summary>
    ''' Text from the selected item's "Mensaje" row with marking 1, used as the prompt after saving;
    ''' it keeps the previous item's text if the new item has no such row.
    ''' </summary>
    Private mstrMensajeValorPres As String = String.Empty

    Public Sub New()
        MyBase.New()

        'La llamada es exigida por el diseñador.
        InitializeComponent()

        'Insertar código de inicialización en el Nuevo procedimiento después de la llamada a InicializeComponente().

    End Sub
    ''' <summary>
    ''' Passing True repeats the window setup; with False the setup runs only on the first call.
    ''' </summary>
    Public Sub LoadData(ByVal blnRecargar As Boolean)
        mblnCargandoRenglones = True
        If Not mblnObjetoCargado Or blnRecargar Then
            fchFichas.Iniciar(MyModule.MyApplication.Info, FormManager.Variables.FuenteSistemaMenuNormal, FormManager.Variables.FuenteSistemaMenuNormalNegrita)
            fchFichas.PropiedadesColor(Color.Transparent, Color.Black, FormManager.Colors.FondoMarco, FormManager.Colors.TextoMarco)
            FormManager.Languages.CargarOpcionesVentana(Me, CByte(2), GetTitle(), False, True, Nothing, True, Nothing)
            FormManager.Functions.LimpiarVentana(Me)
            Call ConfigurarBarraHerramientas()
        End If

        Dim lngFechaBase As Long

        Using idtValor As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072608193), True)
            If idtValor.Rows.Count > 0 Then
                lngFechaBase = CType(idtValor.Rows(0).Item(StringResolver.Decode(-2072614519)), Long)
            Else
                ' With no stored row the code falls back to 1, so the item with code 1 is
                ' preselected if it exists.
                lngFechaBase = 1
            End If
        End Using

        Using idt As DataTable = FormManager.Connection.Consultar("SELECT ICO_Codigo, ICO_Descripcion FROM ItemsConocimiento ORDER BY ICO_Descripcion", True)
            With cboCandidatos.Items
                .Clear()
                For Each irw As DataRow In idt.Rows
                    .Add(New celValores(CType(irw("ICO_Codigo"), Long), CStr(irw(StringResolver.Decode(-2072614519))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                    ' Setting SelectedIndex raises SelectedIndexChanged, but the loading flag
                    ' makes the handler ignore it, so the panel is filled explicitly below.
                    If CType(irw("ICO_Codigo"), Long) = lngFechaBase Then
                        cboCandidatos.SelectedIndex = .Count - 1
                    End If
                Next
            End With
        End Using

        CargarValoresPresentacionCandidato()

        ' False means view mode: only the edit button is visible.
        Call BloquearFicha(False)

        ' The flags are reset only after the combo is filled, so no event raised during loading is
        ' counted as a change.
        mblnCargandoRenglones = False
        mblnCambios = False
        mblnObjetoCargado = True
    End Sub
    Private Sub CargarValoresPresentacionCandidato()
        Dim lngIdItem As Long
        Dim idt As DataTable
        Dim irw As DataRow
        Dim ctl As Control

        ' Needs an item selected in the combo. LoadData selects only the item whose code matches
        ' the stored default, and with a SelectedIndex of -1 nothing is loaded.
        If cboCandidatos.SelectedIndex < 0 Then Exit Sub
        lngIdItem = CType(cboCandidatos.Items.Item(cboCandidatos.SelectedIndex), celValores).Indice
        ' The value column depends on the item, so code 3 reads PCO_VALOR3.
        idt = FormManager.Connection.Consultar("SELECT * FROM PresentacionCandidato WHERE ICO_Codigo = " & lngIdItem & StringResolver.Decode(-2072608177), True)

        Try
            'Itera por las filas y se buscan los controles del panel de parametros con control de cambios
            For Each irw In idt.Rows
                If CStr(irw("PCO_TIPOELEMENTO")) = "Mensaje" And CByte(irw("PCO_MARCACION")) = 1 Then
                    mstrMensajeValorPres = CStr(irw("PCO_VALOR" & lngIdItem))
                End If
                For Each ctl In pnlZonaDerecha.Controls
                    ' A row with type X and marking 2 matches a control named X_2; only controls
                    ' whose name starts with afr or aer get their Text set.
                    If CStr(irw("PCO_TIPOELEMENTO")) & "_" & CStr(irw("PCO_MARCACION")) = ctl.Name Then
                        Select Case ctl.Name.Substring(0, 3)
                                'Asignación de datos a los diferentes controles
                            Case "afr", "aer"
                                ctl.Text = CStr(irw("PCO_VALOR" & lngIdItem))
                        End Select
                    End If
                Next
            Next
        Finally
            ' Finally disposes the table even if a row conversion throws.
            If Not IsNothing(idt) Then
                idt.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' True is edit mode: save, undo and print (when it exists) are shown and edit is hidden; the
    ''' panel receives the opposite value.
    ''' </summary>
    Private Sub BloquearFicha(ByVal blnBloquear As Boolean)
        With barHerramientas.Items
            .Item(StringResolver.Decode(-2072623920)).Visible = blnBloquear
            .Item("PCOrUNDO").Visible = blnBloquear
            If .ContainsKey("PCOrPRIN") Then .Item("PCOrPRIN").Visible = blnBloquear
            .Item("PCOrEDIT").Visible = Not blnBloquear
        End With

        FormManager.Functions.BloquearVentana(CType(pnlZonaDerecha, Control), Not blnBloquear)
    End Sub
    Private Sub ConfigurarBarraHerramientas()
        ' Buttons are added only to an empty toolbar, so reloads with setup do not duplicate them;
        ' the tab strip follows the same rule.
        If barHerramientas.Items.Count = 0 Then
            FormManager.AddSeparator(barHerramientas, StringResolver.Decode(-2072617850))
            FormManager.AddToolStripButton(String.Empty, barHerramientas, "PCOrEDIT", 4, "PCOrEDIT", String.Empty, 0, AddressOf Me.eventoBarraHerramientas, CByte(1))
            FormManager.AddToolStripButton(String.Empty, barHerramientas, StringResolver.Decode(-2072623920), 6, StringResolver.Decode(-2072623920), String.Empty, 0, AddressOf Me.eventoBarraHerramientas, CByte(1))
            FormManager.AddSeparator(barHerramientas, StringResolver.Decode(-2072589359))
            FormManager.AddToolStripButton(String.Empty, barHerramientas, "PCOrUNDO", 7, "PCOrUNDO", String.Empty, 0, AddressOf Me.eventoBarraHerramientas, CByte(1))
        End If

        If fchFichas.TotalBotones = 0 Then
            FormManager.AddTabButton(Me.Name, fchFichas, "ToolStripPresentacion", 1, "ToolStripPresentacion", String.Empty, 0, Nothing, Nothing, CByte(1))
            'Marcamos el primer botón como seleccionado ya que no se va a manejar por eventos en la barra de herramientas
            fchFichas.Dibujar = True
            fchFichas.BotonSeleccionado(False, False) = "ToolStripPresentacion"
        End If
    End Sub
    Private Sub eventoBarraHerramientas(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Dispatch goes by the item names given in ConfigurarBarraHerramientas.
        Select Case CType(sender, ToolStripItem).Name
            Case "PCOrEDIT"
                Call eventoEditar()
            Case "PCOrUNDO"
                Call eventoDeshacer()
            Case StringResolver.Decode(-2072623920)
                Call eventoGuardar(False, True)
        End Select
    End Sub
    Private Sub eventoEditar()
        ' Enables the panel directly, then switches the toolbar to edit mode.
        pnlZonaDerecha.Enabled = True
        fchFichas.BotonSeleccionado(False, False) = "ToolStripPresentacion"
        BloquearFicha(True)
    End Sub
    Private Sub eventoDeshacer()
        ' Undo discards edits by reloading from the database without repeating the setup.
        LoadData(False)
    End Sub
    Private Sub Me_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        fchFichas.Dispose()
    End Sub
    ''' <summary>
    ''' Without changes it just reloads and returns True. Otherwise it writes the selected code to
    ''' the parameters row, then asks the stored question.
    ''' </summary>
    Private Function eventoGuardar(ByVal blnGuarCam As Boolean, ByVal blnRedrawBar As Boolean) As Boolean
        Dim blnRetorno As Boolean

        If mblnCambios = False Then
            blnRetorno = True
            eventoDeshacer()
        Else
            blnRetorno = False
            Using idt As DataTable = FormManager.Connection.Consultar("Parametros", StringResolver.Decode(-2072623920), True, True)
                Dim irw As DataRow
                ' An empty table gets a new row, so the first save creates the record.
                If idt.Rows.Count = 0 Then
                    irw = idt.NewRow
                    idt.Rows.Add(irw)
                Else
                    irw = idt.Rows(0)
                End If
                ' Relies on an item being selected in the combo.
                irw(StringResolver.Decode(-2072614519)) = CType(cboCandidatos.Items(cboCandidatos.SelectedIndex), celValores).Indice
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
            End Using

            blnRetorno = True

            ' DefaultButton2 makes No the default, so pressing Enter reloads the form instead of
            ' closing the home window.
            FormManager.LastMessageResult = MsgBox(mstrMensajeValorPres, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))
            If FormManager.LastMessageResult = MsgBoxResult.Yes Then
                FormManager.Home.Close()
            Else
                LoadData(False)
            End If

        End If

        Return blnRetorno
    End Function
    Private Sub lstCriterios_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCandidatos.SelectedIndexChanged
        ' Only selections made outside LoadData mark a change and refresh the panel.
        If Not mblnCargandoRenglones Then
            mblnCambios = True
            CargarValoresPresentacionCandidato()
        End If
    End Sub
    Public Sub ClearItems()
        ' Does nothing before the first load has finished.
        If Not mblnObjetoCargado Then Exit Sub

        cboCandidatos.Items.Clear()
    End Sub
    ''' <summary>
    ''' LoadData passes this title to the window setup.
    ''' </summary>
    Public Function GetTitle() As String
        Return StringResolver.Decode(-2072614136)
    End Function
End Class
