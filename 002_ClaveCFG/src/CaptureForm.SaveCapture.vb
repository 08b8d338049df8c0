' SaveCapture first commits pending cell edits, then validates the header fields and every line of
' four capture tabs, returning False at the first failure before anything is written. It then
' inserts or updates one header row and reads that row's key back into _endTicks. Only when
' _changePending is set does it go on to rewrite a series of child row sets, each filtered by
' _endTicks (or a grid row's ItemId), an object type, a section and an object code. Every child
' block follows the same sequence: query existing rows, match each line or list item by ID, create
' and key a row when none matches, set its order and flag columns, call Guardar, then hand the
' source control to ProcesarEliminados. The header must be saved first because every child key
' uses _endTicks, and _changePending is cleared only after the last block.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura
Imports objCaptura.Captura

Partial Friend NotInheritable Class CaptureForm
    Inherits UserControl

    ''' <summary>
    ''' Clave is written as a key only into a newly inserted header row, and Folio is written only
    ''' on that same insert path. Serie is stored only while the invoice checkbox is checked, and
    ''' ParaCierre = True skips the point-of-sale fiscal-code check. Every Return False happens
    ''' before the first Consultar or Guardar, so a rejected save writes nothing. True means the
    ''' header was saved, plus every child set when _changePending was set.
    ''' </summary>
    Public Function SaveCapture(ByVal Clave As Long, ByVal Serie As Byte, ByVal Folio As Byte, ByVal ParaCierre As Boolean) As Boolean
        Dim dr As DataRow
        Dim drCat As DataRow
        ' Holds the result of DataTable.Select for one ID. Only element 0 is ever used, so if
        ' several rows share an ID, only the first is updated.
        Dim vQuery() As DataRow
        Dim capNota As CaptureGrid
        ' Keeps the CaptureGrid of the record-grid row selected at the start of the child saves,
        ' so that grid can be redrawn once every grid row has been processed.
        Dim lvPermiteBorrar As CaptureGrid
        ' Result object from ValidarCamposVentana. Valido decides whether saving continues,
        ' MensajeError supplies the message code, and Objeto is the control that receives focus.
        Dim ValidacionCampo As ValidacionCampo

        ' Commits the value still being edited in each of the six capture tabs, so both validation
        ' and the child saves read it. The active and pending tabs are committed here but are not
        ' line-validated in the blocks below.
        GetMainCapture().AplicarUltimoValor()
        GetLastCapture().AplicarUltimoValor()
        GetActiveCapture().AplicarUltimoValor()
        GetPendingCapture().AplicarUltimoValor()
        GetSelectedCapture().AplicarUltimoValor()
        GetCaptura().AplicarUltimoValor()
        ' _lastTicks is written into the header key only when no header row exists yet; _endTicks,
        ' not _lastTicks, selects the existing header row.
        _lastTicks = Clave

        'Valida los datos del encabezado
        ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, _fieldCells, StringResolver.Decode(-2072546406), False)
        If Not ValidacionCampo.Valido Then
            ' MensajeError is converted with CInt to the message code looked up by MostrarSistema.
            ' The caption key -2072613549 is shared with the fiscal-code message below.
            MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), CInt(ValidacionCampo.MensajeError)), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringResolver.Decode(-2072613549))
            ' Focus moves to the control that failed, and the method returns before any tab is
            ' locked or any row is queried.
            FormManager.Functions.DarFoco(ValidacionCampo.Objeto, True)
            Return False
        End If

        ' When SerieEspecial is on, the series text must be numeric and non-negative. For example,
        ' "abc" or "-3" is replaced by a default text, while "12" is left alone and later stored
        ' as CInt(Val("12")) = 12.
        If FormManager.Connection.SerieEspecial Then
            If Not IsNumeric(GetSeriesBox().Text) OrElse Val(GetSeriesBox().Text) < 0 Then
                GetSeriesBox().Text = StringResolver.Decode(-2072632058)
            End If
        End If

        ' Only the point-of-sale object type has an extra header rule; every other ObjectType goes
        ' straight to line validation.
        Select Case ObjectType
            Case dcTipoObjeto.Punto_de_venta
                ' And and Or do not short-circuit here, so both pickers' CodigoFiscal are always
                ' read. Example: with invoice checked, the first code "ABC", the second code empty
                ' and ParaCierre False, the condition is True and the save stops. With ParaCierre
                ' True, the same state passes.
                If GetInvoiceCheck().Checked And (GetCatalogPicker().CodigoFiscal.Length = 0 Or GetSecondCatalogPicker().CodigoFiscal.Length = 0) And Not ParaCierre Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(GetDisplayText(), StringResolver.Decode(-2072623920), 1, ""), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringResolver.Decode(-2072613549))
                    FormManager.Functions.DarFoco(GetCatalogPicker(), False)
                    Return False
                End If
        End Select

        ' This block repeats for four tabs in order: main, last, selected, captura. In each, the
        ' pending value is committed, the last line is checked, the tab is locked, and each line
        ' is validated until the first one in error.
        Dim tabPrincipal As Captura = GetMainCapture()
        tabPrincipal.AplicarUltimoValor()
        tabPrincipal.ValidarUltimaLinea()
        ' Bloqueado is set before the line loop and is not reset on success, so a tab that passes
        ' stays locked.
        tabPrincipal.Bloqueado = True
        For Each linea As capLinea In tabPrincipal.Lineas
            If tabPrincipal.ValidarLinea(linea, True) = celEstadoLinea.Error Then
                ' On an error line the form is locked and that tab is brought forward, so the user
                ' lands on the tab holding the invalid line. Tabs later in the sequence are not
                ' checked.
                SetLocked(True)
                tabPrincipal.Select()
                Return False
            End If
        Next
        tabPrincipal = Nothing

        ' Validation of the last-capture tab runs only if every line of the main tab passed.
        Dim tabUltima As Captura = GetLastCapture()
        tabUltima.AplicarUltimoValor()
        tabUltima.ValidarUltimaLinea()
        tabUltima.Bloqueado = True
        For Each linea As capLinea In tabUltima.Lineas
            If tabUltima.ValidarLinea(linea, True) = celEstadoLinea.Error Then
                SetLocked(True)
                tabUltima.Select()
                Return False
            End If
        Next
        tabUltima = Nothing

        ' The selected-capture tab is validated third. Any error here still leaves the two earlier
        ' tabs locked.
        Dim tabSeleccionada As Captura = GetSelectedCapture()
        tabSeleccionada.AplicarUltimoValor()
        tabSeleccionada.ValidarUltimaLinea()
        tabSeleccionada.Bloqueado = True
        For Each linea As capLinea In tabSeleccionada.Lineas
            If tabSeleccionada.ValidarLinea(linea, True) = celEstadoLinea.Error Then
                SetLocked(True)
                tabSeleccionada.Select()
                Return False
            End If
        Next
        tabSeleccionada = Nothing

        ' The captura tab is the last tab validated. Passing it is the final gate before the
        ' header row is queried.
        Dim tabCaptura As Captura = GetCaptura()
        tabCaptura.AplicarUltimoValor()
        tabCaptura.ValidarUltimaLinea()
        tabCaptura.Bloqueado = True
        For Each linea As capLinea In tabCaptura.Lineas
            If tabCaptura.ValidarLinea(linea, True) = celEstadoLinea.Error Then
                SetLocked(True)
                tabCaptura.Select()
                Return False
            End If
        Next
        tabCaptura = Nothing

        'Obtiene o crea un nuevo registro
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072546489) & _endTicks, StringResolver.Decode(-2072623147), True, True)
            If Valores.Rows.Count = 0 Then
                'Debe ser una inserción
                dr = Valores.NewRow
                ' The row is added to the table before ValoresPredeterminados runs, and the key
                ' columns are assigned after the defaults, so the explicit values win over any
                ' default for those columns.
                Valores.Rows.Add(dr)

                'Inicializa valores predeterminados del renglón
                FormManager.Connection.ValoresPredeterminados(Valores, dr)

                'Llena los datos que conforman la llave del registro
                dr(StringResolver.Decode(-2072623281)) = _lastTicks
                dr(StringResolver.Decode(-2072623971)) = ObjectType
                dr(StringResolver.Decode(-2072621564)) = 1
                dr(StringResolver.Decode(-2072623077)) = Folio
            Else
                ' On the update path only the first returned row is used, and Folio is ignored.
                dr = Valores.Rows(0)
            End If
            'Llena los demás datos a guardar.
            dr(StringResolver.Decode(-2072614497)) = CByte(IIf(GetInvoiceCheck().Checked, 1, 0))
            dr(StringResolver.Decode(-2072616119)) = CByte(IIf(GetInvoiceCheck().Checked, Serie, 0))
            dr(StringResolver.Decode(-2072604235)) = 0
            ' The branch box's Tag must convert to Long. By VB conversion rules, a Tag of Nothing
            ' becomes 0.
            dr(StringResolver.Decode(-2072546409)) = CLng(GetBranchBox().Tag)
            ' The flag keyed -2072623977 is set to 1 here and on every child row written below.
            ' The column keyed -2072591138 is reset to 0 on every save.
            dr(StringResolver.Decode(-2072623977)) = 1
            dr(StringResolver.Decode(-2072591138)) = 0
            ' Window fields are copied into the row after the fixed columns above and before the
            ' account, fiscal-code and series columns below. Any overlapping column therefore ends
            ' with the value of whichever assignment comes last.
            FormManager.Connection.GuardarCamposVentana(Me, _fieldCells, Valores, StringResolver.Decode(-2072546406), False)

            'Actualiza la cuenta.
            If ObjectType = dcTipoObjeto.Cotizacion And (_currentFlow = flFlujoTrabajo.Compras Or _currentFlow = flFlujoTrabajo.Inventarios) Then
                dr(StringResolver.Decode(-2072603820)) = CLng(GetAccountBox().Tag)
            End If

            ' Both fiscal codes are stored as they are. They can be empty when ParaCierre let the
            ' save past the point-of-sale check.
            dr(StringResolver.Decode(-2072579566)) = GetCatalogPicker().CodigoFiscal
            dr(StringResolver.Decode(-2072591160)) = GetSecondCatalogPicker().CodigoFiscal
            ' The series column is written only when SerieEspecial is on. Because the text was
            ' normalised above, Val never sees negative or non-numeric text here.
            If FormManager.Connection.SerieEspecial Then
                dr(StringResolver.Decode(-2072621470)) = CInt(Val(GetSeriesBox().Text))
            End If

            ' The header must be saved before its key is read back, and every child query below
            ' depends on _endTicks.
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            ' _endTicks now holds the stored row's key column. For a new record, this is the value
            ' returned after Guardar.
            _endTicks = CLng(dr(StringResolver.Decode(-2072614484)))
            dr = Nothing
        End Using

        ' With no pending changes, only the header is saved and the method reports success.
        ' _changePending keeps its False value.
        If Not _changePending Then Return True

        ' The first child set uses the active capture, section 14 and object 12. Its rows are
        ' filtered by parent key _endTicks and type Nota_de_credito.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_14 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
            For Each linea As capLinea In GetActiveCapture().Lineas
                ' Existing rows are matched by line ID; one match is updated in place, and none
                ' means a new row is created.
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    ' A new child row's key is the parent _endTicks, the line ID, the type, the
                    ' object code and the section. The same column key -2072616119 that holds the
                    ' series on the header holds the object type on child rows.
                    dr(StringResolver.Decode(-2072622661)) = linea.ID
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_14
                Else
                    dr = vQuery(0)
                End If

                ' This set also stores the line's Adicional value and an integer from Valor. Its
                ' order column takes linea.Index unchanged, unlike most later sets, which add 1.
                dr(StringResolver.Decode(-2072623175)) = linea.Adicional(StringResolver.Decode(-2072549484))
                dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072549500)))
                dr(StringResolver.Decode(-2072623181)) = linea.Index
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            ' Changes are saved before ProcesarEliminados receives the control and table, so both
            ' calls see the rows just written.
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetActiveCapture(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' List-based sets use each item's Tag as the ID. The Tag is converted with CStr for the
        ' Select filter but stored raw on insert.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_5 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection5List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_5
                Else
                    dr = vQuery(0)
                End If
                ' The position is stored one-based: the first list item, at Index 0, is stored as
                ' 1.
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection5List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The main capture is saved as section 3, object 12. Along with position, each row stores
        ' CInt of the value keyed -2072546504.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_3 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
            For Each linea As capLinea In GetMainCapture().Lineas
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = linea.ID
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_3
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = linea.Index + 1
                dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072546504)))
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetMainCapture(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The last capture is saved as section 47.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_47 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
            For Each linea As capLinea In GetLastCapture().Lineas
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = linea.ID
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_47
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = linea.Index + 1
                ' The stored value is the line value times 60: a value of 5 is stored as 300.
                dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072546505))) * 60
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetLastCapture(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The selected capture is saved as section 53. It uses the same value key as section 3,
        ' with no scaling.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_53 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
            For Each linea As capLinea In GetSelectedCapture().Lineas
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = linea.ID
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_53
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = linea.Index + 1
                dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072546504)))
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSelectedCapture(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The captura tab is saved as section 54. Like section 47, its value is multiplied by 60.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_54 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
            For Each linea As capLinea In GetCaptura().Lineas
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = linea.ID
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_54
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = linea.Index + 1
                ' CInt runs before the multiplication, so a value of 2.6 becomes 3 and is stored
                ' as 180.
                dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072546505))) * 60
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetCaptura(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 16 and the field list below (section 48) both use object code 16. Other list
        ' sets use object 9.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_16 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_16, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection16List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_16
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_16
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection16List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The field list is saved as section 48. Only ID, position and flag are written, with no
        ' per-item values.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_48 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_16, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetFieldList().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_16
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_48
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetFieldList(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Sections 17, 23, 20, 21 and 22 follow in that order, each from its own list, all with
        ' object 9 and one-based positions.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_17 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection17List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_17
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection17List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 23 comes from its list, with the same key, position and flag rules as the other
        ' object-9 sets.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_23 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection23List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_23
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection23List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 20 rows are matched by the item Tag, just like the neighbouring sets.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_20 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection20List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_20
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection20List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The section 21 set is written and then passed to ProcesarEliminados with its list.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_21 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection21List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_21
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection21List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 22 is the last list saved before the order statement runs.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_22 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection22List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_22
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection22List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' This statement, built from _endTicks and _parentId, runs before the order rows are
        ' queried, so the query below sees its effect.
        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072555937) & _endTicks & StringResolver.Decode(-2072555846) & _parentId, False)

        ' Order rows are queried by _endTicks alone, and only their position column is updated. No
        ' rows are inserted here.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072555858) & _endTicks, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetOrderList().Items
                ' Each order-list item needs an existing row whose key matches its Tag; element 0
                ' of an empty Select result would raise an exception.
                drCat = Valores.Select(StringResolver.Decode(-2072605415) & CStr(item.Tag))(0)
                ' The position goes into the column keyed -2072616119, one-based: the third item
                ' is stored as 3.
                drCat.Item(StringResolver.Decode(-2072616119)) = item.Index + 1
                drCat = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            ' Unlike the other sets, this one passes a different pair of column keys to
            ' ProcesarEliminados, matching the order table's key layout.
            FormManager.Connection.ProcesarEliminados(GetOrderList(), Valores, StringResolver.Decode(-2072555798), StringResolver.Decode(-2072614484))
        End Using

        ' Sections 25, 26, 27 and 29 use the same pattern as sections 17 to 22.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_25 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection25List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_25
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection25List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 26 is saved from its list with object 9.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_26 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection26List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_26
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection26List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 27 follows the same insert-or-update rule, keyed by the item Tag.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_27 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection27List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_27
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection27List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' Section 29 is the last object-9 list.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_29 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_9, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection29List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_9
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_29
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection29List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        lvPermiteBorrar = Nothing
        ' The selected grid row's Tag is captured before the loop, so it can be redrawn after
        ' every row has been saved.
        If GetRecordGrid().SelectedRows.Count > 0 Then lvPermiteBorrar = GetRecordGrid().SelectedRows(0).Tag

        ' Each record-grid row carries a CaptureGrid in its Tag. Its ItemId, not _endTicks, is the
        ' parent key for that row's child set.
        For Each drow As DataGridViewRow In GetRecordGrid().Rows
            capNota = drow.Tag
            ' This query filters by the row's ItemId, type
            ' Relacionar_notas_de_credito_con_facturas, section 45 and object 12.
            Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & capNota.ItemId & StringResolver.Decode(-2072623350) & dcTipoObjeto.Relacionar_notas_de_credito_con_facturas & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_45 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_12, StringResolver.Decode(-2072623147), True, True)
                ' RedrawLines runs before the pending capture's lines are read, so the lines below
                ' reflect any change it makes.
                capNota.RedrawLines()

                ' For every grid row, the lines come from GetPendingCapture. Its state at each
                ' iteration decides what that ItemId receives.
                For Each linea As capLinea In GetPendingCapture().Lineas
                    vQuery = Valores.Select(StringResolver.Decode(-2072623280) & linea.ID)

                    'Si la linea Se está dando de alta, se crea un objeto nuevo en el dataTable
                    If vQuery.Length = 0 Then
                        dr = Valores.NewRow()
                        Valores.Rows.Add(dr)

                        'Inicializa valores predeterminados del renglón
                        FormManager.Connection.ValoresPredeterminados(Valores, dr)
                        'Valores obligatorios que hay guardar manualmente
                        dr(StringResolver.Decode(-2072623281)) = capNota.ItemId
                        dr(StringResolver.Decode(-2072622661)) = linea.ID
                        dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Relacionar_notas_de_credito_con_facturas
                        dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_12
                        dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_45
                    Else
                        dr = vQuery(0)
                    End If
                    dr(StringResolver.Decode(-2072623175)) = linea.Adicional(StringResolver.Decode(-2072549484))
                    dr(StringResolver.Decode(-2072623077)) = CInt(linea.Valor(StringResolver.Decode(-2072549500)))
                    ' As in section 14, the order column takes linea.Index without adding 1.
                    dr(StringResolver.Decode(-2072623181)) = linea.Index
                    dr(StringResolver.Decode(-2072623977)) = 1
                    dr = Nothing
                Next
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                ' Saving and ProcesarEliminados run once per grid row, so a grid with no rows
                ' writes nothing to section 45.
                FormManager.Connection.ProcesarEliminados(GetPendingCapture(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
            End Using
            capNota = Nothing
        Next

        If Not lvPermiteBorrar Is Nothing Then
            ' The grid that was selected when saving began is redrawn last. This is skipped when
            ' no row was selected.
            lvPermiteBorrar.RedrawLines()
        End If

        ' Required fields are stored against _endTicks and type Nota_de_credito, along with
        ' _elapsedTicks.
        FormManager.Connection.GuardarCamposRequeridos(_elapsedTicks, GetRequiredFields(), dcTipoObjeto.Nota_de_credito, _endTicks)

        ' Section 35 uses object code 13 and is the final child set saved.
        Using Valores As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & _endTicks & StringResolver.Decode(-2072623350) & dcTipoObjeto.Nota_de_credito & StringResolver.Decode(-2072623236) & tsSeccion.Seccion_35 & StringResolver.Decode(-2072623250) & dcTipoObjeto.Objeto_13, StringResolver.Decode(-2072623147), True, True)
            For Each item As ListViewItem In GetSection35List().Items
                vQuery = Valores.Select(StringResolver.Decode(-2072623280) & CStr(item.Tag))
                If vQuery.Length = 0 Then
                    dr = Valores.NewRow()
                    Valores.Rows.Add(dr)

                    'Inicializa valores predeterminados del renglón
                    FormManager.Connection.ValoresPredeterminados(Valores, dr)
                    'Valores obligatorios que hay que guardar manualmente (como los componentes de la llave)
                    dr(StringResolver.Decode(-2072623281)) = _endTicks
                    dr(StringResolver.Decode(-2072622661)) = item.Tag
                    dr(StringResolver.Decode(-2072616119)) = dcTipoObjeto.Nota_de_credito
                    dr(StringResolver.Decode(-2072623971)) = dcTipoObjeto.Objeto_13
                    dr(StringResolver.Decode(-2072621564)) = tsSeccion.Seccion_35
                Else
                    dr = vQuery(0)
                End If
                dr(StringResolver.Decode(-2072623181)) = item.Index + 1
                dr(StringResolver.Decode(-2072623977)) = 1
                dr = Nothing
            Next
            FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
            FormManager.Connection.ProcesarEliminados(GetSection35List(), Valores, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))
        End Using

        ' The flag is cleared only after every block has completed. An exception in any block
        ' leaves it set, so the next save rewrites all children.
        _changePending = False
        Return True

    End Function

End Class
