' Projects a counter's consumption from meter readings stored in the database, finds and lists the
' connection configurations in the AppUtilities.LastFilter folder, records which one is chosen,
' saves the last user and connector, and reconnects after a dropped connection.
' ComprobarTipoConexion must run first, because it fills _connectorFiles and sets _configMode.
' BuildConnectorList reads that array and then empties it. Both ObtenerConectores and
' AplicarConexion(Long) therefore consume the list. The connector files are decrypted with
' AppUtilities.CurrentReportTitle, which MostrarPortada, MostrarPortadaInterna or Extension set.
' The chosen entry is copied into _configValues, which the properties read. OnStateChanged hands a
' lost connection to ReintentarConexion.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class clsConexion
    Implements IDisposable
    ''' <summary>
    ''' Finds the newest reading up to FechaActual and an earlier reading, and takes the consumption
    ''' between them. When both readings have row indices, it adds the sum of the work-order rows
    ''' captured between them. It divides by the days between the two readings to get a daily rate,
    ''' then multiplies by the days from the application date to FechaActual. Example: readings of
    ''' 1000 and 1600 taken 30 days apart give 20 per day; with an application date 10 days before
    ''' FechaActual the result is 200.00.
    ''' </summary>
    Public Function AnalizarPromedio(ByVal TipoContador As Long, ByVal IndiceServicioNumeroSerie As Long, ByVal FechaActual As Date, ByVal IndiceCondicionContrato As Long, ByVal IndiceProducto As Long, ByVal IndiceGrupoCompatible As Long) As Decimal
        Dim mFechaInicio As Date
        Dim mFechaAplicacion As Date
        Dim mContadorNuevo As DataRow
        Dim mContadorAnterior As DataRow
        Dim mConsumoTotal As Decimal
        Dim mOrdenTrabajo As DataTable
        Dim mContadorNuevoTabla As DataTable
        Dim mContadorAnteriorTabla As DataTable
        Dim mFechaFinal As Date
        Dim mFechaAnterior As Date
        Dim mLecturaActual As Decimal
        Dim mLecturaAnterior As Decimal
        Dim mDias As Long
        Dim mContadorActualIndice As Long = 0
        Dim mContadorAnteriorIndice As Long = 0
        Dim mDiasTranscurrido As Long
        Dim mFechaCapturaActual As Date
        Dim mFechaCapturaAnterior As Date

        ' A zero condition index means there is no contract, so the method returns 0 before
        ' running any query.
        If IndiceCondicionContrato = 0 Then
            Return 0
        End If
        ' Rows(0) is read without checking the row count, so an index that matches no row throws
        ' instead of returning 0.
        Dim mCondicionContrato As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884965903) & IndiceCondicionContrato, True)
        Using mCondicionContrato
            mFechaInicio = CDate(mCondicionContrato.Rows(0)(ResourceStringDecoder.GetString(1884950365))).Date
        End Using
        ' The first row's date becomes the application date. With no rows, the contract start date
        ' is used, so the projected days run from the contract start.
        mOrdenTrabajo = FillDataTable(ResourceStringDecoder.GetString(1884966390) & 202 &
                                        ResourceStringDecoder.GetString(1884966271) & CByte(3) &
                                        ResourceStringDecoder.GetString(1884949069) & CByte(2) &
                                        ResourceStringDecoder.GetString(1884966229) & AppUtilities.FormatDate(FechaActual, True) &
                                        ResourceStringDecoder.GetString(1884966189) & AppUtilities.FormatDate(mFechaInicio, True) &
                                        ResourceStringDecoder.GetString(1884966146) & IndiceGrupoCompatible &
                                        ResourceStringDecoder.GetString(1884965607) & IndiceServicioNumeroSerie &
                                        ResourceStringDecoder.GetString(1884965627) & TipoContador &
                                        ResourceStringDecoder.GetString(1884965583), True)
        Using mOrdenTrabajo
            If mOrdenTrabajo.Rows.Count > 0 Then
                Dim reg As DataRow = mOrdenTrabajo.Rows(0)
                mFechaAplicacion = CDate(reg(ResourceStringDecoder.GetString(1884957648))).Date
                reg = Nothing
            Else
                mFechaAplicacion = mFechaInicio
            End If
        End Using
        ' With no reading at or before FechaActual there is nothing to project, so the method
        ' returns 0. The full capture timestamp is kept for the work-order window, while
        ' mFechaFinal keeps only the date for the day count.
        mContadorNuevoTabla = FillDataTable(ResourceStringDecoder.GetString(1884965554) & IndiceServicioNumeroSerie &
                                            ResourceStringDecoder.GetString(1884965423) & TipoContador &
                                            ResourceStringDecoder.GetString(1884965379) & CByte(2) &
                                            ResourceStringDecoder.GetString(1884949069) & CByte(5) &
                                            ResourceStringDecoder.GetString(1884965866) & AppUtilities.FormatDate(FechaActual, True) &
                                            ResourceStringDecoder.GetString(1884965824), True)
        Using mContadorNuevoTabla
            If mContadorNuevoTabla.Rows.Count > 0 Then
                mContadorNuevo = mContadorNuevoTabla.Rows(0)
                mContadorActualIndice = CLng(mContadorNuevo(ResourceStringDecoder.GetString(1884948574)))
                mFechaCapturaActual = CDate(mContadorNuevo(ResourceStringDecoder.GetString(1884948660)))
                mLecturaActual = CDec(mContadorNuevo(ResourceStringDecoder.GetString(1884950311)))
                mFechaFinal = CDate(mContadorNuevo(ResourceStringDecoder.GetString(1884948660))).Date
                mContadorNuevo = Nothing
            Else
                Return 0
            End If
        End Using
        ' The earlier reading is filtered by the application date and by the current reading
        ' value, so it depends on both values set above.
        mContadorAnteriorTabla = FillDataTable(ResourceStringDecoder.GetString(1884965796) & IndiceServicioNumeroSerie &
                                ResourceStringDecoder.GetString(1884965423) & TipoContador &
                                ResourceStringDecoder.GetString(1884965379) & CByte(2) &
                                ResourceStringDecoder.GetString(1884949069) & CByte(5) &
                                ResourceStringDecoder.GetString(1884965866) & AppUtilities.FormatDate(mFechaAplicacion, True) &
                                ResourceStringDecoder.GetString(1884965665) & mLecturaActual &
                                ResourceStringDecoder.GetString(1884965824), True)
        Using mContadorAnteriorTabla
            If mContadorAnteriorTabla.Rows.Count > 0 Then
                mContadorAnterior = mContadorAnteriorTabla.Rows(0)
                mContadorAnteriorIndice = CLng(mContadorAnterior(ResourceStringDecoder.GetString(1884948574)))
                mFechaCapturaAnterior = CDate(mContadorAnterior(ResourceStringDecoder.GetString(1884948660)))
                mLecturaAnterior = CDec(mContadorAnterior(ResourceStringDecoder.GetString(1884950311)))
                mFechaAnterior = CDate(mContadorAnterior(ResourceStringDecoder.GetString(1884948660))).Date
                mContadorAnterior = Nothing
            Else
                ' With no earlier reading row, the start value comes from the contract's counter
                ' condition. mContadorAnteriorIndice stays 0 in this case, so the work-order
                ' adjustment below is skipped.
                Dim mCondicion As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884965685) & IndiceCondicionContrato &
                                                             ResourceStringDecoder.GetString(1884962529) & IndiceServicioNumeroSerie &
                                                             ResourceStringDecoder.GetString(1884959228) & TipoContador, True)
                Using mCondicion
                    If mCondicion.Rows.Count > 0 Then
                        Dim mCondicionContador As DataRow = mCondicion.Rows(0)
                        mLecturaAnterior = CDec(mCondicionContador(ResourceStringDecoder.GetString(1884949261)))
                        mCondicionContador = Nothing
                    Else
                        Return 0
                    End If
                End Using
                ' The period then starts at the contract start date, which the day count below
                ' depends on.
                mFechaAnterior = mFechaInicio
            End If
        End Using
        mConsumoTotal = mLecturaActual - mLecturaAnterior
        ' The adjustment runs only when both readings came from actual reading rows with positive
        ' indices.
        If mContadorAnteriorIndice > 0 And mContadorActualIndice > 0 Then
            Dim mOrdenesTrabajo As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884950511) & IndiceServicioNumeroSerie &
                               ResourceStringDecoder.GetString(1884950450) & TipoContador &
                               ResourceStringDecoder.GetString(1884950404) & CByte(4) &
                               ResourceStringDecoder.GetString(1884950373) & AppUtilities.FormatDateTime(mFechaCapturaAnterior, True) &
                               ResourceStringDecoder.GetString(1884950391) & AppUtilities.FormatDateTime(mFechaCapturaActual, True) &
                               ResourceStringDecoder.GetString(1884950345), True)
            Using mOrdenesTrabajo
                For Each mOrdenTrabajoRow As DataRow In mOrdenesTrabajo.Rows
                    ' Each work-order row adds the difference of its two columns. That difference
                    ' may be negative, so the total can drop below zero and be caught by the check
                    ' below.
                    mConsumoTotal += CDec(mOrdenTrabajoRow(ResourceStringDecoder.GetString(1884950365))) - CDec(mOrdenTrabajoRow(ResourceStringDecoder.GetString(1884950311)))
                Next
            End Using
        End If
        ' Readings out of order, a reading dated after FechaActual, or a negative net consumption
        ' all produce 0 rather than a misleading projection.
        If mFechaFinal < mFechaAnterior Then
            Return 0
        End If
        If FechaActual < mFechaFinal Then
            Return 0
        End If
        If mConsumoTotal < 0 Then
            Return 0
        End If
        ' DateDiff counts calendar-day boundaries. Two readings on the same date give 0, and the
        ' check below returns before the division by zero.
        mDias = DateDiff(DateInterval.Day, mFechaAnterior, mFechaFinal)
        If mDias = 0 Then
            Return 0
        End If
        ' When FechaActual equals the application date this is 0, so the projection is 0.00.
        mDiasTranscurrido = DateDiff(DateInterval.Day, mFechaAplicacion, FechaActual)
        Dim mPromedioTranscurrido As Decimal
        Dim mPromedioDiario As Decimal = mConsumoTotal / mDias
        ' Decimal.Round with no mode rounds to even at the midpoint, so 12.345 becomes 12.34 and
        ' 12.355 becomes 12.36.
        mPromedioTranscurrido = Decimal.Round(mPromedioDiario * mDiasTranscurrido, 2)
        Return mPromedioTranscurrido
    End Function
	Public ReadOnly Property Servidor() As String
		Get
			Return _hostName
		End Get
	End Property
	Public ReadOnly Property Puerto() As String
		Get
			Return _port
		End Get
	End Property
    ''' <summary>
    ''' Resets _configMode to 0 and rebuilds _connectorFiles from two file patterns. Any file found
    ''' sets mode 2. With no files, a non-empty stored record sets mode 1. With no files and an
    ''' empty record, it returns False and leaves mode 0.
    ''' </summary>
    Public Function ComprobarTipoConexion() As Boolean
        _configMode = 0
        Dim mContador As Integer = 0
        Dim mDatabases() As String
        Dim mDatabase As String
        mDatabases = Directory.GetFiles(AppUtilities.LastFilter, ResourceStringDecoder.GetString(1884965107))
        ' A zero-length array drops the previous run's list and keeps the Length checks valid when
        ' no files exist.
        ReDim _connectorFiles(-1)
        For Each mDatabase In mDatabases
            ReDim Preserve _connectorFiles(mContador)
            _connectorFiles(mContador) = mDatabase
            mContador += 1
            _configMode = 2
        Next
        ' Files matching the second pattern are appended after those from the first, so their
        ' indices continue the count. BuildConnectorList uses these positions as
        ' celValores.Indice.
        mDatabases = Directory.GetFiles(AppUtilities.LastFilter, ResourceStringDecoder.GetString(1884965117))
        For Each mDatabase In mDatabases
            ReDim Preserve _connectorFiles(mContador)
            _connectorFiles(mContador) = mDatabase
            mContador += 1
            _configMode = 2
        Next
        If _connectorFiles.Length = 0 Then
            If CStr(ReadRecord(ResourceStringDecoder.GetString(1884947123), 0, String.Empty)) = String.Empty Then
                Return False
            End If
            _configMode = 1
        End If
        Return True
    End Function
    Public Function ObtenerConectores(Optional ByVal SoloLocal As Boolean = False) As Collection
		Return BuildConnectorList(SoloLocal)
	End Function
	''' <summary>
	''' With no files, returns one fixed entry with index 1. Otherwise it decrypts each file with
	''' the current CurrentReportTitle as passphrase and skips any file that TryLoad rejects.
	''' </summary>
	Private Function BuildConnectorList(ByVal mSoloLocal As Boolean) As Collection
		Dim mCollection As New Collection
		Dim mRuta As String
		Dim mIndice As Integer
		If _connectorFiles.Length = 0 Then
            mCollection.Add(New Estructuras.celValores(1, ResourceStringDecoder.GetString(1884965063), ResourceStringDecoder.GetString(1884952675), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
		Else
			For mIndice = 0 To _connectorFiles.Length - 1
				mRuta = _connectorFiles(mIndice)
                Using mDatos As New SecurityProbe.EncryptedStore
                    mDatos.SetPassphrase(AppUtilities.CurrentReportTitle)
                    If mDatos.TryLoad(File.ReadAllBytes(mRuta)) Then
                        ' A path containing this marker gives exactly one entry. Other files give
                        ' up to two entries, one for each flag set to 1, and the second is left
                        ' out when mSoloLocal is True. Entries from the same file share mIndice.
                        If mRuta.Contains(ResourceStringDecoder.GetString(1884965084)) Then
                            mCollection.Add(New Estructuras.celValores(mIndice, ResourceStringDecoder.GetString(1884965029) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), ResourceStringDecoder.GetString(1884965008), mRuta, ResourceStringDecoder.GetString(1884965016) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), String.Empty, String.Empty, String.Empty))
                        Else
                            If CByte(mDatos.GetValue(ResourceStringDecoder.GetString(1884964969), 0, 0)) = 1 Then
                                mCollection.Add(New Estructuras.celValores(mIndice, ResourceStringDecoder.GetString(1884964991) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), ResourceStringDecoder.GetString(1884965008), mRuta, ResourceStringDecoder.GetString(1884964942) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), String.Empty, String.Empty, String.Empty))
                            End If
                            If CByte(mDatos.GetValue(ResourceStringDecoder.GetString(1884964956), 0, 0)) = 1 And Not mSoloLocal Then
                                mCollection.Add(New Estructuras.celValores(mIndice, ResourceStringDecoder.GetString(1884964915) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), ResourceStringDecoder.GetString(1884964867), mRuta, ResourceStringDecoder.GetString(1884964875) & CStr(mDatos.GetValue(ResourceStringDecoder.GetString(1884965047), String.Empty, 0)), String.Empty, String.Empty, String.Empty))
                            End If
                        End If
                    End If
                End Using
            Next
        End If
        ' Emptying the array means a second call returns only the fixed fallback entry until
        ' ComprobarTipoConexion runs again.
        ReDim _connectorFiles(-1)
        Return mCollection
    End Function
    Public Function UltimoUsuario() As String
        ' The record key is the assembly name plus a suffix, with an empty string as the default.
        ' _appHost must be an AssemblyInfo, or CType throws.
        Return CStr(ReadRecord(CType(_appHost, ApplicationServices.AssemblyInfo).AssemblyName & ResourceStringDecoder.GetString(1884964890), 0, String.Empty))
    End Function
    Public Sub UltimoUsuario(mUsuario As String)
        WriteRecord(CType(_appHost, ApplicationServices.AssemblyInfo).AssemblyName & ResourceStringDecoder.GetString(1884964890), 0, mUsuario)
    End Sub
    Public Function UltimoConector() As Integer
        ' Returns 0 when no connector has been stored yet.
        Return CInt(ReadRecord(CType(_appHost, ApplicationServices.AssemblyInfo).AssemblyName & ResourceStringDecoder.GetString(1884965358), 0, 0))
    End Function
    Public Sub UltimoConector(mConector As Integer)
        WriteRecord(CType(_appHost, ApplicationServices.AssemblyInfo).AssemblyName & ResourceStringDecoder.GetString(1884965358), 0, mConector)
    End Sub
    Public ReadOnly Property IconoConfiguracion As System.Drawing.Icon
		Get
			Return Resources2.GetIconSecondary()
		End Get
    End Property
    Public ReadOnly Property IconoAplicacion() As System.Drawing.Icon
        Get
            Return Resources2.GetIconPrimary()
        End Get
    End Property
    ''' <summary>
    ''' Extension reads and writes the same value that BuildConnectorList uses as passphrase, so
    ''' changing it changes which connector files decrypt.
    ''' </summary>
    Public Property Extension() As String
        Get
            Return AppUtilities.CurrentReportTitle
        End Get
        Set(ByVal value As String)
            AppUtilities.CurrentReportTitle = value
        End Set
    End Property
    ''' <summary>
    ''' Shows the splash and sets the passphrase from ComputeFingerprint(False). This must run
    ''' before the connectors are listed. MostrarPortadaInterna sets it from
    ''' ComputeFingerprint(True) without a splash.
    ''' </summary>
    Public Sub MostrarPortada()
        _splashForm = New SplashForm
        _splashForm.Show()
        AppUtilities.CurrentReportTitle = SecurityProbe.ComputeFingerprint(False)
    End Sub
    Public Sub MostrarPortadaInterna()
        AppUtilities.CurrentReportTitle = SecurityProbe.ComputeFingerprint(True)
    End Sub
    Public Sub OcultarPortada()
        ' Returns at once when no splash is shown. Setting the field to Nothing makes a repeat
        ' call do nothing.
        If _splashForm Is Nothing Then Exit Sub
        _splashForm.Hide()
        _splashForm.Dispose()
        _splashForm = Nothing
    End Sub
	''' <summary>
	''' Halts when _queryCollection is not set. A nonzero CambiarTipoConector overrides the mode set
	''' by ComprobarTipoConexion. The returned name is the path in Valor(3) with two marker strings
	''' and the LastFilter folder removed.
	''' </summary>
	Public Function AplicarConexion(ByVal Valor As Estructuras.celValores, Optional ByVal CambiarTipoConector As Byte = 0) As String
        If _queryCollection Is Nothing Then
            Halt()
        End If
        If CambiarTipoConector > 0 Then
            _configMode = CambiarTipoConector
        End If
        _configValues = New Estructuras.celValores(Valor.Indice, Valor(1), Valor(2), Valor(3), Valor(4), Valor(5), Valor.Grupo, Valor.Imagen)
        Return Valor(3).Replace(ResourceStringDecoder.GetString(1884965084), String.Empty).Replace(ResourceStringDecoder.GetString(1884965315), String.Empty).Replace(AppUtilities.LastFilter, String.Empty)
    End Function
    ''' <summary>
    ''' Rebuilds the full list including the second-flag entries, which also empties
    ''' _connectorFiles. Because entries can share an index, the first match wins. With no match it
    ''' returns an empty string and leaves _configValues unchanged.
    ''' </summary>
    Public Function AplicarConexion(ByVal Indice As Long) As String
		For Each mValor As Estructuras.celValores In BuildConnectorList(False)
			If mValor.Indice = Indice Then
				_configValues = New Estructuras.celValores(mValor.Indice, mValor(1), mValor(2), mValor(3), mValor(4), mValor(5), mValor.Grupo, mValor.Imagen)
                Return mValor(3).Replace(ResourceStringDecoder.GetString(1884965084), String.Empty).Replace(ResourceStringDecoder.GetString(1884965315), String.Empty).Replace(AppUtilities.LastFilter, String.Empty)
			End If
		Next
		Return String.Empty
	End Function
	Public ReadOnly Property IndiceConexion() As Long
		Get
			Return _configValues.Indice
		End Get
	End Property
	Public Function ComprobarActualizaciones() As Boolean
		' The check and the download below are passed straight to DatabaseSync.
		Return DatabaseSync.NeedsFileRefresh()
	End Function
    Public Function DescargarActualizaciones(Progreso As System.Windows.Forms.ProgressBar, Etiqueta As System.Windows.Forms.Label, Programa As String, NombreProceso As String, Usuario As String, Contra As String) As Boolean
        Return DatabaseSync.DownloadFiles(Progreso, Etiqueta, Programa, NombreProceso, Usuario, Contra)
    End Function
    Public ReadOnly Property TipoConexion() As Byte
        Get
            Return _connectionType
        End Get
    End Property
	Public ReadOnly Property EsServidor() As Boolean
		Get
			' Uses the same marker that BuildConnectorList uses to detect single-entry files, and
			' tests it against the stored path.
			If _configValues(3).Contains(ResourceStringDecoder.GetString(1884965084)) Then
				Return True
			End If
			Return False
		End Get
	End Property
	Public ReadOnly Property NombreConexion() As String
		Get
			Return _configValues(4)
		End Get
	End Property
	Public ReadOnly Property RutaConexion() As String
		Get
            Return _configValues(3)
		End Get
	End Property
    ''' <summary>
    ''' Without a general connection it disconnects, raises Finalizar and returns False. Otherwise
    ''' it retries only when PermitirReintentoConexion is set.
    ''' </summary>
    Public Function ReintentarConexion() As Boolean
        If Not _isGeneralConnection Then
            Me.Desconectar()
            RaiseEvent Finalizar(Me)
            Return False
        End If
        If PermitirReintentoConexion Then
            ' IsOffline stays True for the whole retry. Any nested call, such as a state change
            ' raised while Conectar runs, therefore returns False at once instead of starting a
            ' second retry.
            If AppUtilities.IsOffline Then
                Return False
            End If
            AppUtilities.ShowMessages = True
            AppUtilities.IsOffline = True
            ' During a transaction no reconnect is attempted. The user is told, Finalizar is
            ' raised and the method returns False.
            If ProcesoTransaccion Then
                MsgBox(ResourceStringDecoder.GetString(1884965324), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                AppUtilities.IsOffline = False
                RaiseEvent Finalizar(Me)
                Return False
            End If
            Dim mOpcion As MsgBoxResult = MsgBoxResult.Retry
            ' Retries silently until TiempoEspera seconds have passed. Each Conectar call runs
            ' with TiempoEspera set to 1 and then gets the original value back.
            Dim mTiempo As Date = Now.AddSeconds(Me.TiempoEspera)
            Dim mOriginal As Integer
            Do
                mOriginal = TiempoEspera
                TiempoEspera = 1
                Conectar(False, False)
                TiempoEspera = mOriginal
                If Not _connection Is Nothing Then
                    If _connection.State = ConnectionState.Open Then
                        If ComprobarConexionDuplicada(SecurityProbe.CurrentUser.ID, AppUtilities.MainForm.Name.Contains(ResourceStringDecoder.GetString(1884965221)), True) Then
                            ' After a successful reconnect that passes the duplicate-connection
                            ' check, the user variables are loaded again.
                            CargarVariablesUsuario()
                        Else
                            Continue Do
                        End If
                    End If
                End If

            Loop Until _connection.State = ConnectionState.Open Or Not Now < mTiempo
            ' When the silent phase ends without a connection, the user chooses Retry or Cancel in
            ' a system-modal box. Each Retry makes one more attempt.
            If _connection.State <> ConnectionState.Open Then
                Do
                    mOpcion = MsgBox(ResourceStringDecoder.GetString(1884965242), MsgBoxStyle.Question + MsgBoxStyle.SystemModal + MsgBoxStyle.RetryCancel, AppUtilities.CurrentUserName)
                    If mOpcion = MsgBoxResult.Retry Then
                        mOriginal = TiempoEspera
                        TiempoEspera = 1
                        Conectar(False, False)
                        TiempoEspera = mOriginal
                        If Not _connection Is Nothing Then
                            If _connection.State = ConnectionState.Open Then
                                If ComprobarConexionDuplicada(SecurityProbe.CurrentUser.ID, AppUtilities.MainForm.Name.Contains(ResourceStringDecoder.GetString(1884965221)), True) Then
                                    CargarVariablesUsuario()
                                Else
                                    Continue Do
                                End If
                            End If
                        End If
                    End If
                Loop Until mOpcion <> MsgBoxResult.Retry Or _connection.State = ConnectionState.Open
                ' The retry flag is cleared on every exit after this point, so later
                ' disconnections can start a new retry.
                AppUtilities.IsOffline = False

                ' Cancel disconnects and raises Finalizar. Reaching this point any other way means
                ' the loop ended with an open connection.
                If mOpcion = MsgBoxResult.Cancel Then
                    Me.Desconectar()
                    RaiseEvent Finalizar(Me)
                    Return False
                End If
                AppUtilities.ShowMessages = False
                Return True
            Else
                AppUtilities.IsOffline = False
                ' A connection that only opened after the deadline passed is treated as a failure.
                If mTiempo < Now Then
                    Me.Desconectar()
                    RaiseEvent Finalizar(Me)
                    Return False
                End If
                AppUtilities.ShowMessages = False
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Any change away from Open starts a retry. The IsOffline flag in ReintentarConexion keeps
    ''' this from re-entering itself.
    ''' </summary>
    Private Sub OnStateChanged(sender As Object, e As System.Data.StateChangeEventArgs)
        If e.CurrentState <> ConnectionState.Open Then
            Call ReintentarConexion()
        End If
	End Sub
	''' <summary>
	''' Looks up the entry movement by product plus serial, lot and pedimento, each escaped with
	''' MySqlHelper.EscapeString. When found, it runs a command that uses the found id and
	''' SerieLotePedimento.Indice, then returns that id. When not found, it runs no command and
	''' returns 0.
	''' </summary>
	Public Function LocalizarIndiceMovimientoEntrada(ByRef SerieLotePedimento As Estructuras.celSerieLotePedimento, ByVal IndiceProducto As Long) As Long
		Dim mTable As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884965182) & IndiceProducto &
				   ResourceStringDecoder.GetString(1884964507) & MySqlHelper.EscapeString(SerieLotePedimento.NumeroSerie) &
				   ResourceStringDecoder.GetString(1884964465) & MySqlHelper.EscapeString(SerieLotePedimento.NumeroLote) &
				   ResourceStringDecoder.GetString(1884964423) & MySqlHelper.EscapeString(SerieLotePedimento.NumeroPedimento) &
				   ResourceStringDecoder.GetString(1884954306), True)
		Using mTable
			If mTable.Rows.Count > 0 Then
				ExecuteCommand(ResourceStringDecoder.GetString(1884957442) & CLng(mTable.Rows(0)(ResourceStringDecoder.GetString(1884948574))) &
				               ResourceStringDecoder.GetString(1884950910) & SerieLotePedimento.Indice &
				               ResourceStringDecoder.GetString(1884949452), False)
				Return CLng(mTable.Rows(0)(ResourceStringDecoder.GetString(1884948574)))
			Else
				Return 0
			End If
		End Using
	End Function
	Public Sub LimpiarConsultas()
        ' Throws if _queryCollection was never created. AplicarConexion halts in the same state.
        _queryCollection.Clear()
	End Sub
End Class
