' Prepares the control's toolbar icons, capture grids, record grid and optional panels for
' display. InitializeReportControls assigns icons by string key from a shared image collection and
' loads window options once into _fieldCells. It then brings six capture controls to a loaded
' state with fixed column layouts; the loading and column steps check existing state, so a
' repeated call leaves already-prepared controls as they are. Next it styles the record grid and
' panels with the shared frame colours and adds the grid's single fill column if none exists.
' Last, it shows or hides items by the connection's SerieEspecial flag and the form's ObjectType,
' while ShowAndBringToFront is a small helper that makes a control visible and lifts it above its
' siblings.
Partial Friend NotInheritable Class CaptureForm
    Inherits UserControl

    ''' <summary>
    ''' Runs the setup in a fixed order: icons, window options, capture columns, grid styling, then
    ''' visibility by connection and object type. Icons and colours are reassigned on every call,
    ''' but the capture and grid sections test their own state first, so a second call adds no
    ''' second set of columns.
    ''' </summary>
    Private Sub InitializeReportControls()
        ' The title item takes its own image key, while every other item below reuses one of four
        ' keys, so items in the same group always show the same icon.
        GetTitleItem().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072598999))
        ' Catalog items 1 to 17 share this one key with the Add, Import, Refresh and Secondary
        ' buttons that follow in the same group.
        GetCatalogItem1().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem2().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem3().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem4().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem5().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem6().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem7().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem8().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem9().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem10().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem11().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem12().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem13().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem14().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem15().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem16().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetAddButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetImportButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetRefreshButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetCatalogItem17().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        GetSecondaryButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        ' Operation items 1 to 8 and the Remove button form the second shared-icon group.
        GetOperationItem1().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem2().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem3().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem4().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem5().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem6().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem7().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetOperationItem8().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        GetRemoveButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621295))
        ' Product items 1 to 15 share a third key with the Save, Export, Print, Next and Primary
        ' buttons.
        GetProductItem1().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem2().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem3().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem4().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem5().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem6().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem7().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem8().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem9().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem10().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem11().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem12().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem13().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem14().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetProductItem15().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetSaveButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetExportButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetPrintButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetNextButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        GetPrimaryButton().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621299))
        ' Configuration items 1 to 9 make up the last group, all using one key.
        GetConfigItem1().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem2().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem3().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem4().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem5().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem6().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem7().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem8().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))
        GetConfigItem9().Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621192))

        ' Window options load only once per instance: the collection is created here and handed to
        ' CargarOpcionesVentana, and on later calls the field is no longer Nothing, so the load is
        ' skipped.
        If _fieldCells Is Nothing Then
            _fieldCells = New Collection()
            FormManager.Languages.CargarOpcionesVentana(Me, 2, GetDisplayText(), False, True, _fieldCells, True, Nothing)
        End If

        ' Each capture control follows the same two-step pattern: Iniciar runs only while Cargado
        ' is False, with the application info, licence level and the normal and title report
        ' fonts, and columns are added only while TotalColumnas is 0. Main and Selected get
        ' identical layouts, as do Last and Captura, and Active and Pending.
        With GetMainCapture()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                ' Dibujar is set False before the columns are added and True once all are in
                ' place; any new AgregarColumna call belongs between these two assignments.
                .Dibujar = False
                ' Headers come from MensajePantallaReferencia with one reference key per layout
                ' and an index that rises with column position, 1 then 2. The first column is 300
                ' wide, left-aligned, required text; the second is 80 wide and right-aligned.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072550413), 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                ' Here the second column is a BooleanoSI field marked Predeterminado, unlike the
                ' Entero column marked Inmune in the Last and Captura layout.
                .AgregarColumna(StringResolver.Decode(-2072546504), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072550413), 2, String.Empty), 80, objCaptura.Captura.celTipoCampo.BooleanoSI, 2, 0, System.Windows.Forms.HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Predeterminado, 0)
                .Dibujar = True
            End If
        End With
        With GetLastCapture()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' Same widths and first column as the main capture, but the headers come from a
                ' different reference key and the second column holds an Entero value marked
                ' Inmune.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072551089), 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                .AgregarColumna(StringResolver.Decode(-2072546505), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072551089), 2, String.Empty), 80, objCaptura.Captura.celTipoCampo.Entero, 2, 0, System.Windows.Forms.HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Inmune, 0)
                .Dibujar = True
            End If
        End With
        With GetSelectedCapture()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' Repeats the main capture's two columns exactly, down to the header reference key
                ' and field types; a change to one layout is not carried over to the other.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072550413), 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                .AgregarColumna(StringResolver.Decode(-2072546504), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072550413), 2, String.Empty), 80, objCaptura.Captura.celTipoCampo.BooleanoSI, 2, 0, System.Windows.Forms.HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Predeterminado, 0)
                .Dibujar = True
            End If
        End With
        With GetCaptura()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' Mirrors the Last capture's layout column for column, including its header
                ' reference key.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072551089), 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                .AgregarColumna(StringResolver.Decode(-2072546505), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072551089), 2, String.Empty), 80, objCaptura.Captura.celTipoCampo.Entero, 2, 0, System.Windows.Forms.HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Inmune, 0)
                .Dibujar = True
            End If
        End With
        With GetActiveCapture()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' This three-column layout starts narrower: 200 wide required text, then 200 wide
                ' optional text and an 80 wide Numero column marked Inmune, with header indexes 1,
                ' 2 and 3 following column order. Total width is 480, against 380 for the
                ' two-column layouts.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 1, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                .AgregarColumna(StringResolver.Decode(-2072549484), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 2, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, 1, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                .AgregarColumna(StringResolver.Decode(-2072549500), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 3, String.Empty), 80, objCaptura.Captura.celTipoCampo.Numero, 2, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Inmune, 0)
                .Dibujar = True
            End If
        End With
        With GetPendingCapture()
            If Not .Cargado Then
                .Iniciar(MyModule.MyApplication.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
            End If
            If .TotalColumnas = 0 Then
                .Dibujar = False
                ' Pending uses the same three columns and the same header reference key as Active.
                .AgregarColumna(StringResolver.Decode(-2072625737), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 1, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, 0, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Requerido, 0)
                .AgregarColumna(StringResolver.Decode(-2072549484), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 2, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, 1, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                .AgregarColumna(StringResolver.Decode(-2072549500), FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072546232), 3, String.Empty), 80, objCaptura.Captura.celTipoCampo.Numero, 2, 0, System.Windows.Forms.HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Inmune, 0)
                .Dibujar = True
            End If
        End With

        ' Selected rows use the shared frame background and text colours, matching the summary and
        ' content panels set just below.
        GetRecordGrid().RowsDefaultCellStyle.SelectionBackColor = FormManager.Colors.FondoMarco
        GetRecordGrid().RowsDefaultCellStyle.SelectionForeColor = FormManager.Colors.TextoMarco
        ' The bold font is built from the grid's current default font, so repeated calls keep the
        ' same family and size and the rows simply stay bold.
        GetRecordGrid().RowsDefaultCellStyle.Font = New Font(GetRecordGrid().RowsDefaultCellStyle.Font, FontStyle.Bold)
        GetSummaryPanel().BackColor = FormManager.Colors.FondoMarco
        GetContentPanel().BackColor = FormManager.Colors.FondoMarco
        ' The single column is added only when the grid has none, so repeated initialisation does
        ' not stack columns. Its starting width is the grid width minus 30, for example 400 gives
        ' 370, but the Fill mode set afterwards lets it take the remaining width as the grid
        ' resizes.
        If GetRecordGrid().ColumnCount = 0 Then
            ' The grid is fetched into a local, passed to AgregarColumna, then handed back through
            ' SetRecordGrid before its first column is read by index.
            Dim recordGrid As DataGridView = GetRecordGrid()
            FormManager.Languages.AgregarColumna(GetDisplayText(), recordGrid, StringResolver.Decode(-2072638167), 0, GetRecordGrid().Width - 30, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            SetRecordGrid(recordGrid)
            GetRecordGrid().Columns(0).AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
            ' Tag is set to 1 only on the pass that creates the column.
            GetRecordGrid().Tag = 1
        End If

        ' Without SerieEspecial, the sales type item and the second remove button are hidden;
        ' nothing here shows them again when the flag is True, so they keep whatever visibility
        ' they already had.
        If FormManager.Connection.SerieEspecial = False Then
            GetSalesTypeItem().Hide()
            GetRemoveButton2().Hide()
        End If

        ' Both catalog pickers are started with the connection and their own key only for the
        ' Equipos object type; for any other type this method leaves them untouched.
        If ObjectType = DrataLor.Estructuras.dcTipoObjeto.Equipos Then
            GetCatalogPicker().Iniciar(FormManager.Connection, StringResolver.Decode(-2072629782))
            GetSecondCatalogPicker().Iniciar(FormManager.Connection, StringResolver.Decode(-2072586041))
        End If

        ' Unlike the hides above, this visibility is recomputed on every call: the panel shows
        ' only when SerieEspecial is True and ObjectType is Acumuladores, so SerieEspecial True
        ' with Equipos leaves it hidden.
        GetDetailPanel2().Visible = (FormManager.Connection.SerieEspecial And (ObjectType = DrataLor.Estructuras.dcTipoObjeto.Acumuladores))

        ' Double buffering paints the control off-screen before showing it, which reduces flicker
        ' when the many grids and icons redraw.
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Makes the control visible and then moves it to the top of its parent's z-order, so it is
    ''' drawn over any siblings occupying the same area.
    ''' </summary>
    Private Sub ShowAndBringToFront(ByVal e As Control)
        e.Show()
        e.BringToFront()
    End Sub
End Class
