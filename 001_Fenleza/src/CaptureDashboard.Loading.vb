' Builds and fills a user control that holds three capture grids (capContadores, capSeries and the
' one returned by GetCapture), along with a toolbar, panels and the header fields of a document.
' Initialize stores the identifiers the other methods read and loads company data once.
' LoadCaptures binds the field handlers and adds the grid columns, some of them from a database
' query. It also builds the toolbar and picks which panel to show by object type. LoadDocument
' then fills the fields, either with defaults for a new document or from a supplied record, and
' sets cell-by-cell edit rules on capSeries from the capContadores rows. SetLocked toggles
' editability, and UnbindAndClear removes the same handlers LoadCaptures added.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class CaptureDashboard
    Inherits System.Windows.Forms.UserControl

#Region " Declaraciones "


    'Estado del documento

    'Campos de ventana

    'Variables globales

    Public Event ContadoresChanged As BusyChangedHandler
    Public Event SeriesChanged As ActionHandler
    Public Event StateChanged As StateChangedHandler

#End Region

    ''' <summary>
    ''' Documento goes to _companyId, Patron to _firstId and Tipo to _activeSelections. LoadDocument
    ''' later uses _activeSelections as the key of its query and overwrites it when it loads an
    ''' existing record.
    ''' </summary>
    Public Sub Initialize(ByVal Documento As Int64, ByVal Patron As Int64, ByVal Tipo As Int64, ByVal Tipo2 As dcTipoObjeto)
        'Guardamos los datos del padre
        Me._companyId = Documento
        Me._activeSelections = Tipo
        Me._firstId = Patron
        Me._objectType = Tipo2

        'Si no hemos cargado los datos de la empresa a cargar...
        If Not Me._companyLoaded Then
            ' The flag is set before the load call, so company data is requested at most once per
            ' control instance, however often Initialize is called.
            Me._companyLoaded = True
            'Las cargamos
            Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, Me._company, Me._companyId, False)
        End If

    End Sub


    Public Sub LoadCaptures(ByVal ID As Int64, ByVal Tipo As dcTipoObjeto)

        Me._objectType = Tipo
        ' A fresh map is built on every call. LoadDocument later passes it to CargarCamposVentana,
        ' so LoadCaptures has to run first for an existing record's fields to be filled.
        Me._cellMap = New Collection

        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Me._cellMap, True, Nothing)

        ' UnbindAndClear passes delegates for the same three methods. .NET delegates compare equal
        ' by target and method, so those calls match these bindings.
        Call AppGlobals.Functions.EnlazarEventosVentana(Me, New System.EventHandler(AddressOf OnTextBoxEnter), New System.EventHandler(AddressOf OnFieldValidated), New System.EventHandler(AddressOf OnFieldEntered), Nothing)

        'Cargamos el objeto de contadores
        With Me.capContadores

            ' Iniciar runs only while the grid reports it is not loaded, so calling LoadCaptures
            ' again does not reinitialise the grid.
            If Not .Cargado Then
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
            End If

            'Si no lo ha cargado... 
            If .TotalColumnas = 0 Then
                ' Drawing is off while columns are added and is switched back on once the last
                ' column is in place.
                .Dibujar = False
                'Columna: Nombre
                Call .AgregarColumna(StringDecoder.GetString(-943640565), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 1, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Bloqueado, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                'Columna: Total
                Call .AgregarColumna(StringDecoder.GetString(-943418905), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.GestionadoPantallaBloqueoSiHayValor, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Obligatorio, 0)
                ' The logical column added here, and the one two columns further down, are the
                ' flags LoadDocument reads on each counter line to decide how capSeries cells
                ' behave.
                Call .AgregarColumna(StringDecoder.GetString(-943419383), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 0, String.Empty), 20, objCaptura.Captura.celTipoCampo.Logico, objCaptura.Captura.celEditable.Gestionado, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943419376), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 3, String.Empty), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.GestionadoPantallaBloqueoSiHayValor, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Obligatorio, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943419356), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 0, String.Empty), 20, objCaptura.Captura.celTipoCampo.Logico, objCaptura.Captura.celEditable.Gestionado, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943419327), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 5, String.Empty), 80, objCaptura.Captura.celTipoCampo.Logico, objCaptura.Captura.celEditable.Gestionado, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943419306), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 6, String.Empty), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.GestionadoPantallaBloqueoSiHayValor, 6, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Obligatorio, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943524481), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943650629), 7, String.Empty), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.Bloqueado, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Facultativo, 0)

                .Dibujar = True

            End If

        End With

        'Cargamos el objeto de series
        With Me.capSeries
            ' capSeries gets the same one-time initialisation as capContadores, with the same
            ' final argument of 26.
            If Not .Cargado Then
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
            End If

            'Si no lo ha cargado... 
            If .TotalColumnas = 0 Then
                .Dibujar = False
                'Columna: Nombre
                Call .AgregarColumna(StringDecoder.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 1, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.GestionablePantallaBloqueo, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Identificador, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943692250), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 2, String.Empty), 160, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.GestionablePantallaBloqueo, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943692643), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943668798), 3, String.Empty), 250, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.GestionablePantallaBloqueo, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)

                'Cargamos las lineas del modelo
                Dim DatosModelo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419267) & CStr(ID) & StringDecoder.GetString(-943668092), True)

                Try
                    Dim DatosModeloLinea As DataRow
                    For Each DatosModeloLinea In DatosModelo.Rows
                        ' The column key is a fixed prefix plus the row's numeric id, and that id
                        ' is also passed as the column ID. For example, row id 12 gives a column
                        ' keyed prefix plus "12" with ID 12. The fixed columns pass 0, so only
                        ' these model columns pass the ID > 0 checks in LoadDocument.
                        Call .AgregarColumna(StringDecoder.GetString(-943679553) & CStr(CLng(DatosModeloLinea.Item(StringDecoder.GetString(-943717056)))), CStr(DatosModeloLinea.Item(StringDecoder.GetString(-943717029))), 100, objCaptura.Captura.celTipoCampo.Entero, objCaptura.Captura.celEditable.GestionadoPantallaBloqueoSiHayValor, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Facultativo, CLng(DatosModeloLinea.Item(StringDecoder.GetString(-943717056))))
                    Next

                Finally
                    ' The table is disposed even if a conversion fails inside the loop. In that
                    ' case the exception leaves before drawing is turned back on.
                    If Not DatosModelo Is Nothing Then DatosModelo.Dispose()
                End Try

                ' These model columns are added only on the first load, while the grid has no
                ' columns. A later call with a different ID keeps the columns from the first one.
                .Dibujar = True

            End If

        End With

        'Cargamos la tercera captura
        With Me.GetCapture()
            If Not .Cargado Then
                ' The third grid is initialised like the other two but with 0 as the last argument
                ' instead of 26.
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 0)
            End If

            'Si no lo ha cargado... 
            If .TotalColumnas = 0 Then
                .Dibujar = False
                'Columna: Nombre
                Call .AgregarColumna(StringDecoder.GetString(-943692747), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.GestionablePantallaBloqueo, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                Call .AgregarColumna(StringDecoder.GetString(-943661157), AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943661261), 2, String.Empty), 200, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Bloqueado, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Facultativo, 0)
                .Dibujar = True
            End If
        End With


        'Si no hay registros...
        If Me.GetMenuStrip().Items.Count = 0 Then

            ' The toolbar is filled only while it has no items, so this runs once. Each addition
            ' reads the strip, changes it and writes it back with SetMenuStrip before the next
            ' addition reads it again.
            Dim Barra As ToolStrip = Me.GetMenuStrip()
            Call AppGlobals.AddToolStripSeparator(Barra, StringDecoder.GetString(-943682002), String.Empty)
            Me.SetMenuStrip(Barra)

            Barra = Me.GetMenuStrip()
            ' The button key passed here is the same key SetLocked uses to show or hide this
            ' button.
            Call AppGlobals.AddToolStripButton(Me.Nombre, Barra, StringDecoder.GetString(-943643069), 1, StringDecoder.GetString(-943692287), String.Empty, 0, New System.EventHandler(AddressOf OnToolItemClick), String.Empty, 1)
            Me.SetMenuStrip(Barra)

        End If


        Select Case Me._objectType
            ' Work orders show the side panel and hide the edit panel. Every other object type
            ' does the reverse.
            Case dcTipoObjeto.OrdenTrabajo

                Me.GetSidePanel().Show()
                Me.GetEditPanel().Hide()

            Case Else

                Me.GetSidePanel().Hide()
                Me.GetEditPanel().Show()

        End Select

        Call Me.GetSearchControl().Cargar(True)

    End Sub

    Public Sub UnbindAndClear()

        ' This detaches the handlers bound in LoadCaptures and clears only capContadores.
        ' capSeries and the third grid keep their contents.
        Call AppGlobals.Functions.DesenlazarEventosVentana(Me, New System.EventHandler(AddressOf OnTextBoxEnter), New System.EventHandler(AddressOf OnFieldValidated), New System.EventHandler(AddressOf OnFieldEntered), Nothing)

        Call Me.capContadores.BorrarTodo(False)

    End Sub

    ''' <summary>
    ''' Estado True means editable. The window lock, the grid locks and the toolbar button all take
    ''' Not Estado, so locking the control shows that button and unlocking it hides the button.
    ''' </summary>
    Public Sub SetLocked(ByVal Estado As Boolean)

        Call AppGlobals.Functions.BloquearVentana(Me, Not Estado)

        ' Dibujar is switched off and straight back on with nothing in between, which leaves
        ' capSeries with drawing enabled before its lock changes below.
        Me.capSeries.Dibujar = False
        Me.capSeries.Dibujar = True

        Me.capContadores.Bloqueado = Not Estado

        ' The third grid's lock is set through its indexed Bloqueado property with True as the
        ' index argument.
        Me.GetCapture().Bloqueado(True) = Not Estado

        Me.Editable = Estado

        ' Counter rows are reloaded only after Initialize has loaded the company data. Balances
        ' are recalculated only when the control is being locked.
        If Me._companyLoaded Then
            Call Me.LoadCounterRows()
            If Not Estado Then
                Call Me.RecalculateBalances()
            End If
        End If

        Me.capSeries.Bloqueado(True) = Not Estado
        Call capContadores.MostrarBloque()
        Call capSeries.MostrarBloque()
        'actualitzem els botons de la barra d'eines

        Call AppGlobals.Functions.BotonVisible(Me.GetMenuStrip(), StringDecoder.GetString(-943643069), Not Estado, False)

    End Sub

    Public Sub LoadDocument(ByVal Nuevo As Boolean, ByVal Crear As Long, ByVal Hash As DataTable)

        ' The busy flag covers the whole load and is cleared only on the last line, so it stays
        ' True if any step throws.
        Me._isBusy = True

        Me._counterId = Crear

        'Si vamos a crear uno nuevo...
        If Nuevo Then

            'Reseteamos los campos de tiempo
            Me.GetFilterTextBox().Text = StringDecoder.GetString(-943711661)
            ' For a new document both time fields start from the same fixed value, and the
            ' supplied Hash table is not read at all.
            Me.GetSearchTextBox().Text = StringDecoder.GetString(-943711661)

            ' The first row of this query supplies the default coverage type, the two dates and
            ' the reference text. With no rows the coverage defaults to 0, both dates are today
            ' and the reference text is left as it was.
            Dim DatosMontaje As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419201) & CStr(Me._activeSelections), True)
            Try
                If DatosMontaje.Rows.Count > 0 Then
                    Dim DatosMontajeFila As DataRow = DatosMontaje.Rows(0)
                    'Establecemos por defecto el tipo de cobertura
                    Me.GetNextButton().Tag = CLng(DatosMontajeFila.Item(StringDecoder.GetString(-943700673)))
                    'Establecemos por defecto la fecha
                    Me.GetCancelButton().Tag = CDate(DatosMontajeFila.Item(StringDecoder.GetString(-943714845)))
                    Me.GetSaveButton().Tag = CDate(DatosMontajeFila.Item(StringDecoder.GetString(-943706937)))
                    ' The reference text is a string field followed directly by a numeric field
                    ' converted from Long, with no separator between them.
                    Me.GetReferenceTextBox().Text = CStr(DatosMontajeFila.Item(StringDecoder.GetString(-943715989))) & CLng(DatosMontajeFila.Item(StringDecoder.GetString(-943715995)))
                    DatosMontajeFila = Nothing
                Else
                    'Si no... ponemos las fechas de hoy
                    Me.GetNextButton().Tag = 0
                    Me.GetCancelButton().Tag = Now.Date
                    Me.GetSaveButton().Tag = Now.Date
                End If
            Finally
                If Not DatosMontaje Is Nothing Then DatosMontaje.Dispose()
            End Try

            ' The visible texts are derived from the Tag values just set: the coverage name, the
            ' two formatted dates and the time between the two dates in hours and minutes.
            Me.GetNextButton().Text = AppGlobals.Variables.MostrarTipoCobertura(AppGlobals.Connection, CLng(Me.GetNextButton().Tag))
            Me.GetCancelButton().Text = AppGlobals.Functions.Formato(Me.GetCancelButton().Tag, tvTipoCampo.Fecha, 0, True, False)
            Me.GetSaveButton().Text = AppGlobals.Functions.Formato(Me.GetSaveButton().Tag, tvTipoCampo.Fecha, 0, True, False)
            Me.GetCodeTextBox().Text = AppGlobals.Functions.MostrarTiempo(CDate(Me.GetCancelButton().Tag), CDate(Me.GetSaveButton().Tag), grTipoTiempo.HorasMinutos)

            ' A new document has no state yet, so the state label is hidden. Only the
            ' existing-record branch shows it, through RefreshDocumentState.
            Me.GetDescriptionLabel().Hide()

            Call Me.LoadCounterRows()

            ' In a new document every model column of capSeries is made editable on screen. This
            ' overrides the lock-once-filled mode the columns were created with.
            For Each capColumnaSerie As objCaptura.Captura.capColumna In Me.capSeries.Columnas
                If capColumnaSerie.ID > 0 Then
                    Me.capSeries.ColumnaEditable(capColumnaSerie.Nombre) = objCaptura.Captura.celEditable.GestionadoPantalla
                End If
            Next

        Else

            'Cargamos el registro
            Dim Datos As DataRow = Hash.Rows(0)

            'Cargamos los registros
            Call AppGlobals.Connection.CargarCamposVentana(Me, Me._cellMap, Hash, StringDecoder.GetString(-943516675), False)

            ' The record's value replaces the one Initialize stored, so the query further down is
            ' keyed by the record rather than by the caller.
            Me._activeSelections = CLng(Datos.Item(StringDecoder.GetString(-943700982)))

            'Establecemos el tipo de cobertura
            Me.GetNextButton().Tag = CLng(Datos.Item(StringDecoder.GetString(-943662848)))
            Me.GetNextButton().Text = AppGlobals.Variables.MostrarTipoCobertura(AppGlobals.Connection, CLng(Datos.Item(StringDecoder.GetString(-943662848))))

            'Establecemos la fecha
            Me.GetCancelButton().Tag = CDate(Datos.Item(StringDecoder.GetString(-943715989)))
            Me.GetSaveButton().Tag = CDate(Datos.Item(StringDecoder.GetString(-943714839)))
            Me.GetCancelButton().Text = AppGlobals.Functions.Formato(Me.GetCancelButton().Tag, tvTipoCampo.Fecha, 0, True, False)
            Me.GetSaveButton().Text = AppGlobals.Functions.Formato(Me.GetSaveButton().Tag, tvTipoCampo.Fecha, 0, True, False)
            Me.GetCodeTextBox().Text = AppGlobals.Functions.MostrarTiempo(CDate(Me.GetCancelButton().Tag), CDate(Me.GetSaveButton().Tag), grTipoTiempo.HorasMinutos)

            ' Both stored values are divided by 60 and truncated. For example, 135 becomes
            ' Int(2.25) = 2.
            Me.GetFilterTextBox().Text = CStr(Int(CInt(Datos.Item(StringDecoder.GetString(-943714819))) / 60))
            Me.GetSearchTextBox().Text = CStr(Int(CInt(Datos.Item(StringDecoder.GetString(-943714825))) / 60))

            ' LoadCounterRows fills capContadores before the loop below reads its lines, and
            ' RecalculateBalances runs after LoadLines has filled the lines.
            Call Me.LoadCounterRows()
            Call Me.LoadLines()
            Call Me.RecalculateBalances()
            Call Me.LoadLineItems()

            'Adecuaciones para ordenes de trabajo
            Dim DatosTiempo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419201) & CStr(Me._activeSelections), True)
            Try
                If DatosTiempo.Rows.Count > 0 Then
                    Dim DatosTiempoFila As DataRow = DatosTiempo.Rows(0)
                    Me.GetReferenceTextBox().Text = CStr(DatosTiempoFila.Item(StringDecoder.GetString(-943715989))) & CLng(DatosTiempoFila.Item(StringDecoder.GetString(-943715995)))
                    'Lo deshabilitamos porque no interesa que el usuario pueda modificarlo.
                    Me.GetCodeTextBox().Enabled = False

                    DatosTiempoFila = Nothing
                End If
            Finally
                If Not DatosTiempo Is Nothing Then DatosTiempo.Dispose()
            End Try

            For Each capColumnaSerie As objCaptura.Captura.capColumna In Me.capSeries.Columnas
                If capColumnaSerie.ID > 0 Then
                    Me.capSeries.ColumnaEditable(capColumnaSerie.Nombre) = objCaptura.Captura.celEditable.GestionadoPantalla
                End If
            Next

            ' The key is built with the same prefix used when the model columns were created, so
            ' counter line ID N refers to the series column created for model row N.
            For Each capLineaContador As objCaptura.Captura.capLinea In capContadores.Lineas
                Dim RefCol As String = StringDecoder.GetString(-943679553) & CStr(capLineaContador.ID)

                ' Both flags are converted with CByte and compared with Or, so both are always
                ' evaluated. If either flag is 1, the whole series column is locked, and
                ' individual cells may still be reopened below.
                If CByte(capLineaContador.Valor(StringDecoder.GetString(-943419383))) = 1 Or CByte(capLineaContador.Valor(StringDecoder.GetString(-943419327))) = 1 Then
                    Me.capSeries.ColumnaEditable(RefCol) = objCaptura.Captura.celEditable.Bloqueado
                End If

                For Each capLineaSeries As objCaptura.Captura.capLinea In Me.capSeries.Lineas
                    ' A cell is opened (lock-once-filled, transparent) only if its series row
                    ' marks that column with Adicional = 1 and the counter line has one of the
                    ' flags set. For example, counter 12 with its first flag at 1 opens only the
                    ' cells of rows whose Adicional for prefix plus "12" is 1; every other cell in
                    ' that column is locked and grey.
                    If capLineaSeries.Adicional(RefCol) = 1 Then
                        If CByte(capLineaContador.Valor(StringDecoder.GetString(-943419383))) = 1 Or CByte(capLineaContador.Valor(StringDecoder.GetString(-943419327))) = 1 Then
                            capLineaSeries.CeldaEditable(RefCol) = objCaptura.Captura.celEditable.GestionadoPantallaBloqueoSiHayValor
                            capLineaSeries.ColorFondoCelda(RefCol) = Color.Transparent
                        Else
                            capLineaSeries.CeldaEditable(RefCol) = objCaptura.Captura.celEditable.Bloqueado
                            capLineaSeries.ColorFondoCelda(RefCol) = Color.Gainsboro
                        End If
                    Else
                        ' Rows that do not mark this column are always locked and greyed, whatever
                        ' the counter line's flags are.
                        capLineaSeries.CeldaEditable(RefCol) = objCaptura.Captura.celEditable.Bloqueado
                        capLineaSeries.ColorFondoCelda(RefCol) = Color.Gainsboro
                    End If
                Next
            Next

            'Refrescamos el estado del documento
            Call Me.RefreshDocumentState()

        End If

        Me._isBusy = False

    End Sub

    Private Sub RefreshDocumentState()
        'Cargamos el estado del documento

        'Variables auxiliares
        Dim EstadoDoc As String = String.Empty, ColorFondo As Drawing.Color = New Color, ColorTexto As Drawing.Color = New Color

        ' The state starts as Terminado before the call. The label then shows whatever text and
        ' colours EstadoDocumento leaves in the variables, based on the save button's Tag date and
        ' the _counterId set by LoadDocument.
        Me._documentState = dcEstadoDocumento.Terminado
        Call AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, Me._documentState, EstadoDoc, ColorFondo, ColorTexto, CDate(Me.GetSaveButton().Tag), Me._counterId)

        Me.GetDescriptionLabel().Text = EstadoDoc
        Me.GetDescriptionLabel().BackColor = ColorFondo
        Me.GetDescriptionLabel().ForeColor = ColorTexto
        Me.GetDescriptionLabel().Show()

    End Sub

End Class
