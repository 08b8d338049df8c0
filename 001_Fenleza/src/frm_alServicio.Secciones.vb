' Loads, validates and saves a service record on a tabbed product form. LoadStep fills each tab
' the first time it is shown, either with defaults for a new record or with the stored Producto
' row. Guardar validates tabs 1, 2 and 4 through ValidateSection and then writes tabs 1, 2 and 4
' through SaveSection inside one transaction. The tab buttons' BotonCargado and BotonModificando
' flags are the shared state: tabs load once, and only tabs marked as modified are validated and
' saved. On first save of a new record, Guardar switches the form to edit mode and adds the tab
' buttons that need a stored record.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frm_alServicio
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Fills the tab numbered Indice. A new record gets defaults for tabs 1, 2, 4 and 9 in one
    ''' pass; an existing record loads only the requested tab.
    ''' </summary>
    Private Sub LoadStep(ByVal Indice As Int64)

        ' Each tab loads only once, so returning to a tab keeps what the user has typed.
        If ObtenerFichas().BotonCargado(Indice) Then Exit Sub

        '1.-Cargar informacion de productos
        If Me.Nuevo Then
            ' NameBox.Tag holds the ticket format code, and 0 means no format is chosen.
            GetNameBox().Tag = 0
            GetCheckBox1().Checked = True
            GetActiveCheck().Checked = True
            ' Shows the system text for the product code until the user types one; ValidateSection
            ' clears text starting with "Sistema: " before it checks.
            GetCodeBox().Text = AppGlobals.Variables.MostrarSistema("CodigoProducto", 16)
            GetCurrencyDisplay1().IndiceMoneda = 0

            Me.SetupContent(1)
            Me.SetupContent(2)
            Me.SetupContent(4)
            Me.SetupContent(9)

            'Cargar las unidades basicas de medida de los servicios
            GetTextBox5().Tag = CLng(AppGlobals.ReadKeyValue(TipoProducto & "-UnidadCompraDefecto-" & Empresa, 0))
            ' The lookup Tags hold record codes read from per-type, per-company keys that
            ' SaveSection writes when a record is created. With TipoProducto 3 and Empresa 1, the
            ' key is "3-UnidadVentaDefecto-1". A Tag of 0 means nothing is selected.
            GetSalesUnitBox().Tag = CLng(AppGlobals.ReadKeyValue(TipoProducto & "-UnidadVentaDefecto-" & Empresa, 0))

            'Cargar algunas clasificaciones por defecto
            GetTextBox10().Tag = CLng(AppGlobals.ReadKeyValue(TipoProducto & "-FamiliaDefecto-" & Empresa, 0))
            GetDepartmentBox().Tag = CLng(AppGlobals.ReadKeyValue(TipoProducto & "-DptoDefecto-" & Empresa, 0))
            GetTextBox8().Tag = CLng(AppGlobals.ReadKeyValue(TipoProducto & "-GrupoDefecto-" & Empresa, 0))

            'Cargar Flujo de trabajo
            GetActionButton().Tag = 0

            'cargar el factor de conversion del servicio
            Me.CargarFactorUnidadBasica(GetCaptura3(), String.Empty, CLng(GetTextBox5().Tag))

            'Cargar informacion del gird de tipos de unidades
            Me.LeerTipoUnidad(GetTextBox5(), Nothing, GetSalesUnitBox(), Nothing)

            'Cargar las clasificaciones en los objetos correspondientes
            GetTextBox10().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetTextBox10().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetTextBox10().Tag)
            GetDepartmentBox().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetDepartmentBox().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetDepartmentBox().Tag)
            GetTextBox8().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetTextBox8().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetTextBox8().Tag)

            '----------------------------------------------------------------------------'
            '---------Cargando la informacion complementaria a las pestañas------------'
            '----------------------------------------------------------------------------'

            'Marcando los botones de la ficha como ya cargados------------------------------------
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(2) = False
            ObtenerFichas().BotonModificando(4) = False
            ObtenerFichas().BotonModificando(9) = False
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonCargado(2) = True
            ObtenerFichas().BotonCargado(4) = True
            ObtenerFichas().BotonCargado(9) = True
            ' New records are not locked by use, and the save button is shown at once.
            Me.BloqueoPorUso = False
            GetTracker().SelectItem(0, False, False)
            Me.MostrarGuardar(True)
        Else
            Select Case Indice

                ' Tabs 1 and 2 both read the same Producto row, so one query fills both.
                Case 1, 2

                    'Cargo la informacion de este servicio en tocontrol del formulario
                    Using dtServicio As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Producto WITH(NOLOCK) WHERE Codigo=" & Me.Indice, True)

                        ' Bound controls are filled from Me.Campos. Lookup fields need their codes
                        ' copied into Tags by hand below.
                        AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, dtServicio, "Producto", False)

                        With dtServicio.Rows(0)

                            GetTextBox5().Tag = CLng(.Item("UnidadBasica"))
                            GetSalesUnitBox().Tag = CLng(.Item("UnidadVenta"))
                            GetTextBox10().Tag = CLng(.Item("Familia"))
                            GetDepartmentBox().Tag = CLng(.Item("Departamento"))
                            GetTextBox8().Tag = CLng(.Item("ClaveAlterna"))
                            GetActionButton().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, .Item("TipoFlujoTrabajo"))
                            GetActionButton().Tag = CLng(.Item("TipoFlujoTrabajo"))
                            ' The currency index is stored with the record and restored so prices
                            ' show in the saved currency.
                            GetCurrencyDisplay1().IndiceMoneda = .Item("IndiceMonedaPrecioVentaBruto")
                            GetNameBox().Tag = CLng(.Item("FormatoTicket"))
                            GetNameBox().Text = AppGlobals.Variables.MostrarFormatoImpresion(AppGlobals.Connection, .Item("FormatoTicket"))

                        End With

                        'Cargar el factor de conversion del servicio
                        Me.CargarFactorUnidadBasica(CLng(GetTextBox5().Tag))

                        'Cargar informacion del gird de tipos de unidades
                        Me.LeerTipoUnidad(GetTextBox5(), Nothing, GetSalesUnitBox(), Nothing)

                        'Cargar las clasificaciones en los objetos correspondientes
                        GetTextBox10().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetTextBox10().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetTextBox10().Tag)
                        GetDepartmentBox().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetDepartmentBox().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetDepartmentBox().Tag)
                        GetTextBox8().Text = AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, GetTextBox8().Tag) & ": " & AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, GetTextBox8().Tag)

                        ' A record saved with no code gets the system text back, as on a new
                        ' record.
                        If GetCodeBox().Text.Length = 0 Then
                            GetCodeBox().Text = AppGlobals.Variables.MostrarSistema("CodigoProducto", 16)
                        End If

                        If CLng(GetNameBox().Tag) = 0 Then
                            GetNameBox().Text = AppGlobals.Variables.MostrarSistema("CodigoProducto", 16)
                        End If

                    End Using

                    '-----------------------------------------------------------------------------
                    '-----Cargando la informacion complementaria a las pestañas------------------
                    '-----------------------------------------------------------------------------

                    Me.CargarCodigoAlterno(GetCaptura1())
                    Me.CargarTipoUnidad(GetCaptura3())

                    ' Checks whether the record is in use and sets the lock state.
                    Me.VerificarBloqueoPorUso()
                    ObtenerFichas().BotonModificando(2) = False
                    ObtenerFichas().BotonCargado(2) = True
                    AppGlobals.ShowNotesForType(Me, Me.TipoProducto, Me.Indice)

                Case 4
                    '---- Asientos
                    Me.CargarImpuestos(GetCaptura2(), GetCheckBox2().Checked)

                Case 6
                    ' The documents tab gets a flag from the "MvtoClientes" license permission for
                    ' this company.
                    GetDocumentation().AgregarDocumentos(dcTipoObjeto.producto, Me.Indice, 0, 0, 0, LicenseManager.HasPermission("MvtoClientes", Me.Empresa))

                Case 7
                    GetTracker().SelectItem(0, False, False)

            End Select

            ' Any tab loaded through the Select is marked loaded and unmodified. A tab with no
            ' Case, such as 9, is only marked.
            ObtenerFichas().BotonModificando(Indice) = False
            ObtenerFichas().BotonCargado(Indice) = True

        End If

    End Sub 'LoadStep

    ''' <summary>
    ''' Saves the record. Returns False without saving when a new record's main tab was never
    ''' touched or any validation fails.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If (Me.Nuevo And Not ObtenerFichas().BotonModificando(1)) = True Then Return False
        If Me.ValidateSection(1) = False Then Return False
        If Me.ValidateSection(2) = False Then Return False
        If Me.ValidateSection(4) = False Then Return False

        Me.Espera_Guardar(True)
        ' Section saves share one transaction, so a False from section 1 rolls everything back.
        AppGlobals.Connection.Ejecutar("BEGIN TRANSACTION", False)
        If Me.SaveSection(1) = False Then
            AppGlobals.Connection.Ejecutar("ROLLBACK", False)
            Me.Espera_Guardar(False)
            Return False
        End If
        ' Sections 2 and 4 are saved without checking their results before the commit.
        Me.SaveSection(2)
        Me.SaveSection(4)
        AppGlobals.Connection.Ejecutar("COMMIT TRANSACTION", False)

        ' Restores the system code text if the user left the code empty.
        If GetCodeBox().Text.Length = 0 Then
            GetCodeBox().Text = AppGlobals.Variables.MostrarSistema("CodigoProducto", 16)
        End If
        Me.Espera_Guardar(False)

        ' Guardado gets Me.Indice, which SaveSection has already updated with the stored record's
        ' code.
        Me.Guardado(Me.Indice, Me.Nuevo)

        If Me.Nuevo Then
            AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, String.Empty, Me.Empresa, grTipoBitacora.Creado)
            AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            Me.Nuevo = False
            Me.MostrarGuardar(False)
            'Marcando algunos botones de la ficha sql----------------------------------
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(2) = False
            ObtenerFichas().BotonModificando(4) = False
            ' The inventory button is removed here and added again below with the other tabs that
            ' need a saved record.
            ObtenerFichas().QuitarBoton("fiINVENTARIO")

            ' Each button is added to a fresh copy of the tabs taken from ObtenerFichas, then
            ' written back with EstablecerFichas before the next one. Buttons 7 and 6 match
            ' LoadStep's tracker and documents cases.
            Dim fichasActuales As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasActuales, "fiMonedas", 7, "Notificacion", String.Empty, 7, Nothing, Nothing, 1)
            EstablecerFichas(fichasActuales)
            fichasActuales = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasActuales, "fiDocumentos", 6, "Notificacion", String.Empty, 6, Nothing, Nothing, 1)
            EstablecerFichas(fichasActuales)
            fichasActuales = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasActuales, "fiINVENTARIO", 9, "Notificacion", String.Empty, 9, Nothing, Nothing, 1)
            EstablecerFichas(fichasActuales)

            ' Redraws the tab strip once after all three buttons are added.
            ObtenerFichas().Dibujar = True
        Else
            Me.MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(2) = False
            ObtenerFichas().BotonModificando(4) = False
            ' An existing record logs a change instead of a creation and keeps its tab buttons.
            AppGlobals.Connection.GuardarBitacora(Me.TipoProducto, Me.Indice, 0, String.Empty, Me.Empresa, grTipoBitacora.Cambiado)
        End If

        ' Disposes trackers named "Productos_Servicios" after each successful save.
        AppGlobals.DisposeTrackersNamed("Productos_Servicios")

        Return MyBase.Guardar

    End Function 'Guardar

#Region " Validar datos "

    ''' <summary>
    ''' Returns True for an untouched tab. Otherwise it checks that tab's rules, switches to the tab
    ''' with the problem and returns False.
    ''' </summary>
    Private Function ValidateSection(ByVal Indice As Int64) As Boolean
        If ObtenerFichas().BotonModificando(Indice) = False Then Return True

        Select Case Indice

            Case 1
                ' Clears the system code text so it is never validated or saved as a real code.
                If GetCodeBox().Text.StartsWith("Sistema: ") Then
                    GetCodeBox().Text = String.Empty
                End If

                ' When LockCheck is off, the weight is reformatted as a number and a negative
                ' value is set to "0". For example, -2.5 becomes 0.
                If Not GetLockCheck().Checked Then
                    Dim pesoBruto As TextBox = GetTextBox11()
                    Dim valorPeso As Object = AppGlobals.Functions.FormatoValor(pesoBruto, tvTipoCampo.tvStandardNumerico, tvTipoCampo.tvStandardNumerico)
                    SetTextBox11(pesoBruto)
                    If CDec(valorPeso) < 0 Then
                        GetTextBox11().Text = "0"
                    End If
                End If

                If Me.ComprobarGeneral(GetTextBox3(), GetCurrencyDisplay1()) = False Then Return False
                ' The statements after Then run only on failure: the tab is selected, then the
                ' method returns.
                If Me.ValidarCeldasCaptura(GetCaptura1(), Indice, True) = False Then ObtenerFichas().BotonSeleccionado(False, False) = 1 : Return False
                If Me.ComprobarCodigoAlterno(GetCaptura1()) = False Then Return False


                ' Both units must be chosen and the unit grid must have at least one line. With
                ' Or, all three tests run even if the first fails.
                If CLng(GetTextBox5().Tag) = 0 Or CLng(GetSalesUnitBox().Tag) = 0 Or GetCaptura3().TotalLineas = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2 : MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Producto_Servicio", 2, String.Empty), MsgBoxStyle.Information, "Aviso") : AppGlobals.Functions.DarFoco(GetTextBox5(), True) : Return False
                End If

                If Me.ValidarCeldasCaptura(GetCaptura3(), Indice, True) = False Then ObtenerFichas().BotonSeleccionado(False, False) = 2 : Return False
                If Me.ComprobarTipoUnidad(GetCaptura3()) = False Then Return False

                Dim lineaTipoUnidad As capLinea = Nothing

                ' Set to 1 when any grid line's sales unit code matches the chosen sales unit. The
                ' loop checks every line with no early exit.
                Dim EncontroUnidadAdquisicion As Byte = 0

                For Each lineaTipoUnidad In GetCaptura3().Lineas
                    If CLng(lineaTipoUnidad.Adicional("tu_CodigoUnidadVenta")) = CLng(GetSalesUnitBox().Tag) Then
                        EncontroUnidadAdquisicion = 1
                    End If
                Next

                ' The workflow and family checks run only when the sales unit is found in the
                ' grid. A default-marked service needs a workflow, and every service needs a
                ' family.
                If EncontroUnidadAdquisicion = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2 : MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Producto_Servicio", 2, String.Empty), MsgBoxStyle.Information, "Aviso") : AppGlobals.Functions.DarFoco(GetSalesUnitBox(), True) : Return False
                ElseIf GetDefaultCheck().Checked And CLng(GetActionButton().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Producto_Servicio", 5, String.Empty), MsgBoxStyle.Information, "Aviso") : AppGlobals.Functions.DarFoco(GetDefaultCheck(), True) : ObtenerFichas().BotonSeleccionado(False, False) = 1 : Return False
                ElseIf CLng(GetTextBox10().Tag) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(GetTextBox10(), False)
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Producto_Servicio", 7, String.Empty), MsgBoxStyle.Information, "Aviso")
                    Return False
                End If

            Case 4

                ' The tax grid is validated with False as the third argument, unlike the grids on
                ' tab 1.
                If Me.ValidarCeldasCaptura(GetCaptura2(), Indice, False) = False Then ObtenerFichas().BotonSeleccionado(False, False) = 4 : Return False

        End Select


        Return True
    End Function 'ValidateSection

    ''' <summary>
    ''' Writes one modified tab to the database. Section 1 saves the Producto row, then its
    ''' alternate codes and unit types; section 4 saves taxes.
    ''' </summary>
    Private Function SaveSection(ByVal Indice As Int64) As Boolean

        ' Stays 0 when no Familia row matches the chosen family.
        Dim xTipoFamilia As Long

        If ObtenerFichas().BotonModificando(Indice) = False Then Return True

        '---------------------------------------
        '-----Consultar información------------
        '---------------------------------------
        If Indice = 1 Then
            Using tbTipoFamilia As DataTable = AppGlobals.Connection.Consultar("SELECT Codigo FROM Familia WHERE CodigoF=" & GetTextBox10().Tag & " ", True)

                If tbTipoFamilia.Rows.Count > 0 Then
                    xTipoFamilia = tbTipoFamilia.Rows(0).Item("Codigo")
                End If
            End Using
        End If

        Select Case Indice
            Case 1
                '------Mandando a salvar informacion de la unidad basica (Unidad Compra)------
                If Me.Nuevo Then
                    ' Only a new record stores its choices as defaults for the next new service of
                    ' the same type and company, which LoadStep reads back.
                    AppGlobals.WriteKeyValue(TipoProducto & "-UnidadCompraDefecto-" & Empresa, CLng(GetTextBox5().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & "-UnidadVentaDefecto-" & Empresa, CLng(GetSalesUnitBox().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & "-FamiliaDefecto-" & Empresa, CLng(GetTextBox10().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & "-DptoDefecto-" & Empresa, CLng(GetDepartmentBox().Tag))
                    AppGlobals.WriteKeyValue(TipoProducto & "-GrupoDefecto-" & Empresa, CLng(GetTextBox8().Tag))
                End If


                ' Server time is used, so creation and last-movement stamps come from the database
                ' clock.
                Dim FechaHora As Date = AppGlobals.Connection.HoraServidor
                Using dtServicio As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Producto WITH(NOLOCK) WHERE Codigo=" & Me.Indice, "Producto_Servicio", True, True)
                    Dim RowServicio As DataRow = Nothing
                    '----Tratamiento de nuevo registro-----------
                    If Me.Nuevo Then
                        RowServicio = dtServicio.NewRow
                        ' The new row is added before ValoresPredeterminados fills column
                        ' defaults. After that, stock, cost and weight start at 0.
                        dtServicio.Rows.Add(RowServicio)
                        AppGlobals.Connection.ValoresPredeterminados(dtServicio, RowServicio)

                        RowServicio.Item("Empresa") = Me.Empresa
                        RowServicio.Item("TipoProducto") = Me.TipoProducto
                        RowServicio.Item("FechaCreacion") = FechaHora
                        RowServicio.Item("FechaUltimoMovimiento") = FechaHora
                        RowServicio.Item("Existencia") = 0
                        RowServicio.Item("CostoPromedio") = 0
                        RowServicio.Item("CostoPromedioME") = 0
                        RowServicio.Item("UsaPeso") = 0
                        RowServicio.Item("VersionDefecto") = 0
                    Else
                        RowServicio = dtServicio.Rows(0)
                    End If

                    ' Lookup codes come from the Tags. Services always store 0 for serial numbers
                    ' and lots.
                    RowServicio.Item("UnidadBasica") = CLng(GetTextBox5().Tag)
                    RowServicio.Item("UnidadVenta") = CLng(GetSalesUnitBox().Tag)
                    RowServicio.Item("TipoFamilia") = xTipoFamilia
                    RowServicio.Item("IndiceMonedaPrecioVentaBruto") = GetCurrencyDisplay1().IndiceMoneda
                    RowServicio.Item("UsaNumerosSerie") = 0
                    RowServicio.Item("UsaLotes") = 0
                    RowServicio.Item("Familia") = CLng(GetTextBox10().Tag)
                    RowServicio.Item("Departamento") = CLng(GetDepartmentBox().Tag)
                    RowServicio.Item("ClaveAlterna") = CLng(GetTextBox8().Tag)
                    RowServicio.Item("TipoFlujoTrabajo") = CLng(GetActionButton().Tag)
                    RowServicio.Item("FormatoTicket") = CLng(GetNameBox().Tag)
                    RowServicio.Item("VersionControl") = 1

                    'Guardando
                    AppGlobals.Connection.GuardarCamposVentana(Me, Me.Campos, dtServicio, "Producto", False)
                    AppGlobals.Connection.Guardar("Producto_Servicio", True)

                    ' Reads Codigo back from the saved row, so Me.Indice refers to the stored
                    ' record for the grid saves below and for Guardar.
                    Me.Indice = CLng(RowServicio.Item("Codigo"))

                    RowServicio = Nothing

                End Using

                '------Mandando a salvar informacion de codigos alternos------
                Me.GuardarCodigoAlterno(GetCaptura1(), GetTextBox2().Text, GetTextBox1().Text, GetCheckBox1().Checked)
                Me.GuardarTipoUnidad(GetCaptura3(), GetTextBox2().Text, GetTextBox1().Text, GetCheckBox1().Checked)


            Case 4

                '--------------------------------------------
                ' Mandando a salvar informacion de Asientos/Impuesto
                '--------------------------------------------
                'Guardando Impuestos
                Me.GuardarImpuestos(GetCaptura2())

        End Select

        Return True

    End Function 'SaveSection

#End Region

End Class 'frm_alServicio
