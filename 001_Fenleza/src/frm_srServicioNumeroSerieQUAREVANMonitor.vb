' Shows a service's serial number in an embedded browser, after loading that serial for a given
' service key and checking a stored startup state. LoadMonitorRecord must run first, because it
' fills mIndice and mSerie, which NavigateToSerial then uses to build the address.
Partial Public Class frm_srServicioNumeroSerieQUAREVANMonitor

    Private mIndice As Long = 0
    Private mSerie As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frm_srServicioNumeroSerieQUAREVANMonitor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Icon = PrincipalPRIROLIX.Icon
    End Sub
    ''' <summary>
    ''' Reads the first row for the key and throws if there is none. The serial is upper-cased, and
    ''' a ten-character serial starting with a fixed prefix loses its first character, so it becomes
    ''' nine characters long.
    ''' </summary>
    Friend Sub LoadMonitorRecord(ByVal indiceServicio As Long)

        Dim fila As DataRow

        mIndice = indiceServicio
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943519400) & mIndice, True)
            fila = tabla.Rows(0)
            mSerie = CType(fila.Item(StringDecoder.GetString(-943716409)), String).ToUpper
            If mSerie.Length = 10 Then
                If mSerie.StartsWith(StringDecoder.GetString(-943711661)) Then
                    mSerie = mSerie.Substring(1)
                End If
            End If
            fila = Nothing
        End Using

        ' When the stored level is not MonitorGps and the user agrees, the level is saved. On
        ' success, a statement runs for the current user and End stops the application. Otherwise
        ' a message is shown, and in either case no navigation happens.
        If StartupRegistry.ReadStoredState() <> StartupRegistry.LicenseLevel.MonitorGps Then
            If MsgBox(StringDecoder.GetString(-943675092), vbYesNo Or vbQuestion, StringDecoder.GetString(-943712925)) = vbYes Then
                If StartupRegistry.SaveState(StartupRegistry.LicenseLevel.MonitorGps) Then
                    MsgBox(StringDecoder.GetString(-943674925), vbInformation, StringDecoder.GetString(-943712925))
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943675316) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943703518), False)
                    End
                Else
                    MsgBox(StringDecoder.GetString(-943675295), vbInformation, StringDecoder.GetString(-943712925))
                End If
            End If
        Else
            NavigateToSerial()
        End If

    End Sub
    Private Sub NavigateToSerial()
        'traemos la serie
        Dim direccion As String = String.Empty

        ' The address is the serial placed between two fixed parts. If the result is not a
        ' well-formed address, the Uri constructor throws.
        direccion = StringDecoder.GetString(-943519375) & mSerie & StringDecoder.GetString(-943519341)

        wbSerie.Url = New Uri(direccion)

    End Sub
End Class
