' Builds and loads a settings form on top of the frmDatos base: Cargar runs the base load, then
' InitializeView, then ends loading, hides the header, shows the save option and calls
' InitializeControls last. InitializeView gives the icon buttons their images and routes control,
' grid and button events to shared handlers. It also adds toolbar and tab buttons, with some tab
' buttons added only when the license grants a permission for the current Empresa, and fills the
' day list, the grids and the capture control. DetailGrid is filled in pairs of rows by
' AddSettingRow, and each filling step is guarded so that it runs only while its target is still
' empty.
Partial Public Class frm_clHerramientas
    Inherits frmDatos

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents RadioNone As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDaily As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents ShowSummaryCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDetailsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PrimaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents CaptureControl As objCaptura.Captura
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load comes first because InitializeView reads Empresa and Nombre from the form
        ' and adds to controls the base form owns.
        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        Call InitializeView()

        Call TerminarCarga(False)
        ' The header is hidden only after InitializeView has resized it and sent it behind the
        ' main panel.
        PanelCabecera.Hide()
        Call MostrarGuardar(True)

        ' Runs last, once loading has ended and the save option is shown, so it works on fully
        ' built grids and toolbars.
        Call InitializeControls()
    End Sub

    Private Sub InitializeView()
        ' Buttons 1 and 3 take their image from the same key, and so do buttons 2 and 4.
        IconButton1.Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943684619))
        IconButton2.Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943620780))
        IconButton3.Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943684619))
        IconButton4.Image = AppGlobals.Functions.IconosGeneral.Images(StringTable.GetString(-943620780))

        Call SecondaryHourSelector.Cargar()
        Call PrimaryHourSelector.Cargar()

        ' The capture control's four events go to the line selection, error display, line
        ' validation and line removal handlers.
        AddHandler GetCaptureControl().BotonAplicado, AddressOf SeleccionarLineasCaptura
        AddHandler GetCaptureControl().Errores, AddressOf MostrarErrorCaptura
        AddHandler GetCaptureControl().LineaCompleta, AddressOf ValidarYAgregarLinea
        AddHandler GetCaptureControl().QuitarLinea, AddressOf MarcarHabilitado
        ' Each date picker's change updates the minimum allowed on the other range picker.
        AddHandler GetSixthDatePicker().ValueChanged, AddressOf UpdateFromDatePickerMinimum
        AddHandler GetFourthDatePicker().ValueChanged, AddressOf UpdateToDatePickerMinimum
        AddHandler DetailGrid.CellClick, AddressOf HandleCellClick
        ' All these Click events share OnActionButtonClick, so that handler can only tell the
        ' buttons apart by the sender it receives.
        AddHandler GetPreparedByButton().Click, AddressOf OnActionButtonClick
        AddHandler GetFirstButton().Click, AddressOf OnActionButtonClick
        AddHandler GetNotifyWorkflowButton().Click, AddressOf OnActionButtonClick
        AddHandler GetReviewWorkflowButton().Click, AddressOf OnActionButtonClick
        AddHandler GetObjectWorkflowButton().Click, AddressOf OnActionButtonClick
        AddHandler GetReviewTypeButton().Click, AddressOf OnActionButtonClick
        AddHandler GetObjectButton().Click, AddressOf OnActionButtonClick
        AddHandler GetNotifyObjectButton().Click, AddressOf OnActionButtonClick
        AddHandler GetSecondButton().Click, AddressOf OnActionButtonClick
        AddHandler btnBDSiguienteEnvio.Click, AddressOf OnActionButtonClick
        AddHandler Button5.Click, AddressOf OnActionButtonClick
        ' Both remove buttons share one handler, while the delete button goes through
        ' ConfirmAction instead.
        AddHandler btnQuitarArchivo.Click, AddressOf OnRemoveButtonClick
        AddHandler Button4.Click, AddressOf OnRemoveButtonClick
        AddHandler btnEliminarBD.Click, AddressOf ConfirmAction
        ' Text is normalized when focus leaves the box, not on every keystroke.
        AddHandler GetInputTextBox().Leave, AddressOf NormalizeTextInput
        AddHandler GetManualDateRadioButton().CheckedChanged, AddressOf TogglePanelVisibility

        ' Adds separator and button pairs to tolOpciones. Every button routes its click to
        ' BarraBotonClick, and only the third passes the form's Nombre.
        Call AppGlobals.AddToolStripSeparator(tolOpciones, StringTable.GetString(-943682002), String.Empty)
        Call AppGlobals.AddToolStripButton(String.Empty, tolOpciones, StringTable.GetString(-943681577), 24, StringTable.GetString(-943673723), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        Call AppGlobals.AddToolStripSeparator(tolOpciones, StringTable.GetString(-943671815), String.Empty)
        Call AppGlobals.AddToolStripButton(String.Empty, tolOpciones, StringTable.GetString(-943663910), 2, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
        Call AppGlobals.AddToolStripSeparator(tolOpciones, StringTable.GetString(-943663200), String.Empty)
        Call AppGlobals.AddToolStripButton(Me.Nombre, tolOpciones, StringTable.GetString(-943654962), 1, StringTable.GetString(-943654962), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

        ' The first tab button is always added. The others depend on three separate permission
        ' checks, each made against the current Empresa.
        Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943618414), 4, String.Empty, String.Empty, 1, Nothing, Nothing, 1)
        If LicenseManager.HasPermission(StringTable.GetString(-943618395), Empresa) Then
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943618344), 1, String.Empty, String.Empty, 2, Nothing, Nothing, 1)
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943618328), 2, String.Empty, String.Empty, 3, Nothing, Nothing, 1)
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943643135), 3, String.Empty, String.Empty, 4, Nothing, Nothing, 1)
        End If
        If LicenseManager.HasPermission(StringTable.GetString(-943618330), Empresa) Then
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943619809), 5, String.Empty, String.Empty, 5, Nothing, Nothing, 1)
        End If
        If LicenseManager.HasPermission(StringTable.GetString(-943619808), Empresa) Then
            Call AppGlobals.AddToolStripButtonFor(Me.Nombre, Fichas, StringTable.GetString(-943619770), 6, String.Empty, String.Empty, 6, Nothing, Nothing, 1)
        End If

        Me.PanelCabecera.Height = 65
        pnlOpcionesInferiores.BackColor = AppGlobals.ColorPalette.FondoMarco
        pnlOpcionesInferiores.ForeColor = AppGlobals.ColorPalette.TextoMarco
        Call PanelPrincipal.BringToFront()
        Call PanelCabecera.SendToBack()

        Me.Text = Me.Text.Replace(StringTable.GetString(-943711179), String.Empty)
        ' The days are added only when the list is empty, so a repeated load does not duplicate
        ' them. Each item's Tag is its zero-based position: day 1 gets Tag 0 and day 7 gets Tag 6.
        With lstDias.Items
            If .Count = 0 Then
                For I As Integer = 1 To 7
                    Call lstDias.Items.Add(AppGlobals.Variables.MostrarDia(I))
                    lstDias.Items(I - 1).Tag = I - 1
                Next
            End If
        End With

        Call AppGlobals.AddToolStripSeparator(ToolStrip, StringTable.GetString(-943682002), String.Empty)
        Call AppGlobals.AddReportMenuItems(ToolStrip, AddressOf BarraBotonClick, String.Empty)

        ' Three columns with widths of 250, 150 and 100 pixels.
        Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, StringTable.GetString(-943686942), 1, 250, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
        Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, StringTable.GetString(-943672284), 3, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)
        Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, StringTable.GetString(-943619736), 2, 100, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, String.Empty)

        ' Adds a 200-pixel text column and an 80-pixel button column, but only when the grid has
        ' no columns yet.
        If DetailGrid.ColumnCount = 0 Then
            Call AppGlobals.AddGridColumn(String.Empty, DetailGrid, StringTable.GetString(-943654950), 0, 200, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.Cadena, 0, StringTable.GetString(-943619720))
            Call AppGlobals.AddGridColumn(String.Empty, DetailGrid, StringTable.GetString(-943654917), 0, 80, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Bot, 0, String.Empty)
        End If

        ' A single bold style object, based on FontReferenceControl's font, is handed to every
        ' header row, so a change to it affects all of them.
        Dim qStyle As DataGridViewCellStyle
        With DetailGrid
            qStyle = New DataGridViewCellStyle
            With qStyle
                .Font = New Font(FontReferenceControl.Font, FontStyle.Bold)
            End With
            ' The setting rows are built only on an empty grid. The 17 fixed calls below produce
            ' 34 rows, the optional entries add up to six more pairs, and the closing entry adds
            ' one pair, giving between 36 and 48 rows in all.
            If .RowCount = 0 Then
                Call AddSettingRow(StringTable.GetString(-943654545), qStyle, StringTable.GetString(-943619712))
                Call AddSettingRow(StringTable.GetString(-943635802), qStyle, StringTable.GetString(-943686942))
                Call AddSettingRow(StringTable.GetString(-943633062), qStyle, StringTable.GetString(-943686924))
                Call AddSettingRow(StringTable.GetString(-943692518), qStyle, StringTable.GetString(-943692518))
                Call AddSettingRow(StringTable.GetString(-943619692), qStyle, StringTable.GetString(-943619649))
                Call AddSettingRow(StringTable.GetString(-943692524), qStyle, StringTable.GetString(-943692524))
                Call AddSettingRow(StringTable.GetString(-943619643), qStyle, StringTable.GetString(-943619605))
                Call AddSettingRow(StringTable.GetString(-943619586), qStyle, StringTable.GetString(-943620092))
                Call AddSettingRow(StringTable.GetString(-943692469), qStyle, StringTable.GetString(-943692469))
                Call AddSettingRow(StringTable.GetString(-943620053), qStyle, StringTable.GetString(-943620018))
                Call AddSettingRow(StringTable.GetString(-943692423), qStyle, StringTable.GetString(-943692423))
                Call AddSettingRow(StringTable.GetString(-943620003), qStyle, StringTable.GetString(-943619999))
                Call AddSettingRow(StringTable.GetString(-943619982), qStyle, StringTable.GetString(-943619961))
                Call AddSettingRow(StringTable.GetString(-943619927), qStyle, StringTable.GetString(-943619913))
                Call AddSettingRow(StringTable.GetString(-943619874), qStyle, StringTable.GetString(-943619867))
                Call AddSettingRow(StringTable.GetString(-943619319), qStyle, StringTable.GetString(-943619304))
                Call AddSettingRow(StringTable.GetString(-943692235), qStyle, StringTable.GetString(-943692235))
                ' The query text is built by concatenating Empresa and the literal 2. Using
                ' disposes the returned DataTable once the optional entries are added.
                Using Datos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943619288) & Empresa & StringTable.GetString(-943670263) & 2 & StringTable.GetString(-943619250), True)
                    ' Only the first row is read. With no rows, no optional entries are added.
                    If Datos.Rows.Count > 0 Then
                        Dim Fila As DataRow = Datos.Rows(0)
                        ' For each J from 1 to 6, a flag column named prefix plus J is tested.
                        ' When it is above zero, an entry is added whose text comes from a second
                        ' column and whose key is that column's name. The flag must be a non-null
                        ' value between 0 and 255, or CByte throws.
                        For J As Integer = 1 To 6
                            If CByte(Fila(StringTable.GetString(-943698700) & J)) > 0 Then
                                Call AddSettingRow(CStr(Fila(StringTable.GetString(-943698161) & J)), qStyle, StringTable.GetString(-943698161) & J)
                            End If
                        Next
                    End If
                End Using
                ' Added after the optional entries, so this entry always ends up last.
                Call AddSettingRow(StringTable.GetString(-943619208), qStyle, StringTable.GetString(-943693185))
            End If
        End With

        With CaptureControl
            ' Iniciar runs only while the control reports that it is not yet loaded.
            If Not .Cargado Then
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
            End If
            ' Drawing is turned off while the three columns are added and turned back on
            ' afterwards.
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' Only this first column is editable. The third column takes the remaining width,
                ' Width minus 310, so a 600-pixel control gives it 290.
                Call .AgregarColumna(StringTable.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 1, String.Empty), 80, objCaptura.Captura.celTipoCampo.cadena, objCaptura.Captura.celEditable.Siempre, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                Call .AgregarColumna(StringTable.GetString(-943706398), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 2, String.Empty), 200, objCaptura.Captura.celTipoCampo.cadena, objCaptura.Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                Call .AgregarColumna(StringTable.GetString(-943655415), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943623335), 3, String.Empty), .Width - 90 - 200 - 20, objCaptura.Captura.celTipoCampo.cadena, objCaptura.Captura.celEditable.Nunca, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                .Dibujar = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' Appends a pair of rows. The first is a header row holding the bold text, with the key in its
    ''' Tag and its button hidden. The second has an empty text cell and a visible captioned button.
    ''' Starting from an empty grid, header rows fall on even indices and button rows on odd ones.
    ''' </summary>
    Private Sub AddSettingRow(ByVal Texto As String, ByVal Estilo As DataGridViewCellStyle, ByVal Clave As String)
        Dim I As Integer
        With DetailGrid
            .RowCount += 2
            I = .RowCount - 2
            .Rows(I).Cells(StringTable.GetString(-943654950)).Value = Texto
            .Rows(I).Cells(StringTable.GetString(-943654950)).Style = Estilo
            .Rows(I).Tag = Clave
            ' The cast requires the button column's cells to be DataGridViewDisableButtonCell, or
            ' it throws InvalidCastException.
            CType(.Rows(I).Cells(StringTable.GetString(-943654917)), DrataLor.Estructuras.DataGridViewDisableButtonCell).Mostrado = False
            .Rows(I + 1).Cells(StringTable.GetString(-943654917)).Value = StringTable.GetString(-943619175)
            .Rows(I + 1).Cells(StringTable.GetString(-943654950)).Value = String.Empty
            ' Clears the text cell's Tag as well as its value, so the button row carries no key.
            .Rows(I + 1).Cells(StringTable.GetString(-943654950)).Tag = String.Empty
        End With
    End Sub

End Class
