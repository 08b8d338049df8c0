' This partial form class prepares its controls, moves a shared set of panels between content
' pages, and gates saving behind checks. InitializeControls sets default choices, date and hour
' limits, and restores stored values whose keys begin with Nombre. It also marks each tab button
' as loaded and not being modified, and fills the item list from a database query. FichaClick
' moves ThirdPanel, ContentManagerPanel and FirstPanel into whichever page is chosen, so a single
' set of controls serves several pages. Guardar runs validation, a Yes/No confirmation and a
' workflow action, and only then calls the base save.
Imports DrataLor.Estructuras

Partial Public Class frm_clHerramientas
    Inherits frmDatos

    Private Sub InitializeControls()
        Me.GetRadioDaily().Checked = True
        Me.GetShowDetailsCheck().Checked = True
        Me.GetShowSummaryCheck().Checked = True

        Me.GetEntryExtraFieldsList().Tag = 0
        Me.GetFirstButton().Tag = 0

        Me.GetMainContentPanel().Tag = Nothing
        Me.GetReceptionContentManager().Tag = Nothing
        Me.GetExitContentManager().Tag = Nothing

        Me.GetReceptionExpiryControl().Tag = 0
        Me.GetReceptionManufactureControl().Tag = 0
        Me.GetSecondButton().Tag = 0
        Me.GetExitManufactureControl().Tag = 0


        ' Value is assigned before MinDate, so the current value already equals the new minimum
        ' and no earlier day can be picked afterwards.
        Me.GetEntryDatePicker().Value = Date.Now.Date
        Me.GetEntryDatePicker().MinDate = Date.Now.Date
        Me.GetSeventhDatePicker().Value = Date.Now.Date
        Me.GetSeventhDatePicker().MinDate = Date.Now.Date

        Me.GetSecondaryHourSelector().Hora = Date.Now
        Me.GetExitHourSelector().Hora = Date.Now
        ' Both selectors start at the current time, so the exit minimum starts equal to the
        ' secondary hour.
        Me.GetExitHourSelector().HoraMinima = Me.GetSecondaryHourSelector().Hora

        ' Stored keys are Nombre plus a suffix, so the saved values belong to this form. When no
        ' value is stored, 5 is used.
        Me.GetInputTextBox().Text = CStr(AppGlobals.ReadKeyValue(Nombre & StringDecoder.GetString(-943611968), 5))
        Me.GetTransferCommentTextBox().Text = CStr(AppGlobals.ReadKeyValue(Nombre & StringDecoder.GetString(-943649889), String.Empty))

        For Each litCheck As ListViewItem In GetToolsListView().Items
            ' The item index is appended to the key, so item 2 reads its own entry ending in "2".
            ' The default of 1 leaves items checked until a 0 is stored. A stored value that CByte
            ' cannot convert raises an exception.
            litCheck.Checked = CByte(AppGlobals.ReadKeyValue(Nombre & StringDecoder.GetString(-943619158) & CStr(litCheck.Index), 1)) = 1
        Next
        Me.GetNinthRadioButton().Checked = True
        Me.GetFirstRadioButton().Checked = True
        Me.GetSixthRadioButton().Checked = True
        Me.GetExitSmsRadioButton().Checked = True

        ' Each tab button starts loaded and not in edit mode.
        For Each botonc As objFichas.Fichas.celBotonFicha In ObtenerFichas().Botones
            Me.ObtenerFichas().BotonCargado(botonc.Nombre) = True
            Me.ObtenerFichas().BotonModificando(botonc.Nombre) = False
        Next

        Dim LocalizacionesDisponibles As String = String.Empty
        ' The current user's ID is appended to a fixed fragment to build the location filter used
        ' in the query below.
        LocalizacionesDisponibles = StringDecoder.GetString(-943656798) & CStr(LicenseManager.CurrentUser.ID)
        Me.GetItemListBox().Items.Clear()
        ' The SQL is built by concatenation from the company, the user filter, the constant 4 and
        ' the server time formatted by FechaMySQL. The server clock, not the local clock,
        ' therefore decides which rows are returned. Using disposes the table once the list is
        ' filled.
        Using ds As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943619162) & CStr(Empresa) & _
        StringDecoder.GetString(-943619118) & LocalizacionesDisponibles & _
        StringDecoder.GetString(-943673177) & CStr(CByte(4)) & _
        StringDecoder.GetString(-943619090) & AppGlobals.Functions.FechaMySQL(AppGlobals.Connection.HoraServidor(), True) & StringDecoder.GetString(-943619085), True)
            For Each dw As DataRow In ds.Rows
                ' Each row gives a long ID and a display text. The other six celValores fields are
                ' left empty.
                Me.GetItemListBox().Items.Add(New celValores(CLng(dw(StringDecoder.GetString(-943717056))), CStr(dw(StringDecoder.GetString(-943714849))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        End Using

        ' The capture control is enabled for drawing and unlocked.
        Me.GetCaptureControl().Dibujar = True
        Me.GetCaptureControl().Bloqueado(True) = False

    End Sub

    ''' <summary>
    ''' The base handler runs first. A toolbar button is then hidden and ThirdPanel is shown by
    ''' default, and case 6 reverses both.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

        AppGlobals.Functions.BotonVisible(GetRecordToolStrip(), StringDecoder.GetString(-943654962), False, False)
        Me.GetThirdPanel().Visible = True

        ' IndiceContenido picks the page. Any value outside 1 to 6 keeps only the defaults set
        ' above.
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(Me.GetDataGrid(), False)
            Case 2
                ' A control has a single parent, so setting Parent moves it out of the page it was
                ' on. The z-order calls after each move put ThirdPanel behind and FirstPanel in
                ' front.
                Me.GetThirdPanel().Parent = Me.GetReceptionPanel()
                Me.GetThirdPanel().SendToBack()
                Me.GetReceptionReferencesLabel().SendToBack()
                Me.GetDataCaptionLabel().Show()
                Me.GetContentManagerPanel().Parent = Me.GetReceptionPanel()
                ' The extra fields group is visible only when its check box is unchecked.
                Me.GetExtraFieldsGroup().Visible = Not Me.GetShowExtraFieldsCheck().Checked
                Me.GetContentManagerPanel().BringToFront()
                Me.GetFirstPanel().Parent = Me.GetReceptionPanel()
                Me.GetFirstPanel().Show()
                Me.GetFirstPanel().BringToFront()
                AppGlobals.Functions.DarFoco(Me.GetReceptionPanel(), False)
            Case 3
                Me.GetNotificationsGroup().Visible = True
                ' The contacts panel is made to fill the seventh panel's parent. Case 6 undoes
                ' this with AutoSize and top docking inside the seventh panel.
                Me.GetContactsPanel().AutoSize = False
                Me.GetContactsPanel().Dock = DockStyle.Fill
                Me.GetContactsPanel().Parent = Me.GetSeventhPanel().Parent
                Me.GetThirdPanel().Parent = Me.GetContactsPanel()
                Me.GetThirdPanel().SendToBack()
                Me.GetNotificationsGroup().SendToBack()
                Me.GetDataCaptionLabel().Hide()
                Me.GetContentManagerPanel().Parent = Me.GetContactsPanel()
                Me.GetExtraFieldsGroup().Show()
                Me.GetContentManagerPanel().BringToFront()
                Me.GetFirstPanel().Parent = Me.GetContactsPanel()
                Me.GetFirstPanel().Show()
                Me.GetFirstPanel().BringToFront()
                AppGlobals.Functions.DarFoco(Me.GetContactsPanel(), False)
            Case 4
                Me.GetThirdPanel().Parent = Me.GetExitPanel()
                Me.GetThirdPanel().SendToBack()
                Me.GetDataCaptionLabel().Hide()
                Me.GetContentManagerPanel().Parent = Me.GetExitPanel()
                Me.GetExtraFieldsGroup().Hide()
                Me.GetContentManagerPanel().BringToFront()
                Me.GetFirstPanel().Parent = Me.GetExitPanel()
                Me.GetFirstPanel().Show()
                Me.GetFirstPanel().BringToFront()
                AppGlobals.Functions.DarFoco(Me.GetExitPanel(), False)
            Case 5
                ' Page 5 only moves ThirdPanel and changes nothing else.
                Me.GetThirdPanel().Parent = Me.GetFourthPanel()
            Case 6
                Me.GetThirdPanel().Visible = False
                AppGlobals.Functions.BotonVisible(Me.GetRecordToolStrip(), StringDecoder.GetString(-943654962), True, False)

                Me.GetContactsPanel().Parent = Me.GetSeventhPanel()
                Me.GetContactsPanel().AutoSize = True
                Me.GetContactsPanel().Dock = DockStyle.Top

                Me.GetDataCaptionLabel().Hide()
                Me.GetContentManagerPanel().Parent = Me.GetContactsPanel()
                Me.GetExtraFieldsGroup().Show()
                Me.GetContentManagerPanel().BringToFront()
                Me.GetFirstPanel().Parent = Me.GetContactsPanel()
                Me.GetFirstPanel().Show()
                Me.GetFirstPanel().BringToFront()

                ' On page 6 the date check decides whether the contacts panel is visible.
                Me.GetContactsPanel().Visible = Me.GetShowDatesCheck().Checked
                Me.GetContactsPanel().BringToFront()

                Me.GetButtonPanel().BringToFront()
        End Select
    End Sub

    ''' <summary>
    ''' The setter stores the grid and column name, then fills a placeholder in the localized
    ''' message with the count of selected rows, so 3 selected rows show "3". Passing Nothing fails
    ''' when SelectedRows is read.
    ''' </summary>
    Default Public WriteOnly Property Listado(ByVal mColumnaListado As String) As DataGridView
        Set(ByVal value As DataGridView)
            ListGrid = value
            ListColumnName = mColumnaListado
            Me.GetListCountLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943661079), 1, String.Empty).Replace(StringDecoder.GetString(-943619580), CStr(ListGrid.SelectedRows.Count))
        End Set
    End Property

    ''' <summary>
    ''' The grid reference and the capture contents are cleared before the base clearing runs.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        Me.ListGrid = Nothing
        Me.GetCaptureControl().BorrarTodo(True)
        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' The key prefix for stored settings and the reference for localized messages both come from
    ''' this name.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943618421)
        End Get
    End Property

    Protected Overrides Function Guardar() As Boolean
        ' Saving stops when the selected button matches a specific name or its option fails
        ' ValidateOption.
        If CStr(Me.ObtenerFichas().BotonSeleccionado(False, False)) = StringDecoder.GetString(-943618414) Then Return False
        If Not ValidateOption(CInt(Me.ObtenerFichas().BotonSeleccionado(False, True))) Then Return False

        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the save.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return False

        ' The workflow action runs only after the user confirms. If it fails, the base save is
        ' skipped.
        If Not ProcessWorkflowAction(CInt(Me.ObtenerFichas().BotonSeleccionado(False, True))) Then Return False

        Return MyBase.Guardar
    End Function

    ''' <summary>
    ''' The flow value is converted through CULng to CLng to serve as the item ID, and its display
    ''' name is looked up for the current company.
    ''' </summary>
    Private Sub AddWorkflowItem(ByRef lc As Collection, ByVal fl As flFlujoTrabajo)
        lc.Add(New celValores(CLng(CULng(fl)), AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Me.Empresa, fl), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
    End Sub
End Class
