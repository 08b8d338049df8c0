' Builds a summary grid for one record: LoadData stores the expediente, object id and object type,
' sets up the grid once, and then CargaDatos clears the grid and rebuilds it. The rebuilt grid
' holds header rows, spacer rows and count rows, with the counts filled from a series of Consultar
' queries. Count rows for the current month, the four months before it and the months after it
' carry a Tag from 1 to 10. Their Fecha button shows only when the count is above zero. Clicking
' that button makes DGR_CellClick rebuild the matching date range from the current server time and
' raise CambiaDTM with the resulting string. The stored ids and type are the state that both the
' loading path and the click path read.
Imports DrataLor.Estructuras

Public NotInheritable Class MonthlySummaryControl
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Set only by LoadData and read again by CargaDatos and DGR_CellClick, so a click uses the
    ''' values of the latest load.
    ''' </summary>
    Private lIDObjeto As Long
    Private lIDExpediente As Long
    Private tipo As dcTipoObjeto

    ''' <summary>
    ''' Both styles stay Nothing until ConfigGrid runs; LoadData calls ConfigGrid before CargaDatos
    ''' so that rows get these styles rather than Nothing.
    ''' </summary>
    Private cssColumnaOperacion As DataGridViewCellStyle = Nothing
    Private cssColumnaMonto As DataGridViewCellStyle = Nothing

    Public Sub New()
        MyBase.New()

        ' Use el doble buffering para reducir el parpadeo del control
        SetStyle(ControlStyles.UserPaint Or _
                 ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.DoubleBuffer, True)
        UpdateStyles()
        InitializeComponent()
    End Sub
#Region "Propiedades"
    Public Event CambiaDTM As ReportRequestHandler
    ''' <summary>
    ''' Starts False and becomes True after the first LoadData; nothing resets it, so later loads
    ''' skip the language setup and column creation and only reload data.
    ''' </summary>
    Private bInit As Boolean = False
#End Region
#Region "Métodos públicos"
    ''' <summary>
    ''' Can be called again with other ids; CargaDatos resets the row count first, so the grid then
    ''' shows only the new record's rows.
    ''' </summary>
    Public Sub LoadData(ByVal idexpediente As Long, ByVal idObjeto As Long, ByVal tipo As dcTipoObjeto)
        Me.lIDObjeto = idObjeto
        Me.lIDExpediente = idexpediente
        Me.tipo = tipo
        If Not bInit Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            ConfigGrid()
            bInit = True
        End If
        CargaDatos()
    End Sub
    Private Sub ConfigGrid()
        ' The column names Total, Operacion and Fecha are the keys that AdicionaFila and
        ' DGR_CellClick use to find cells, so renaming one here needs the same change in both.
        AppGlobals.AddGridColumn(Me.Nombre, Me.DGR, "Total", 0, 150, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtTexto, 0, String.Empty)
        AppGlobals.AddGridColumn(Me.Nombre, Me.DGR, "Operacion", 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtTexto, 0, String.Empty)
        AppGlobals.AddGridColumn(Me.Nombre, Me.DGR, "Fecha", 0, 110, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tvtBoton, 0, String.Empty)

        ' Header style: a 10-point bold font from the grid's default font family, applied to both
        ' cells of each header row.
        cssColumnaMonto = New DataGridViewCellStyle
        cssColumnaMonto.Alignment = DataGridViewContentAlignment.MiddleRight
        cssColumnaMonto.Font = New System.Drawing.Font(Me.DGR.DefaultCellStyle.Font.FontFamily, 10, System.Drawing.FontStyle.Bold, Me.DGR.DefaultCellStyle.Font.Unit)

        ' Label style: a bold version of the grid's default font, applied to the Operacion cell of
        ' each count row.
        cssColumnaOperacion = New DataGridViewCellStyle
        cssColumnaOperacion.Alignment = DataGridViewContentAlignment.MiddleRight
        cssColumnaOperacion.Font = New System.Drawing.Font(Me.DGR.DefaultCellStyle.Font, FontStyle.Bold)
    End Sub
