''' <summary>
''' Control que permite gestionar los Contenidos a Programar en una Ficha.
''' </summary>
''' <remarks></remarks>
Partial Public NotInheritable Class RecordEditorControl

#Region "Declaraciones"
    Private _isLoading As Boolean
    Private _masterId As Long
    Public _isReady As Boolean
    Public _isInitialized As Boolean = False
#End Region

#Region "Métodos Públicos"
    ''' <summary>
    ''' Método que permite mostrar el Control
    ''' </summary>
    ''' <param name="pBoolNuevaCarga">Indica si debe forzar la nueva carga</param>
    ''' <param name="pLngIdMasterCFG">Identificador de la Ficha</param>
    ''' <remarks></remarks>
    Public Sub OpenRecord(ByVal pBoolNuevaCarga As Boolean, ByVal pLngIdMasterCFG As Long)
        _masterId = pLngIdMasterCFG
        _isLoading = True
        ' Window options and the toolbar load only on the first call or a forced reload. Later
        ' calls just refresh the contents.
        If Not _isInitialized Or pBoolNuevaCarga Then
            'Se cargan las Opciones de la Ventana
            FormManager.Languages.CargarOpcionesVentana(Me, 2, GetTitle(), False, True, Nothing, True, Nothing)

            'Se limpia la Ventana
            FormManager.Functions.LimpiarVentana(Me)

            'Se cargan los Botones de la Barra Superior
            LoadToolBar()
        End If

        'Se cargan los Contenidos
        LoadContents()

        'Se ajusta el estado de la Barra Superior
        SetEditMode(False)

        _isLoading = False
        _isInitialized = True
    End Sub

#End Region

