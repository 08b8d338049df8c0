' Loads the tab sections of a product or service form one at a time and saves all sections as one
' database batch. LoadTabSection uses the tab strip's loaded flags, so a section is read only
' once. A new record instead gets defaults for tabs 1 to 5 and 9 in one pass, and all of those
' tabs are flagged loaded. Control Tag properties carry record ids, and the display lookups read
' those ids back to build the visible texts. Guardar validates sections 1 to 5, saves them between
' opening and closing statements, then logs the change and, for a new record, rebuilds the tab
' buttons.
Imports DrataLor.Estructuras
Partial Public Class frm_alProducto
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Returns at once when the tab is already flagged loaded, so repeated clicks never query
    ''' again.
    ''' </summary>
    Private Sub LoadTabSection(ByVal IndiceFicha As Long)
        'Procedimiento que controla la acción del botón en el menú.
        If ObtenerFichas().BotonCargado(IndiceFicha) = True Then
            Exit Sub
        End If

        ' A new record takes this branch whatever IndiceFicha is, because there is no stored row
        ' to read.
        If Nuevo = True Then
            GetInvoiceCheckBox().Checked = True
            GetCheckBox06().Checked = True
            GetTextBox10().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
            ' Checks the radio button whose name is a fixed prefix plus a configured value, read
            ' with default 2. The key joins product type, a fixed part and company, so type 3 and
            ' company 1 give "3", the fixed part, then "1". A value that matches no control name
            ' yields Nothing, and setting Checked then throws.
            DirectCast(GetOptionsGroup().Controls(String.Concat(StringDecoder.GetString(-943648207), CStr(CInt(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943648186), CStr(Empresa)), 2))))), RadioButton).Checked = True
            GetMoneyDisplay().IndiceMoneda(0D) = 0
            ' Only tabs 1 to 5 and 9 get their toolbars here.
            For Linea As Long = 1 To 5
                SetupToolbar(Linea)
            Next
            SetupToolbar(9)
            'Visualización de los botones de control de seguridad
            GetButton01().Tag = 0
            GetNameTextBox().Tag = 0
            GetTextBox11().Tag = 0
            ' Default ids per product type and company, 0 when not configured, are kept in the
            ' tags; the unit and classification lookups below read them back, so these lines must
            ' come first.
            GetAmountTextBox().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943658239), CStr(Empresa)), 0))
            GetCodeTextBox().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943648149), CStr(Empresa)), 0))
            GetNameTextBox2().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943648139), CStr(Empresa)), 0))
            GetTextBox04().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943658181), CStr(Empresa)), 0))
            GetTextBox07().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943658170), CStr(Empresa)), 0))
            GetTextBox06().Tag = CLng(AppGlobals.ReadKeyValue(String.Concat(CStr(CInt(TipoProducto)), StringDecoder.GetString(-943658139), CStr(Empresa)), 0))
            ' Unit factor and unit type are loaded from the unit id just placed in the amount
            ' box's tag.
            CargarFactorUnidadBasica(GetSecondaryCaptureControl(), String.Empty, CLng(GetAmountTextBox().Tag))
            LeerTipoUnidad(GetAmountTextBox(), GetCodeTextBox(), GetNameTextBox2(), Nothing)
            'Clasificación de Producto
            GetTextBox04().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox04().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox04().Tag)))
            ' Each classification box shows its code, a fixed separator and its name, both looked
            ' up from the id in that box's tag.
            GetTextBox07().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox07().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox07().Tag)))
            GetTextBox06().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox06().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox06().Tag)))
            'Se establece este botón en no visible
            GetCommercialCodeButton().Visible = False
            GetCodeCaptionLabel().Visible = False
            ' Inventory loads with index 0 here, while tab 5 of an existing record uses
            ' _inventoryIndex.
            CargarInventario(GetCaptureControl(), 0)
            GetLineGrid().SelectItem(0, False, False)
            'Permitir proceder con el siguiente botón.
            For LineaBoton As Long = 1 To 5
                ' Tab 1 stays unmodified while tabs 2 to 5 are flagged as modifying, so Guardar
                ' refuses a new record while tab 1's flag is False. All five are flagged loaded,
                ' so later clicks take the early return.
                ObtenerFichas().BotonModificando(LineaBoton) = LineaBoton > 1
                ObtenerFichas().BotonCargado(LineaBoton) = True
            Next
            ' Tab 9 is flagged loaded but not modifying.
            ObtenerFichas().BotonModificando(9) = False
            ObtenerFichas().BotonCargado(9) = True
            'Botón de Guardar Visible
            MostrarGuardar(True)
            'Durante la Creación de un Registro no existe el bloqueo por Uso en otra parte del sistema
            BloqueoPorUso = False
        Else
            ' Only tabs 1, 4, 5, 6 and 7 do loading work; any other index falls through and is
            ' just flagged loaded below.
            Select Case IndiceFicha
                Case 1
                    'Se obtiene el recordset de la información principal del Producto/Servicio
                    Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943666821), CStr(Indice)), True)
                        ' Rows(0) is read below without a count check, so the main record for
                        ' Indice must exist.
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, rs, StringDecoder.GetString(-943666786), False)
                        'Permite que los botones se llenen con las descripciones.
                        With rs.Rows(0)
                            ' Ids from the record go into the tags first; the unit and
                            ' classification texts further down are looked up from these tags.
                            GetAmountTextBox().Tag = CLng(.Item(StringDecoder.GetString(-943656604)))
                            GetCodeTextBox().Tag = CLng(.Item(StringDecoder.GetString(-943698694)))
                            GetNameTextBox2().Tag = CLng(.Item(StringDecoder.GetString(-943656578)))
                            GetTextBox04().Tag = CLng(.Item(StringDecoder.GetString(-943656568)))
                            GetTextBox07().Tag = CLng(.Item(StringDecoder.GetString(-943656574)))
                            GetTextBox06().Tag = CLng(.Item(StringDecoder.GetString(-943656548)))
                            GetTextBox11().Tag = CLng(.Item(StringDecoder.GetString(-943648100)))
                            GetTextBox11().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943648100))))
                            ' The workflow button shows the workflow name and keeps the workflow
                            ' id in Tag.
                            DirectCast(GetButton01(), ButtonBase).Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943699144))))
                            GetButton01().Tag = CLng(.Item(StringDecoder.GetString(-943699144)))
                            GetMoneyDisplay().IndiceMoneda(0D) = CLng(.Item(StringDecoder.GetString(-943666773)))
                            GetNameTextBox().Tag = CLng(.Item(StringDecoder.GetString(-943699405)))
                            GetNameTextBox().Text = AppGlobals.Variables.MostrarFormatoImpresion(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943699405))))
                            ' When this flag column is anything but 1, the key label gets its
                            ' localized caption. The audit label then shows the date-time and user
                            ' from the first row of a second query keyed by Indice and product
                            ' type. With no rows, that label is left unchanged.
                            If CByte(.Item(StringDecoder.GetString(-943696601))) <> 1 Then
                                Dim T As String = StringDecoder.GetString(-943717423), D As String = String.Empty
                                GetKeyLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, T, 18, D)
                                Using K As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943648106), CStr(Indice), StringDecoder.GetString(-943708889), CStr(CInt(TipoProducto))), True)
                                    If K.Rows.Count > 0 Then
                                        With K.Rows(0)
                                            GetLabel06().Text = String.Concat(AppGlobals.Functions.Formato(CDate(.Item(StringDecoder.GetString(-943718184))), tvTipoCampo.FechaHora, 0, True, False), StringDecoder.GetString(-943648021), AppGlobals.Variables.MostrarUsuario(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943716875)))))
                                        End With
                                    End If
                                End Using
                            End If
                        End With
                        ' This overload takes only the unit id, unlike the new-record path, which
                        ' also passes a capture control.
                        CargarFactorUnidadBasica(CLng(GetAmountTextBox().Tag))
                        LeerTipoUnidad(GetAmountTextBox(), GetCodeTextBox(), GetNameTextBox2(), Nothing)
                        'Clasificación de Producto
                        GetTextBox04().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox04().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox04().Tag)))
                        GetTextBox07().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox07().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox07().Tag)))
                        GetTextBox06().Text = String.Concat(AppGlobals.Variables.MostrarClasificacionCodigo(AppGlobals.Connection, CLng(GetTextBox06().Tag)), StringDecoder.GetString(-943711179), AppGlobals.Variables.MostrarClasificacionNombre(AppGlobals.Connection, CLng(GetTextBox06().Tag)))
                        'Si no existe la Unidad Básica de Medida
                        If GetTextBox10().Text.Length = 0 Then
                            GetTextBox10().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
                        End If
                        ' A zero format id gets the same system default text as an empty unit box.
                        If CLng(GetNameTextBox().Tag) = 0 Then
                            GetNameTextBox().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
                        End If
                        ' Panel 9 is visible only while check box 3 is ticked.
                        GetPanel09().Visible = GetCheckBox03().Checked
                    End Using
                    ' Both labels start from the same fixed text and keep it whenever the queries
                    ' below return no rows.
                    GetNoteLabel().Text = StringDecoder.GetString(-943704599)
                    GetCodeCaptionLabel().Text = StringDecoder.GetString(-943704599)
                    Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943648025), CStr(Indice), StringDecoder.GetString(-943645322)), True)
                        'Si se cuenta con un identificador de registro, deberán de mostrarse los datos relativos del último registro.
                        If rs.Rows.Count > 0 Then
                            ' The format pattern is a fixed prefix followed by the company's
                            ' purchase-cost decimal count, so with 2 decimals the pattern ends in
                            ' "2".
                            GetNoteLabel().Text = Format(rs.Rows(0).Item(StringDecoder.GetString(-943714849)), String.Concat(StringDecoder.GetString(-943679844), CStr(_datosEmpresa.DecimalCostosCompra)))
                        End If
                    End Using
                    ' The caption depends on which option radio is checked. The fifth reuses the
                    ' note label's query, and the third and second each use their own query and
                    ' column. The fourth or first hide the caption and its button. With none
                    ' checked, the caption keeps its default text.
                    If GetFifthOptionRadio().Checked Then
                        Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943648025), CStr(Indice), StringDecoder.GetString(-943645322)), True)
                            If rs.Rows.Count > 0 Then
                                GetCodeCaptionLabel().Text = Format(rs.Rows(0).Item(StringDecoder.GetString(-943714849)), String.Concat(StringDecoder.GetString(-943679844), CStr(_datosEmpresa.DecimalCostosCompra)))
                            End If
                        End Using
                    ElseIf GetFourthOptionRadio().Checked Or GetFirstOptionRadio().Checked Then
                        GetCommercialCodeButton().Visible = False
                        GetCodeCaptionLabel().Visible = False
                    ElseIf GetThirdOptionRadio().Checked Then
                        Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943645282), CStr(Indice), StringDecoder.GetString(-943645322)), True)
                            If rs.Rows.Count > 0 Then
                                GetCodeCaptionLabel().Text = Format(rs.Rows(0).Item(StringDecoder.GetString(-943718184)), String.Concat(StringDecoder.GetString(-943679844), CStr(_datosEmpresa.DecimalCostosCompra)))
                            End If
                        End Using
                    ElseIf GetSecondOptionRadio().Checked Then
                        Using rs As DataTable = AppGlobals.Connection.Consultar(String.Concat(StringDecoder.GetString(-943645663), CStr(Indice), StringDecoder.GetString(-943645322)), True)
                            If rs.Rows.Count > 0 Then
                                GetCodeCaptionLabel().Text = Format(rs.Rows(0).Item(StringDecoder.GetString(-943715989)), String.Concat(StringDecoder.GetString(-943679844), CStr(_datosEmpresa.DecimalCostosCompra)))
                            End If
                        End Using
                    End If
                    ' Alternate codes and unit types load with tab 1, and tab 2 is flagged loaded
                    ' here, so a later request for tab 2 returns at once.
                    CargarCodigoAlterno(GetCaptura())
                    CargarTipoUnidad(GetSecondaryCaptureControl())
                    VerificarBloqueoPorUso()
                    ObtenerFichas().BotonModificando(2) = False
                    ObtenerFichas().BotonCargado(2) = True
                    AppGlobals.ShowNotesForType(Me, TipoProducto, Indice)
                Case 4
                    'Actualización de los Impuestos
                    CargarImpuestos(GetProductCaptureControl(), GetActiveCheckBox().Checked)
                Case 5
                    ' Loads inventory for the current _inventoryIndex. When there are lines, it
                    ' loads the movements for the selected line, keyed by an additional value
                    ' stored on that line.
                    CargarInventario(GetCaptureControl(), _inventoryIndex)
                    If GetCaptureControl().TotalLineas() > 0 Then
                        LoadMovementRows(GetCaptureControl().Adicional(StringDecoder.GetString(-943669230), GetCaptureControl().LineaSeleccionada))
                    End If
                Case 6
                    'Documentación
                    GetDocumentation01().AgregarDocumentos(dcTipoObjeto.DigitalizacionProducto, Indice, 0, 0, 0, LicenseManager.HasPermission(StringDecoder.GetString(-943683059), Empresa))
                Case 7
                    GetLineGrid().SelectItem(0, False, False)
            End Select
            'Bitácora del Movimiento de Botón
            ObtenerFichas().BotonModificando(IndiceFicha) = False
            ObtenerFichas().BotonCargado(IndiceFicha) = True
            CaracteristicasModificado = False
        End If
    End Sub

    ''' <summary>
    ''' Revisión de la captura de la información obligatoria del Producto/Servicio.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        ' A new record whose tab 1 flag is still False is refused without validation.
        If Nuevo = True And Not ObtenerFichas().BotonModificando(1) Then
            Return False
        Else
            Dim F As objFichas.Fichas
            ' All five sections are validated before anything is written; the first failing
            ' section stops the save with False.
            For Linea As Long = 1 To 5
                If Not ValidateSection(Linea) Then
                    Return False
                End If
            Next

            Espera_Guardar(True)
            ' This statement and the one after the loop wrap all five SaveSection calls. If
            ' SaveSection throws, the sections are rolled back and the wait state cleared.
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
            Try
                For Linea As Long = 1 To 5
                    SaveSection(Linea)
                Next
            Catch
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                Espera_Guardar(False)
                ' Rethrows the original exception, so the caller still sees the failure.
                Throw
            End Try
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
            ' Applies the same system default used during loading when the unit box is still empty
            ' after the save.
            If GetTextBox10().Text.Length = 0 Then
                GetTextBox10().Text = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 16)
            End If
            ' Clears the wait state on the success path, matching the clearing in the Catch block.
            Espera_Guardar(False)

            ' Guardado receives Nuevo before it is cleared below, so it still sees whether this
            ' save created the record.
            Guardado(Indice, Nuevo)
            If Nuevo Then
                AppGlobals.Connection.GuardarBitacora(TipoProducto, Indice, 0, String.Empty, Empresa, grTipoBitacora.Creacion)
                ' MoveOpenEntry is given both IndiceOrigen and the new Indice for this form name
                ' and company, before Nuevo is cleared.
                AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
                Nuevo = False
                MostrarGuardar(False)
                For Linea As Long = 1 To 5
                    ObtenerFichas().BotonModificando(Linea) = False
                Next
                ' The key removed here is added again below for tab 9. Each add works on a fresh
                ' copy from ObtenerFichas and writes it back with EstablecerFichas before the next
                ' add, so no add overwrites an earlier one.
                ObtenerFichas().QuitarBoton(StringDecoder.GetString(-943658771))
                F = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, F, StringDecoder.GetString(-943658789), 7, StringDecoder.GetString(-943674868), String.Empty, 7, Nothing, Nothing, 1)
                EstablecerFichas(F)
                F = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, F, StringDecoder.GetString(-943647829), 6, StringDecoder.GetString(-943674868), String.Empty, 6, Nothing, Nothing, 1)
                EstablecerFichas(F)
                F = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, F, StringDecoder.GetString(-943658771), 9, StringDecoder.GetString(-943674868), String.Empty, 9, Nothing, Nothing, 1)
                EstablecerFichas(F)
                ' Dibujar is set only after all three buttons are in place.
                ObtenerFichas().Dibujar = True
            Else
                ' An existing record only hides Save, clears the modifying flags and logs an
                ' update.
                MostrarGuardar(False)
                For Linea As Long = 1 To 5
                    ObtenerFichas().BotonModificando(Linea) = False
                Next
                AppGlobals.Connection.GuardarBitacora(TipoProducto, Indice, 0, String.Empty, Empresa, grTipoBitacora.Actualizacion)
            End If
            ' Runs on both the new and the existing path, after the log entry.
            AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943667116))

            ' When characteristics changed, the form closes first, yet MyBase.Guardar still runs
            ' afterwards and its result is returned.
            If CaracteristicasModificado Then
                Me.Close()
            End If

            Return MyBase.Guardar()
        End If
    End Function

End Class