#End Region
#Region "Propiedades"
    ''' <summary>
    ''' Fixed key passed to the language lookups and to AddGridColumn, so screen texts and columns
    ''' are looked up under this name whatever the class is called.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "uscHistoria"
        End Get
    End Property
#End Region
#Region "Métodos privados"
    Public Sub RefreshDisplay()

    End Sub
    ''' <summary>
    ''' Each Using block runs one query, reads the first row of its result and passes the value to
    ''' AdicionaFila, which shows it and returns it. Each block assumes at least one result row; an
    ''' empty table makes Rows(0) throw, which stops the rest of the rebuild.
    ''' </summary>
    Private Sub CargaDatos()
        Dim Filtro As String, FiltroMesSin As String, iTotal As Integer, iParcial As Integer
        ' Guardo la fecha actual
        Dim Fecha As DateTime = AppGlobals.Connection.HoraServidor
        ' All ranges are relative to the server clock, and FechaActual is day 1 of the server's
        ' current month. Take a server clock on day 17 of month M: the current-month query spans
        ' day 1 to day 16 of M, and Mes -1 spans day 1 to the last day of M-1. Mes +1 spans day 17
        ' to the last day of M.
        Dim FechaActual As New Date(Fecha.Year, Fecha.Month, 1)
        Filtro = String.Empty
        FiltroMesSin = String.Empty

        ' The object type picks the codes for two lists: FiltroMesSin feeds only the message-3
        ' query, and Filtro feeds every other filtered query. Any other type leaves both strings
        ' empty, and the queries are then built with nothing in that position.
        If Me.tipo = dcTipoObjeto.Paciente Then
            FiltroMesSin = StringDecoder.GetString(-943615553) & 205 & StringDecoder.GetString(-943717017) & 206 & StringDecoder.GetString(-943717017) & 209 & StringDecoder.GetString(-943695351)
        End If
        If Me.tipo = dcTipoObjeto.Consultorio Then
            FiltroMesSin = StringDecoder.GetString(-943615553) & 304 & StringDecoder.GetString(-943717017) & 305 & StringDecoder.GetString(-943717017) & 307 & StringDecoder.GetString(-943695351)
        End If
        If Me.tipo = dcTipoObjeto.Paciente Then
            Filtro = StringDecoder.GetString(-943615553) & 204 & StringDecoder.GetString(-943717017) & 207 & StringDecoder.GetString(-943717017) & 208 & StringDecoder.GetString(-943695351)
        End If
        If Me.tipo = dcTipoObjeto.Consultorio Then
            Filtro = StringDecoder.GetString(-943615553) & 303 & StringDecoder.GetString(-943717017) & 308 & StringDecoder.GetString(-943717017) & 306 & StringDecoder.GetString(-943695351)
        End If

        ' Clearing first means the message-1 header added next gets no spacer above it, because
        ' the header overload adds a spacer only when rows already exist.
        DGR.RowCount = 0
        AdicionaFila(Me.DGR, 1)
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943485800) & Me.lIDObjeto & StringDecoder.GetString(-943669785) & CInt(Me.tipo) & StringDecoder.GetString(-943492426) & Me.lIDExpediente, True)
            ' Message-2 row: a count for this object, type and expediente with no code list, shown
            ' with two decimals and no Fecha button.
            AdicionaFila(Me.DGR, 2, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, False, 0)
        End Using

        ' Message-9 row: the filtered count bounded by today's server date, Fecha.Date, as its
        ' single date value.
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439677) & AppGlobals.Functions.FechaMySQL(Fecha.Date, True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 9, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, False, 0)
        End Using

        ' Message-3 row: uses FiltroMesSin with an expediente-only tail and no date bound. The
        ' message-4 row below uses the same query shape with Filtro instead.
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & FiltroMesSin & StringDecoder.GetString(-943439647) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 3, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, False, 0)
        End Using

        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439647) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 4, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, False, 0)
        End Using

        AdicionaFila(Me.DGR, 5)
        ' Second section, under header message 5: a single query returns one row, and three of its
        ' fields are read. For these rows Formato is a language text appended after the number.
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439089) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943438933) & Me.lIDExpediente & StringDecoder.GetString(-943438903), True)
            ' AdicionaFila returns the raw value it displayed, so iTotal holds the database value.
            ' A DBNull field with tvtEntero comes back as Nothing, and CInt turns that into 0.
            iTotal = CInt(AdicionaFila(Me.DGR, 6, RdoAux.Rows(0).Item(StringDecoder.GetString(-943474114)), tvTipoCampo.tvtEntero, 0, AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 4, String.Empty), False, 0))
            iParcial = CInt(AdicionaFila(Me.DGR, 7, RdoAux.Rows(0).Item(StringDecoder.GetString(-943438884)), tvTipoCampo.tvtEntero, 0, AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 4, String.Empty), False, 0))
            ' Average row (message 8): iTotal is divided by the third field and rounded by CInt
            ' with banker's rounding, so 10 over 4 gives 2.5 and shows 2, while 11 over 4 gives
            ' 2.75 and shows 3. A divisor of 0 or less takes the Else branch and shows 0 without
            ' dividing; its label still embeds the divisor.
            If CInt(RdoAux.Rows(0).Item(StringDecoder.GetString(-943438869))) > 0 Then
                AdicionaFila(Me.DGR, 8, CInt(iTotal / CInt(RdoAux.Rows(0).Item(StringDecoder.GetString(-943438869)))), tvTipoCampo.tvtEntero, 0, AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 4, String.Empty) & StringDecoder.GetString(-943438863) & CInt(RdoAux.Rows(0).Item(StringDecoder.GetString(-943438869))) & StringDecoder.GetString(-943439348), False, 0)
            Else
                AdicionaFila(Me.DGR, 8, 0, tvTipoCampo.tvtEntero, 0, AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 4, String.Empty) & StringDecoder.GetString(-943438863) & CInt(RdoAux.Rows(0).Item(StringDecoder.GetString(-943438869))) & StringDecoder.GetString(-943439348), False, 0)
            End If
        End Using

        ' Third section, under header message 10: the current month and four months back. The last
        ' argument of each call (1 to 5) becomes the row Tag that DGR_CellClick maps back to the
        ' same date range.
        AdicionaFila(Me.DGR, 10)
        ' Mes actual
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            ' The current month runs from day 1 to yesterday, so on day 1 the end value falls
            ' before the start value. Message 16 is reused by the Mes +1 row.
            AdicionaFila(Me.DGR, 16, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 1)
        End Using

        ' Mes -1
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-1), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            ' Each earlier month is a full calendar month, from FechaActual shifted back n months
            ' to the day before FechaActual shifted back n-1 months.
            AdicionaFila(Me.DGR, 12, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 2)
        End Using

        ' Mes -2
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-2), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-1).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 13, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 3)
        End Using

        ' Mes -3
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-3), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-2).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 14, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 4)
        End Using

        ' Mes -4
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439677) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(-4), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            ' Mes -4 passes a single date, FechaActual four months back, with the same joining
            ' piece as the message-9 query, rather than a start and end pair.
            AdicionaFila(Me.DGR, 15, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 5)
        End Using

        ' Mes +1
        AdicionaFila(Me.DGR, 11)
        ' Mes +1 starts at the full server time Fecha, not at midnight, and ends on the last day
        ' of the current month. The message numbers 16 and 12 to 15 below repeat those of the past
        ' rows, while Tags 6 to 10 keep each range distinct for the click handler.
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(1).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 16, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 6)
        End Using

        ' Mes +2
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(1), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(2).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            ' Mes +2 to Mes +4 are full calendar months, from FechaActual plus n-1 months to the
            ' day before FechaActual plus n months; on month M, for example, Mes +2 covers day 1
            ' to the last day of M+1.
            AdicionaFila(Me.DGR, 12, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 7)
        End Using

        ' Mes +3
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(2), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(3).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 13, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 8)
        End Using

        ' Mes +4
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(3), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(4).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            AdicionaFila(Me.DGR, 14, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 9)
        End Using

        ' Mes +5
        Using RdoAux As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943439756) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & Filtro & StringDecoder.GetString(-943439310) & AppGlobals.Functions.FechaMySQL(FechaActual.AddMonths(4).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente, True)
            ' Mes +5 passes a single date, the day before FechaActual plus four months (the last
            ' day of M+3). It joins that date with a piece used only here and by Tag 10 in the
            ' click handler.
            AdicionaFila(Me.DGR, 15, RdoAux.Rows(0).Item("_Conteo"), tvTipoCampo.tvtNumero, 2, String.Empty, True, 10)
        End Using
    End Sub
    ''' <summary>
    ''' Appends one count row: Operacion gets the language text for iPrimerMensaje, Total gets the
    ''' formatted value followed by Formato, and the row Tag stores nFechaMensaje (0 for rows
    ''' without a date range). It returns Dato unchanged, 0D for a DBNull number, or Nothing for a
    ''' DBNull of any other type.
    ''' </summary>
    Private Function AdicionaFila(ByVal Grid As DataGridView, ByVal iPrimerMensaje As Integer, ByVal Dato As Object, ByVal Tipo As tvTipoCampo, ByVal Decimales As Integer, ByVal Formato As String, ByVal FueFechaMensaje As Boolean, ByVal nFechaMensaje As Integer) As Object
        Grid.RowCount += 1
        Grid.Rows(Grid.RowCount - 1).Tag = nFechaMensaje
        With Grid.Rows(Grid.RowCount - 1).Cells
            .Item("Operacion").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, Grid.Name, iPrimerMensaje, String.Empty)
            .Item("Operacion").Style = Me.cssColumnaOperacion
            ' The button starts hidden and is shown below only when the row has a date range and a
            ' positive count, so months with a zero count offer nothing to click.
            CType(.Item("Fecha"), DataGridViewDisableButtonCell).Mostrado = False
            If Not Dato Is DBNull.Value Then
                .Item("Total").Value = AppGlobals.Functions.Formato(Dato, Tipo, Decimales, True, False) & StringDecoder.GetString(-943718069) & Formato
                ' And and AndAlso share a precedence level and bind left to right, so CDec(Dato)
                ' is evaluated only when FueFechaMensaje is True and Tipo is tvtNumero.
                If FueFechaMensaje And Tipo = tvTipoCampo.tvtNumero AndAlso CDec(Dato) > 0 Then
                    .Item("Fecha").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, Grid.Name, 100, String.Empty)
                    CType(.Item("Fecha"), DataGridViewDisableButtonCell).Mostrado = True
                Else
                    .Item("Fecha").Value = String.Empty
                End If
                Return Dato
            Else
                ' A DBNull number shows a formatted zero without Formato; a DBNull of any other
                ' type leaves Total empty and the button hidden.
                If Tipo = tvTipoCampo.tvtNumero Then
                    .Item("Total").Value = AppGlobals.Functions.Formato(0D, Tipo, Decimales, True, False) & StringDecoder.GetString(-943718069)
                    Return 0D
                Else
                    Return Nothing
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Header overload: when the grid already has rows, it first adds a 10-pixel spacer row with
    ''' its button hidden. It then adds a header row whose text goes in Total, in the bold 10-point
    ''' style. Neither row gets a Tag.
    ''' </summary>
    Private Sub AdicionaFila(ByVal Grid As DataGridView, ByVal iMensajePrimerCampo As Integer)
        If Grid.RowCount > 0 Then
            Grid.RowCount += 1
            Grid.Rows(Grid.RowCount - 1).Height = 10
            CType(Grid.Rows(Grid.RowCount - 1).Cells("Fecha"), DataGridViewDisableButtonCell).Mostrado = False
        End If
        Grid.RowCount += 1
        With Grid.Rows(Grid.RowCount - 1).Cells
            .Item("Total").Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, Grid.Name, iMensajePrimerCampo, String.Empty)
            .Item("Operacion").Style = Me.cssColumnaMonto
            .Item("Total").Style = Me.cssColumnaMonto
            CType(Grid.Rows(Grid.RowCount - 1).Cells("Fecha"), DataGridViewDisableButtonCell).Mostrado = False
        End With
    End Sub

    Private Sub DGR_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGR.CellClick
        ' Clicks on the column header row carry RowIndex -1 and are ignored before any column
        ' lookup.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim Fila As Integer
        Dim NombreColumna As String = DGR.Columns(e.ColumnIndex).Name
        If NombreColumna = "Fecha" Then
            ' The range is rebuilt from the server time at click time, not at load time, so if the
            ' month has changed since CargaDatos ran, the click uses the new month.
            Dim FechaServidor As DateTime = AppGlobals.Connection.HoraServidor
            Dim Fecha As New Date(FechaServidor.Year, FechaServidor.Month, 1)
            Dim sFiltram As String = String.Empty
            ' sFiltram repeats the Filtro codes that CargaDatos uses for the same type, so the
            ' request matches the filter behind the clicked count; no clickable row uses the
            ' FiltroMesSin codes.
            If tipo = dcTipoObjeto.Paciente Then
                sFiltram = StringDecoder.GetString(-943615553) & 204 & StringDecoder.GetString(-943717017) & 207 & StringDecoder.GetString(-943717017) & 208 & StringDecoder.GetString(-943695351)
            End If
            If tipo = dcTipoObjeto.Consultorio Then
                sFiltram = StringDecoder.GetString(-943615553) & 303 & StringDecoder.GetString(-943717017) & 308 & StringDecoder.GetString(-943717017) & 306 & StringDecoder.GetString(-943695351)
            End If
            ' The row Tag selects the range. Header and spacer rows have no Tag, CInt(Nothing) is
            ' 0, and 0 (like the Tag of rows without a date range) matches no Case, so nothing is
            ' raised.
            Fila = CInt(Me.DGR.Rows(e.RowIndex).Tag)
            Select Case Fila
                Case 1
                    ' Case 1 uses a different leading piece from Cases 2 to 10, and every case
                    ' appends the same trailing piece after the expediente; each case's date
                    ' bounds mirror the CargaDatos query of the row with that Tag.
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943439246) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(FechaServidor.AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 2
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-1), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 3
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-2), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-1).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 4
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-3), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-2).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 5
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439677) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(-4), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 6
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(FechaServidor, True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(1).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 7
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(1), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(2).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 8
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(2), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(3).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 9
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439330) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(3), True) & StringDecoder.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(4).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
                Case 10
                    RaiseEvent CambiaDTM(StringDecoder.GetString(-943436517) & Me.lIDObjeto & StringDecoder.GetString(-943666717) & CInt(Me.tipo) & StringDecoder.GetString(-943596792) & sFiltram & StringDecoder.GetString(-943439310) & AppGlobals.Functions.FechaMySQL(Fecha.AddMonths(4).AddDays(-1), True) & StringDecoder.GetString(-943682064) & Me.lIDExpediente & StringDecoder.GetString(-943439117))
            End Select
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Signature for CambiaDTM: handlers receive the single string built in DGR_CellClick for the
    ''' clicked row.
    ''' </summary>
    Public Delegate Sub ReportRequestHandler(ByVal valor As String)
End Class
