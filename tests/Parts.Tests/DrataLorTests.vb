Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DrataLor
Imports DrataLor.Estructuras
Imports Xunit

Public Class DrataLorTests

    ''' <summary>
    ''' clsFunciones.CalcularHorarioHabil adds what each weekday's schedule counts and gives whole
    ''' seconds, rounding down: half a second before Monday's end plus one second after Tuesday's
    ''' start is one second.
    ''' </summary>
    <Fact>
    Public Sub CalcularHorarioHabil_AddsSchedulesInWholeSeconds()
        Dim horarios As New Collection From {
            New celHorarioHabil(DayOfWeek.Monday, New TimeSpan(9, 0, 0), New TimeSpan(17, 0, 0)),
            New celHorarioHabil(DayOfWeek.Tuesday, New TimeSpan(9, 0, 0), New TimeSpan(17, 0, 0))}
        Dim desde As Date = New Date(2026, 12, 14, 16, 59, 59).AddMilliseconds(500)
        Dim hasta As New Date(2026, 12, 15, 9, 0, 1)

        Assert.Equal(1L, New clsFunciones().CalcularHorarioHabil(horarios, desde, hasta))
    End Sub

    ''' <summary>
    ''' The record scramble keyed by a seed is undone by the unscramble with the same seed, and a
    ''' far different seed does not undo it (seeds close together share the Rnd state).
    ''' </summary>
    <Fact>
    Public Sub ScrambleBytes_RoundTripsWithItsSeedOnly()
        Dim original As Byte() = Text.Encoding.ASCII.GetBytes("servidor=localhost;puerto=3306")

        Dim mezclado As Byte() = SecurityProbe.ScrambleBytes(CType(original.Clone(), Byte()), 12345678L)

        Assert.NotEqual(original, mezclado)
        Assert.Equal(original, SecurityProbe.UnscrambleBytes(CType(mezclado.Clone(), Byte()), 12345678L))
        Assert.NotEqual(original, SecurityProbe.UnscrambleBytes(CType(mezclado.Clone(), Byte()), 1L))
    End Sub

    ''' <summary>
    ''' Taxes are grouped by number and percentage: equal groups add up, another rate of the same
    ''' tax is its own line, tax 2 at 0% is dropped, and number 0 totals every line.
    ''' </summary>
    <Fact>
    Public Sub AgregarImpuesto_GroupsByNumberAndRate()
        Using impuestos As New clsImpuestosDocumento(Nothing, 0)
            impuestos.AgregarImpuesto(1, 16D, 100D)
            impuestos.AgregarImpuesto(1, 16.0000001D, 60D)
            impuestos.AgregarImpuesto(1, 8D, 10D)
            impuestos.AgregarImpuesto(2, 0D, 5D)

            Assert.Equal(170D, impuestos.TotalImpuesto(1))
            Assert.Equal(0D, impuestos.TotalImpuesto(2))
            Assert.False(impuestos.ImpuestoActivo(2))
            Assert.Equal(170D, impuestos.TotalImpuesto(0))
        End Using
    End Sub

    ''' <summary>
    ''' clsPop3 logs in, reads the mailbox statistics and listing and retrieves a message from a small POP3
    ''' server on the loopback interface, then says QUIT.
    ''' </summary>
    <Fact>
    Public Sub Pop3_LogsInListsAndRetrieves()
        Dim ordenes As New List(Of String)
        Dim dialogo As Thread = Nothing
        Dim servidor As TcpListener = ServidorPop3(1, ordenes,
            Function(orden, sesion)
                Select Case orden.Split(" "c)(0)
                    Case "STAT" : Return "+OK 2 320" & vbCrLf
                    Case "LIST" : Return "+OK 2 mensajes" & vbCrLf & "1 120" & vbCrLf & "2 200" & vbCrLf & "." & vbCrLf
                    Case "RETR" : Return "+OK 41 octets" & vbCrLf & "Subject: prueba" & vbCrLf & vbCrLf & "hola" & vbCrLf & "." & vbCrLf
                    Case "QUIT" : Return "+OK adios" & vbCrLf
                    Case Else : Return "+OK" & vbCrLf
                End Select
            End Function, dialogo)
        Dim puerto As Integer = CType(servidor.LocalEndpoint, IPEndPoint).Port

        Using pop As New clsPop3
            pop.Connect("localhost", "usuario", "clave", puerto)
            Assert.True(pop.Conectado)
            Assert.Equal(New Integer() {2, 320}, pop.Statistics())
            Dim lista As ArrayList = pop.List()
            Assert.Equal(2, lista.Count)
            Assert.Equal(200, CType(lista(1), POP3Message).ByteCount)
            Dim mensaje As POP3Message = pop.Retrieve(New POP3Message With {.MailID = 1, .ByteCount = 41})
            Assert.Contains("Subject: prueba", mensaje.Message)
            Assert.EndsWith("hola" & vbCrLf & "." & vbCrLf, mensaje.Message)
            pop.Disconnect()
        End Using
        dialogo.Join(10000)
        servidor.Stop()

        Assert.Equal(New String() {"USER usuario", "PASS clave", "STAT", "LIST", "RETR 1", "QUIT"}, ordenes.ToArray())
    End Sub

    ''' <summary>
    ''' A window's e-mail field keeps the hyphens of the address the user typed.
    ''' </summary>
    <Fact>
    Public Sub ValidarCampo_KeepsHyphensInEmail()
        Dim conexion = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsConexion)), clsConexion)
        Dim campo As New celCampo With {.Mensaje = New celMensaje With {.TipoCampo = tvTipoCampo.CorreoElectronico}}
        Using caja As New Windows.Forms.TextBox With {.Name = "txtCorreo", .Text = "ana-luz@mi-empresa.com.mx"}
            Assert.True(conexion.ValidarCampo(campo, CType(caja, Windows.Forms.Control), False, False).Valido)
        End Using
        Assert.Equal("ana-luz@mi-empresa.com.mx", CStr(campo.Valor))
    End Sub

    ''' <summary>
    ''' Each Windows line break in a text field becomes one break tag.
    ''' </summary>
    <Fact>
    Public Sub ValidarCampo_OneBreakTagPerLine()
        Dim conexion = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsConexion)), clsConexion)
        Dim valor As Object = "uno" & vbCrLf & "dos"
        Assert.True(conexion.ValidarCampo(valor, tvTipoCampo.CuadroTexto).Valido)
        Assert.Equal("uno<br>dos", CStr(valor))
    End Sub

    ''' <summary>
    ''' A typed whole number past the Long range is refused as invalid.
    ''' </summary>
    <Fact>
    Public Sub ValidarCampo_RefusesNumberPastLongRange()
        Dim conexion = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsConexion)), clsConexion)
        Dim valor As Object = "99999999999999999999"
        Assert.False(conexion.ValidarCampo(valor, tvTipoCampo.NumeroEnteroLargo).Valido)
    End Sub

    ''' <summary>
    ''' The first proper-case formatting builds its list of exceptions instead of failing on it.
    ''' </summary>
    <Fact>
    Public Sub ToProperName_FormatsOnFirstCall()
        Assert.Equal("Juan Pérez", AppUtilities.ToProperName("juan pérez"))
    End Sub

    ''' <summary>
    ''' A four-digit time on the full hour keeps its zero minutes.
    ''' </summary>
    <Fact>
    Public Sub FormatFieldValue_KeepsFullHour()
        Assert.Equal("0900", AppUtilities.FormatFieldValue("0900", tvTipoCampo.Hora, 0, True, False))
    End Sub

    ''' <summary>
    ''' A formatted amount shows the requested number of decimals.
    ''' </summary>
    <Fact>
    Public Sub FormatFieldValue_ShowsCurrencyDecimals()
        Dim separador As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Assert.Equal("$12" & separador & "50", AppUtilities.FormatFieldValue(12.5D, tvTipoCampo.Moneda, 2, True, False))
    End Sub

    ''' <summary>
    ''' A document's tax lines are kept as ratios of its total, so splitting off an amount of 500
    ''' gives a tax line of 0.1 a value of 50.
    ''' </summary>
    <Fact>
    Public Sub CalcularImpuestosSubDocumento_ScalesRatiosByTheAmount()
        Using documento As New clsImpuestosDocumento(Nothing, 0), parte As New clsImpuestosDocumento(Nothing, 0)
            documento.AgregarImpuesto(1, 16D, 0.1D)
            Dim subTotal As Decimal

            documento.CalcularImpuestosSubDocumento(parte, 500D, subTotal, False)

            Assert.Equal(50D, parte.TotalImpuesto(1))
        End Using
    End Sub

    ''' <summary>
    ''' clsPop3 reads the reply to RSET before the next command, keeps a message's accented text, and
    ''' a second Connect on the same object says QUIT and logs in again on a new connection.
    ''' </summary>
    <Fact>
    Public Sub Pop3_ResetRetrieveAndReconnect()
        Dim ordenes As New List(Of String)
        Dim dialogo As Thread = Nothing
        Dim servidor As TcpListener = ServidorPop3(2, ordenes,
            Function(orden, sesion)
                Select Case orden
                    Case "RSET" : Return "+OK reiniciado" & vbCrLf
                    Case "STAT" : Return "+OK " & sesion & " 320" & vbCrLf
                    Case "RETR 1" : Return "+OK" & vbCrLf & "Subject: acción" & vbCrLf & vbCrLf & "." & vbCrLf
                    Case "QUIT" : Return "+OK adios" & vbCrLf
                    Case Else : Return "+OK" & vbCrLf
                End Select
            End Function, dialogo)
        Dim puerto As Integer = CType(servidor.LocalEndpoint, IPEndPoint).Port

        Using pop As New clsPop3
            pop.Connect("localhost", "usuario", "clave", puerto)
            pop.Reset()
            Assert.Equal(New Integer() {1, 320}, pop.Statistics())
            Assert.Contains("Subject: acción", pop.Retrieve(New POP3Message With {.MailID = 1}).Message)
            pop.Connect("localhost", "usuario", "clave", puerto)
            Assert.True(pop.Conectado)
            Assert.Equal(New Integer() {2, 320}, pop.Statistics())
            pop.Disconnect()
        End Using
        dialogo.Join(10000)
        servidor.Stop()

        Assert.Equal(New String() {"USER usuario", "PASS clave", "RSET", "STAT", "RETR 1", "QUIT", "USER usuario", "PASS clave", "STAT", "QUIT"}, ordenes.ToArray())
    End Sub

    ''' <summary>
    ''' Starts a POP3 server on the loopback interface for the given number of sessions. Each command is
    ''' added to ordenes and answered with responder(command, session); QUIT ends a session.
    ''' </summary>
    Private Shared Function ServidorPop3(sesiones As Integer, ordenes As List(Of String), responder As Func(Of String, Integer, String), ByRef dialogo As Thread) As TcpListener
        Dim servidor As New TcpListener(IPAddress.Loopback, 0)
        servidor.Start()
        dialogo = New Thread(
            Sub()
                For sesion As Integer = 1 To sesiones
                    Using cliente As TcpClient = servidor.AcceptTcpClient(), flujo As NetworkStream = cliente.GetStream()
                        Dim lector As New IO.StreamReader(flujo, Text.Encoding.ASCII)
                        Dim escribir = Sub(texto As String)
                                           Dim datos As Byte() = Text.Encoding.Default.GetBytes(texto)
                                           flujo.Write(datos, 0, datos.Length)
                                       End Sub
                        escribir("+OK POP3 listo" & vbCrLf)
                        Do
                            Dim orden As String = lector.ReadLine()
                            If orden Is Nothing Then Exit Do
                            ordenes.Add(orden)
                            escribir(responder(orden, sesion))
                            If orden = "QUIT" Then Exit Do
                        Loop
                    End Using
                Next
            End Sub) With {.IsBackground = True}
        dialogo.Start()
        Return servidor
    End Function
End Class
