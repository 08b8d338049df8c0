' Builds and switches the views of this client/supplier form and saves its record. Most view
' methods take a view name and pick a host panel by it. Child controls are created on first use,
' named after the view, and found again by that name on later calls, so each view keeps one
' instance that is reloaded for the current Empresa and Indice. Sibling panels are hidden
' explicitly, so one panel of each group is visible. Two grids are paired with panels of
' per-record editors: selecting a row shows the editor whose CurrentId equals the row's Tag, and
' adds one if it is missing.
Imports DrataLor.Estructuras
Imports Fenleza.StringTable

Partial Public Class frm_clCliente
    Inherits frmDatos

    ''' <summary>
    ''' Has four cases, each tied to its own host panel. The first call for a name creates the
    ''' docked control and adds it. Later calls fetch it by name, so switching views never stacks
    ''' duplicates. A name matching no case changes neither control nor visibility.
    ''' </summary>
    Private Sub ShowMainView(ByVal mNombre As String, ByVal mOpcion As Long, ByVal mOpcion2 As Long)
        Dim mControl As Control = Nothing
        Select Case mNombre
            Case GetString(-943636345)
                If Not GetSection26().Controls.ContainsKey(mNombre) Then
                    ' SuspendLayout and ResumeLayout bracket the add, so the panel lays out once
                    ' with the fill-docked control already in place.
                    GetSection26().SuspendLayout()

                    mControl = New ObjectListControl2 With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetSection26().Controls.Add(mControl)
                    GetSection26().ResumeLayout()
                Else
                    mControl = CType(GetSection26().Controls(mNombre), ObjectListControl2)
                End If
                ' Runs for both new and reused controls, so returning to this view reloads it for
                ' whatever record the form now holds.
                CType(mControl, ObjectListControl2).LoadForObject(Empresa, Indice, dcTipoObjeto.Cliente)
                CType(mControl, ObjectListControl2).FocusGrid()
                GetSection26().Show()
                ' Each case sets all four panels, so the outcome does not depend on which view was
                ' shown before.
                GetToolbarPanel().Hide()
                GetSidePanel().Hide()
                GetEquipmentPanel().Hide()
            Case GetString(-943622010)
                If Not GetToolbarPanel().Controls.ContainsKey(mNombre) Then
                    GetToolbarPanel().SuspendLayout()

                    mControl = New DocumentItemsPanel With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetToolbarPanel().Controls.Add(mControl)
                    GetToolbarPanel().ResumeLayout()
                Else
                    mControl = CType(GetToolbarPanel().Controls(mNombre), DocumentItemsPanel)
                End If
                CType(mControl, DocumentItemsPanel).SetContext(Empresa, Indice, 0, dcTipoObjeto.Cliente, 0)
                CType(mControl, DocumentItemsPanel).SetFocusToGrid()
                GetSection26().Hide()
                GetToolbarPanel().Show()
                GetSidePanel().Hide()
                GetEquipmentPanel().Hide()
            Case GetString(-943621975)
                If Not GetSidePanel().Controls.ContainsKey(mNombre) Then
                    GetSidePanel().SuspendLayout()

                    mControl = New DocumentListControl With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetSidePanel().Controls.Add(mControl)
                    GetSidePanel().ResumeLayout()
                Else
                    mControl = CType(GetSidePanel().Controls(mNombre), DocumentListControl)
                End If
                CType(mControl, DocumentListControl).Iniciar(Empresa, Indice, dcTipoObjeto.Cliente)
                CType(mControl, DocumentListControl).DarFocoLista()
                GetSection26().Hide()
                GetToolbarPanel().Hide()
                GetSidePanel().Show()
                GetEquipmentPanel().Hide()
            Case GetString(-943621922)
                If Not GetEquipmentPanel().Controls.ContainsKey(mNombre) Then
                    GetEquipmentPanel().SuspendLayout()

                    mControl = New EquipmentMonitorControl With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetEquipmentPanel().Controls.Add(mControl)
                    GetEquipmentPanel().ResumeLayout()
                Else
                    mControl = CType(GetEquipmentPanel().Controls(mNombre), EquipmentMonitorControl)
                End If
                CType(mControl, EquipmentMonitorControl).ShowForOwner(Empresa, Indice, dcTipoObjeto.Cliente)
                CType(mControl, EquipmentMonitorControl).FocusGrid()
                GetSection26().Hide()
                GetToolbarPanel().Hide()
                GetSidePanel().Hide()
                GetEquipmentPanel().Show()
        End Select
        mControl = Nothing
    End Sub
    ''' <summary>
    ''' Creates no controls; it only toggles four existing panels and sets input locks. Locking
    ''' follows one rule. Without the permission, the inputs are always locked. With it, they are
    ''' locked exactly when GuardarVisible is False. For example, granted permission and
    ''' GuardarVisible True give Bloqueado False, so the inputs are editable.
    ''' </summary>
    Private Sub ShowFocusedView(ByVal mNombre As String, ByVal mOpcion As Long, ByVal mOpcion2 As Long)
        Select Case mNombre
            Case GetString(-943674868)
                GetGeneralToolsPanel().Show()
                GetSection11().Hide()
                GetDocumentsPanel().Hide()
                GetSearchPanel().Hide()
            Case GetString(-943620325)
                GetGeneralToolsPanel().Hide()
                GetSection11().Show()
                GetDocumentsPanel().Hide()
                GetSearchPanel().Hide()
                AppGlobals.Functions.DarFoco(GetInput12(), False)
            Case GetString(-943702805)
                ' A client checks one permission key, and every other object type checks a
                ' different key; the locking rule is the same in both branches.
                If _objectType = dcTipoObjeto.Cliente Then
                    If LicenseManager.HasPermission(GetString(-943620805), Empresa) Then
                        GetCaptureSource().Bloqueado = Not GuardarVisible
                        GetStreetInput().Bloqueado = Not GuardarVisible
                    Else
                        GetCaptureSource().Bloqueado = True
                        GetStreetInput().Bloqueado = True
                    End If
                Else
                    If LicenseManager.HasPermission(GetString(-943623234), Empresa) Then
                        GetCaptureSource().Bloqueado = Not GuardarVisible
                        GetStreetInput().Bloqueado = Not GuardarVisible
                    Else
                        GetCaptureSource().Bloqueado = True
                        GetStreetInput().Bloqueado = True
                    End If
                End If
                GetGeneralToolsPanel().Hide()
                GetSection11().Hide()
                GetDocumentsPanel().Show()
                GetSearchPanel().Hide()
                AppGlobals.Functions.DarFoco(GetNameInput(), False)
            Case GetString(-943620331)
                If LicenseManager.HasPermission(GetString(-943620861), Empresa) Then
                    ' The same permission rule applies to the capture control, set through its
                    ' Bloqueado property indexed with True.
                    GetCaptureControl().Bloqueado(True) = Not GuardarVisible
                Else
                    GetCaptureControl().Bloqueado(True) = True
                End If
                GetGeneralToolsPanel().Hide()
                GetSection11().Hide()
                GetDocumentsPanel().Hide()
                GetSearchPanel().Show()
                AppGlobals.Functions.DarFoco(GetCaptureControl(), False)
        End Select
    End Sub
    ''' <summary>
    ''' Runs in three steps. It gets or adds the child in the notes panel, configures it by name,
    ''' and then focuses it before ShowOnlyChild. One name gets a summary panel and an object
    ''' browser over relations. Every other listed name gets a section panel filtered to one object
    ''' type, with Indice and TipoObjetoPropietario as the owner.
    ''' </summary>
    Private Sub ConfigureDetailTab(ByVal mNombre As String, ByVal mOpcion As Long, ByVal mOpcion2 As Long)
        Dim mControl As Control = Nothing
        Select Case mNombre
            Case GetString(-943620165)
                mControl = GetOrAddSummaryPanel(GetNotesPanel(), mNombre)
            Case Else
                ' Any name other than the summary one lands here. The focus step later casts the
                ' result to ColumnSetupControl, so the returned control must be of that type.
                mControl = GetOrAddSectionPanel(GetNotesPanel(), mNombre)
        End Select

        ' The summary name is tested in three Select blocks. It must be the same string in each,
        ' or the ObjectBrowser casts would meet a section panel.
        Select Case mNombre
            Case GetString(-943620269)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Contacto, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943661133)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Direccion, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943711011)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Etiqueta, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943624679)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Fiscal, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620107)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Forma, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620569)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Permiso, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620522)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Registro, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620452)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Tarea, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620410)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Cuenta, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620364)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.TarjetaCredito, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943621827)
                CType(mControl, ColumnSetupControl).SetObjectFilters(Empresa, dcTipoObjeto.Transaccion, Indice, TipoObjetoPropietario, 0, dcTipoObjeto.Nada)
            Case GetString(-943620165)
                CType(mControl, ObjectBrowser).LoadView(Empresa, dcTipoObjeto.Relacion, Indice, TipoObjetoPropietario)
        End Select
        Select Case mNombre
            Case GetString(-943620165)
                CType(mControl, ObjectBrowser).FocusGrid()
            Case Else
                CType(mControl, ColumnSetupControl).FocusGrid()
        End Select
        ' Called last, after loading and focusing, with the same name used to create or find the
        ' child.
        ShowOnlyChild(GetNotesPanel(), mNombre)
        mControl = Nothing
    End Sub
    ''' <summary>
    ''' Handles three names. The first only shows the image panel and focuses an input. The other
    ''' two lazily create a grid control in their own panel, as ShowMainView does.
    ''' SummaryGridControl receives _objectType, so its data follows whether the form holds a client
    ''' or a supplier.
    ''' </summary>
    Private Sub ShowSubView(ByVal mNombre As String, ByVal mOpcion As Long, ByVal mOpcion2 As Long)
        Dim mControl As Control = Nothing
        Select Case mNombre
            Case GetString(-943674868)
                GetImagePanel().Show()
                GetTasksPanel().Hide()
                GetFooterPanel().Hide()
                AppGlobals.Functions.DarFoco(GetCaptureControl2(), False)
            Case GetString(-943621817)
                If Not GetTasksPanel().Controls.ContainsKey(mNombre) Then
                    GetTasksPanel().SuspendLayout()

                    mControl = New SummaryGridControl With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetTasksPanel().Controls.Add(mControl)
                    GetTasksPanel().ResumeLayout()
                Else
                    ' Controls(mNombre) returns a plain Control; the CType on the next use
                    ' enforces the SummaryGridControl type.
                    mControl = GetTasksPanel().Controls(mNombre)
                End If
                CType(mControl, SummaryGridControl).LoadData(Empresa, Indice, _objectType)
                CType(mControl, SummaryGridControl).FocusGrid()
                GetImagePanel().Hide()
                GetTasksPanel().Show()
                GetFooterPanel().Hide()
            Case GetString(-943621777)
                ' Inside this case mNombre equals this string, so the lookup matches the Name
                ' given to the control created below.
                If Not GetFooterPanel().Controls.ContainsKey(GetString(-943621777)) Then
                    GetFooterPanel().SuspendLayout()

                    mControl = New ObjectGridPanel With {
                        .Name = mNombre,
                        .Dock = DockStyle.Fill
                    }

                    GetFooterPanel().Controls.Add(mControl)
                    GetFooterPanel().ResumeLayout()
                Else
                    mControl = GetFooterPanel().Controls(mNombre)
                End If
                CType(mControl, ObjectGridPanel).Load(Empresa, Indice)
                CType(mControl, ObjectGridPanel).FocusGrid()
                GetImagePanel().Hide()
                GetTasksPanel().Hide()
                GetFooterPanel().Show()
        End Select
        mControl = Nothing
    End Sub
    ''' <summary>
    ''' Exits before any handling once the form is disposed, so neither the local actions nor the
    ''' base handler touch a disposed form.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case GetString(-943666681)
                AbrirActividadGeneral(_objectType, Indice, Indice)
            Case GetString(-943620892)
                OpenClientPicker()
            Case GetString(-943668181)
                AbrirDocumentacion(Nothing, _objectType, dcTipoObjeto.Forma)
            Case GetString(-943620955)
                OpenDocumentation()
        End Select

        ' The base handler runs after the local action for every name, whether or not a case above
        ' matched.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub
    ''' <summary>
    ''' Always gets or adds a RecordBrowserControl in the content panel. Two names start it on
    ''' activities or documents for the current owner. Any other name skips Iniciar but is still
    ''' focused and shown.
    ''' </summary>
    Private Sub ConfigureTabItem(ByVal mNombre As String, ByVal mOpcion As Long, ByVal mOpcion2 As Long)
        Dim mControl As Control = Nothing
        mControl = GetOrAddNotesPanel(GetContentPanel(), mNombre)
        Select Case mNombre
            Case GetString(-943622080)
                CType(mControl, RecordBrowserControl).Iniciar(Empresa, Indice, 0, dcTipoObjeto.Actividad, TipoObjetoPropietario)
            Case GetString(-943622049)
                CType(mControl, RecordBrowserControl).Iniciar(Empresa, Indice, 0, dcTipoObjeto.Documento, TipoObjetoPropietario)
        End Select

        CType(mControl, RecordBrowserControl).DarFocoLista()
        ShowOnlyChild(GetContentPanel(), mNombre)
        mControl = Nothing
    End Sub

    ''' <summary>
    ''' Queries the row keyed by Empresa and Indice. If none exists, it adds one carrying the key
    ''' columns and an empty string. It then fills the row from the form's inputs and saves it
    ''' through Guardar. Guardar gets the same table-name string passed to Consultar, and runs
    ''' inside the Using so the queried table is still alive.
    ''' </summary>
    Private Sub SaveCustomerRecord()
        Using dtTemporal As DataTable = AppGlobals.Connection.Consultar(GetString(-943624682) & CStr(Empresa) & GetString(-943703643) & CStr(Indice), GetString(-943681577), True, True)
            Dim dr As DataRow

            ' With no match, a new row is added before any field is written, so saving inserts it.
            ' Otherwise the first row is updated in place and any further rows are left alone.
            If dtTemporal.Rows.Count = 0 Then
                dr = dtTemporal.NewRow
                dtTemporal.Rows.Add(dr)
                dr(GetString(-943717296)) = Empresa
                dr(GetString(-943716875)) = Indice
                dr(GetString(-943718184)) = String.Empty
            Else
                dr = dtTemporal.Rows(0)
            End If

            Dim NombreFichero As String = String.Empty
            Dim RazonSocial As String = String.Empty

            NombreFichero = GetShortNameInput().Text & GetString(-943718069) & GetShortSurnameInput().Text
            ' arrRS(6) holds seven elements, 0 to 6. The four name inputs alternate with the same
            ' separator string. An empty input still leaves its neighbouring separators in the
            ' concatenated result.
            Dim arrRS(6) As String
            arrRS(0) = GetFirstNameInput().Text
            arrRS(1) = GetString(-943718069)
            arrRS(2) = GetSurname1Input().Text
            arrRS(3) = GetString(-943718069)
            arrRS(4) = GetSurname2Input().Text
            arrRS(5) = GetString(-943718069)
            arrRS(6) = GetTradeNameInput().Text
            RazonSocial = String.Concat(arrRS)

            ' The text is uppercased before accents are removed, so accented capitals are also
            ' stripped.
            dr(GetString(-943717850)) = AppGlobals.Functions.QuitarAcento(GetLegalNameInput().Text.ToUpper)
            ' The two flag columns are mirrored. A client always gets the first flag set to 1 and
            ' the second from the checkbox; a supplier gets the reverse. For example, a client
            ' with the box checked stores 1 and 1, and unchecked stores 1 and 0. Other object
            ' types leave both columns untouched.
            Select Case _objectType
                Case dcTipoObjeto.Cliente
                    dr(GetString(-943714839)) = 1
                    dr(GetString(-943714845)) = CByte(IIf(GetLegalEntityCheck().Checked, 1, 0))
                Case dcTipoObjeto.Proveedor
                    dr(GetString(-943714839)) = CByte(IIf(GetLegalEntityCheck().Checked, 1, 0))
                    dr(GetString(-943714845)) = 1
            End Select
            ' Both search columns get the same chain: accents are removed, five strings are
            ' deleted, and the result is trimmed and lowercased. Trim comes after the removals, so
            ' whitespace left at the ends by a removed string is also dropped.
            dr(GetString(-943715989)) = AppGlobals.Functions.QuitarAcento(NombreFichero).Replace(GetString(-943718328), String.Empty).Replace(GetString(-943689454), String.Empty).Replace(GetString(-943624781), String.Empty).Replace(GetString(-943679823), String.Empty).Replace(GetString(-943716401), String.Empty).Trim.ToLower
            dr(GetString(-943717442)) = AppGlobals.Functions.QuitarAcento(RazonSocial).Replace(GetString(-943718328), String.Empty).Replace(GetString(-943689454), String.Empty).Replace(GetString(-943624781), String.Empty).Replace(GetString(-943679823), String.Empty).Replace(GetString(-943716401), String.Empty).Trim.ToLower
            dr(GetString(-943696601)) = 1
            AppGlobals.Connection.Guardar(GetString(-943681577), True)
        End Using
    End Sub

    ''' <summary>
    ''' Header cells report a negative row or column index; exiting here keeps Rows(-1) from being
    ''' read.
    ''' </summary>
    Private Sub OnGridCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        ' The row's Tag holds the record id and must convert with CLng.
        SelectRowByTag(CLng(GetRecordsGrid().Rows(e.RowIndex).Tag))
    End Sub

    ''' <summary>
    ''' Paired with MarkButtonOff; the two handlers pass True and False to MarcarBoton for the
    ''' sender.
    ''' </summary>
    Private Sub MarkButtonOn(ByVal sender As Object, ByVal e As System.EventArgs)
        AppGlobals.Functions.MarcarBoton(sender, True)
    End Sub

    Private Sub MarkButtonOff(ByVal sender As Object, ByVal e As System.EventArgs)
        AppGlobals.Functions.MarcarBoton(sender, False)
    End Sub
    ''' <summary>
    ''' Scans every grid row. The row whose Tag equals mIndice is selected and scrolled into view.
    ''' If no editor exists for it yet, one is built from the row's named cell and Tag. A second
    ''' pass shows editors whose CurrentId equals mIndice and hides the rest. An id matching no row
    ''' adds nothing but still hides every editor that does not carry that id.
    ''' </summary>
    Private Sub SelectRowByTag(ByVal mIndice As Long)
        For Each dr As DataGridViewRow In GetRecordsGrid().Rows
            If CLng(dr.Tag) = mIndice Then
                dr.Selected = True
                ' Scrolls only when the row is outside the fully visible range. With the first
                ' shown row 10 and 8 rows fully displayed, row 5 or row 18 scrolls, while rows 10
                ' to 17 do not.
                If GetRecordsGrid().FirstDisplayedScrollingRowIndex > dr.Index Then
                    GetRecordsGrid().FirstDisplayedCell = dr.Cells(0)
                ElseIf GetRecordsGrid().FirstDisplayedScrollingRowIndex + GetRecordsGrid().DisplayedRowCount(False) <= dr.Index Then
                    GetRecordsGrid().FirstDisplayedCell = dr.Cells(0)
                End If

                ' Editors are keyed by a fixed prefix followed by the id, so id 42 looks for the
                ' prefix plus "42". This check keeps repeated selection from adding a second
                ' editor for one record.
                If Not GetClientCapturePanel().Controls.ContainsKey(GetString(-943694192) & CStr(mIndice)) Then
                    AddFieldPanel(CStr(dr.Cells(GetString(-943631203)).Value), CLng(dr.Tag), 0)
                End If
            End If
        Next

        GetClientCapturePanel().SuspendLayout()

        ' The typed loop variable casts each child to ActionButton, so every control in this panel
        ' must be of that type. Editors sharing the selected id are all shown and focused.
        For Each obj As ActionButton In GetClientCapturePanel().Controls
            If obj.CurrentId <> mIndice Then
                obj.Hide()
            Else
                obj.Show()
                obj.FocusInput()
            End If
        Next

        GetClientCapturePanel().ResumeLayout()
    End Sub
    ''' <summary>
    ''' Adds an editor with id 0 and a localized default caption. It then selects by the CurrentId
    ''' the new editor reports, so that editor becomes the only one visible. Finally it marks button
    ''' 4 as modifying.
    ''' </summary>
    Private Sub OnAddNewClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With AddFieldPanel(AppGlobals.Languages.MensajePantallaReferencia(Nombre, GetString(-943625122), 2, String.Empty), 0, 0)
            SelectRowByTag(.CurrentId)
            .FocusInput()
        End With
        ObtenerFichas().BotonModificando(4) = True
    End Sub
    ''' <summary>
    ''' Follows the same steps as SelectRowByTag, but for the detail grid and the ContactEditor
    ''' panels. It uses the same key prefix and the same scroll rule.
    ''' </summary>
    Private Sub SelectChildRowByTag(ByVal mIndice As Long)
        For Each dr As DataGridViewRow In GetDetailGrid().Rows
            If CLng(dr.Tag) = mIndice Then
                dr.Selected = True
                If GetDetailGrid().FirstDisplayedScrollingRowIndex > dr.Index Then
                    GetDetailGrid().FirstDisplayedCell = dr.Cells(0)
                ElseIf GetDetailGrid().FirstDisplayedScrollingRowIndex + GetDetailGrid().DisplayedRowCount(False) <= dr.Index Then
                    GetDetailGrid().FirstDisplayedCell = dr.Cells(0)
                End If

                If Not GetSection29().Controls.ContainsKey(GetString(-943694192) & CStr(mIndice)) Then
                    AddContactPanel(CStr(dr.Cells(GetString(-943628824)).Value), CLng(dr.Tag))
                End If
            End If
        Next

        GetSection29().SuspendLayout()

        ' Every child of this panel must be a ContactEditor, because the loop variable casts each
        ' one.
        For Each obj As ContactEditor In GetSection29().Controls
            If obj.CurrentId <> mIndice Then
                obj.Hide()
            Else
                obj.Show()
                obj.FocusControl(Nothing)
            End If
        Next
        GetSection29().ResumeLayout()
    End Sub

    ''' <summary>
    ''' Adds a new contact editor with id 0 and selects it by its reported CurrentId. It then opens
    ''' the contact-type selector and marks button 9 as modifying.
    ''' </summary>
    Private Sub OnEditClick(ByVal sender As Object, ByVal e As System.EventArgs)
        With AddContactPanel(AppGlobals.Languages.MensajePantallaReferencia(Nombre, GetString(-943621917), 1, String.Empty), 0)
            SelectChildRowByTag(.CurrentId)
            .ShowContactTypeSelector()
            .FocusControl(Nothing)
        End With
        ObtenerFichas().BotonModificando(9) = True
    End Sub
    Private Sub OnDetailGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Negative indexes come from header clicks and are ignored; other clicks select the record
        ' in the row's Tag.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        SelectChildRowByTag(CLng(GetDetailGrid().Rows(e.RowIndex).Tag))
    End Sub

End Class