#Region "Métodos Privados"
    Private Sub SetEditMode(ByVal pBoolEdicion As Boolean)
        'Se gestionan los botones de la barra de tareas
        FormManager.Functions.BotonVisible(ToolBar, "Guardar", pBoolEdicion, False)
        FormManager.Functions.BotonVisible(ToolBar, "Cancelar", pBoolEdicion, False)
        FormManager.Functions.BotonVisible(ToolBar, "Editar", Not pBoolEdicion, False)

        'Se bloquea la Pantalla
        FormManager.Functions.BloquearVentana(PagesPanel, Not pBoolEdicion)

        'Se bloquean los demas Controles
        Dim oControl As WindowOptionsControl
        ' Every child of PagesPanel must be a WindowOptionsControl, or this typed loop throws an
        ' InvalidCastException.
        For Each oControl In PagesPanel.Controls
            oControl.SetWindowEnabled(pBoolEdicion)
        Next

        ' Every switch into or out of edit mode clears the change flag, so only changes made after
        ' this point make Guardar write to the database.
        _isReady = False
    End Sub

    Private Sub LoadToolBar()
        'Se cargan los botones en el ToolStrip
        If ToolBar.Items.Count = 0 Then
            'Se agrega el separador
            FormManager.AddSeparator(ToolBar, "Separador1")

            'Botón: Editar
            FormManager.AddToolStripButton(String.Empty, ToolBar, "Editar", 4, _
                "Editar", String.Empty, 0, AddressOf ToolBarButton_Click, 1)

            'Botón: Guardar
            FormManager.AddToolStripButton(String.Empty, ToolBar, "Guardar", 6, _
                "Guardar", String.Empty, 0, AddressOf ToolBarButton_Click, 1)

            'Se agrega el separador
            FormManager.AddSeparator(ToolBar, "Separador2")

            'Botón: Cancelar
            FormManager.AddToolStripButton(String.Empty, ToolBar, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf ToolBarButton_Click, 1)
        End If

        GridView.RowsDefaultCellStyle.SelectionBackColor = FormManager.Colors.FondoMarco
        GridView.RowsDefaultCellStyle.SelectionForeColor = FormManager.Colors.TextoMarco
        ' Builds the bold font from the current one, so repeated calls keep the same face.
        GridView.RowsDefaultCellStyle.Font = New System.Drawing.Font(GridView.RowsDefaultCellStyle.Font, FontStyle.Bold)

        SidePanel.BackColor = FormManager.Colors.FondoMarco
        ContentPanel.BackColor = FormManager.Colors.FondoMarco

        ' The column is added once. Its name "Cabecera" is the key LoadContents writes to.
        If GridView.ColumnCount = 0 Then
            FormManager.Languages.AgregarColumna(GetTitle(), GridView, _
                                     "Cabecera", 0, GridView.Width - 30, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            GridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            GridView.Tag = 1
        End If
    End Sub

    Private Sub LoadContents()
        'Se insertan las Cabeceras de los Contenidos en el Grid
        Dim rowMaster As DataRow
        Dim oCFGProgramacion As WindowOptionsControl
        Dim intI As Integer
        Dim strKey As String

        For intI = PagesPanel.Controls.Count - 1 To 0 Step -1
            If CLng(PagesPanel.Controls(intI).Tag) <> _masterId Then PagesPanel.Controls(intI).Dispose()
        Next

        Using dtbMaster As DataTable = FormManager.Connection.Consultar("SELECT * FROM tbMaster WHERE IdMaster = " & _masterId & " AND Tipo = " & 5 & " ORDER BY IdMaster", True)
            ' With zero rows the grid is emptied and no page is shown.
            GridView.RowCount = dtbMaster.Rows.Count
            intI = 0
            For Each rowMaster In dtbMaster.Rows
                With GridView.Rows(intI).Cells
                    .Item("Cabecera").Value = CType(rowMaster("Titulo"), String)
                End With
                GridView.Rows(intI).Tag = CLng(rowMaster("IdMaster"))
                intI += 1

                strKey = "ctlContenido" & CLng(rowMaster("IdMaster"))
                ' Pages are keyed by content id, so reopening the record reuses an existing page
                ' instead of adding a duplicate. A reused page keeps the values it already holds.
                If Not PagesPanel.Controls.ContainsKey(strKey) Then
                    'Se crea un nuevo control el cual se referencia en los datos del contenido
                    oCFGProgramacion = New WindowOptionsControl
                    With oCFGProgramacion
                        .LoadOptions(_masterId)
                        .LoadValues(CLng(rowMaster("IdMaster")))

                        .Hide()

                        .Name = strKey
                        .Dock = DockStyle.Fill
                        .Tag = CLng(rowMaster("IdMaster"))
                    End With
                    ' Any selection change inside a page marks the record as having pending
                    ' changes.
                    oCFGProgramacion.AddSelectionChangedHandler(New WindowOptionsControl.SelectionChangedHandler(AddressOf MarkChanged))
                    PagesPanel.Controls.Add(oCFGProgramacion)
                End If
            Next

            If GridView.RowCount > 0 Then
                'Se selecciona el primer elemento y se simula su selección
                ShowPage(CLng(GridView.Rows(0).Tag))
            End If
        End Using
    End Sub

    Private Sub ToolBarButton_Click(ByVal pFuente As Object, ByVal pEvento As System.EventArgs)
        ' These names must match the item names given in LoadToolBar. Any other item is ignored.
        Select Case CType(pFuente, ToolStripItem).Name
            Case "Editar"
                StartEdit()
            Case "Cancelar"
                CancelEdit()
            Case "Guardar"
                ConfirmSave()
        End Select
    End Sub

    Private Sub StartEdit()
        'Se ajusta el estado de la Barra Superior
        SetEditMode(True)
    End Sub

    Private Sub CancelEdit()
        Dim page As WindowOptionsControl

        For Each page In PagesPanel.Controls
            ' Reloads each page from its stored values by content id, discarding unsaved edits.
            page.LoadValues(CLng(page.Tag))
        Next

        'Se ajusta el estado de la Barra Superior
        SetEditMode(False)
    End Sub

    Public Function ConfirmSave() As Boolean
        ' Returns True without writing anything when no page has reported a change since the last
        ' edit-mode switch, so callers treat "nothing changed" as a successful save.
        If Not _isReady Then Return True
        FormManager.Connection.Ejecutar("DELETE FROM tbIndicadoresLogrosProgramacion WHERE IdMaster = " & _masterId, False)

        Dim page As WindowOptionsControl
        For Each page In PagesPanel.Controls
            ' Stops at the first page that fails to save. Pages before it stay saved, edit mode
            ' stays on and the caller gets False.
            If Not page.SaveValues(CLng(page.Tag)) Then
                Return False
            End If
        Next

        'Se ajusta el estado de la Barra Superior
        SetEditMode(False)
        Return True
    End Function

    Public Sub AttachEditHandlers()
        If Not _isInitialized Then Exit Sub

        Dim page As WindowOptionsControl

        For Each page In PagesPanel.Controls
            page.RemoveSelectionChangedHandler(New WindowOptionsControl.SelectionChangedHandler(AddressOf MarkChanged))
        Next
    End Sub

    Public Function GetTitle() As String
        Return "Programar"
    End Function

    Private Sub MarkChanged()
        _isReady = True
    End Sub

    Private Sub ShowControlByName(ByVal cNombreKey As String, ByVal iIdAlmacen As Long, ByVal iIdProducto As Long)
        Dim ctl As Control
        For Each ctl In PagesPanel.Controls
            If ctl.Name = cNombreKey Then
                ctl.Show()
            Else
                ctl.Hide()
            End If
        Next
    End Sub

    Private Sub ShowPage(ByVal pLngIdMasterCFG As Long)
        ' Showing and hiding many pages triggers a single layout pass.
        PagesPanel.SuspendLayout()

        Dim page As WindowOptionsControl
        For Each page In PagesPanel.Controls
            If CLng(page.Tag) = pLngIdMasterCFG Then
                page.Show()
            Else
                page.Hide()
            End If
        Next

        PagesPanel.ResumeLayout()
    End Sub

    Private Sub GridView_SelectionChanged(ByVal pFuente As Object, ByVal pEvento As System.EventArgs) Handles GridView.SelectionChanged
        ' SelectionChanged can fire with nothing selected, for example while rows are replaced.
        If GridView.SelectedRows.Count = 0 Then Exit Sub
        ShowPage(CLng(GridView.SelectedRows(0).Tag))
    End Sub
#End Region
End Class
