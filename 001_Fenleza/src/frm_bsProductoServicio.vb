' Base form logic for product and service catalog screens: it sets up objCaptura grids by control
' name, fills them from database queries (alternate codes, unit types, taxes, inventory), checks
' them and writes them back through AppGlobals.Connection. The Cargar, Comprobar and Guardar
' methods work on the current record through the inherited Indice and Empresa values, and all
' messages come from MensajePantallaReferencia keyed by Nombre. The protected fields carry state
' between calls. LeerTipoUnidad and CargarFactorUnidadBasica set UnidadFija and
' IndiceFactorUnidadBasica, which CargarTipoUnidad, GuardarTipoUnidad and GuardarCodigoAlterno
' later read, so those two run first. A grid must pass through PrepararCaptura before it is
' loaded, since the loaders use the column names created there and CargarImpuestos does nothing on
' a grid without columns.
Partial Public Class frm_bsProductoServicio
    'Propiedades comunes a todos los componentes de consulta: almacenes, impuestos y monedas
    Protected TipoProducto As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Copy of Tipos_Unidades.Unidad set by LeerTipoUnidad, and 0 when the unit type is not found.
    ''' A value of 1 locks the conversion cells in CargarTipoUnidad and makes GuardarTipoUnidad
    ''' store 0 instead of the ratio.
    ''' </summary>
    Protected UnidadFija As Byte
    ''' <summary>
    ''' Factor index of the basic unit for the current unit type, or 0 when none was found. It is
    ''' the default for empty unit boxes, it marks the read-only basic row in the Cantidades grid,
    ''' and it is passed to GuardarIndice.
    ''' </summary>
    Protected IndiceFactorUnidadBasica As Long
    ''' <summary>
    ''' Set only by VerificarBloqueoPorUso; True once the product has inventory operations or lot
    ''' entries.
    ''' </summary>
    Protected BloqueoPorUso As Boolean = False
    Protected CaracteristicasModificado As Boolean = False

    Public Sub New()
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a  InitializeComponent().

    End Sub

    ''' <summary>
    ''' Iniciar runs once per grid, guarded by Cargado, and columns are added only to a grid that
    ''' has none, so repeated calls do no harm. A grid whose Name is not listed below is started but
    ''' gets no columns. Dibujar is turned off while columns are added and back on afterwards, as
    ''' the loaders below also do.
    ''' </summary>
    Protected Sub PrepararCaptura(ByVal Objeto As objCaptura.Captura)
        With Objeto
            If .Cargado = False Then
                Select Case DirectCast(Objeto, Control).Name
                    Case "Cantidades", "CodigosAlternos"
                        ' Cantidades and CodigosAlternos pass 26 as the last Iniciar argument, and
                        ' every other grid passes 0.
                        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                    Case Else
                        .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
                End Select
            End If
            ' The column layout is chosen by the control's Name, so renaming a grid in the
            ' designer leaves it without columns.
            Select Case DirectCast(Objeto, Control).Name
                Case "Impuestos"
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        ' Each header text comes from MensajePantallaReferencia with the screen
                        ' name, the grid's section and a message number.
                        .AgregarColumna("Codigo_Alterno", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Impuestos", 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captSolo, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Bloqueado", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Impuestos", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captBoolean, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        ' The Codigo column takes the width that is left: a grid 600 pixels wide
                        ' gives 600 - 150 - 130 = 320.
                        .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Impuestos", 3, String.Empty), Objeto.Width - 150 - 130, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .Dibujar = True
                    End If
                Case "Cantidades"
                    'Validar el contenido de dibujar
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        ' The names CodigoUnidadCaptura, Razon_Conversion and Codigo_Alterno must
                        ' match those used by CargarFactorUnidadBasica, CargarTipoUnidad,
                        ' ComprobarTipoUnidad and GuardarTipoUnidad.
                        .AgregarColumna("CodigoUnidadCaptura", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cantidades", 1, String.Empty), 80, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captBoolean, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.captVisible, 0)
                        ' The conversion ratio is required and uses the company's decimal places
                        ' for quantities.
                        .AgregarColumna("Razon_Conversion", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cantidades", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captSolo, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captObligatorio, 0)
                        ' Codigo_Alterno is hidden in this grid, but the code still reads it and
                        ' saves it.
                        .AgregarColumna("Codigo_Alterno", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cantidades", 3, String.Empty), 180, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captSolo, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captInvisible, 0)
                        .Dibujar = True
                    End If
                Case "Costos"
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Costos", 1, String.Empty), 120, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Costo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Costos", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captSolo, _datosEmpresa.DecimalPreciosVenta, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captOpcional, 0)
                        .Dibujar = True
                    End If
                Case "PreciosPublicoVenta"
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        ' The Codigo column here fills the grid width minus 130 pixels.
                        .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "PreciosPublicoVenta", 2, String.Empty), Objeto.Width - 130, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Precio", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "PreciosPublicoVenta", 1, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captSolo, 4, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captOpcional, 0)
                        .Dibujar = True
                    End If
                Case "ComposicionLista"
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        ' Rows for this grid are loaded right after its columns, so Unidades is
                        ' queried only the first time the grid is prepared.
                        .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ComposicionLista", 1, String.Empty), Objeto.Width - 130, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Bloqueado", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "ComposicionLista", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captSolo, 4, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captOpcional, 0)
                        ' The loaded lines get Unidades indices as IDs, and CargarImpuestos and
                        ' GuardarImpuestos turn those IDs into ElementoNN column names.
                        CargarImpuestosUnidades(Objeto, DrataLor.Estructuras.imImpuestos.Impuestos)
                        .Dibujar = True
                    End If
                Case "CodigosAlternos"
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        ' These column names are the ones CargarInventario fills and
                        ' GuardarInventario reads back.
                        .AgregarColumna("Almacen", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 1, String.Empty), 60, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Codigo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 2, String.Empty), 150, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captNinguna, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Nuevo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 14, String.Empty), 80, objCaptura.Captura.celTipoCampo.captTexto, objCaptura.Captura.celEditable.captMultiSel, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Cantidad", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 4, String.Empty), 80, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captSolo, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.captOpcional, 0)
                        ' Tipo Unidad is hidden; CargarInventario puts the Existencia value into
                        ' it.
                        .AgregarColumna("Tipo Unidad", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 5, String.Empty), 80, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captNinguna, _datosEmpresa.DecimalCantidades, HorizontalAlignment.Center, objCaptura.Captura.celOpcional.captInvisible, 0)
                        .AgregarColumna("Costo", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 9, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captNinguna, _datosEmpresa.DecimalCostosCompra, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Costo Promedio", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 8, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captNinguna, _datosEmpresa.DecimalCostosCompra, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captVisible, 0)
                        .AgregarColumna("Existencia", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "CodigosAlternos", 15, String.Empty), 100, objCaptura.Captura.celTipoCampo.captNumero, objCaptura.Captura.celEditable.captNinguna, _datosEmpresa.DecimalCostosCompra, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.captVisible, 0)
                        .Dibujar = True
                    End If
            End Select
        End With
    End Sub

    Protected Sub CambiarTitulo(ByVal Texto As TextBox)
        Dim lTitulo As String = String.Empty
        Dim lTexto As String = String.Empty
        ' Only two text box names, taken from StringDecoder, are recognised. Any other box leaves
        ' lTitulo empty, so the header is not touched.
        Select Case Texto.Name
            Case StringDecoder.GetString(-943665597)
                lTitulo = StringDecoder.GetString(-943628425)
                lTexto = Texto.Text
            Case StringDecoder.GetString(-943669537)
                lTitulo = "LBTituloLinea2"
                lTexto = Texto.Text
        End Select
        ' Only the name and description boxes change the header, on the title and second lines
        ' that BuildSidebarPanel gives.
        If lTitulo.Length > 0 Then AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), lTitulo, lTexto, 0)
    End Sub

    ''' <summary>
    ''' Fills the grid only once: it leaves at once if the grid already has lines. Each Unidades row
    ''' for the element and company becomes a line whose ID is the row's Indice, with Codigo shown
    ''' in Codigo and Nombre in the Bloqueado cell.
    ''' </summary>
    Private Sub CargarImpuestosUnidades(ByVal Objeto As objCaptura.Captura, ByVal Elemento As DrataLor.Estructuras.imImpuestos)
        With Objeto
            If .TotalLineas > 0 Then Exit Sub
            Using lConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT *  FROM Unidades WHERE Elemento = " & Elemento & " AND Empresa = " & Empresa, True)
                For Each lRegistro As DataRow In lConsulta.Rows
                    .AgregarLinea(lRegistro("Indice"), False, Nothing, False, 0)
                    ' After AgregarLinea, TotalLineas is the number of the new line, so line
                    ' numbers count from 1.
                    Dim lLinea As Integer = .TotalLineas
                    .Valor("Codigo", lLinea) = lRegistro("Codigo")
                    .Valor("Bloqueado", lLinea) = lRegistro("Nombre")
                Next
            End Using
        End With

    End Sub

    ''' <summary>
    ''' Returns the Codigo of the first matching factor, or an empty string when the index has no
    ''' factor, for example 0.
    ''' </summary>
    Protected Function CargarCodigoFactorUnidad(ByVal mIndiceFactorUnidad As Long) As String
        With AppGlobals.Connection
            Using lConsulta As DataTable = .Consultar("SELECT Codigo FROM vConsultaFactoresUnidades WHERE Indice = " & mIndiceFactorUnidad, True)
                If lConsulta.Rows.Count > 0 Then
                    Return lConsulta.Rows(0)("Codigo")
                Else
                    Return String.Empty
                End If
            End Using
        End With
    End Function

    ''' <summary>
    ''' Takes IndiceFactorUnidadBasica from the first row marked as the basic unit for the type.
    ''' When there is no match, the field is reset to 0, and a message is shown unless TipoProducto
    ''' is dcFactorUnidad.
    ''' </summary>
    Protected Sub CargarFactorUnidadBasica(ByVal IndiceTipoUnidad As Long)
        Using lConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM vConsultaUnidadesBasicas WHERE IndiceTipoUnidad = " & IndiceTipoUnidad & " AND UnidadBasica = 1", True)
            If lConsulta.Rows.Count > 0 Then
                IndiceFactorUnidadBasica = lConsulta.Rows(0)("IndiceFactorUnidad")
            Else
                If Me.TipoProducto <> DrataLor.Estructuras.dcTipoObjeto.dcFactorUnidad Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsGeneral, 4, String.Empty), MsgBoxStyle.Information, Titulo)
                End If
                IndiceFactorUnidadBasica = 0
            End If
        End Using
    End Sub
    'Se usa para TipoUnidades que no permite más de una linea
    Protected Sub CargarFactorUnidadBasica(ByVal Objeto As objCaptura.Captura, ByVal Codigo As String, ByVal IndiceTipoUnidad As Long)
        ' Rebuilds the grid around the basic unit of the type. The grid is cleared, and only when
        ' IndiceTipoUnidad is above 0 is it filled and IndiceFactorUnidadBasica updated. With 0,
        ' the grid ends empty and the field keeps its old value.
        With Objeto
            .Dibujar = False
            ' The lock set here is released at the end of the method, together with turning
            ' Dibujar back on.
            .Bloqueado(True) = True
            .BorrarLineas(False)
            If IndiceTipoUnidad > 0 Then
                Using lConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM vConsultaUnidadesBasicas WHERE IndiceTipoUnidad = " & IndiceTipoUnidad & " AND UnidadBasica = 1", True)
                    If lConsulta.Rows.Count > 0 Then
                        For Each lRegistro As DataRow In lConsulta.Rows
                            .AgregarLinea(0, False, Nothing, False, 0)
                            .Valor("CodigoUnidadCaptura", 1) = lRegistro("CodigoFactor")
                            .Valor("Razon_Conversion", 1) = lRegistro("Nombre")
                            .Valor("Codigo_Alterno", 1) = Codigo
                            ' All three cells are made read-only so the basic unit row cannot be
                            ' edited.
                            .CeldaEditable("CodigoUnidadCaptura", 1) = objCaptura.Captura.celEditable.captNinguna
                            .CeldaEditable("Razon_Conversion", 1) = objCaptura.Captura.celEditable.captNinguna
                            .CeldaEditable("Codigo_Alterno", 1) = objCaptura.Captura.celEditable.captNinguna
                            ' The factor index is kept in Adicional: ComprobarTipoUnidad rejects a
                            ' line where it is 0, and GuardarTipoUnidad saves it as Elemento.
                            .Adicional("CodigoUnidadCaptura", 1) = CLng(lRegistro("IndiceFactorUnidad"))
                            Me.IndiceFactorUnidadBasica = lRegistro("IndiceFactorUnidad")
                        Next
                    Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, idsGeneral, 4, String.Empty), MsgBoxStyle.Information, Titulo)
                        Me.IndiceFactorUnidadBasica = 0
                    End If
                End Using
            End If
            .Dibujar = True
            .Bloqueado(True) = False
        End With
    End Sub

    ''' <summary>
    ''' Looks up the unit type whose index is in the type box's Tag, stores its Unidad in UnidadFija
    ''' and shows its name. Each unit control that is not Nothing and whose Tag converts to 0 gets
    ''' IndiceFactorUnidadBasica as its Tag, then shows that factor's code. Every Tag must therefore
    ''' hold a number, and the basic factor should be loaded first or 0 is kept.
    ''' </summary>
    Protected Sub LeerTipoUnidad(ByVal TextoTipoUnidad As TextBox, ByVal TextoUnidadEntrada As TextBox, ByVal TextoUnidadSalida As TextBox, ByVal EtiquetaUnidadSalida As Label)
        Using lConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT Unidad, Nombre FROM dbo.Tipos_Unidades WHERE Indice = " & TextoTipoUnidad.Tag, True)
            If lConsulta.Rows.Count > 0 Then
                With lConsulta.Rows(0)
                    UnidadFija = .Item("Unidad")
                    TextoTipoUnidad.Text = .Item("Nombre")
                    If TextoUnidadEntrada IsNot Nothing Then
                        ' Example: if the Tag is 0 and the basic factor is 12, the Tag becomes 12
                        ' and the box shows the code of factor 12.
                        If CLng(TextoUnidadEntrada.Tag) = 0 Then TextoUnidadEntrada.Tag = IndiceFactorUnidadBasica
                        TextoUnidadEntrada.Text = CargarCodigoFactorUnidad(TextoUnidadEntrada.Tag)
                    End If
                    If TextoUnidadSalida IsNot Nothing Then
                        If CLng(TextoUnidadSalida.Tag) = 0 Then TextoUnidadSalida.Tag = IndiceFactorUnidadBasica
                        TextoUnidadSalida.Text = CargarCodigoFactorUnidad(TextoUnidadSalida.Tag)
                    End If
                    If EtiquetaUnidadSalida IsNot Nothing Then
                        If CLng(EtiquetaUnidadSalida.Tag) = 0 Then EtiquetaUnidadSalida.Tag = IndiceFactorUnidadBasica
                        EtiquetaUnidadSalida.Text = CargarCodigoFactorUnidad(EtiquetaUnidadSalida.Tag)
                    End If
                End With
            Else
                ' For an unknown type, only UnidadFija is reset; the text boxes keep their
                ' contents.
                UnidadFija = 0
            End If
        End Using
    End Sub
    'Usada para proveedores, impuestos y monedas
    Protected Function ComprobarGeneral(ByVal Codigo As TextBox, ByVal MostrarMoneda As DrataLor.ocxMostrarMoneda) As Boolean
        ' Checks run in this order: required window fields, uniqueness of the code in
        ' Codigos_Alternos for the company, then a selected currency. The first failure selects
        ' the tab concerned, focuses the control, shows a message and returns False.
        Dim lValidacion As DrataLor.Estructuras.ValidacionCampo

        lValidacion = AppGlobals.Connection.ValidarCamposVentana(Me, Campos)
        If lValidacion.Valido = False Then
            ' The validation result tells which tab holds the missing field, and that tab is
            ' selected before the message appears.
            ObtenerFichas().BotonSeleccionado(False, False) = lValidacion.IndiceContenido
            MsgBox(AppGlobals.Variables.MostrarSistema("Faltan_Campos", CInt(lValidacion.MensajeError)), MsgBoxStyle.Information, Titulo)
            AppGlobals.Functions.DarFoco(lValidacion.Objeto, True)
            Return False
        End If
        ' The code is upper-cased in the box itself before the query, because GuardarIndice stores
        ' codes in upper case and the comparison has to match them.
        Codigo.Text = Codigo.Text.ToUpper
        ' Single quotes are doubled so that a code such as AB'C becomes AB''C inside the SQL
        ' literal.
        If AppGlobals.Connection.Duplicado("SELECT * From Codigos_Alternos WHERE Codigo_Alterno = '" & Codigo.Text.Replace("'", "''") & "' AND Empresa = " & Empresa, Indice) Then
            ObtenerFichas().BotonSeleccionado(False, False) = 1
            AppGlobals.Functions.DarFoco(Codigo, False)
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsCatalogo, 1, String.Empty), MsgBoxStyle.Information, Titulo)
            Return False
        Else
            If AppGlobals.Connection.Duplicado("SELECT * FROM dbo.Codigos_Alternos WHERE Empresa = " & Empresa & " AND Codigo_Alterno = '" & Codigo.Text.Replace("'", "''") & "'", Indice) Then
                ObtenerFichas().BotonSeleccionado(False, False) = 1
                AppGlobals.Functions.DarFoco(Codigo, False)
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsCatalogo, 1, String.Empty), MsgBoxStyle.Information, Titulo)
                Return False
            Else
                ' A currency index of 0 counts as no currency selected.
                If MostrarMoneda.IndiceMoneda(0D) = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(MostrarMoneda, True)
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsCatalogo, 3, String.Empty), MsgBoxStyle.Information, Titulo)
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks lines in grid order and stops at the first one that fails. A line fails if its
    ''' Adicional Bloqueado value is 0, or if its upper-cased Codigo_Alterno is reported as a
    ''' duplicate. An empty grid returns True.
    ''' </summary>
    Protected Function ComprobarCodigoAlterno(ByVal Objeto As objCaptura.Captura) As Boolean
        Dim lLinea As objCaptura.Captura.capLinea
        Dim lActivo As Byte
        For Each lLinea In Objeto.Lineas
            With lLinea
                lActivo = 1
                ' The lActivo flag makes the duplicate query run only when the first check passed,
                ' so each failing line gives a single message.
                If .Adicional("Bloqueado") = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsGeneral, 8, String.Empty), MsgBoxStyle.Information, Titulo)
                    lActivo = 0
                End If
                If lActivo = 1 AndAlso AppGlobals.Connection.Duplicado("SELECT * From Codigos_Alternos WHERE Codigo_Alterno = '" & CType(.Valor("Codigo_Alterno"), String).ToUpper.Replace("'", "''") & "' AND Empresa = " & Empresa, Indice) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsCatalogo, 1, String.Empty), MsgBoxStyle.Information, Titulo)
                    lActivo = 0
                End If
                If lActivo = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(Objeto, False)
                    Return False
                End If
            End With
        Next
        Return True
    End Function

    ''' <summary>
    ''' Fails on an empty grid, on any line without a factor index in Adicional, and on any
    ''' non-blank code that is a duplicate. Every failure selects tab 2 and focuses the grid.
    ''' </summary>
    Protected Function ComprobarTipoUnidad(ByVal Objeto As objCaptura.Captura) As Boolean
        'Verificar que al menos este la unidad básica
        If Objeto.TotalLineas = 0 Then
            ObtenerFichas().BotonSeleccionado(False, False) = 2
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsGeneral, 4, String.Empty), MsgBoxStyle.Information, Titulo)
            AppGlobals.Functions.DarFoco(Objeto, False)
            Return False
        End If
        'Validar que los factores no se repitan
        For Each lLinea As objCaptura.Captura.capLinea In Objeto.Lineas
            Dim lLineaActiva As Byte = 1
            With lLinea
                If .Adicional("CodigoUnidadCaptura") = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsGeneral, 9, String.Empty), MsgBoxStyle.Information, Titulo)
                    lLineaActiva = 0
                End If
                ' Codes that are blank after Trim, such as three spaces, skip the database check
                ' entirely.
                If lLineaActiva = 1 AndAlso Not CType(.Valor("Codigo_Alterno"), String).Trim.Length = 0 AndAlso AppGlobals.Connection.Duplicado("SELECT * From Codigos_Alternos WHERE Codigo_Alterno = '" & CType(.Valor("Codigo_Alterno"), String).ToUpper.Replace("'", "''") & "' AND Empresa = " & Empresa, Indice) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, idsCatalogo, 1, String.Empty), MsgBoxStyle.Information, Titulo)
                    lLineaActiva = 0
                End If
                If lLineaActiva = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    AppGlobals.Functions.DarFoco(Objeto, False)
                    Return False
                End If
            End With
        Next
        Return True
    End Function

    ''' <summary>
    ''' Clears the grid and reloads it from Codigos_Alternos for the current Indice. Each line's ID
    ''' is the row's ID, which lets ProcesarEliminados in GuardarCodigoAlterno match grid lines back
    ''' to rows. Adicional Bloqueado holds IndiceFactor; ComprobarCodigoAlterno requires it to be
    ''' non-zero, and GuardarCodigoAlterno passes it on to GuardarIndice.
    ''' </summary>
    Protected Sub CargarCodigoAlterno(ByVal Objeto As objCaptura.Captura)
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Codigos_Alternos WHERE Indice = " & Indice & " ORDER BY Indice", True)
            With Objeto
                .Dibujar = False
                .BorrarLineas(False)
                For Each lRegistro As DataRow In lRegistros.Rows
                    .AgregarLinea(lRegistro("ID"), False, Nothing, False, 0)
                    Dim lLinea As Integer = .TotalLineas
                    lLinea = .TotalLineas
                    .Valor("Codigo_Alterno", lLinea) = lRegistro("Codigo_Alterno")
                    .Valor("Bloqueado", lLinea) = lRegistro("Visible")
                    ' The Codigo cell shows the Cantidad column after it is passed through
                    ' LicenseManager.DecodeCipherText.
                    .Valor("Codigo", lLinea) = LicenseManager.DecodeCipherText(CStr(lRegistro("Cantidad")))
                    .Adicional("Bloqueado", lLinea) = CLng(lRegistro("IndiceFactor"))
                Next
                .Dibujar = True
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Loads the product's unit factors ordered by Referencia and skips rows whose UnidadBasica
    ''' equals UnidadFija, so LeerTipoUnidad must already have set UnidadFija. Line IDs are
    ''' ID_FactorUnidad values, which GuardarTipoUnidad looks up with its ID filter.
    ''' </summary>
    Protected Sub CargarTipoUnidad(ByVal Objeto As objCaptura.Captura)
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar(String.Concat("SELECT * FROM vconsultaunidades WHERE IndiceProducto = ", Indice, " AND UnidadBasica <> ", UnidadFija, " ORDER BY Referencia"), True)
            Dim lLinea As Integer
            Dim lRegistro As DataRow
            With Objeto
                .Dibujar = False
                .BorrarLineas(False)
                For Each lRegistro In lRegistros.Rows
                    .AgregarLinea(lRegistro("ID_FactorUnidad"), False, Nothing, False, 0)
                    lLinea = .TotalLineas
                    .Valor("CodigoUnidadCaptura", lLinea) = lRegistro("CodigoFactor")
                    .Valor("Razon_Conversion", lLinea) = lRegistro("Razon_Conversion")
                    ' A stored ratio of 0 is shown as 1, so a row never displays a zero
                    ' conversion.
                    If CDec(.Valor("Razon_Conversion", lLinea)) = 0 Then .Valor("Razon_Conversion", lLinea) = 1D
                    .Valor("Codigo_Alterno", lLinea) = lRegistro("CodigoSistema")
                    .Adicional("CodigoUnidadCaptura", lLinea) = CLng(lRegistro("Indice_Unidad"))
                    ' The basic unit row is locked by comparing with IndiceFactorUnidadBasica, so
                    ' that field must be loaded before this runs.
                    If .Adicional("CodigoUnidadCaptura", lLinea) = IndiceFactorUnidadBasica Then
                        .CeldaEditable("CodigoUnidadCaptura", lLinea) = objCaptura.Captura.celEditable.captNinguna
                        .CeldaEditable("Razon_Conversion", lLinea) = objCaptura.Captura.celEditable.captNinguna
                        .CeldaEditable("Codigo_Alterno", lLinea) = objCaptura.Captura.celEditable.captNinguna
                    End If
                    ' For fixed-unit types, the ratio is read-only on every row, and
                    ' GuardarTipoUnidad saves 0 for it.
                    If UnidadFija = 1 Then
                        .CeldaEditable("Razon_Conversion", lLinea) = objCaptura.Captura.celEditable.captNinguna
                    End If
                Next
                .Dibujar = True
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Impuestos_Productos holds one row per product, object type and category, with one ElementoNN
    ''' column per tax element. Each grid line's ID chooses the column. The grid needs columns, or
    ''' the method leaves at once, and it needs lines already loaded by CargarImpuestosUnidades.
    ''' With ImpuestoPropio False, the lines keep their current values.
    ''' </summary>
    Protected Sub CargarImpuestos(ByVal Objeto As objCaptura.Captura, ByVal ImpuestoPropio As Boolean)
        Dim lSQL() As String = {"SELECT *  FROM Impuestos_Productos WHERE IndiceProducto = ", Indice, " AND IndiceTipoObjeto = ", CInt(TipoProducto), " AND IndiceTipoCategoria = ", CByte(1)}
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar(String.Concat(lSQL), True)
            With Objeto
                If .TotalColumnas = 0 Then Exit Sub
                .Dibujar = False
                If lRegistros.Rows.Count > 0 Then
                    Dim lRegistro As DataRow = lRegistros.Rows(0)
                    For Each lLinea As objCaptura.Captura.capLinea In .Lineas
                        ' Format pads the ID to at least two digits: ID 7 reads Elemento07 and ID
                        ' 123 reads Elemento123. The resulting column must exist in the query
                        ' result.
                        If ImpuestoPropio Then lLinea.Valor("Bloqueado") = lRegistro("Elemento" & Format(lLinea.ID, "00"))
                    Next
                End If
                .Dibujar = True
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Builds one UNION ALL over the physical, service and kit inventory summaries and refills the
    ''' grid from it. The Costo header comes from MetodoCosteo. That value also picks the cost
    ''' column: 1 last cost, 2 average, 3 and 4 minimum, 5 maximum. Any other value leaves Costo
    ''' empty.
    ''' </summary>
    Protected Sub CargarInventario(ByVal Objeto As objCaptura.Captura, ByVal MetodoCosteo As Byte)
        Dim lSQL() As String
        Dim lRegistro As DataRow
        Dim lLinea As Integer
        Dim lCostoPromedio As String = String.Empty
        ' The Empresa filter and this optional condition come after the Kit SELECT in the string,
        ' so they apply only to that last part of the union.
        If _datosEmpresa.TecnicoAlmacen = 0 Then lCostoPromedio = "AND Costo_Promedio IS NOT NULL"
        lSQL = {"SELECT * FROM vConsultaInventariosResumidos_Fisico WHERE IndiceProducto = ", Indice, " UNION ALL SELECT * FROM vConsultaInventariosResumidos_Servicio WHERE IndiceProducto = ", Indice, " UNION ALL SELECT *  FROM vConsultaInventariosResumidos_Kit WHERE IndiceProducto = ", Indice, " AND Empresa = ", Empresa, " ", lCostoPromedio, " ORDER BY Almacen"}
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar(String.Concat(lSQL), True)
            With Objeto
                .Dibujar = False
                .BorrarLineas(False)
                .TituloColumna("Costo") = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Inventarios", MetodoCosteo, String.Empty)
                For Each lRegistro In lRegistros.Rows
                    ' When a row has no IndiceAlmacen, the line gets ID 0.
                    If lRegistro("IndiceAlmacen") Is DBNull.Value Then
                        .AgregarLinea(0, False, Nothing, False, 0)
                    Else
                        .AgregarLinea(lRegistro("IndiceAlmacen"), False, Nothing, False, 0)
                    End If
                    lLinea = .TotalLineas
                    .Valor("Almacen", lLinea) = lRegistro("Almacen")
                    .Adicional("Almacen", lLinea) = CLng(lRegistro("IndiceAlmacenClave"))
                    .Valor("Codigo", lLinea) = lRegistro("Codigo_Alterno")
                    If lRegistro.IsNull("IndiceProducto") Then
                        .Valor("Cantidad", lLinea) = 0
                        ' When a row has no IndiceProducto, Nuevo is 1 only on the first line
                        ' while the form is in Nuevo mode; every other line gets 0.
                        .Valor("Nuevo", lLinea) = CByte(IIf(.TotalLineas = 1 And Nuevo, 1, 0))
                    Else
                        .Valor("Cantidad", lLinea) = lRegistro("IndiceProducto")
                        .Valor("Nuevo", lLinea) = lRegistro("Nuevo")
                    End If
                    ' Null Entradas, Existencia or Costo_Promedio values leave the cell as the new
                    ' line created it.
                    If Not lRegistro.IsNull("Entradas") Then .Valor("Existencia", lLinea) = CDec(lRegistro("Entradas"))
                    If lRegistro.IsNull("Existencia") = False Then .Valor("Tipo Unidad", lLinea) = CDec(lRegistro("Existencia"))
                    If Not lRegistro.IsNull("Costo_Promedio") Then .Valor("Costo Promedio", lLinea) = lRegistro("Costo_Promedio")
                    Select Case MetodoCosteo
                        Case 1
                            If lRegistro("Costo_Ultimo") IsNot DBNull.Value Then
                                .Valor("Costo", lLinea) = lRegistro("Costo_Ultimo")
                            End If
                        Case 2
                            If lRegistro("Costo_Promedio") IsNot DBNull.Value Then
                                .Valor("Costo", lLinea) = lRegistro("Costo_Promedio")
                            End If
                        Case 3, 4
                            If lRegistro("Costo_Minimo") IsNot DBNull.Value Then
                                .Valor("Costo", lLinea) = lRegistro("Costo_Minimo")
                            End If
                        Case 5
                            If lRegistro("Costo_Maximo") IsNot DBNull.Value Then
                                .Valor("Costo", lLinea) = lRegistro("Costo_Maximo")
                            End If
                    End Select
                Next
                .Dibujar = True
            End With
        End Using
    End Sub

    Protected Sub CargarComponente(ByVal Objeto As objCaptura.Captura)
    End Sub

    ''' <summary>
    ''' Inside this method the Nombre parameter hides the Nombre property. One server time is read
    ''' first and used for every line. Each line is written through GuardarIndice and its ID
    ''' replaced with the saved Indice. The batch is then saved, and ProcesarEliminados compares the
    ''' IDs with the table's rows, so the ID update has to come first.
    ''' </summary>
    Protected Sub GuardarCodigoAlterno(ByVal Objeto As objCaptura.Captura, ByVal Nombre As String, ByVal Descripcion As String, ByVal ProductoVisible As Boolean)
        'Eliminar y actualizar el resto
        Dim lHoraServidor As Date = AppGlobals.Connection.HoraServidor
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Codigos_Alternos WHERE Indice = " & Indice & " ORDER BY Indice", "Codigo_Alterno", True, True)
            Dim lLinea As objCaptura.Captura.capLinea

            For Each lLinea In Objeto.Lineas
                ' Each line is saved with UnidadBasica 1, IndiceProducto_FactorUnidad 0 and the
                ' server time as FechaVencimiento; its Adicional Bloqueado value goes in as the
                ' provider.
                lLinea.ID = GuardarIndice(lRegistros, Indice, CType(lLinea.Valor("Codigo_Alterno"), String).ToUpper, Nombre, Descripcion, ProductoVisible, lLinea.Adicional("Bloqueado"), IndiceFactorUnidadBasica, 1, 0, lHoraServidor)
            Next
            AppGlobals.Connection.Guardar("Codigo_Alterno", True)
            AppGlobals.Connection.ProcesarEliminados(Objeto, lRegistros, "ID", "Indice")
        End Using
    End Sub

    ''' <summary>
    ''' Inside this method Nombre is the parameter, not the screen name. The method saves the
    ''' Cantidades grid into Codigos_Alternos, writes an alternate code row for each line with a
    ''' code, and then deletes the rows the grid no longer holds.
    ''' </summary>
    Protected Sub GuardarTipoUnidad(ByVal Objeto As objCaptura.Captura, ByVal Nombre As String, ByVal Descripcion As String, ByVal ProductoVisible As Boolean)
        Dim lFila As DataRow
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Codigos_Alternos WHERE Indice = " & Indice & " ORDER BY Indice", "Codigo_Alterno", True, True)
            'Se va grabar los datos en el registro principal
            'Se va grabar el codigo alterno del nombre del producto como codigo alterno
            If TipoProducto = DrataLor.Estructuras.dcTipoObjeto.dcFactorUnidad Then
                ' For factor-unit records, the product's existing TipoUnidad = 1 rows are deleted
                ' from the database and removed from the in-memory table, so GuardarIndice later
                ' inserts fresh ones.
                Dim lDatosTipoUnidad As DataRow() = lRegistros.Select("TipoUnidad = 1 AND IndiceProducto = " & Indice)
                Dim lTipoUnidad() As DataRow = lDatosTipoUnidad
                Dim lIndice As Integer = 0
                ' The loop walks the array returned by Select, so removing rows from the table
                ' does not disturb it.
                While lIndice < lTipoUnidad.Length
                    With lTipoUnidad(lIndice)
                        AppGlobals.Connection.Ejecutar("DELETE FROM Codigos_Alternos WHERE Indice = " & CType(.Item("Indice"), Long) & " AND Elemento = 0", False)
                        lRegistros.Rows.Remove(lTipoUnidad(lIndice))
                    End With
                    lIndice += 1
                End While
            End If

            'Se graba el resto de los datos
            Using lRegistrosTemporales As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Codigos_Alternos WHERE Indice = " & Indice, idsCatalogo, True, True)
                For Each lLinea As objCaptura.Captura.capLinea In Objeto.Lineas
                    ' A line whose ID matches no row gets a new row with default values, the
                    ' product Indice and the line's factor index as Elemento.
                    Dim lDatos() As DataRow = lRegistrosTemporales.Select("ID = " & lLinea.ID)
                    If lDatos.Length = 0 Then
                        lFila = lRegistrosTemporales.NewRow
                        lRegistrosTemporales.Rows.Add(lFila)
                        AppGlobals.Connection.ValoresPredeterminados(lRegistrosTemporales, lFila)
                        lFila("Indice") = Indice
                        lFila("Elemento") = lLinea.Adicional("CodigoUnidadCaptura")
                    Else
                        lFila = lDatos(0)
                    End If

                    ' With a fixed unit, 0 is stored; otherwise the grid's ratio is stored, for
                    ' example 12 when UnidadFija is 0 and the ratio is 12.
                    lFila("Codigo_Alterno") = CDec(IIf(UnidadFija = 1, 0, lLinea.Valor("Razon_Conversion")))
                    ' IndiceFactor is 1 only on the row for the basic unit.
                    lFila("IndiceFactor") = CByte(IIf(lLinea.Adicional("CodigoUnidadCaptura") = IndiceFactorUnidadBasica, 1, 0))
                    lFila("Codigo") = CType(lLinea.Valor("Codigo_Alterno"), String).ToUpper
                    AppGlobals.Connection.Guardar(idsCatalogo, False)
                    ' The line takes the saved row's Indice as its ID, and ProcesarEliminados
                    ' below uses it.
                    lLinea.ID = lFila("Indice")
                    ' A non-blank code gets its alternate code row, and for the basic unit,
                    ' Productos_Servicios.UnidadBasica is also pointed at this row. A blank code
                    ' instead deletes the rows for this product and element.
                    If CType(lFila("Codigo"), String).Length > 0 Then
                        GuardarIndice(lRegistros, Indice, CType(lLinea.Valor("Codigo_Alterno"), String), Nombre, Descripcion, ProductoVisible, 0, lLinea.Adicional("CodigoUnidadCaptura"), lFila("IndiceFactor"), lFila("Indice"), Now)
                        If lLinea.Adicional("CodigoUnidadCaptura") = IndiceFactorUnidadBasica Then
                            AppGlobals.Connection.Ejecutar("UPDATE Productos_Servicios SET UnidadBasica = " & CLng(lFila("Indice")) & " WHERE Indice = " & Indice & " AND TipoObjeto = " & TipoProducto, False)
                        End If
                    Else
                        AppGlobals.Connection.Ejecutar("DELETE FROM Codigos_Alternos WHERE Indice = " & Indice & " AND Elemento = " & CLng(lFila("Elemento")), False)
                    End If
                    lFila = Nothing
                Next
                AppGlobals.Connection.Guardar(idsCatalogo, True)
                'Eliminar registros anteriores
                AppGlobals.Connection.ProcesarEliminados(Objeto, lRegistrosTemporales, "ID", "Indice")
            End Using

            'Eliminar registros anteriores
            AppGlobals.Connection.Guardar("Codigo_Alterno", True)
            ' After saving, any alternate code row whose IndiceProducto_FactorUnidad is not an ID
            ' in the grid is deleted with Elemento 0.
            For Each lFila In lRegistros.Rows
                If Objeto.ExisteID(lFila("IndiceProducto_FactorUnidad")) = False Then AppGlobals.Connection.Ejecutar("DELETE FROM Codigos_Alternos WHERE Indice = " & lFila("Indice") & " AND Elemento = 0", False)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Upserts the alternate code row found by TipoUnidad = 1, product, provider and factor unit. A
    ''' new row gets the company, TipoProducto as Elemento, the link index and a Costo_Promedio of
    ''' 0. Whether the row is new or found, the method overwrites code, name, description,
    ''' visibility, basic flag, date and Existencia, saves, and returns the row's Indice.
    ''' </summary>
    Protected Function GuardarIndice(ByVal Datos As DataTable, ByVal IndiceProducto As Long, ByVal Codigo As String, ByVal Nombre As String, ByVal Descripcion As String, ByVal ProductoVisible As Boolean, ByVal IndiceProveedor As Long, ByVal IndiceFactorUnidad As Long, ByVal UnidadBasica As Byte, ByVal IndiceProducto_FactorUnidad As Long, ByVal FechaVencimiento As Date) As Long
        Dim lidsDetalle() As String = {"TipoUnidad = 1 AND IndiceProducto = ", IndiceProducto, " AND Proveedor = ", IndiceProveedor, " AND IndiceFactorUnidad = ", IndiceFactorUnidad}
        Dim lDatos As DataRow()
        With Datos
            lDatos = .Select(String.Concat(lidsDetalle))
            Dim lFila As DataRow
            If lDatos.Length = 0 Then
                lFila = Datos.NewRow
                Datos.Rows.Add(lFila)
                lFila("Empresa") = Empresa
                lFila("IndiceProducto") = IndiceProducto
                lFila("Proveedor") = IndiceProveedor
                lFila("IndiceFactorUnidad") = IndiceFactorUnidad
                lFila("Elemento") = TipoProducto
                lFila("IndiceProducto_FactorUnidad") = IndiceProducto_FactorUnidad
                lFila("Costo_Promedio") = 0
            Else
                lFila = lDatos(0)
            End If
            lFila("Codigo") = Codigo.ToUpper
            ' Name and description are stored lower-cased and passed through QuitarAcento, while
            ' the code is stored upper-cased.
            lFila("Nombre") = AppGlobals.Functions.QuitarAcento(Nombre.ToLower)
            lFila("Descripcion") = AppGlobals.Functions.QuitarAcento(Descripcion.ToLower)
            ' Visible is stored as a byte: 1 for True, 0 for False.
            lFila("Visible") = CByte(IIf(ProductoVisible, 1, 0))
            lFila("UnidadBasica") = UnidadBasica
            lFila("FechaVencimiento") = FechaVencimiento
            lFila("Existencia") = 1
            AppGlobals.Connection.Guardar("Codigo_Alterno", False)
            Dim lID As Long = lFila("Indice")
            lFila = Nothing
            Return lID
        End With
    End Function

    ''' <summary>
    ''' Creates the product's single tax row with default values if it is missing, then writes each
    ''' line's Bloqueado cell into the ElementoNN column named from the line ID, using the same
    ''' naming as CargarImpuestos.
    ''' </summary>
    Protected Sub GuardarImpuestos(ByVal Objeto As objCaptura.Captura)
        Dim lSQL() As String = {"SELECT *  FROM Impuestos_Productos WHERE IndiceProducto = ", Indice, " AND IndiceTipoObjeto = ", CInt(TipoProducto), " AND IndiceTipoCategoria = ", CByte(1)}
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar(String.Concat(lSQL), "Impuestos", True, True)
            Dim lRegistro As DataRow
            If lRegistros.Rows.Count = 0 Then
                lRegistro = lRegistros.NewRow
                lRegistros.Rows.Add(lRegistro)
                AppGlobals.Connection.ValoresPredeterminados(lRegistros, lRegistro)
                lRegistro("IndiceProducto") = Indice
                lRegistro("IndiceTipoObjeto") = TipoProducto
                lRegistro("IndiceTipoCategoria") = DrataLor.Estructuras.imImpuestos.Impuestos
            Else
                lRegistro = lRegistros.Rows(0)
            End If
            For Each lLinea As objCaptura.Captura.capLinea In Objeto.Lineas
                lRegistro("Elemento" & Format(lLinea.ID, "00")) = lLinea.Valor("Bloqueado")
            Next
            AppGlobals.Connection.Guardar("Impuestos", True)
            lRegistro = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' For each grid line, finds the Inventarios_Fisico row by the line's ID, or adds one with
    ''' default values, the product Indice and the line's Adicional Almacen value. It writes the
    ''' line's Cantidad, position and Nuevo values into the row, sets the line ID to the row's
    ''' Indice, and then lets ProcesarEliminados remove rows with no matching line.
    ''' </summary>
    Protected Sub GuardarInventario(ByVal Objeto As objCaptura.Captura)
        Using lRegistros As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Inventarios_Fisico WHERE Indice = " & Indice, "Inventarios", True, True)
            With Objeto
                Dim cLinea As objCaptura.Captura.capLinea
                Dim lRegistro As DataRow
                For Each cLinea In Objeto.Lineas
                    Dim lDatos As DataRow() = lRegistros.Select("ID = " & cLinea.ID)
                    If lDatos.Length = 0 Then
                        lRegistro = lRegistros.NewRow
                        lRegistros.Rows.Add(lRegistro)
                        AppGlobals.Connection.ValoresPredeterminados(lRegistros, lRegistro)
                        lRegistro("Indice") = Indice
                        lRegistro("IndiceProducto") = cLinea.Adicional("Almacen")
                    Else
                        lRegistro = lDatos(0)
                    End If
                    lRegistro("IndiceAlmacen") = cLinea.Valor("Cantidad")
                    lRegistro("IndiceUnidad") = cLinea.Index
                    lRegistro("Costo_Maximo") = cLinea.Valor("Nuevo")
                    AppGlobals.Connection.Guardar("Inventarios", False)
                    cLinea.ID = lRegistro("Indice")
                    lRegistro = Nothing
                Next
                AppGlobals.Connection.Guardar("Inventarios", True)
                AppGlobals.Connection.ProcesarEliminados(Objeto, lRegistros, "ID", "Indice")
            End With
        End Using
    End Sub

    Protected Sub GuardarComponente(ByVal Objeto As objCaptura.Captura)

    End Sub

    ''' <summary>
    ''' Screen key passed to every MensajePantallaReferencia call in this class that does not have
    ''' its own Nombre parameter.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Productos_Servicios"
        End Get
    End Property

    ''' <summary>
    ''' When VerificarExistencia returns 0 for the product, the flag depends on its inventory
    ''' operations total; otherwise it depends on its lot total. In both cases a total above 0 sets
    ''' BloqueoPorUso to True, and anything else sets it to False.
    ''' </summary>
    Protected Sub VerificarBloqueoPorUso()
        'Leer si tiene existencia
        If AppGlobals.Connection.VerificarExistencia(Indice, 0) = 0 Then
            'Leer si tiene movimientos
            Using lFila As DataTable = AppGlobals.Connection.Consultar("SELECT Sum(Total_Operaciones_Inventario) AS Total FROM vConsultaOperacionesInventarios WHERE IndiceProducto = " & Indice, True)
                ' SUM without GROUP BY returns one row even when nothing matches, so Rows(0)
                ' exists and a NULL total counts as no operations.
                If Not lFila.Rows(0).IsNull("Total") AndAlso CLng(lFila.Rows(0).Item("Total")) > 0 Then
                    BloqueoPorUso = True
                    Exit Sub
                End If
                BloqueoPorUso = False
            End Using
            Exit Sub
        End If
        'Leer si esta en algun lote
        Using lFila As DataTable = AppGlobals.Connection.Consultar("SELECT Sum(Total_Productos_Lotes) AS Total FROM vConsultaProductosLotes WHERE IndiceProducto = " & Indice, True)
            ' Example: a product found in two lots has a total of 2, which is above 0, so it
            ' becomes locked.
            If Not lFila.Rows(0).IsNull("Total") AndAlso CLng(lFila.Rows(0).Item("Total")) > 0 Then
                BloqueoPorUso = True
                Exit Sub
            End If
            BloqueoPorUso = False
        End Using
    End Sub
End Class
