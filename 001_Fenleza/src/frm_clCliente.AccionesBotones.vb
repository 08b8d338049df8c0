' Fills one tab of the customer or supplier record form when that tab is first opened, either with
' defaults for a new record or from the database for a saved one. HandleButtonAction is guarded by
' the BotonCargado flags of the tab strip returned by ObtenerFichas, so each tab loads once. After
' loading, the tab's BotonModificando flag is cleared and its BotonCargado flag is set.
' Existing-record loads query tables keyed by Indice, Empresa and _objectType and fill Captura
' grids with Dibujar turned off while filling. Tab 1 also sets the shared _currentIndex and
' RecordOwner fields from the reference rows. Some early returns leave a tab unmarked, so it loads
' again on the next call.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

Partial Public Class frm_clCliente
    Inherits frmDatos

    ''' <summary>
    ''' Boton is the tab number. In new mode any number loads the defaults for tabs 1, 5 and 9
    ''' together. In existing mode only the matching Case runs, followed by the shared flag updates
    ''' at the end.
    ''' </summary>
    Private Sub HandleButtonAction(ByVal Boton As Long)
        ' The loaded flag is set only after a load finishes, so an early return below leaves this
        ' guard open for the next call.
        If ObtenerFichas().BotonCargado(Boton) Then Exit Sub

        ' The Select below is not reached in new mode. A Boton other than 1, 5 or 9 therefore
        ' triggers the default fill but never gets its own loaded flag here.
        If Nuevo Then
            ' Once the defaults exist, a call with another number, such as Boton 2, returns
            ' without doing anything.
            If ObtenerFichas().BotonCargado(1) Then Exit Sub
            GetRadioOptionOne().Checked = True
            GetRadioOptionThree().Checked = True
            GetRadioOptionTwo().Checked = True

            ' Each of the three tabs is prepared before any of their controls are filled.
            PrepararBoton(1)
            PrepararBoton(5)
            PrepararBoton(9)

            ' Id 0 is the same value the saved-record path passes when the classifier query
            ' returns no rows.
            GetRecordNavigator().LoadRecordForTable(0, 1)

            GetOption44().Checked = True
            GetDefaultOption().Checked = True
            GetActiveCheckBox().Checked = True

            GetTaxTextBox().Text = StringTable.GetString(-943711661)
            GetEmailTextBox().Text = StringTable.GetString(-943711661)

            ' The new contact editor's CurrentId is used to select the child row whose tag matches
            ' it.
            Dim Contacto As ContactEditor = AddContactPanel(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943621917), 1, ""), 0)

            SelectChildRowByTag(Contacto.CurrentId)

            ' Tab 1 is marked as not modifying, while tabs 5 and 9 are marked as modifying. All
            ' three are then marked loaded, so the guard at the top stops any repeat.
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(5) = True
            ObtenerFichas().BotonModificando(9) = True

            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonCargado(5) = True
            ObtenerFichas().BotonCargado(9) = True

            ' These three options depend on the object type. The three radio options set earlier
            ' are checked for every type.
            If _objectType = dcTipoObjeto.Proveedores Then
                GetOption34().Checked = True
                GetOption33().Checked = True
                GetOption32().Checked = True
            Else
                GetOption34().Checked = False
                GetOption33().Checked = False
                GetOption32().Checked = False
            End If

            ' i runs from 2 to 6, so items 1 through 5 of both day lists are checked and items 0
            ' and 6 keep their current state. The saved-record path reads items 0 through 6, so
            ' both lists need at least seven items.
            For i As Integer = 2 To 6
                GetFirstDaysList().Items(i - 1).Checked = True
                GetSecondDaysList().Items(i - 1).Checked = True
            Next

            ' The add button is shown when the license grants the permission for this Empresa, or
            ' when the object is a supplier. The same rule is used for a saved record whose count
            ' column is 0.
            GetRecordNavigator().AgregarVisible = LicenseManager.HasPermission(StringTable.GetString(-943623185), Empresa) Or _objectType = dcTipoObjeto.Proveedores

            ' Each document type becomes a line with ID 0 and an amount of 0D. The tab 5 load for
            ' a saved record uses the same layout but takes IDs and amounts from the rows.
            Using tblTiposDocumentos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943621898) & Empresa & StringTable.GetString(-943709555) & 5 & StringTable.GetString(-943621266), True)
                ' A grid with no columns is left untouched, and the query result is simply
                ' disposed.
                If GetSecondaryCapture().TotalColumnas() > 0 Then
                    GetSecondaryCapture().Dibujar = False
                    GetSecondaryCapture().BorrarLineas(False)
                    For Each Fila As DataRow In tblTiposDocumentos.Rows
                        Dim lin As Captura.capLinea = GetSecondaryCapture().AgregarLinea(0, False, Nothing, False, 0)
                        lin.Valor(StringTable.GetString(-943622084)) = CStr(Fila(StringTable.GetString(-943705571)))
                        lin.Adicional(StringTable.GetString(-943622084)) = CLng(Fila(StringTable.GetString(-943621228)))
                        lin.Valor(StringTable.GetString(-943706536)) = 0D
                    Next
                    GetSecondaryCapture().Dibujar = True
                End If
            End Using

            GetInfoLabel().Visible = False
            GetSearchTextBox().Visible = False

            ' The current reference and its owner are reset, just as tab 1 does before reading the
            ' saved references.
            _currentIndex = 0
            RecordOwner = 0

            ' These are the same first-item selections made by tabs 1, 3 and 5 for a saved record.
            GetSource().SelectItem(0, False, False)
            GetCaptureSource2().SelectItem(0, False, False)
            GetDetailEditor().SelectItem(0, False, True)

            MostrarGuardar(True)
        Else
            Select Case Boton
                Case 1
                    ' A view entry is logged with Indice as both ids each time tab 1 loads for a
                    ' saved record.
                    AppGlobals.Connection.GuardarBitacora(_objectType, Indice, Indice, "", Empresa, grTipoBitacora.Visualizacion)

                    ' CargarCamposVentana fills the fields listed in Campos from this result.
                    ' Rows(0) then needs the record to exist, because an empty DataTable throws an
                    ' IndexOutOfRangeException here.
                    Using tblObjeto As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943621192) & Indice, True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, tblObjeto, StringTable.GetString(-943621153), True)
                        With tblObjeto.Rows(0)
                            GetAliasTextBox().Text = CStr(.Item(StringTable.GetString(-943717850)))

                            Dim Contador As Integer
                            For Contador = 1 To 7
                                ' The column names are a fixed prefix plus the day number 1 to 7.
                                ' A stored byte of 1 checks item Contador-1, and any other value
                                ' clears it.
                                GetFirstDaysList().Items(Contador - 1).Checked = CBool(IIf(CByte(.Item(StringTable.GetString(-943621144) & Contador)) = 1, True, False))
                                GetSecondDaysList().Items(Contador - 1).Checked = CBool(IIf(CByte(.Item(StringTable.GetString(-943621149) & Contador)) = 1, True, False))

                                ' This check sits inside the day loop, so it runs seven times with
                                ' the same result. For customers, flag A = 1 and flag B = 0
                                ' selects option one; suppliers need the reverse. A = 1 and B = 1
                                ' selects the alternate option for both. Any other object type
                                ' leaves the radios unchanged.
                                Select Case _objectType
                                    Case dcTipoObjeto.Clientes
                                        If CByte(.Item(StringTable.GetString(-943714582))) = 1 And CByte(.Item(StringTable.GetString(-943621123))) = 0 Then
                                            GetRadioOptionOne().Checked = True
                                        Else
                                            GetRadioOptionAlternate().Checked = True
                                        End If
                                    Case dcTipoObjeto.Proveedores
                                        If CByte(.Item(StringTable.GetString(-943621123))) = 1 And CByte(.Item(StringTable.GetString(-943714582))) = 0 Then
                                            GetRadioOptionOne().Checked = True
                                        Else
                                            GetRadioOptionAlternate().Checked = True
                                        End If
                                End Select
                            Next
                            ' Two separate kinds of notes are read for the same Indice.
                            GetNameTextBox().Text = AppGlobals.Connection.LeerObservaciones(dcTipoObjeto.Observaciones, Indice)
                            GetSecondNotesTextBox().Text = AppGlobals.Connection.LeerObservaciones(dcTipoObjeto.ObservacionesIntereses, Indice)
                            ' The label and the search box use the same test: the tax rate text
                            ' with one substring removed and trimmed must equal a fixed string.
                            ' They are therefore always shown or hidden together.
                            GetInfoLabel().Visible = GetTaxRateTextBox().Text.Replace(StringTable.GetString(-943718328), String.Empty).Trim() = StringTable.GetString(-943621129)
                            GetSearchTextBox().Visible = GetTaxRateTextBox().Text.Replace(StringTable.GetString(-943718328), String.Empty).Trim() = StringTable.GetString(-943621129)
                        End With
                    End Using

                    ' The references grid is rebuilt from scratch. Each row's key becomes the line
                    ' ID, and the first two columns keep a numeric id in Adicional.
                    Using tblReferencias As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943621605) & Indice & StringTable.GetString(-943630674) & CInt(_objectType) & StringTable.GetString(-943626991) & Empresa & StringTable.GetString(-943667318), True)
                        GetCaptureControl2().Dibujar = False
                        GetCaptureControl2().BorrarLineas(False)
                        _currentIndex = 0
                        RecordOwner = 0
                        For Each Fila As DataRow In tblReferencias.Rows
                            Dim lin As Captura.capLinea = GetCaptureControl2().AgregarLinea(CLng(Fila(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                            lin.Valor(StringTable.GetString(-943692747)) = CStr(Fila(StringTable.GetString(-943716409)))
                            lin.Valor(StringTable.GetString(-943706398)) = CStr(Fila(StringTable.GetString(-943717029)))
                            lin.Valor(StringTable.GetString(-943655415)) = CStr(Fila(StringTable.GetString(-943626971)))

                            lin.Adicional(StringTable.GetString(-943692747)) = CLng(Fila(StringTable.GetString(-943626931)))
                            lin.Adicional(StringTable.GetString(-943706398)) = CLng(Fila(StringTable.GetString(-943716875)))
                            ' The third column's Adicional is always -1 and is never read from the
                            ' row.
                            lin.Adicional(StringTable.GetString(-943655415)) = -1

                            ' A row flagged 1 sets the current reference and its owner. With
                            ' several flagged rows the last one wins; with none, both fields
                            ' stay 0.
                            If CByte(Fila(StringTable.GetString(-943626921))) = 1 Then
                                _currentIndex = CInt(Fila(StringTable.GetString(-943626887)))
                                RecordOwner = CLng(Fila(StringTable.GetString(-943626931)))
                            End If
                        Next
                        GetCaptureControl2().Dibujar = True
                    End Using

                    AppGlobals.ShowNotesForType(Me, _objectType, Indice)

                    Using tblPrimeraFila As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943626880) & Indice & StringTable.GetString(-943626785), True)
                        ' Rows(0) requires the query to return at least one row. A count of 0
                        ' applies the same add-button rule used for new records. Any other count
                        ' hides the add button and adds an extra toolbar button.
                        If CLng(tblPrimeraFila.Rows(0)(StringTable.GetString(-943711212))) = 0 Then
                            'Se puede anexar un contacto
                            GetRecordNavigator().AgregarVisible = LicenseManager.HasPermission(StringTable.GetString(-943623185), Empresa) Or _objectType = dcTipoObjeto.Proveedores
                        Else
                            GetRecordNavigator().AgregarVisible = False

                            ' The Contains check keeps the extra button from being added twice if
                            ' this tab is loaded again.
                            If Not ObtenerFichas().Botones.Contains(StringTable.GetString(-943626767)) Then
                                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943626767), 4, StringTable.GetString(-943674868), "REFERENCIASCOMERCIALES.%CLASIFICAR", 4, Nothing, 1, 1)
                                ' The modified strip is written back through EstablecerFichas
                                ' before redrawing so that the new button appears.
                                EstablecerFichas(mFichas)
                                ObtenerFichas().Dibujar = True
                            End If
                        End If
                    End Using

                    ' The navigator gets the key of the first classifier row, or 0 when there are
                    ' none.
                    Using tblClasificador As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943627263) & Indice & StringTable.GetString(-943627188), True)
                        If tblClasificador.Rows.Count > 0 Then
                            With tblClasificador.Rows(0)
                                GetRecordNavigator().LoadRecordForTable(CLng(.Item(StringTable.GetString(-943717056))), 1)
                            End With
                        Else
                            GetRecordNavigator().LoadRecordForTable(0, 1)
                        End If
                    End Using

                    ' Free fields come from a single row. Each grid line reads the column named by
                    ' a prefix followed by its own ID formatted with a fixed pattern. For example,
                    ' a line with ID 3 reads the prefix plus 3 in that format.
                    Using tblCamposLibres As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656737) & Indice & StringTable.GetString(-943669785) & CInt(_objectType) & StringTable.GetString(-943670263) & CByte(1), True)
                        Dim linCLicli As Captura = GetFreeFieldsCapture()

                        ' Drawing is paused only when the grid has columns, but it is turned back
                        ' on below in every case.
                        If linCLicli.TotalColumnas() > 0 Then
                            linCLicli.Dibujar = False
                        End If

                        If linCLicli.TotalColumnas() > 0 AndAlso tblCamposLibres.Rows.Count > 0 Then
                            With tblCamposLibres.Rows(0)
                                For Each linCLCliente As Captura.capLinea In linCLicli.Lineas
                                    linCLCliente.Valor(StringTable.GetString(-943628487)) = .Item(StringTable.GetString(-943629538) & Format(linCLCliente.ID, StringTable.GetString(-943684253)))
                                Next
                            End With
                        End If

                        linCLicli.Dibujar = True
                        linCLicli = Nothing
                    End Using

                    ' This uses the same query shape as the free fields, but the last argument is
                    ' the retention kind. Customers use the customer retentions value, and every
                    ' other object type gets the supplier retentions value.
                    Using tblImpObjetos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943656737) & Indice & StringTable.GetString(-943669785) & CInt(_objectType) & StringTable.GetString(-943670263) & CLng(IIf(_objectType = dcTipoObjeto.Clientes, imImpuestos.ClientesRetenciones, imImpuestos.ProveedoresRetenciones)), True)
                        Dim linImpObjetos As Captura = GetCaptureSource()

                        ' Returning here skips permissions, details and the loaded mark for
                        ' tab 1.
                        If linImpObjetos.TotalColumnas() = 0 Then
                            Exit Sub
                        Else
                            linImpObjetos.Dibujar = False
                        End If

                        ' Values are mapped with the same prefix-plus-formatted-ID column rule as
                        ' the free fields. With no rows, the lines keep their current values.
                        If tblImpObjetos.Rows.Count > 0 Then
                            With tblImpObjetos.Rows(0)
                                For Each linImpObjeto As Captura.capLinea In linImpObjetos.Lineas
                                    linImpObjeto.Valor(StringTable.GetString(-943628487)) = .Item(StringTable.GetString(-943629538) & Format(linImpObjeto.ID, StringTable.GetString(-943684253)))
                                Next
                            End With
                        End If

                        linImpObjetos.Dibujar = True
                        linImpObjetos = Nothing
                    End Using

                    ' The list is cleared and rebuilt. Each item keeps its id as a Long in Tag,
                    ' and its Name is a prefix plus that id, so items can be looked up by key.
                    Using tblPermisos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943627142) & Indice & StringTable.GetString(-943709721) & 21, True)
                        GetClientList().Items.Clear()
                        For Each Fila As DataRow In tblPermisos.Rows
                            Dim nodNuevo As New ListViewItem
                            nodNuevo.Tag = CLng(Fila(StringTable.GetString(-943716875)))
                            nodNuevo.Text = CStr(Fila(StringTable.GetString(-943717029)))
                            nodNuevo.Name = StringTable.GetString(-943694192) & CLng(Fila(StringTable.GetString(-943716875)))

                            GetClientList().Items.Add(nodNuevo)
                        Next
                    End Using

                    ' A grid without columns returns here, which, like the return above, skips the
                    ' final selection and leaves tab 1 unmarked.
                    Using tblDetalles As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943627019) & Indice, True)
                        Dim lin As Captura = GetCaptureControl()

                        If lin.TotalColumnas() = 0 Then
                            Exit Sub
                        End If

                        lin.BorrarLineas(False)
                        lin.Dibujar = False

                        For Each fil As DataRow In tblDetalles.Rows
                            Dim linNueva As Captura.capLinea = lin.AgregarLinea(CLng(fil(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                            linNueva.Valor(StringTable.GetString(-943693776)) = fil(StringTable.GetString(-943716409))
                            linNueva.Valor(StringTable.GetString(-943620316)) = fil(StringTable.GetString(-943717850))
                            linNueva.Valor(StringTable.GetString(-943692518)) = fil(StringTable.GetString(-943715989))
                            ' The two looked-up columns get Adicional 1 alongside the values
                            ' copied from the row.
                            linNueva.Adicional(StringTable.GetString(-943692518)) = 1
                            linNueva.Valor(StringTable.GetString(-943692747)) = fil(StringTable.GetString(-943718184))
                            linNueva.Adicional(StringTable.GetString(-943692747)) = 1
                        Next

                        lin.Dibujar = True
                        lin = Nothing
                    End Using

                    GetSource().SelectItem(0, False, False)
                Case 2
                    ' Tabs 2, 3, 6, 7 and 8 only select an item in their editor. Tab 2 selects
                    ' index 11, tab 8 selects index 1, and the others select index 0.
                    GetAddressEditor().SelectItem(11, False, False)
                Case 3
                    GetCaptureSource2().SelectItem(0, False, False)
                Case 4
                    ' Tab 4 is filled by LoadGrid, and tab 9 by LoadGridByType.
                    LoadGrid()
                Case 5
                    ' Both assignment lists use the same query prefix with different suffixes and
                    ' are filled with identical column mappings.
                    Using tblAsignaciones As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943626442) & Indice & StringTable.GetString(-943626382), True)
                        ' With no columns this list is just left unfilled; the rest of the tab
                        ' still loads.
                        If GetFirstAssignmentCapture().TotalColumnas() > 0 Then
                            GetFirstAssignmentCapture().Dibujar = False
                            GetFirstAssignmentCapture().BorrarLineas(False)

                            For Each Fila As DataRow In tblAsignaciones.Rows
                                Dim lin As Captura.capLinea = GetFirstAssignmentCapture().AgregarLinea(CLng(Fila(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                                ' The first column is stored as a Byte, and the second is copied
                                ' as the raw row value.
                                lin.Valor(StringTable.GetString(-943622109)) = CByte(Fila(StringTable.GetString(-943716409)))
                                lin.Valor(StringTable.GetString(-943628487)) = Fila(StringTable.GetString(-943717850))
                            Next
                            GetFirstAssignmentCapture().Dibujar = True
                        End If
                    End Using

                    Using tblAsignaciones2 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943626442) & Indice & StringTable.GetString(-943626350), True)
                        Dim capAsignaciones As Captura = GetSecondAssignmentCapture()

                        ' Returning here skips the document types and tab 5 stays
                        ' unloaded.
                        If capAsignaciones.TotalColumnas() = 0 Then Exit Sub

                        capAsignaciones.Dibujar = False
                        capAsignaciones.BorrarLineas(False)

                        For Each Fila As DataRow In tblAsignaciones2.Rows
                            Dim lin As Captura.capLinea = capAsignaciones.AgregarLinea(CLng(Fila(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                            lin.Valor(StringTable.GetString(-943622109)) = CByte(Fila(StringTable.GetString(-943716409)))
                            lin.Valor(StringTable.GetString(-943628487)) = Fila(StringTable.GetString(-943717850))
                        Next
                        capAsignaciones.Dibujar = True
                        capAsignaciones = Nothing
                    End Using

                    ' Each line starts with ID 0 and takes the row's key only when that key is not
                    ' null. A null amount becomes 0D. For example, a row with a null key and an
                    ' amount of 12.5 gives a line with ID 0 and an amount of 12.5.
                    Using tblTiposDocumentos As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943626318) & Indice & StringTable.GetString(-943626644) & Empresa & StringTable.GetString(-943709555) & 5 & StringTable.GetString(-943621266), True)
                        If GetSecondaryCapture().TotalColumnas() > 0 Then
                            GetSecondaryCapture().Dibujar = False
                            GetSecondaryCapture().BorrarLineas(False)
                            For Each Fila As DataRow In tblTiposDocumentos.Rows
                                Dim lin As Captura.capLinea = GetSecondaryCapture().AgregarLinea(0, False, Nothing, False, 0)
                                If Not Fila.IsNull(StringTable.GetString(-943717056)) Then
                                    lin.ID = CLng(Fila(StringTable.GetString(-943717056)))
                                End If
                                lin.Valor(StringTable.GetString(-943622084)) = CStr(Fila(StringTable.GetString(-943705571)))
                                lin.Adicional(StringTable.GetString(-943622084)) = CLng(Fila(StringTable.GetString(-943621228)))
                                If Not Fila.IsNull(StringTable.GetString(-943626605)) Then
                                    lin.Valor(StringTable.GetString(-943706536)) = CDec(Fila(StringTable.GetString(-943626605)))
                                Else
                                    lin.Valor(StringTable.GetString(-943706536)) = 0D
                                End If
                            Next
                            GetSecondaryCapture().Dibujar = True
                        End If
                    End Using

                    GetDetailEditor().SelectItem(0, False, True)
                Case 6
                    GetFaxEditor().SelectItem(0, False, False)
                Case 7
                    GetNavigator().SelectItem(0, False, False)
                Case 8
                    GetMobileEditor().SelectItem(1, False, False)
                Case 9
                    LoadGridByType()
                Case 10
                    ' Tab 10 builds the editor only once, under a fixed name and docked to fill
                    ' the panel. InitializeWindow runs after the editor is added and layout has
                    ' resumed. It always passes the customer type, whatever _objectType is.
                    Dim mControl As Control = Nothing
                    If Not GetReportPanel().Controls.ContainsKey(StringTable.GetString(-943626590)) Then
                        GetReportPanel().SuspendLayout()
                        mControl = New ItemEditorControl
                        With mControl
                            .Name = StringTable.GetString(-943626590)
                            .Dock = DockStyle.Fill
                        End With
                        GetReportPanel().Controls.Add(mControl)
                        GetReportPanel().ResumeLayout()
                        DirectCast(mControl, ItemEditorControl).InitializeWindow(Empresa, Indice, Indice, dcTipoObjeto.Clientes)
                    Else
                        ' When the editor already exists it is only looked up, and it is not
                        ' initialized again.
                        mControl = GetReportPanel().Controls(StringTable.GetString(-943626590))
                    End If
                    mControl = Nothing
            End Select

            ' This runs after every Case for a saved record, including numbers that match no Case,
            ' such as 11. Those are marked loaded without doing anything.
            ObtenerFichas().BotonModificando(Boton) = False
            ObtenerFichas().BotonCargado(Boton) = True
        End If
    End Sub

End Class
