#Region " Namespaces "
Imports MySql.Data.MySqlClient
#End Region

''' <summary>
''' Clase para conectar con MySQL desde Visual Basic
''' </summary>
''' <remarks>clsConexion - Clase para conectar con MySQL desde Visual Basic</remarks>
Partial Public Class clsConexion
    Implements IDisposable

#Region " Variables "
    ''' <summary>
    ''' Opens and holds one MySqlConnection for the host program and runs queries through it. The
    ''' connection string is built from records read with ReadRecord (mode 1) or from an encrypted
    ''' settings file (mode 2). The constructor checks the host's assembly info and fills shared
    ''' values in AppUtilities, and Iniciar must store the launch token before Conectar or
    ''' intConectar will go on, because both compare it and otherwise call Halt. The instance built
    ''' as the general connection registers itself as AppUtilities.Connection, and any later
    ''' instance without its own _configMode or _configValues copies them from it. Consultar raises
    ''' Finalizar whenever a query yields Nothing, and Halt blocks the calling thread in an endless
    ''' loop instead of throwing.
    ''' </summary>
    Private _openTables As Collection

    Private _retryCount As Integer = 0

    ''' <summary>
    ''' Variable local para almacenar la Aplicacion Seleccionada de Memoria
    ''' </summary>
    ''' <remarks></remarks>
    Private _appHost As Object

    ''' <summary>
    ''' Variable local para almacenar la Aplicacion Seleccionada de la consola de comando
    ''' </summary>
    ''' <remarks></remarks>
    Private _launchToken As Object

    ''' <summary>
    ''' Created in the constructor and emptied whenever OpenConnection or intConectar replaces an
    ''' existing connection, so nothing kept in it outlives a reconnect.
    ''' </summary>
    Private _queryCollection As Collection

    ''' <summary>
    ''' Variable local para almacenar el Puerto Utilizado
    ''' </summary>
    ''' <remarks></remarks>
    Private _port As String

    ''' <summary>
    ''' Variable local para almacenar la direccion del servidor
    ''' </summary>
    ''' <remarks></remarks>
    Private _hostName As String

    Private _connectorFiles As String() = {}

    ''' <summary>
    ''' Variable local para almacenar si es servidor o cliente
    ''' </summary>
    ''' <remarks></remarks>
    Private _connectionType As Byte = 0

    ''' <summary>
    ''' Variable local para almacenar la Conexion
    ''' </summary>
    ''' <remarks></remarks>
    Private _connection As MySqlConnection

    ''' <summary>
    ''' Variable local para determinar si creo una conexion general para el proceso o una conexion para ser mostrada
    ''' </summary>
    ''' <remarks></remarks>
    Private _isGeneralConnection As Boolean = False

    ''' <summary>
    ''' Variable local para almacenar la clase para el foco
    ''' de la aplicacion.
    ''' </summary>
    ''' <remarks></remarks>
    Private _focusTracker As WaitDialogController

    ''' <summary>
    ''' Declared here but never assigned or read in this class.
    ''' </summary>
    Private _operations As operaciones.Operaciones

    ''' <summary>
    ''' Left empty in mode 1 and in intConectar; in mode 2 it is built by FormatParameters from five
    ''' values in the encrypted file.
    ''' </summary>
    Private _licenseKey As String = String.Empty

    ''' <summary>
    ''' Variable que almacena el tipo de Origen
    ''' </summary>
    ''' <remarks></remarks>
    Friend _configMode As Byte = 0

    ''' <summary>
    ''' Variable que almacena el valor del origen actual
    ''' </summary>
    ''' <remarks></remarks>
    Friend _configValues As Estructuras.celValores

    Private _disposed As Boolean = False

    Private _splashForm As SplashForm = Nothing

#End Region

#Region " Variables Públicas "
    ''' <summary>
    ''' Permite establecer la cantidad de segundos de espera como máximo para realizar la conexión
    ''' </summary>
    ''' <remarks></remarks>
    Public TiempoEspera As Integer = 20 '\\\\\\\\ SEGUNDOS QUE TARDA ANTES DE DARSE POR VENCIDO /////////////////////////////////////////////
    ''' <summary>
    ''' Shared by every instance and raised by one in each constructor; NumeroConexion copies it
    ''' after the increment, so the first instance gets 1, the second 2, and so on.
    ''' </summary>
    Public Shared GeneralNumeroConexion As Integer
    Public NumeroConexion As Integer
    ''' <summary>
    ''' Filled only by mode 2 of OpenConnection, from the encrypted settings file; it keeps its last
    ''' value in every other path.
    ''' </summary>
    Public NombreEmpresaLicencia As String = String.Empty
    Public ProcesoTransaccion As Boolean = False
    Public PermitirReintentoConexion As Boolean = True

    ''' <summary>
    ''' Determina si el servidor de la base de datos o el sistema usa la configuración de implementación
    ''' </summary>
    ''' <remarks></remarks>
    Public ServidorImplementacion As Boolean = False
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Constructor de la clase clsConexion
    ''' </summary>
    ''' <param name="mAplicacion"></param>
    ''' <param name="EsConexionGeneral"></param>
    ''' <param name="mRutaLocal"></param>
    ''' <param name="mRutaDatos"></param>
    ''' <param name="mRutaTMP"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal mAplicacion As Object, ByVal EsConexionGeneral As Boolean, ByVal mRutaLocal As String, ByVal mRutaDatos As String, ByVal mRutaTMP As String)
        ' CType to AssemblyInfo throws InvalidCastException when the host object is of another
        ' type, so callers must pass an AssemblyInfo.
        _appHost = mAplicacion
        Dim inf As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(_appHost, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
        ' Each term must be true for the chain to be true, so Halt runs only when the name differs
        ' from all fifteen listed values; matching any one of them passes. And does not
        ' short-circuit, so all fifteen comparisons are made every time.
        If inf.AssemblyName <> ResourceStringDecoder.GetString(1884947680) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947694) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947709) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947665) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947616) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947631) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947584) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947595) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947606) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947553) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947564) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947583) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947531) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947490) And inf.AssemblyName <> ResourceStringDecoder.GetString(1884947519) Then
            Halt()
            Exit Sub
        End If
        ' Because of And, this halts only when the major is not 4 and the minor is also not 0. For
        ' example, 5.0 passes because its minor is 0, 4.7 passes because its major is 4, and 3.2
        ' halts.
        If inf.Version.Major <> 4 And inf.Version.Minor <> 0 Then
            Halt()
            Exit Sub
        End If
        If inf.CompanyName <> ResourceStringDecoder.GetString(1884947467) Then
            Halt()
            Exit Sub
        End If
        If inf.Trademark <> ResourceStringDecoder.GetString(1884947909) Then
            Halt()
            Exit Sub
        End If
        ' From here on the values live in shared AppUtilities, so a second instance overwrites
        ' what the first one stored.
        AppUtilities.CurrentCompany = inf.AssemblyName
        inf = Nothing
        AppUtilities.ReportFolder = mRutaLocal
        AppUtilities.LastFilter = mRutaDatos
        AppUtilities.LastPath = mRutaTMP
        _queryCollection = New Collection()
        ' Sets the culture only on the thread running the constructor; other threads keep their
        ' own culture.
        AplicarIdiomaLocal()
        ' Only the general connection becomes AppUtilities.Connection and gets a
        ' WaitDialogController. OpenConnection and intConectar read their configuration from this
        ' registered instance when their own is unset.
        If EsConexionGeneral Then
            AppUtilities.Connection = Me
            _isGeneralConnection = True
            _focusTracker = New WaitDialogController()
        End If
        GeneralNumeroConexion += 1
        NumeroConexion = GeneralNumeroConexion
    End Sub
#End Region

#Region " Eventos "
    ''' <summary>
    ''' Controla el Cierre del objeto
    ''' </summary>
    ''' <remarks>Cerrar</remarks>
    Public Event Finalizar As FinalizarEventHandler
#End Region

    ''' <summary>
    ''' _connection stays Nothing until a connect attempt, and it is also reset to Nothing when the
    ''' launch-token check fails. Calling this before either path has built a connection blocks
    ''' forever in Halt.
    ''' </summary>
    Public Sub ConexionValida()
        If _connection Is Nothing Then
            Halt()
        End If
    End Sub

    ''' <summary>
    ''' Reads and writes the shared AppUtilities.ShowMessages flag, so the value is the same for
    ''' every instance.
    ''' </summary>
    Public Property GeneralAplicacionDetenida() As Boolean
        Get
            Return AppUtilities.ShowMessages
        End Get
        Set(ByVal value As Boolean)
            AppUtilities.ShowMessages = value
        End Set
    End Property

    ''' <summary>
    ''' Retorna el estado de la conexión
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EstadoConexion() As ConnectionState
        Get
            ' Before the first connect attempt there is no connection object, and that case is
            ' reported as Closed instead of throwing.
            If _connection Is Nothing Then Return ConnectionState.Closed
            Return _connection.State
        End Get
    End Property

    ''' <summary>
    ''' The stored token is turned into a string with CStr and compared in OpenConnection and
    ''' intConectar. Call this before either of them, or they call Halt.
    ''' </summary>
    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mClaveT As String)
        _launchToken = mAplicacion
        AppUtilities.CurrentUserName = mClaveT
    End Sub

    Public Sub EstablecerFormaPrincipal(ByVal mFormaPrincipal As Form)
        AppUtilities.MainForm = mFormaPrincipal
    End Sub

    ''' <summary>
    ''' Only the general connection has a _focusTracker; on any other instance the value is ignored,
    ''' which avoids dereferencing a Nothing field.
    ''' </summary>
    Public WriteOnly Property EstadoFoco() As Boolean
        Set(ByVal value As Boolean)
            If _isGeneralConnection Then
                _focusTracker._showWaitForm = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replaces the thread culture with a new CultureInfo and then overrides its formats. The
    ''' currency, number and percent decimal separators all get one same string, and the three group
    ''' separators another, so all three kinds of value format alike.
    ''' </summary>
    Public Sub AplicarIdiomaLocal()
        Dim Trd As Threading.Thread = Threading.Thread.CurrentThread
        Trd.CurrentCulture = New Globalization.CultureInfo(ResourceStringDecoder.GetString(1884947934))
        Trd.CurrentCulture.DateTimeFormat.ShortDatePattern = ResourceStringDecoder.GetString(1884947882)
        Trd.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = ResourceStringDecoder.GetString(1884950235)
        Trd.CurrentCulture.NumberFormat.CurrencyGroupSeparator = ResourceStringDecoder.GetString(1884949069)
        Trd.CurrentCulture.NumberFormat.NumberDecimalSeparator = ResourceStringDecoder.GetString(1884950235)
        Trd.CurrentCulture.NumberFormat.NumberGroupSeparator = ResourceStringDecoder.GetString(1884949069)
        Trd.CurrentCulture.NumberFormat.PercentDecimalSeparator = ResourceStringDecoder.GetString(1884950235)
        Trd.CurrentCulture.NumberFormat.PercentGroupSeparator = ResourceStringDecoder.GetString(1884949069)
        Trd.CurrentCulture.DateTimeFormat.LongDatePattern = ResourceStringDecoder.GetString(1884947899)
        Trd.CurrentCulture.DateTimeFormat.ShortTimePattern = ResourceStringDecoder.GetString(1884947870)
        Trd.CurrentCulture.DateTimeFormat.LongTimePattern = ResourceStringDecoder.GetString(1884947821)
        Trd.CurrentCulture.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Sunday
        Trd.CurrentCulture.DateTimeFormat.AMDesignator = ResourceStringDecoder.GetString(1884947839)
        Trd.CurrentCulture.DateTimeFormat.PMDesignator = ResourceStringDecoder.GetString(1884947786)
        Trd = Nothing
    End Sub

    ''' <summary>
    ''' Efectúa el proceso de conexión a MySQL determinando en que Servidor etablecerse
    ''' </summary>
    ''' <param name="MostrarMensaje">Define si se muestran mensajes en la aplicación</param>
    ''' <param name="ServidorDepurar">Define si se omite la comprobación de implementación</param>
    ''' <returns>Byte</returns>
    ''' <remarks>0 = Sin Definir;3 = Exitoso;4 = Contraseña Denegada;</remarks>
    Public Function Conectar(Optional ByVal MostrarMensaje As Boolean = False, Optional ByVal ServidorDepurar As Boolean = False) As Byte
        ' Result codes come from OpenConnection: 0 after a failed token check, 1 when mode 1 has
        ' no server stored, 3 when connected, and 4 for any other failure, not only a refused
        ' password.
        Return OpenConnection(MostrarMensaje, ServidorDepurar)
    End Function

    ''' <summary>
    ''' Efectúa el proceso de conexión a MySQL mediante el Host especificado
    ''' </summary>
    ''' <param name="Servidor">Servidor al cual conectar</param>
    ''' <param name="Puerto">Puerto usado para la conexión</param>
    ''' <param name="Tabla">Tabla por defecto a utilizar</param>
    ''' <param name="MostrarMensaje">Define si se muestran mensajes en la aplicación</param>
    ''' <returns>Byte</returns>
    ''' <remarks>0 = Sin Definir;3 = Exitoso;4 = Contraseña Denegada;</remarks>
    Public Function Conectar(ByVal Servidor As String, ByVal Puerto As Integer, ByVal Tabla As String, Optional ByVal MostrarMensaje As Boolean = True) As Byte
        ' Unlike the parameterless overload, host, port and database come from the caller.
        ' Credentials are read from the encrypted file, and no deployment check is run.
        Return intConectar(Servidor, Puerto, Tabla, MostrarMensaje)
    End Function

    Public Sub AplicarUsuarioID(ByVal mUsuario As Estructuras.celUsuario)
        ' The user is stored in SecurityProbe and so is shared by every instance.
        SecurityProbe.CurrentUser = mUsuario
    End Sub

    Public ReadOnly Property LeerUsuario() As Estructuras.celUsuario
        Get
            Return SecurityProbe.CurrentUser
        End Get
    End Property

    ''' <summary>
    ''' Proceso para Visualizar un Usuario
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    ''' <remarks></remarks>
    Public Property IndiceUsuario() As Long
        Get
            Return SecurityProbe.CurrentUser.ID
        End Get
        Set(ByVal value As Long)
            ' Starts from a fresh celUsuario, so values from a previous user do not remain when a
            ' query returns no rows. The Long value is joined into the query text as digits.
            SecurityProbe.CurrentUser = New Estructuras.celUsuario()
            SecurityProbe.CurrentUser.Reinicar()
            SecurityProbe.CurrentUser.ID = value
            Using oDtTabla0 As DataTable = Consultar(ResourceStringDecoder.GetString(1884947747) & value)
                ' Consultar can return Nothing, so the table is checked first. Only the first row
                ' is used, and Administrador is set to 0 whatever the row holds.
                If oDtTabla0 IsNot Nothing AndAlso oDtTabla0.Rows.Count > 0 Then
                    Dim oDtFila0 As DataRow = oDtTabla0.Rows(0)
                    SecurityProbe.CurrentUser.Nombre = SecurityProbe.DecodeText(CStr(oDtFila0(ResourceStringDecoder.GetString(1884949261))))
                    SecurityProbe.CurrentUser.Administrador = 0
                    oDtFila0 = Nothing
                End If
            End Using
            Using oDtTabla As DataTable = Consultar(ResourceStringDecoder.GetString(1884947722) & value & ResourceStringDecoder.GetString(1884947190))
                If oDtTabla IsNot Nothing Then
                    For Each oDtFila As DataRow In oDtTabla.Rows
                        ' Each row writes one Long into the user's default indexed property, with
                        ' another column of the same row as the key.
                        SecurityProbe.CurrentUser(CLng(oDtFila(ResourceStringDecoder.GetString(1884947148)))) = CLng(oDtFila(ResourceStringDecoder.GetString(1884948574)))
                    Next
                End If
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Permite modificar las base de datos seleccionadas para la conexión
    ''' </summary>
    ''' <param name="Var1">Parámetro requerido de la base de datos</param>
    ''' <param name="Var2">Parámetro estándar sobre la base de datos</param>
    ''' <remarks></remarks>
    Public Sub CambiarBaseDatos(ByVal Var1 As String, ByVal Var2 As String)
        ' OpenConnection puts AppTitle into the connection string as the database name. When
        ' AppTitle differs from a fixed value, AppVersion becomes the host, so these two values
        ' steer the next Conectar.
        AppUtilities.AppTitle = Var1
        AppUtilities.AppVersion = Var2
    End Sub

    ''' <summary>
    ''' Retorna una condición de conexión para determinar si la estructuran es correcta o fue analizada
    ''' </summary>
    ''' <returns>0 = Sin Definir;1 = Sin Configurar;3 = Exitoso;4 = Contraseña Denegada</returns>
    ''' <remarks></remarks>
    Private Function OpenConnection(ByVal MostrarMensaje As Boolean, ByVal ServidorDepurar As Boolean) As Byte
        ' Or evaluates both sides, so the token is always compared even when _appHost is Nothing.
        If _appHost Is Nothing Or CStr(_launchToken) <> ResourceStringDecoder.GetString(1884947158) Then
            _connection = Nothing
            Halt()
            Return 0
        End If
        ' The StateChange handler is removed before Close, so closing the old connection does not
        ' call OnStateChanged. Errors from Close are ignored so the connection can still be
        ' disposed.
        If _connection IsNot Nothing Then
            If _queryCollection IsNot Nothing Then
                _queryCollection.Clear()
            End If
            RemoveHandler _connection.StateChange, AddressOf OnStateChanged
            Try
                _connection.Close()
            Catch
            End Try
            _connection.Dispose()
        End If
        _connection = New MySqlConnection()
        Dim oConexion As String = String.Empty
        Dim oUsuario As String = String.Empty
        _hostName = String.Empty
        _port = String.Empty
        ' Copies the mode and values from the general connection into a new celValores built from
        ' its fields. If that mode is also 0 the result is 4, the same code as a failed login.
        If _configMode = 0 Or _configValues Is Nothing Then
            _configMode = AppUtilities.Connection._configMode
            _configValues = New Estructuras.celValores(AppUtilities.Connection._configValues.Indice, AppUtilities.Connection._configValues(1), AppUtilities.Connection._configValues(2), AppUtilities.Connection._configValues(3), AppUtilities.Connection._configValues(4), AppUtilities.Connection._configValues(5), AppUtilities.Connection._configValues.Grupo, AppUtilities.Connection._configValues.Imagen)
            If _configMode = 0 Then Return 4
        End If
        Select Case _configMode
            Case Is = 1 'Aplicacion
                ' Mode 1 needs a stored server; an empty one shows a message and returns 1 without
                ' trying to connect.
                If CStr(ReadRecord(ResourceStringDecoder.GetString(1884947123), 0L, String.Empty)) = String.Empty Then
                    MsgBox(ResourceStringDecoder.GetString(1884947074), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return 1
                End If
                _port = CStr(ReadRecord(ResourceStringDecoder.GetString(1884947063), 0L, 3306))
                _hostName = CStr(ReadRecord(ResourceStringDecoder.GetString(1884947123), 0L, String.Empty))
                ' Reverses WriteSettings: the same record is read back from Base64 and unscrambled
                ' with the stored port number as the key. So the port record must hold the value
                ' that was in use when this record was written.
                oUsuario = System.Text.Encoding.ASCII.GetString(SecurityProbe.UnscrambleBytes(Convert.FromBase64String(CStr(ReadRecord(ResourceStringDecoder.GetString(1884947012), 0L, String.Empty))), CLng(ReadRecord(ResourceStringDecoder.GetString(1884947063), 0L, String.Empty))))
                oConexion = ResourceStringDecoder.GetString(1884947025)
                _connectionType = 0
                _licenseKey = String.Empty
            Case Is = 2 'Enlace
                ' The Try has only a Finally, so a missing file or a failed load throws out of
                ' OpenConnection to the caller. The store is still disposed.
                Dim xArray As New SecurityProbe.EncryptedStore
                Try
                    xArray.SetPassphrase(AppUtilities.CurrentReportTitle)
                    xArray.TryLoad(System.IO.File.ReadAllBytes(_configValues(3)))

                    _port = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947063), 0, 0L))
                    ' _configValues(2) picks the host: 1 uses a fixed host on a server, or a
                    ' stored one otherwise, and 2 resolves it through ResolveCommand. Any other
                    ' value leaves _hostName empty and _connectionType as it was.
                    Select Case CByte(_configValues(2))
                        Case Is = 1 'Local
                            If EsServidor Then
                                _hostName = ResourceStringDecoder.GetString(1884946983)
                            Else
                                _hostName = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884946999), String.Empty, 0L))
                            End If
                            _connectionType = 1
                        Case Is = 2 'Red
                            _hostName = ResolveCommand(CLng(xArray.GetValue(ResourceStringDecoder.GetString(1884946955), 0, 0L)), CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947424), String.Empty, 0L)))
                            ' ResolveCommand returns one particular value to mark failure, and
                            ' that value ends the attempt with 4.
                            If _hostName = ResourceStringDecoder.GetString(1884947445) Then
                                Return 4
                            Else
                                _connectionType = 2
                            End If
                    End Select
                    oConexion = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947395), String.Empty, 0L))
                    oUsuario = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947417), String.Empty, 0L))
                    NombreEmpresaLicencia = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947374), String.Empty, 0L))
                    _licenseKey = FormatParameters(CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947331), String.Empty, 0L)), CInt(xArray.GetValue(ResourceStringDecoder.GetString(1884947355), 0, 0L)), CInt(xArray.GetValue(ResourceStringDecoder.GetString(1884947305), 0, 0L)), CLng(xArray.GetValue(ResourceStringDecoder.GetString(1884946955), 0, 0L)), CInt(xArray.GetValue(ResourceStringDecoder.GetString(1884947266), 0, 0L)))
                Finally
                    If xArray IsNot Nothing Then DirectCast(xArray, IDisposable).Dispose()
                End Try
        End Select

        ' Overrides the host from either mode with AppVersion and uses a fixed port whenever
        ' CambiarBaseDatos has set AppTitle to something other than the fixed value.
        If AppUtilities.AppTitle <> ResourceStringDecoder.GetString(1884947797) Then
            _hostName = AppUtilities.AppVersion
            _port = ResourceStringDecoder.GetString(1884947287) 'PUERTO FIJO
        End If

        ' The whole command line, with the marker removed, becomes the host, so any other argument
        ' text stays in the host name.
        If Command().Contains(ResourceStringDecoder.GetString(1884947234)) Then 'Cambia el servidor
            _hostName = Command().Replace(ResourceStringDecoder.GetString(1884947234), String.Empty)
        End If
        ' TiempoEspera, in seconds, the host, the port, AppTitle as the database and the two
        ' stored values are joined into the connection string here. A change to any of them takes
        ' effect only on the next connect.
        _connection.ConnectionString = ResourceStringDecoder.GetString(1884947245) & TiempoEspera & ResourceStringDecoder.GetString(1884947206) & _hostName & ResourceStringDecoder.GetString(1884947219) & _port & ResourceStringDecoder.GetString(1884946656) & AppUtilities.AppTitle & ResourceStringDecoder.GetString(1884946680) & oUsuario & ResourceStringDecoder.GetString(1884946633) & oConexion & ResourceStringDecoder.GetString(1884946649)
        ' Reassigns the locals to filler text of the same length. The connection string already
        ' holds the values, and the earlier string instances are not changed.
        oConexion = StrDup(oConexion.Length, ResourceStringDecoder.GetString(1884948380))
        oUsuario = StrDup(oUsuario.Length, ResourceStringDecoder.GetString(1884948380))
        ' The handler is attached only after a successful Open. An exception from Open or from
        ' CheckDeployment lands in the Catch and returns 4.
        Try
            _connection.Open()
            AddHandler _connection.StateChange, AddressOf OnStateChanged
            ' The deployment check runs only on the general connection, and only while neither
            ' ServidorImplementacion nor ServidorDepurar is set.
            If ServidorImplementacion = False And ServidorDepurar = False And _isGeneralConnection Then
                If Not CheckDeployment() Then Return 4
            End If
            Return 3 'Conectado
        Catch
            If MostrarMensaje Then
                MsgBox(ResourceStringDecoder.GetString(1884946540), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            End If
            Return 4 'Contraseña Incorrecta
        End Try
    End Function

    ''' <summary>
    ''' Returns True to keep the current connection and False to make OpenConnection return 4. No
    ''' row gives False, and a flag column of 0 gives True. Otherwise the user picks in a dialog,
    ''' where Cancel keeps the current server and a confirmed choice switches the database to a
    ''' prefix plus the first part of the split value. An exception here, such as a split with only
    ''' one part when xServidor(1) is read, is caught by OpenConnection and gives 4.
    ''' </summary>
    Private Function CheckDeployment() As Boolean
        Dim xServidor() As String
        Using xDtt As DataTable = Consultar(ResourceStringDecoder.GetString(1884946486), True)
            If xDtt.Rows.Count = 0 Then
                Return False
            End If
            Dim xDtf As DataRow = xDtt.Rows(0)
            If CByte(xDtf(ResourceStringDecoder.GetString(1884948660))) = 0 Then Return True
            xServidor = Split(CStr(xDtf(ResourceStringDecoder.GetString(1884949251))), ResourceStringDecoder.GetString(1884946915))
            xDtf = Nothing
        End Using
        Dim xFormulario As New frmModoImplementacion()
        Try
            xFormulario.Enabled = True
            xFormulario.ShowDialog()
            ' A cancelled dialog accepts the connection already opened.
            If xFormulario.DialogResult = Windows.Forms.DialogResult.Cancel Then Return True
            If ComprobarActualizaciones() Then
                MsgBox(ResourceStringDecoder.GetString(1884946925), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return False
            End If
        Finally
            If xFormulario IsNot Nothing Then DirectCast(xFormulario, IDisposable).Dispose()
        End Try
        ' CambiarBaseDatos makes the next OpenConnection use this database. CurrentLanguage
        ' becomes the host, because a changed AppTitle makes OpenConnection take AppVersion as the
        ' host.
        CambiarBaseDatos(ResourceStringDecoder.GetString(1884946769) & xServidor(0), AppUtilities.CurrentLanguage)
        ' Set before the nested Conectar, so the inner OpenConnection skips CheckDeployment and
        ' does not recurse again. The inner call replaces _connection while the outer call is
        ' still inside its Try.
        ServidorImplementacion = True
        If Conectar(True) <> 3 Then Return False
        Ejecutar(ResourceStringDecoder.GetString(1884946778), False)
        ' Both split parts are joined into this query. No matching row shows a message and rejects
        ' the connection.
        Using xDtt As DataTable = Consultar(ResourceStringDecoder.GetString(1884946732) & xServidor(0) & ResourceStringDecoder.GetString(1884954337) & xServidor(1) & ResourceStringDecoder.GetString(1884954306), True)
            If xDtt.Rows.Count = 0 Then
                MsgBox(ResourceStringDecoder.GetString(1884954314), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return False
            End If
        End Using
        Ejecutar(ResourceStringDecoder.GetString(1884954201) & xServidor(0), False)
        ServidorImplementacion = True
        Return True
    End Function

    ''' <summary>
    ''' Retorna una condición de conexión para determinar si la estructuran es correcta o fue analizada
    ''' </summary>
    ''' <returns>0 = Sin Definir;3 = Exitoso;4 = Contraseña Denegada</returns>
    ''' <remarks></remarks>
    Public Function intConectar(ByVal Servidor As String, ByVal Puerto As Integer, ByVal Tabla As String, ByVal mMostrarMensaje As Boolean) As Byte
        If _appHost Is Nothing Or CStr(_launchToken) <> ResourceStringDecoder.GetString(1884947158) Then
            _connection = Nothing
            Halt()
            Return 0
        End If
        If _connection IsNot Nothing Then
            If _queryCollection IsNot Nothing Then
                _queryCollection.Clear()
            End If
            RemoveHandler _connection.StateChange, AddressOf OnStateChanged
            Try
                _connection.Close()
            Catch
            End Try
            _connection.Dispose()
        End If
        _connection = New MySqlConnection()
        Dim oConexion As String = String.Empty
        Dim oUsuario As String = String.Empty
        If _configMode = 0 Or _configValues Is Nothing Then
            _configMode = AppUtilities.Connection._configMode
            _configValues = New Estructuras.celValores(AppUtilities.Connection._configValues.Indice, AppUtilities.Connection._configValues(1), AppUtilities.Connection._configValues(2), AppUtilities.Connection._configValues(3), AppUtilities.Connection._configValues(4), AppUtilities.Connection._configValues(5), AppUtilities.Connection._configValues.Grupo, AppUtilities.Connection._configValues.Imagen)
            If _configMode = 0 Then Return 4
        End If
        Dim xArray As New SecurityProbe.EncryptedStore
        Try
            xArray.SetPassphrase(AppUtilities.CurrentReportTitle)
            xArray.TryLoad(System.IO.File.ReadAllBytes(_configValues(3)))
            _port = CStr(Puerto)
            _hostName = Servidor
            _connectionType = 2
            oConexion = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947395), String.Empty, 0L))
            oUsuario = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947417), String.Empty, 0L))
        Finally
            If xArray IsNot Nothing Then DirectCast(xArray, IDisposable).Dispose()
        End Try

        ' Whether to replace the host is tested with one string, and the text removed from the
        ' command line is a separate string.
        If Command().Contains(ResourceStringDecoder.GetString(1884947234)) Then 'Cambia el servidor
            _hostName = Command().Replace(ResourceStringDecoder.GetString(1884954150), String.Empty)
        End If
        _connection.ConnectionString = ResourceStringDecoder.GetString(1884947245) & TiempoEspera & ResourceStringDecoder.GetString(1884947206) & _hostName & ResourceStringDecoder.GetString(1884947219) & _port & ResourceStringDecoder.GetString(1884946656) & Tabla & ResourceStringDecoder.GetString(1884946680) & oUsuario & ResourceStringDecoder.GetString(1884946633) & oConexion & ResourceStringDecoder.GetString(1884954161)
        oConexion = StrDup(oConexion.Length, ResourceStringDecoder.GetString(1884948380))
        oUsuario = StrDup(oUsuario.Length, ResourceStringDecoder.GetString(1884948380))
        Try
            _connection.Open()
            AddHandler _connection.StateChange, AddressOf OnStateChanged
            ' No deployment check here, so a successful Open always returns 3.
            Return 3 'Conectado
        Catch
            If mMostrarMensaje Then
                MsgBox(ResourceStringDecoder.GetString(1884954118), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            End If
            Return 4 'Contraseña Incorrecta
        End Try
    End Function

    ''' <summary>
    ''' Uses the _hostName and _port left by the last connect attempt. For a mode other than 1 or 2,
    ''' both credentials stay empty.
    ''' </summary>
    Public ReadOnly Property CadenaConexion() As String
        Get
            Dim oConexion As String = String.Empty
            Dim oUsuario As String = String.Empty
            Select Case _configMode
                Case Is = 1 'Aplicacion
                    oUsuario = System.Text.Encoding.ASCII.GetString(SecurityProbe.UnscrambleBytes(Convert.FromBase64String(CStr(ReadRecord(ResourceStringDecoder.GetString(1884947012), 0L, String.Empty))), CLng(ReadRecord(ResourceStringDecoder.GetString(1884947063), 0L, String.Empty))))
                    oConexion = ResourceStringDecoder.GetString(1884947025)
                Case Is = 2 'Enlace
                    Dim xArray As New SecurityProbe.EncryptedStore
                    Try
                        xArray.SetPassphrase(AppUtilities.CurrentReportTitle)
                        xArray.TryLoad(System.IO.File.ReadAllBytes(_configValues(3)))
                        oConexion = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947395), String.Empty, 0L))
                        oUsuario = CStr(xArray.GetValue(ResourceStringDecoder.GetString(1884947417), String.Empty, 0L))
                    Finally
                        If xArray IsNot Nothing Then DirectCast(xArray, IDisposable).Dispose()
                    End Try
            End Select
            ' Six values joined with one separator: host, port, the two credentials, the current
            ' user name and AppTitle.
            Dim xCadena As String = _hostName & ResourceStringDecoder.GetString(1884954620) & _port & ResourceStringDecoder.GetString(1884954620) & oConexion & ResourceStringDecoder.GetString(1884954620) & oUsuario & ResourceStringDecoder.GetString(1884954620) & AppUtilities.CurrentUserName & ResourceStringDecoder.GetString(1884954620) & AppUtilities.AppTitle
            oConexion = StrDup(oConexion.Length, ResourceStringDecoder.GetString(1884948380))
            oUsuario = StrDup(oUsuario.Length, ResourceStringDecoder.GetString(1884948380))
            ' The joined text is encoded as UTF-8, scrambled with a fixed seed and returned as
            ' Base64, so a reader must use the same seed to recover it.
            xCadena = Convert.ToBase64String(SecurityProbe.ScrambleBytes(Text.Encoding.UTF8.GetBytes(xCadena), 12345678L))
            Return xCadena
        End Get
    End Property

#Region " Metodos Públicos "
    ''' <summary>
    ''' Writes the values that mode 1 of OpenConnection reads back.
    ''' </summary>
    Public Sub GuardarConfiguracion(ByVal mServidor As String, ByVal mPuerto As Long, ByVal mContra As String, ByVal mTipoBase As Byte)
        WriteSettings(mServidor, mPuerto, mContra, mTipoBase)
    End Sub
#End Region

#Region " Metodos Privados "
    ''' <summary>
    ''' Both the password and the computer name are scrambled with the port number as the key.
    ''' Saving a new port always rescrambles the password in the same call, which keeps the read in
    ''' OpenConnection consistent.
    ''' </summary>
    Private Sub WriteSettings(ByVal mServidor As String, ByVal mPuerto As Long, ByVal mContra As String, ByVal mTipoBase As Byte)
        If _appHost Is Nothing Then
            Halt()
            Exit Sub
        End If
        WriteRecord(ResourceStringDecoder.GetString(1884947123), 0L, mServidor)
        WriteRecord(ResourceStringDecoder.GetString(1884947063), 0L, mPuerto)
        WriteRecord(ResourceStringDecoder.GetString(1884947012), 0L, Convert.ToBase64String(SecurityProbe.ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(mContra), mPuerto)))
        WriteRecord(ResourceStringDecoder.GetString(1884954566), 0L, mTipoBase)
        WriteRecord(ResourceStringDecoder.GetString(1884954581), 0L, Convert.ToBase64String(SecurityProbe.ScrambleBytes(System.Text.Encoding.ASCII.GetBytes(ServiceAccessors.Computer.Name), mPuerto)))
    End Sub

    ''' <summary>
    ''' The empty loop never ends, so the calling thread stays here at full CPU. The Exit Sub and
    ''' Return statements after each call are not reached.
    ''' </summary>
    Private Sub Halt()
        Do : Loop
    End Sub
#End Region

#Region " Consulta "
    ''' <summary>
    ''' Función que retorna el valor de una consulta sobre la base de datos, esta función no retorna
    ''' cualquier error en conjunto a MySQL.
    ''' </summary>
    ''' <param name="mCadena">Valor de la consulta SELECT a efectuar</param>
    ''' <param name="mMostrarMensaje">Valor para determinar si se muestran los errores en la aplicación o no</param>
    ''' <returns>Devuelve un objeto DataTable</returns>
    ''' <remarks></remarks>
    Public Function Consultar(ByVal mCadena As String, Optional ByVal mMostrarMensaje As Boolean = True) As DataTable
        ' FillDataTable does the work. When it yields Nothing, Finalizar is raised with this
        ' instance before Nothing is returned, so callers must test for Nothing as IndiceUsuario
        ' does.
        Dim d As DataTable = FillDataTable(mCadena, mMostrarMensaje)
        If d Is Nothing Then
            RaiseEvent Finalizar(Me)
        End If
        Return d
    End Function
#End Region

End Class
