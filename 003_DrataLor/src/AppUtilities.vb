Imports System.Net.Mail

''' <summary>
''' Shared application state lives in this module's fields, and the helpers read it directly.
''' Settings go through ValueTable, labels through the Messages collection, colours through Colors
''' and the database through Connection, so these must be filled before the helpers that use them
''' run. The remaining helpers format and validate field values, build dates and durations, send
''' mail, copy grids and lists to the clipboard, compress data and run processes.
''' </summary>
Friend Module AppUtilities

#Region "* * *   Variables Globales   * * *"

    Friend ShowMessages As Boolean
    Friend IsOffline As Boolean
    ''' <summary>
    ''' LoadUserRecord concatenates this into the settings query, and SetSettingValue writes it into
    ''' the IDSesión column of every row it adds, so it has to be set before either runs.
    ''' </summary>
    Friend CurrentCompany As String

    'En vista de que la carga del formulario principal puede tardar un poco, 
    'se guarda un apuntador al formulario principal (o pantalla de inicio de sesión)
    'para que los sucesivos formularios que se abran puedan mostrarlo
    'en caso de producirse algún error.
    Friend MainForm As Form

    Friend ReportFolder As String
    Friend LastPath As String

    Friend LastFilter As String
    ''' <summary>
    ''' Two key shapes are used: 'form|control|index' by GetMessage and 'form|control' by
    ''' GetControlMessage. Both lookups DirectCast the item to Estructuras.celMensaje, so anything
    ''' else stored under such a key throws there.
    ''' </summary>
    Friend Messages As Collection 'Almacena los mensajes temporales

    ''' <summary>
    ''' LoadUserRecord fills this table, SetSettingValue edits its Parámetro, Tipo, Valor, IDUsuario
    ''' and IDSesión columns in memory, and SaveUserRecord writes it back. While it is Nothing,
    ''' SetSettingValue returns without doing anything, but GetSettingValue with a non-empty key
    ''' throws.
    ''' </summary>
    Friend ValueTable As DataTable  'Tabla de Parámetros de la sesión

    Friend LastCapturedId As Long
    Friend CurrentUserName As String     'sobrenombre del usuario

    ''' <summary>
    ''' Supplies FondoVentana, CampoRequerido, ProcesoDenegado, FondoMarco and TextoMarco to the
    ''' validation, focus and highlight helpers below.
    ''' </summary>
    Friend Colors As Estructuras.celColores 'Colores para los formularios

    'Conexión
    Friend Connection As clsConexion
    Friend SessionNumber As Integer

#End Region

#Region "* * *   Variables Compartidas   * * *"

    Friend CustomFonts As Drawing.Text.PrivateFontCollection
    Friend CurrentReportTitle As String

    'Estas variables se manejan de manera independiente por cada formulario
    Friend Icons As objContenidos.clsIconos

#End Region

#Region "* * *   Variables en Configuración   * * *"

    Friend AppTitle As String

    Friend AppVersion As String
    Friend StartTime As Date
    Friend LastUpdate As Date
    Friend TitleFont As Font
    Friend HeaderFont As Font
    Friend BodyFont As Font
    Friend SmallFont As Font

    Friend ButtonFont As Font
    Friend LabelFont As Font
    Friend CurrentLanguage As String
#End Region

    'Palabras que se conservan en minúsculas al formar un nombre propio
    Private ProperCaseExceptions() As String
    ''' <summary>
    ''' One flag serves every pending focus timer: whatever the latest StartFocusTimer call stored
    ''' is what each FocusTimer_Tick reads when it fires.
    ''' </summary>
    Private MarkRequired As Boolean
    ''' <summary>
    ''' The single progress window shared by ShowProgress, StepProgress and CloseProgress; the last
    ''' two return at once while it is Nothing.
    ''' </summary>
    Private ProgressForm As frmProgreso

#Region "* * *   Fuentes   * * *"

    ''' <summary>
    ''' Replaces ValueTable with the rows returned for the current user's ID and CurrentCompany. The
    ''' second argument handed to Connection.Consultar is the same decoded value that SaveUserRecord
    ''' later passes to Connection.Guardar.
    ''' </summary>
    Friend Sub LoadUserRecord()

        ValueTable = Connection.Consultar(ResourceStringDecoder.GetString(1884987816) & CStr(SecurityProbe.CurrentUser.ID) & ResourceStringDecoder.GetString(1884953098) & CurrentCompany & ResourceStringDecoder.GetString(1884954306), ResourceStringDecoder.GetString(1884987748), True, True)

    End Sub

    ' Stores the rows of ValueTable back through the query LoadUserRecord named.
    Friend Sub SaveUserRecord()
        Connection.Guardar(ResourceStringDecoder.GetString(1884987748), True)
    End Sub

    ''' <summary>
    ''' Reads the first ValueTable row whose Parámetro equals the key and converts its text Valor by
    ''' the one-letter Tipo that SetSettingValue wrote: C String, H Long, A Double, D Date, Y Byte,
    ''' X Integer, S Single, U UInteger, V ULong. A missing row or an unknown code returns
    ''' ValorPredeterminado. Example: a row with Tipo 'X' and Valor '42' comes back as the boxed
    ''' Integer 42.
    ''' </summary>
    Friend Function GetSettingValue(ByVal Parametro As String, ByVal ValorPredeterminado As Object) As Object
        ' An empty key returns an empty string instead of ValorPredeterminado, so a caller that
        ' casts the result to a number or date gets a conversion error in that case.
        If Parametro.Length = 0 Then Return String.Empty
        Dim rwVal() As DataRow
        ' Duplicate keys are not rejected; only the first matching row is ever read.
        rwVal = ValueTable.Select("Parámetro = '" & Parametro & "' ")
        If rwVal.Length > 0 Then
            Dim rwFilaVal As DataRow
            rwFilaVal = rwVal(0)
            Dim TipoVal As String
            TipoVal = CStr(rwFilaVal.Item("Tipo"))
            If TipoVal = "C" Then Return CStr(rwFilaVal.Item("Valor"))
            If TipoVal = "H" Then Return CLng(rwFilaVal.Item("Valor"))
            If TipoVal = "A" Then Return CDbl(rwFilaVal.Item("Valor"))
            If TipoVal = "D" Then Return CDate(rwFilaVal.Item("Valor"))
            If TipoVal = "Y" Then Return CByte(rwFilaVal.Item("Valor"))
            If TipoVal = "X" Then Return CInt(rwFilaVal.Item("Valor"))
            If TipoVal = "S" Then Return CSng(rwFilaVal.Item("Valor"))
            If TipoVal = "U" Then Return CUInt(rwFilaVal.Item("Valor"))
            If TipoVal = "V" Then Return CULng(rwFilaVal.Item(ResourceStringDecoder.GetString(1884987719)))
            rwFilaVal = Nothing
        End If
        Return ValorPredeterminado
    End Function

    ''' <summary>
    ''' Stores any of nine value types as text plus a type code, so GetSettingValue can convert it
    ''' back. An existing row for the key is overwritten; otherwise a new row is added for the
    ''' current user and CurrentCompany. The change stays in ValueTable until SaveUserRecord runs. A
    ''' value of another type, such as Boolean or Decimal, gets an empty Tipo, and GetSettingValue
    ''' then returns the caller's default for that key.
    ''' </summary>
    Friend Sub SetSettingValue(ByVal Parametro As String, ByVal Valor As Object)
        If ValueTable Is Nothing Then Return
        Dim Clave As String = String.Empty
        Dim TipoDato As String = String.Empty
        ' CStr produces the stored text. For dates and fractional numbers it follows the current
        ' culture, and GetSettingValue's CDate, CDbl and CSng read it back under whatever culture
        ' is in effect then.
        Clave = CStr(Valor)
        ' A boxed value has exactly one runtime type, so at most one of these independent checks
        ' matches and their order does not matter.
        If TypeOf Valor Is String Then TipoDato = "C"
        If TypeOf Valor Is Long Then TipoDato = "H"
        If TypeOf Valor Is Double Then TipoDato = "A"
        If TypeOf Valor Is Date Then TipoDato = "D"
        If TypeOf Valor Is Byte Then TipoDato = "Y"
        If TypeOf Valor Is Int32 Then TipoDato = "X"
        If TypeOf Valor Is Single Then TipoDato = "S"
        If TypeOf Valor Is UInt32 Then TipoDato = "U"
        If TypeOf Valor Is UInt64 Then TipoDato = "V"
        Dim rwVal() As DataRow
        rwVal = ValueTable.Select("Parámetro = '" & Parametro & "' ")
        Dim rwFilaVal As DataRow
        rwFilaVal = Nothing
        If rwVal.Length = 0 Then
            ' The row is added to the table before its columns are filled. Key, user and session
            ' are set only for new rows, while Valor and Tipo below are set in both cases.
            rwFilaVal = ValueTable.NewRow()
            ValueTable.Rows.Add(rwFilaVal)
            rwFilaVal("Parámetro") = Parametro
            rwFilaVal("IDUsuario") = SecurityProbe.CurrentUser.ID
            rwFilaVal("IDSesión") = CurrentCompany
        Else
            rwFilaVal = rwVal(0)
        End If
        rwFilaVal("Valor") = Clave
        rwFilaVal("Tipo") = TipoDato
        rwFilaVal = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Looks up Messages under 'Formulario|NombreControl|Indice', for example 'frmA|txtB|2', and
    ''' returns the celMensaje text. The tooltip text comes out through Tooltip. A missing key sets
    ''' both to empty strings. NombreControl is ByRef but is never changed.
    ''' </summary>
    Friend Function GetMessage(ByVal Formulario As String, ByRef NombreControl As String, ByVal Indice As Integer, ByRef Tooltip As String) As String
        Dim q As String = Formulario & "|" & NombreControl & "|" & CStr(Indice)
        If Messages.Contains(q) Then
            Tooltip = DirectCast(Messages.Item(q), Estructuras.celMensaje).tltMensaje
            Return DirectCast(Messages.Item(q), Estructuras.celMensaje).Mensaje
        End If
        Tooltip = String.Empty
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same lookup as GetMessage but without an index: the key is 'Formulario|' plus the control's
    ''' name. The exception is a control named MyCanvas, which is looked up as 'Canvas'.
    ''' </summary>
    Friend Function GetControlMessage(ByVal Formulario As String, ByVal Ctrl As Control, ByRef Tooltip As String) As String
        Dim q As String
        If Ctrl.Name = "MyCanvas" Then
            q = Formulario & "|" & "Canvas"
        Else
            q = Formulario & "|" & Ctrl.Name
        End If
        If Messages.Contains(q) Then
            Tooltip = DirectCast(Messages.Item(q), Estructuras.celMensaje).tltMensaje
            Return DirectCast(Messages.Item(q), Estructuras.celMensaje).Mensaje
        End If
        Tooltip = String.Empty
        Return String.Empty
    End Function

#Region "* * *   Campos   * * *"

    ''' <summary>
    ''' Turns a raw value into display text for one field type. FormatTextBoxInput calls it while
    ''' typing with ConFormato False, ValidateTextBox after validation with ConFormato True, and
    ''' SetButtonDate for date buttons. Text types lose separator and quote characters, numbers get
    ''' thousands separators, phones and RFCs get hyphen groups, and dates and times are rebuilt
    ''' from typed digits. A type not listed in the Select returns an empty string.
    ''' </summary>
    Friend Function FormatFieldValue(ByVal Dato As Object, ByVal TipoCampo As Estructuras.tvTipoCampo, ByVal Decimales As Integer, ByVal ConFormato As Boolean, ByVal AplicarMayusculas As Boolean) As String
        ' Nothing becomes an empty string, so CStr and the length checks in the branches see an
        ' empty value instead of failing.
        If Dato Is Nothing Then Dato = String.Empty
        Dim valor As String = CStr(Dato)
        Select Case TipoCampo
            Case Estructuras.tvTipoCampo.Texto
                ' Double and single quotes, '|', '¶', tab and line feed are removed, and backslash
                ' becomes slash. The bytes round trip through Encoding.Default replaces any
                ' character that encoding cannot represent.
                Dim encodedBytes As Byte() = System.Text.Encoding.Default.GetBytes(CStr(Dato).Replace(Chr(34), String.Empty).Replace(Chr(39), String.Empty).Replace("|", String.Empty).Replace("¶", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty))
                Dim encodedValue As String = System.Text.Encoding.Default.GetString(encodedBytes)
                If AplicarMayusculas Then
                    ' Casing depends on SecurityProbe.ScanFlag: 1 gives proper-name casing through
                    ' ToProperName, 2 gives upper case, and any other value returns the cleaned
                    ' text unchanged.
                    Select Case SecurityProbe.ScanFlag
                        Case 1
                            Return ToProperName(encodedValue)
                        Case 2
                            Return encodedValue.ToUpper
                    End Select
                End If
                Return encodedValue
            Case Estructuras.tvTipoCampo.CorreoElectronico
                ' Same cleanup as plain text, without any case change; the Chr(124) replacement
                ' removes '|' a second time.
                Dim encodedBytes As Byte() = System.Text.Encoding.Default.GetBytes(CStr(Dato).Replace(Chr(34), String.Empty).Replace(Chr(39), String.Empty).Replace("|", String.Empty).Replace(Chr(124), String.Empty).Replace("¶", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty))
                Return System.Text.Encoding.Default.GetString(encodedBytes)
            Case Estructuras.tvTipoCampo.CuadroTexto
                ' Multi-line text keeps its quotes but still loses '|', '¶', tab and line feed,
                ' and backslash still becomes slash.
                Dim encodedBytes As Byte() = System.Text.Encoding.Default.GetBytes(CStr(Dato).Replace("|", String.Empty).Replace(Chr(124), String.Empty).Replace("¶", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty))
                Return System.Text.Encoding.Default.GetString(encodedBytes)
            ' CLng rounds a convertible value; if CLng throws, Val keeps only the leading numeric
            ' part. Example: '1234.6' becomes 1235 and shows as '1,235', while 'abc' becomes 0 and
            ' shows as '0'. An empty value stays empty.
            Case Estructuras.tvTipoCampo.NumeroEnteroLargo, Estructuras.tvTipoCampo.NumeroEnteroMedio, Estructuras.tvTipoCampo.NumeroEnteroPequeño
                If valor.Length = 0 Then Return String.Empty
                Try
                    Dato = CLng(Dato)
                Catch ex As Exception
                    'Por si acaso mete decimales
                    Dato = CStr(Val(valor))
                End Try
                ' Val is applied on both paths, so Format always receives a Double.
                Dato = Val(Dato)
                Return Format(Dato, "#,##0")
            ' CDec is tried first, with Val as the fallback for text containing letters. Decimales
            ' sets the fixed number of places and ConFormato adds a leading '$'. Example: 1234.5
            ' with Decimales 2 shows '1,234.50', or '$1,234.50' with ConFormato. With Decimales 0
            ' the pattern has no decimal part and the value is rounded to whole units.
            Case Estructuras.tvTipoCampo.NumeroDoble, Estructuras.tvTipoCampo.Moneda
                If valor.Length = 0 Then Return String.Empty
                Try
                    Dato = CDec(Dato)
                Catch ex As Exception
                    'Por si le metieron letras al teclado
                    Dato = Val(valor)
                End Try
                If Not ConFormato Then Return Format(Dato, "#,##0" & CStr(IIf(Decimales = 0, String.Empty, "." & StrDup(Decimales, "0"))))
                Return Format(Dato, "$#,##0" & CStr(IIf(Decimales = 0, String.Empty, "." & StrDup(Decimales, "0"))))
            Case Estructuras.tvTipoCampo.Telefono
                ' Hyphens are stripped so that reformatting an already formatted number starts
                ' from plain digits. The text is then split into separate numbers on a separator
                ' from ResourceStringDecoder and rejoined with the same separator.
                valor = valor.Replace("-", String.Empty)
                Dim Telefonos() As String = Split(valor, ResourceStringDecoder.GetString(1884948380))
                Dim TelefonoFormateado As String = String.Empty
                For Each Telefono As String In Telefonos
                    ' Each number is grouped from its right end: up to 4 characters stay
                    ' unchanged, 5–8 get a hyphen before the last four, 9–10 become prefix-4-4,
                    ' and 11 or more become prefix-2-4-4.
                    Select Case Telefono.Length
                        Case 1 To 4
                            'Se deja como está
                        Case 5 To 8
                            ' Example: '1234567' (7 characters) becomes '123-4567'.
                            Telefono = Telefono.Substring(0, Telefono.Length - 4) & "-" & Telefono.Substring(Telefono.Length - 4)
                        Case 9 To 10
                            ' Example: '5512345678' (10 characters) becomes '55-1234-5678'.
                            Telefono = Telefono.Substring(0, Telefono.Length - 8) & "-" & Telefono.Substring(Telefono.Length - 8, 4) & "-" & Telefono.Substring(Telefono.Length - 4)
                        Case Is >= 11
                            ' Example: '525512345678' (12 characters) becomes '52-55-1234-5678'.
                            Telefono = Telefono.Substring(0, Telefono.Length - 10) & "-" & Telefono.Substring(Telefono.Length - 10, 2) & "-" & Telefono.Substring(Telefono.Length - 8, 4) & "-" & Telefono.Substring(Telefono.Length - 4)
                    End Select
                    If TelefonoFormateado.Length > 0 Then TelefonoFormateado += ResourceStringDecoder.GetString(1884948380)
                    TelefonoFormateado += Telefono
                Next
                Return TelefonoFormateado
            Case Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.RFCCorto
                ' After hyphens are removed, 10 characters become 4-6, 12 become 3-6-rest and 13
                ' become 4-6-rest; any other length only loses its hyphens. The result is always
                ' upper case. Example: 'abcd123456xyz' becomes 'ABCD-123456-XYZ'.
                valor = valor.Replace("-", String.Empty)
                Select Case valor.Length
                    Case 10
                        valor = valor.Substring(0, 4) + "-" + valor.Substring(4, 6)
                    Case 12
                        valor = valor.Substring(0, 3) + "-" + valor.Substring(3, 6) + "-" + valor.Substring(9)
                    Case 13
                        valor = valor.Substring(0, 4) + "-" + valor.Substring(4, 6) + "-" + valor.Substring(10)
                End Select
                Return valor.ToUpper
            Case Estructuras.tvTipoCampo.CURP
                ' CURP values are only stripped of hyphens and upper-cased, with no grouping.
                valor = valor.Replace("-", String.Empty)
                Return valor.ToUpper
            Case Estructuras.tvTipoCampo.FechaHora
                ' On these four branches CDate throws when Dato is not a date, including an empty
                ' string. 'hh' is the hour on a 12-hour clock.
                Return Format(CDate(Dato), "dd/MM/yyyy hh:mm")
            Case Estructuras.tvTipoCampo.FechaHoraLargo
                Return Format(CDate(Dato), "dd/MM/yyyy hh:mm:ss")
            Case Estructuras.tvTipoCampo.FechaLargo
                Return Format(CDate(Dato), "dd/MM/yyyy")
            Case Estructuras.tvTipoCampo.FechaDia
                Return Format(CDate(Dato), "dddd dd MMM yyyy")

            Case Estructuras.tvTipoCampo.Hora
                ' A value that already parses as a date or time is shown as 'hh:mm' with AM/PM.
                ' Otherwise dots and colons are removed and the typed digits are rebuilt below.
                If IsDate(Dato) Then
                    Return Format(CDate(Dato), "hh:mm tt")
                Else
                    valor = CStr(Dato).Replace(".", String.Empty).Replace(":", String.Empty)
                End If
                Dim horas As Integer = 0
                Dim minutos As Integer = 0
                Dim signo As String = String.Empty
                ' Two characters are taken as hours alone and pass through unchanged. Four digits
                ' are clamped to hours 0–23 and minutes 0–59, and get a 'p' suffix when the hour
                ' is above 12. Example: '1430' gives hours 14, minutes 30 and the text '1430p'.
                ' CInt throws if these positions are not digits.
                Select Case valor.Length
                    Case 2
                        'Sólo ingresaron horas
                    Case 4
                        'Ingresaron hh:mm
                        horas = CInt(valor.Substring(0, 2))
                        minutos = CInt(valor.Substring(2, 2))
                        If minutos < 0 Then minutos = 0
                        If minutos > 59 Then minutos = 59
                        If horas < 0 Then horas = 0
                        If horas > 23 Then horas = 23
                        If horas > 12 Then signo = "p"
                        valor = Format(horas, "00") & Format(minutos, "00") & signo
                    ' Five characters carry a suffix letter after hhmm. After clamping, an hour
                    ' above 12 forces 'p', 's' becomes 'a' and 'M' becomes 'p'; anything that is
                    ' still not 'p' becomes 'a'.
                    Case 5
                        'Ingresaron hh:mm más el indicador de la tarde
                        horas = CInt(valor.Substring(0, 2))
                        minutos = CInt(valor.Substring(2, 2))
                        signo = valor.Substring(4, 1)
                        If minutos < 0 Then minutos = 0
                        If minutos > 59 Then minutos = 59
                        If horas < 0 Then horas = 0
                        If horas > 23 Then horas = 23
                        If horas > 12 Then signo = "p"
                        If signo.Substring(0, 1) = "s" Then signo = "a"
                        If signo.Substring(0, 1) = "M" Then signo = "p"
                        If Not signo.Substring(0, 1) = "p" Then signo = "a"
                        valor = Format(horas, "00") & Format(minutos, "00") & signo
                End Select
                ' FormatTimeDigits only reshapes a six-character result; other lengths come back
                ' as built above.
                Return FormatTimeDigits(valor)
            Case Estructuras.tvTipoCampo.Fecha
                Dim dia As Integer = 0
                Dim Mes As Integer = 0
                Dim Ano As Integer = 0
                Dim divider As String = String.Empty
                Dim fecha As Date = Now()
                ' Only a real date written with at least 10 characters is taken as complete and
                ' shown as dd/MM/yyyy; shorter input is treated as typed digits in day, month,
                ' year order.
                If IsDate(Dato) And CStr(Dato).Length >= 10 Then
                    fecha = CDate(Dato)
                    valor = Format(fecha.Day, "00") & Format(fecha.Month, "00") & Format(fecha.Year, "0000")
                    Return Format(fecha, "dd/MM/yyyy")
                Else
                    ' Slashes are removed and the remaining characters are read as ddMM followed
                    ' by any year digits. Month is clamped to 1–12 and day to the range from 1 to
                    ' the last day of that month, so a day of 31 with month 04 becomes 30.
                    valor = CStr(Dato).Replace("/", String.Empty)
                    Select Case valor.Length
                        Case 4
                            'Ingresaron sólo el dia y el mes
                            dia = CInt(valor.Substring(0, 2))
                            Mes = CInt(valor.Substring(2, 2))
                            ' For the day-and-month forms the day limit uses the current year, so
                            ' day 29 of month 02 survives only in a leap year.
                            Ano = Now.Year
                            'Si el mes es menor a 01 o mayor de 12
                            If Mes < 1 Then Mes = 1
                            If Mes > 12 Then Mes = 12
                            If dia < 1 Then dia = 1
                            'Si el día excede el último día del mes, le asignamos el último día del mes posible
                            If dia > Date.DaysInMonth(Now.Year, Mes) Then dia = Date.DaysInMonth(Now.Year, Mes)
                            valor = Format(dia, "00") & "/" & Format(Mes, "00")
                        Case 5, 6, 7
                            'Ingresaron el dia, el mes y parte del año
                            dia = CInt(valor.Substring(0, 2))
                            Mes = CInt(valor.Substring(2, 2))
                            divider = valor.Substring(4)
                            Ano = Now.Year
                            'Si el mes es menor a 01 o mayor de 12
                            If Mes < 1 Then Mes = 1
                            If Mes > 12 Then Mes = 12
                            If dia < 1 Then dia = 1
                            'Si el día excede el último día del mes, le asignamos el último día del mes posible
                            If dia > Date.DaysInMonth(Now.Year, Mes) Then dia = Date.DaysInMonth(Now.Year, Mes)
                            valor = Format(dia, "00") & "/" & Format(Mes, "00") & "/" & divider
                        Case 8
                            'Ingresaron el dia, mes y año
                            dia = CInt(valor.Substring(0, 2))
                            Mes = CInt(valor.Substring(2, 2))
                            Ano = CInt(valor.Substring(4))
                            ' With a full eight digits the last four are the year. It is clamped
                            ' to 1901–2100 before the day limit is computed for that year, so a
                            ' year of 2200 becomes 2100 and a year of 0005 becomes 1901.
                            If Ano < 1901 Then Ano = 1901
                            If Ano > 2100 Then Ano = 2100
                            'Si el mes es menor a 01 o mayor de 12
                            If Mes < 1 Then Mes = 1
                            If Mes > 12 Then Mes = 12
                            If dia < 1 Then dia = 1
                            'Si el día excede el último día del mes, le asignamos el último día del mes posible
                            If dia > Date.DaysInMonth(Ano, Mes) Then dia = Date.DaysInMonth(Ano, Mes)
                            valor = Format(dia, "00") & "/" & Format(Mes, "00") & "/" & Format(Ano, "0000")
                    End Select
                    ' FormatDateDigits removes the slashes again and re-inserts them only for
                    ' exactly eight digits, which only the full day-month-year form produces.
                    Return FormatDateDigits(valor)
                End If
        End Select
        Return String.Empty
    End Function

    'Entra como 10101010 sale como: 10/10/1010
    Private Function FormatDateDigits(ByVal Fecha As String) As String
        ' Any length other than eight after slashes are removed is returned with no slashes.
        Fecha = Fecha.Replace("/", String.Empty)
        Dim LenVal As Integer = Fecha.Length
        Select Case LenVal
            Case 8
                Dim ValorF(4) As String
                ValorF(0) = Fecha.Substring(0, 2)
                ValorF(1) = "/"
                ValorF(2) = Fecha.Substring(2, 2)
                ValorF(3) = "/"
                ValorF(4) = Fecha.Substring(4)
                Return String.Concat(ValorF)
        End Select
        Return Fecha
    End Function

    ''' <summary>
    ''' Removes colons. For exactly six characters it rebuilds them as hh:mm, then the
    ''' ResourceStringDecoder separator, then the last two characters; any other length is returned
    ''' without colons.
    ''' </summary>
    Private Function FormatTimeDigits(ByVal Hora As String) As String
        Hora = Hora.Replace(":", String.Empty)
        Dim LenVal As Integer = Hora.Length
        Select Case LenVal
            Case 6
                Dim ValorF(4) As String
                ValorF(0) = Hora.Substring(0, 2)
                ValorF(1) = ":"
                ValorF(2) = Hora.Substring(2, 2)
                ValorF(3) = ResourceStringDecoder.GetString(1884948380)
                ValorF(4) = Hora.Substring(4)
                Return String.Concat(ValorF)
        End Select
        Return Hora
    End Function

    ''' <summary>
    ''' Validates a text box for one field type, returns the converted value and rewrites the box
    ''' with FormatFieldValue's display form. The result can be a Date, Integer, Short, Byte,
    ''' Decimal, Double or cleaned String. Nothing signals invalid input: an unreadable date, an
    ''' e-mail without '@' and a following '.', a malformed RFC, or a number outside the target
    ''' type's range. In those cases the text is left as typed.
    ''' </summary>
    Friend Function ValidateTextBox(ByRef Caja As TextBox, ByVal TipoCampo As Estructuras.tvTipoCampo, ByVal Decimales As Integer) As Object
        Dim valor As Object = Nothing
        Dim Indice As Integer
        ' Only boxes whose names start with 'txt' or 'msk' are validated, and their background is
        ' reset to white first. Substring(0, 3) throws for a name shorter than three characters.
        If Caja.Name.Substring(0, 3) = "txt" Or Caja.Name.Substring(0, 3) = "msk" Then
            Caja.BackColor = Drawing.Color.White
            valor = Caja.Text.Trim
            Select Case TipoCampo
                Case Estructuras.tvTipoCampo.Fecha
                    ' Uses the same 10-character minimum as FormatFieldValue's Fecha branch, so
                    ' short digit forms are rejected here.
                    If IsDate(valor) And CStr(valor).Length >= 10 Then
                        valor = CDate(valor)
                    Else
                        Return Nothing
                    End If
                Case Estructuras.tvTipoCampo.Hora
                    If IsDate(valor) Then
                        valor = CDate(valor)
                    Else
                        Return Nothing
                    End If
                Case Estructuras.tvTipoCampo.CuadroTexto
                    ' Multi-line text loses double and single quotes here, unlike
                    ' FormatFieldValue, which keeps them for this type.
                    valor = CStr(valor).Trim.Replace(Chr(34), String.Empty).Replace("|", String.Empty).Replace(Chr(39), String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty)
                Case Estructuras.tvTipoCampo.Texto
                    valor = CStr(valor).Trim.Replace(Chr(34), String.Empty).Replace(Chr(39), String.Empty).Replace("|", String.Empty).Replace("¶", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty)
                Case Estructuras.tvTipoCampo.Telefono
                    valor = CStr(valor).Trim.Replace(Chr(34), String.Empty).Replace("|", String.Empty).Replace(Chr(39), String.Empty).Replace("-", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty)
                Case Estructuras.tvTipoCampo.CorreoElectronico
                    'Verificar que el correo electrónico tenga @ y punto
                    If CStr(valor).Length = 0 Then Return String.Empty
                    Indice = InStr(CStr(valor), "@")
                    If Indice = 0 Then Return Nothing
                    If InStr(Indice, CStr(valor), ".") = 0 Then Return Nothing
                Case Estructuras.tvTipoCampo.CURP
                    valor = CStr(valor).Trim.Replace(Chr(34), String.Empty).Replace("|", String.Empty).Replace(Chr(39), String.Empty).Replace("-", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty)
                Case Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.RFCCorto
                    valor = CStr(valor).Trim.Replace(Chr(34), String.Empty).Replace("|", String.Empty).Replace(Chr(39), String.Empty).Replace("-", String.Empty).Replace(Chr(92), Chr(47)).Replace(vbTab, String.Empty).Replace(Chr(10), String.Empty)
                    ' RFC demands the 12- or 13-character form, while RFCCorto also accepts the
                    ' 10-character short form.
                    If (TipoCampo = Estructuras.tvTipoCampo.RFC And Not IsValidRfc(CStr(valor), False)) Or (TipoCampo = Estructuras.tvTipoCampo.RFCCorto And Not IsValidRfc(CStr(valor), True)) Then Return Nothing
                Case Else
                    ' Every remaining type is numeric. CDbl is tried first and Val is the
                    ' fallback, so '12abc' becomes 12 and empty text becomes 0.
                    Try
                        valor = CDbl(CStr(valor))
                    Catch ex As Exception
                        valor = Val(CStr(valor))
                    End Try
                    Select Case TipoCampo
                        Case Estructuras.tvTipoCampo.NumeroDoble
                            valor = CDbl(valor)
                        ' Range checks use the rounded Double, so an out-of-range value returns
                        ' Nothing instead of making the conversion throw. Example: '2147483647.4'
                        ' rounds to 2147483647 and passes, while '2147483648' returns Nothing.
                        Case Estructuras.tvTipoCampo.NumeroEnteroLargo
                            'Int32
                            If Math.Round(CDbl(valor)) > 2147483647 Or Math.Round(CDbl(valor)) < -2147483648 Then Return Nothing
                            valor = CInt(valor)
                        Case Estructuras.tvTipoCampo.NumeroEnteroMedio
                            'Int16
                            If Math.Round(CDbl(valor)) > 32767 Or Math.Round(CDbl(valor)) < -32768 Then Return Nothing
                            valor = CShort(valor)
                        ' Byte only holds 0 to 255, so a negative value returns Nothing.
                        Case Estructuras.tvTipoCampo.NumeroEnteroPequeño
                            'Byte
                            If Math.Round(CDbl(valor)) > 255 Or Math.Round(CDbl(valor)) < 0 Then Return Nothing
                            valor = CByte(valor)
                        Case Estructuras.tvTipoCampo.Moneda
                            'Decimal
                            If Math.Round(CDbl(valor)) > Decimal.MaxValue Or Math.Round(CDbl(valor)) < Decimal.MinValue Then Return Nothing
                            ' The value is kept to six decimal places; the currency sign appears
                            ' only in the display text.
                            valor = Decimal.Round(CDec(valor), 6)
                    End Select
            End Select
            ' Reached only for valid input. With ConFormato True, Moneda shows a leading '$', and
            ' AplicarMayusculas False leaves the case as typed.
            Caja.Text = FormatFieldValue(valor, TipoCampo, Decimales, True, False)
        Else
            ' The box keeps its text and gets the window background colour. valor is still Nothing
            ' here, so the caller receives Nothing.
            Caja.BackColor = Colors.FondoVentana
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Reformats a box as the user types, then shifts the caret by the change in text length so it
    ''' keeps its distance from the end. Time and numeric fields are left alone while entry is
    ''' unfinished: a trailing 'h' for times, a trailing '.' or ',' when decimals are allowed, or a
    ''' leading minus sign.
    ''' </summary>
    Friend Sub FormatTextBoxInput(ByVal Caja As TextBox, ByVal TipoCampo As Estructuras.tvTipoCampo, ByVal Decimales As Integer, ByVal AplicarMayusculas As Boolean)
        Dim Selection As Integer = Caja.SelectionStart
        Dim LenSel As Integer = Caja.Text.Length
        Select Case TipoCampo
            ' These types always fall through to the reformat.
            Case Estructuras.tvTipoCampo.Texto, Estructuras.tvTipoCampo.Fecha, Estructuras.tvTipoCampo.Telefono, Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.CuadroTexto, Estructuras.tvTipoCampo.CorreoElectronico, Estructuras.tvTipoCampo.RFCCorto
            Case Estructuras.tvTipoCampo.Hora
                If Caja.Text.ToLower.EndsWith("h") Then Return
            Case Else
                If Decimales > 0 Then
                    If Caja.Text.EndsWith(".") Then Return
                    If Caja.Text.EndsWith(",") Then Return
                End If
                If Caja.Text.StartsWith("-") Then Return
        End Select
        Caja.Text = FormatFieldValue(Caja.Text, TipoCampo, Decimales, False, AplicarMayusculas)
        ' Example: a caret at 4 in '1234' that is reformatted to '1,234' (one character longer)
        ' moves to 5. When the shifted position would be 0 or less, the caret stays where
        ' assigning Text put it.
        If Selection + (Caja.Text.Length - LenSel) > 0 Then Caja.SelectionStart = Selection + (Caja.Text.Length - LenSel)
    End Sub

    ''' <summary>
    ''' Checks the shape of an RFC after removing hyphens and dots. Thirteen characters split 4-6-3,
    ''' twelve split 3-6-3, and ten split 4-6 with no final part, which is allowed only when
    ''' PermitirCorto is True. The leading part accepts A–Z, '&amp;' and 'Ñ'. The six middle
    ''' characters must be digits, though '&amp;' and 'Ñ' also pass. The final part accepts letters,
    ''' digits, '&amp;' and 'Ñ'.
    ''' </summary>
    Friend Function IsValidRfc(ByVal Rfc As String, ByVal PermitirCorto As Boolean) As Boolean
        'RFC de 13 posiciones: AAAA-999999-XXX
        'RFC de 12 posiciones: AAA-999999-XXX
        'RFC corto de 10 posiciones: AAAA-999999

        Dim ParteAlfabeto1 As String = String.Empty
        Dim ParteFecha As String = String.Empty
        Dim letras() As Char
        Dim LetraActual As Char
        Dim Indice As Integer
        Dim Caracter As String
        Dim Homoclave As String = String.Empty
        Rfc = Rfc.Replace("-", String.Empty).Replace(".", String.Empty)
        ' Short forms need PermitirCorto, and anything under 10 characters fails either way.
        ' Lengths of 11, or of more than 13, fall through to the final Else.
        If Rfc.Length < 12 And Not PermitirCorto Then Return False
        If Rfc.Length < 10 Then Return False
        If Rfc.Length = 13 Then
            ParteAlfabeto1 = Rfc.Substring(0, 4)
            ParteFecha = Rfc.Substring(4, 6)
            Homoclave = Rfc.Substring(10, 3)
        ElseIf Rfc.Length = 12 Then
            ParteAlfabeto1 = Rfc.Substring(0, 3)
            ParteFecha = Rfc.Substring(3, 6)
            Homoclave = Rfc.Substring(9, 3)
        ElseIf Rfc.Length = 10 Then
            ParteAlfabeto1 = Rfc.Substring(0, 4)
            ParteFecha = Rfc.Substring(4, 6)
        Else
            Return False
        End If
        letras = ParteAlfabeto1.ToCharArray
        For Indice = 0 To letras.Length - 1
            LetraActual = letras(Indice)
            Caracter = CStr(LetraActual)
            Select Case Caracter
                Case "A" To "Z"
                    Continue For
                Case "&"
                    Continue For
                Case "Ñ"
                    Continue For
                Case Else
                    Return False
            End Select
        Next
        letras = ParteFecha.ToCharArray
        For Indice = 0 To letras.Length - 1
            LetraActual = letras(Indice)
            Caracter = CStr(LetraActual)
            Select Case Caracter
                Case "0" To "9"
                    Continue For
                Case "&"
                    Continue For
                Case "Ñ"
                    Continue For
                Case Else
                    Return False
            End Select
        Next
        ' The six middle digits are read as two-digit year, month and day for the range checks
        ' below.
        Dim Anio As Integer = CInt(ParteFecha.Substring(0, 2))
        Dim MesRfc As Integer = CInt(ParteFecha.Substring(2, 2))
        Dim DiaRfc As Integer = CInt(ParteFecha.Substring(4, 2))
        If Anio > Now.Year Then Return False
        If MesRfc > 12 Then Return False
        If DiaRfc > 31 Then Return False
        ' For the 10-character form Homoclave is empty, so this loop runs zero times and the short
        ' RFC passes on its first two parts alone.
        letras = Homoclave.ToCharArray
        For Indice = 0 To letras.Length - 1
            LetraActual = letras(Indice)
            Caracter = CStr(LetraActual)
            Select Case Caracter
                Case "A" To "Z"
                    Continue For
                Case "0" To "9"
                    Continue For
                Case "&"
                    Continue For
                Case "Ñ"
                    Continue For
                Case Else
                    Return False
            End Select
        Next
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Moves focus to a control 100 ms later instead of at once. A new Windows Forms timer carries
    ''' the control in its Tag, and FocusTimer_Tick picks it up on the UI thread. Any failure while
    ''' setting up the timer is ignored. MarcarRequerido goes into the shared MarkRequired flag.
    ''' </summary>
    Friend Sub StartFocusTimer(ByVal Ctrl As Control, ByVal MarcarRequerido As Boolean)
        Dim tmrFocusUp As Timer
        Dim tmr As New Timer
        Try
            tmr.Tag = Ctrl
            tmrFocusUp = tmr
            AddHandler tmrFocusUp.Tick, AddressOf FocusTimer_Tick
            tmrFocusUp.Interval = 100
            tmrFocusUp.Start()
            tmrFocusUp = Nothing
        Catch
        End Try
        ' The tick cannot run until this UI-thread call returns to the message loop, so the flag
        ' is in place before FocusTimer_Tick reads it.
        MarkRequired = MarcarRequerido
    End Sub

    Private Sub FocusTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        'Se ejecuta una vez que se llama a StartFocusTimer(),
        'que guarda en el Timer el control que recibirá el enfoque
        Dim ControlFocus As Control = Nothing

        ' Each timer fires only once: it is stopped, unhooked and disposed before the control is
        ' touched.
        Dim objTimerFocus As Timer = DirectCast(sender, Timer)
        objTimerFocus.Stop()
        RemoveHandler objTimerFocus.Tick, AddressOf FocusTimer_Tick
        Try
            ControlFocus = DirectCast(objTimerFocus.Tag, Control)
        Catch ex As Exception
            'Si pasó un Object tipo cualquiera
        End Try
        objTimerFocus.Dispose()
        sender = Nothing
        objTimerFocus = Nothing

        'Marcar el control o el formulario
        If MarkRequired = True Then
            ' Required marking paints the target's background; this applies to a Form target too,
            ' before it is activated.
            If Not ControlFocus Is Nothing Then ControlFocus.BackColor = Colors.CampoRequerido
        End If
        If Not ControlFocus Is Nothing Then
            ' A Form is activated rather than selected, and errors on either path are ignored.
            If TypeOf ControlFocus Is Form Then
                Try
                    DirectCast(ControlFocus, Form).Activate()
                Catch ex As Exception
                End Try
            Else
                'Si lanza la excepción, quiere decir que en FocusOut le
                'modificaron el BackColor
                Try
                    ' A background left in the ProcesoDenegado colour is reset to white before the
                    ' control is selected.
                    If ControlFocus.BackColor = Colors.ProcesoDenegado Then ControlFocus.BackColor = Drawing.Color.White
                    ControlFocus.Select()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

#Region "* * *   Formularios   * * *"

    ''' <summary>
    ''' Adds a named separator to the top level of the strip when Contenedor is empty. Otherwise it
    ''' goes into the drop-down of the item named Contenedor, which must exist and be a
    ''' ToolStripDropDownButton, or the cast or the Add call throws.
    ''' </summary>
    Friend Sub AddToolStripSeparator(ByRef Barra As ToolStrip, ByVal Nombre As String, ByVal Contenedor As String)
        Dim Separator As New ToolStripSeparator
        With Separator
            .Name = Nombre
        End With
        If Contenedor.Length = 0 Then
            Barra.Items.Add(Separator)
        Else
            DirectCast(Barra.Items.Item(Contenedor), ToolStripDropDownButton).DropDownItems.Add(Separator)
        End If
        Separator = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Only acute-accented vowels and ñ, in both cases, are mapped to plain letters; other marks
    ''' such as ü or à stay. Example: 'canción año' becomes 'cancion ano'.
    ''' </summary>
    Friend Function RemoveAccents(ByVal Texto As String) As String
        Texto = Texto.Replace("á"c, "a"c).Replace("é"c, "e"c).Replace("í"c, "i"c).Replace("ó"c, "o"c).Replace("ú"c, "u"c)
        Texto = Texto.Replace("Á"c, "A"c).Replace("É"c, "E"c).Replace("Í"c, "I"c).Replace("Ó"c, "O"c).Replace("Ú"c, "U"c)
        Texto = Texto.Replace("ñ"c, "n"c).Replace("Ñ"c, "N"c)
        Return Texto
    End Function

    ''' <summary>
    ''' Builds yyyy-MM-dd, optionally inside single quotes for direct use in query text. The '00'
    ''' pattern pads month and day to two digits and still prints every digit of the year.
    ''' </summary>
    Friend Function FormatDate(ByVal Fecha As Date, ByVal Comillas As Boolean) As String
        If Not Comillas Then
            Return Format(Fecha.Year, "00") & "-" & Format(Fecha.Month, "00") & "-" & Format(Fecha.Day, "00")
        Else
            Return "'" & Format(Fecha.Year, "00") & "-" & Format(Fecha.Month, "00") & "-" & Format(Fecha.Day, "00") & "'"
        End If
    End Function

    ''' <summary>
    ''' TimeOfDay gives hours 0–23, so the result is HH:mm:ss on a 24-hour clock; fractions of a
    ''' second are dropped.
    ''' </summary>
    Friend Function FormatTime(ByVal Fecha As Date, ByVal Comillas As Boolean) As String
        If Not Comillas Then
            Return Format(Fecha.TimeOfDay.Hours, "00") & ":" & Format(Fecha.TimeOfDay.Minutes, "00") & ":" & Format(Fecha.TimeOfDay.Seconds, "00")
        Else
            Return "'" & Format(Fecha.TimeOfDay.Hours, "00") & ":" & Format(Fecha.TimeOfDay.Minutes, "00") & ":" & Format(Fecha.TimeOfDay.Seconds, "00") & "'"
        End If
    End Function

    ''' <summary>
    ''' Joins the FormatDate and FormatTime layouts with a space. When Comillas is True, one pair of
    ''' quotes goes around the whole value.
    ''' </summary>
    Friend Function FormatDateTime(ByVal Fecha As Date, ByVal Comillas As Boolean) As String
        If Not Comillas Then
            Return Format(Fecha.Year, "00") & "-" & Format(Fecha.Month, "00") & "-" & Format(Fecha.Day, "00") & " " & Format(Fecha.TimeOfDay.Hours, "00") & ":" & Format(Fecha.TimeOfDay.Minutes, "00") & ":" & Format(Fecha.TimeOfDay.Seconds, "00")
        Else
            Return "'" & Format(Fecha.Year, "00") & "-" & Format(Fecha.Month, "00") & "-" & Format(Fecha.Day, "00") & " " & Format(Fecha.TimeOfDay.Hours, "00") & ":" & Format(Fecha.TimeOfDay.Minutes, "00") & ":" & Format(Fecha.TimeOfDay.Seconds, "00") & "'"
        End If
    End Function

    Friend Function FormatLastDayOfMonth(ByVal Fecha As Date, ByVal Comillas As Boolean) As String
        ' Any day of a month maps to that month's last day, and DaysInMonth handles leap years.
        Dim FechaFinal As Date = DateSerial(Fecha.Year, Fecha.Month, Date.DaysInMonth(Fecha.Year, Fecha.Month))
        Return FormatDate(FechaFinal, Comillas)
    End Function

    ''' <summary>
    ''' Starts the dialog in the folder remembered under the settings key ClaveCarpeta. On OK it
    ''' stores the chosen file's folder back under that key and returns the full path. On Cancel it
    ''' returns an empty string and leaves the setting unchanged. Folders are kept with '/' in the
    ''' settings and turned into '\' when read.
    ''' </summary>
    Friend Function ShowOpenFileDialog(ByVal ClaveCarpeta As String, ByVal Filtro As String, ByVal Extension As String, ByVal NombreArchivo As String) As String
        Using objArchivo As New OpenFileDialog
            With objArchivo
                Dim Folder As String = CStr(GetSettingValue(ClaveCarpeta, String.Empty)).Replace("/"c, "\"c)
                Try
                    ' A missing or unreadable stored folder falls back to an empty
                    ' InitialDirectory, which lets the dialog pick its own start folder.
                    If IO.Directory.Exists(Folder) Then
                        .InitialDirectory = Folder
                    Else
                        .InitialDirectory = String.Empty
                    End If
                Catch
                    .InitialDirectory = String.Empty
                End Try
                .FileName = NombreArchivo
                .DefaultExt = Extension
                .Filter = Filtro
                Dim Resultado As DialogResult = .ShowDialog()
                If Resultado = Windows.Forms.DialogResult.OK Then
                    Dim NI As New IO.FileInfo(.FileName)
                    Folder = NI.DirectoryName.Replace("\"c, "/"c)
                    ' This only changes ValueTable in memory; the remembered folder persists only
                    ' once SaveUserRecord runs.
                    SetSettingValue(ClaveCarpeta, Folder)
                    Return .FileName
                End If
            End With
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same folder memory as ShowOpenFileDialog, around a save dialog, so the two dialogs share a
    ''' folder when called with the same key.
    ''' </summary>
    Friend Function ShowSaveFileDialog(ByVal ClaveCarpeta As String, ByVal Filtro As String, ByVal Extension As String, ByVal NombreArchivo As String) As String
        Using objArchivo As New SaveFileDialog
            With objArchivo
                Dim Folder As String = CStr(GetSettingValue(ClaveCarpeta, String.Empty)).Replace("/"c, "\"c)
                Try
                    If IO.Directory.Exists(Folder) Then
                        .InitialDirectory = Folder
                    Else
                        .InitialDirectory = String.Empty
                    End If
                Catch
                    .InitialDirectory = String.Empty
                End Try
                .FileName = NombreArchivo
                .DefaultExt = Extension
                .Filter = Filtro
                Dim Resultado As DialogResult = .ShowDialog()
                If Resultado = Windows.Forms.DialogResult.OK Then
                    Dim NI As New IO.FileInfo(.FileName)
                    Folder = NI.DirectoryName.Replace("\"c, "/"c)
                    SetSettingValue(ClaveCarpeta, Folder)
                    Return .FileName
                End If
            End With
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Finds the first item named Nombre anywhere in the strip, drop-downs included. Tag works as a
    ''' lock: a forced hide sets it to 1, a forced show sets it to 0, and while it is 1 unforced
    ''' calls keep the item hidden. Example: after a forced hide, an unforced show leaves the item
    ''' hidden until a forced show clears the lock.
    ''' </summary>
    Friend Sub SetToolItemVisible(ByVal Barra As ToolStrip, ByVal Nombre As String, ByVal Visible As Boolean, ByVal Forzar As Boolean)
        If Barra Is Nothing Then Return
        Dim Tbs() As ToolStripItem = Barra.Items.Find(Nombre, True)
        If Tbs.Length > 0 Then
            If Forzar And Not Visible Then
                'Para que sólo pueda darse un oculto
                Tbs(0).Tag = 1
            ElseIf Forzar And Visible Then
                Tbs(0).Tag = 0
            End If
            If Val(Tbs(0).Tag) = 0 Then Tbs(0).Visible = Visible Else Tbs(0).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Honours the same Tag lock as SetToolItemVisible, so an item force-hidden there stays
    ''' disabled whatever Habilitado says. Unlike SetToolItemVisible, this does not check for a
    ''' Nothing strip.
    ''' </summary>
    Friend Sub SetToolItemEnabled(ByVal Barra As ToolStrip, ByVal Nombre As String, ByVal Habilitado As Boolean)
        Dim Tbs() As ToolStripItem = Barra.Items.Find(Nombre, True)
        If Tbs.Length > 0 Then
            'Para que sólo pueda habilitarse si no se mandó a esconder
            If Val(Tbs(0).Tag) = 0 Then Tbs(0).Enabled = Habilitado Else Tbs(0).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the PNG encoding of the image, or Nothing when no image is given.
    ''' </summary>
    Friend Function ImageToPngBytes(ByVal Imagen As Image) As Byte()
        If Not Imagen Is Nothing Then
            Dim dMS As New IO.MemoryStream()
            Imagen.Save(dMS, Imaging.ImageFormat.Png)
            Return dMS.ToArray()
        End If
        Return Nothing
    End Function

    Friend Function PictureBoxToBytes(ByVal Cuadro As PictureBox) As Byte()
        If Not Cuadro.Image Is Nothing Then
            ' A new Bitmap copy of the displayed image is encoded, not the image object itself.
            Dim bmp As New Bitmap(Cuadro.Image)
            Return ImageToPngBytes(bmp)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Decodes bytes such as those from ImageToPngBytes; Nothing or undecodable bytes both give
    ''' Nothing. The memory stream is not disposed here, because an image created by
    ''' Image.FromStream keeps reading from its stream while it is in use.
    ''' </summary>
    Friend Function BytesToImage(ByVal Datos As Byte()) As Image
        Try
            If Not Datos Is Nothing Then
                Dim msIMG As New IO.MemoryStream(Datos)
                Return Image.FromStream(msIMG)
            End If
            Return Nothing
        Catch
            Return Nothing
        End Try
    End Function

#Region "* * *   Interfaz * * *"

    ''' <summary>
    ''' Text boxes become read-only but stay enabled. Combo, radio and check boxes are disabled
    ''' instead, and buttons whose names start with 'btn' are hidden. Other control types are
    ''' untouched.
    ''' </summary>
    Friend Sub SetControlReadOnly(ByVal Ctrl As Object, ByVal SoloLectura As Boolean)
        If TypeOf Ctrl Is TextBox Then
            With DirectCast(Ctrl, TextBox)
                .ReadOnly = SoloLectura
            End With
        End If
        If TypeOf Ctrl Is ComboBox Then DirectCast(Ctrl, ComboBox).Enabled = Not SoloLectura
        If TypeOf Ctrl Is RadioButton Then DirectCast(Ctrl, RadioButton).Enabled = Not SoloLectura
        If TypeOf Ctrl Is Button Then
            If DirectCast(Ctrl, Button).Name.Substring(0, 3) = "btn" Then
                'Exclusivamente un botón creado por mí, no uno del sistema
                DirectCast(Ctrl, Button).Visible = Not SoloLectura
            End If
        End If
        If TypeOf Ctrl Is CheckBox Then DirectCast(Ctrl, CheckBox).Enabled = Not SoloLectura
    End Sub

#End Region

#Region "* * *   Contabilidad   * * *"

    Friend Function CalculateMonthlyPayment(PresentValue As Decimal, Periodos As Decimal, Interes As Decimal) As Decimal
        Try
            ' Standard annuity payment P·i·(1+i)^n / ((1+i)^n − 1), with Interes as the rate per
            ' period. Example: P 1000, i 0.01 and n 12 give about 88.85. '^' works in Double. A
            ' zero rate gives 0/0, which cannot become a Decimal, so the Catch returns 0.
            Return PresentValue * Interes * (1 + Interes) ^ Periodos / _
                ((1 + Interes) ^ Periodos - 1)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Spells an amount out in words. The amount is formatted with a pattern of twelve repeated
    ''' decoded pieces plus one more, and its first twelve characters are read as four groups of
    ''' three digits from the left. Each group gets hundreds, tens and units words from the four
    ''' tables plus a scale word for its position. The last two characters are the cents, added as
    ''' digits and followed by Sufijo. All word pieces come from ResourceStringDecoder.
    ''' </summary>
    Friend Function NumberToWords(ByVal Cantidad As Decimal, ByVal MonedaSingular As String, ByVal MonedaPlural As String, ByVal Sufijo As String) As String
        Dim Centenas() As String = {String.Empty, ResourceStringDecoder.GetString(1884995110), ResourceStringDecoder.GetString(1884995124), ResourceStringDecoder.GetString(1884995078), ResourceStringDecoder.GetString(1884995097), ResourceStringDecoder.GetString(1884995566), ResourceStringDecoder.GetString(1884995520), ResourceStringDecoder.GetString(1884995539), ResourceStringDecoder.GetString(1884995494), ResourceStringDecoder.GetString(1884995513)}
        Dim Decenas() As String = {String.Empty, ResourceStringDecoder.GetString(1884995468), ResourceStringDecoder.GetString(1884995480), ResourceStringDecoder.GetString(1884995429), ResourceStringDecoder.GetString(1884995444), ResourceStringDecoder.GetString(1884995396), ResourceStringDecoder.GetString(1884995413), ResourceStringDecoder.GetString(1884995363), ResourceStringDecoder.GetString(1884995378), ResourceStringDecoder.GetString(1884995329)}
        Dim Unidades() As String = {String.Empty, ResourceStringDecoder.GetString(1884995344), ResourceStringDecoder.GetString(1884995354), ResourceStringDecoder.GetString(1884994789), ResourceStringDecoder.GetString(1884994801), ResourceStringDecoder.GetString(1884994815), ResourceStringDecoder.GetString(1884994764), ResourceStringDecoder.GetString(1884994776), ResourceStringDecoder.GetString(1884994725), ResourceStringDecoder.GetString(1884994737)}
        Dim Especiales() As String = {String.Empty, ResourceStringDecoder.GetString(1884994750), ResourceStringDecoder.GetString(1884994698), ResourceStringDecoder.GetString(1884994710), ResourceStringDecoder.GetString(1884994658), ResourceStringDecoder.GetString(1884994671), ResourceStringDecoder.GetString(1884994685), ResourceStringDecoder.GetString(1884994635), ResourceStringDecoder.GetString(1884994652), ResourceStringDecoder.GetString(1884994606), ResourceStringDecoder.GetString(1884994623), ResourceStringDecoder.GetString(1884994577)}
        Dim Digitos(12) As Integer
        Dim Letras As String
        Dim Conector As String
        Dim Cifra As String
        Dim Completo As Byte
        Dim Centena As Integer
        Dim DosDigitos As Integer
        Dim TresDigitos As Integer
        Letras = String.Empty
        Cifra = Format(Cantidad, StrDup(Digitos.Length - 1, ResourceStringDecoder.GetString(1884952675)) & ResourceStringDecoder.GetString(1884995040))
        ' Digitos is filled from index 1, so in group g the hundreds, tens and units digits sit at
        ' g*3+1, g*3+2 and g*3+3, and index 0 stays unused. Example: for the digits 000001234567,
        ' group 1 is '001', group 2 is '234' and group 3 is '567'.
        For Posicion As Integer = 1 To 12
            Digitos(Posicion) = CInt(Val(Cifra.Substring(Posicion - 1, 1)))
        Next
        Completo = 0
        For Grupo As Integer = 0 To 3
            Completo = 0
            Centena = CInt(Val(Cifra.Substring(Grupo * 3, 1)))
            DosDigitos = CInt(Val(Cifra.Substring(Grupo * 3 + 1, 2)))
            TresDigitos = CInt(Val(Cifra.Substring(Grupo * 3, 3)))
            ' With a non-zero tens digit, a pair from 10 to 20 takes its word from Especiales at
            ' DosDigitos − 9 (10 → 1, 20 → 11). Any other pair takes its tens word from Decenas.
            If Digitos(Grupo * 3 + 2) > 0 Then
                Letras += Centenas(Digitos(Grupo * 3 + 1))
                If DosDigitos > 9 And DosDigitos < 21 Then
                    Conector = Especiales(DosDigitos - 9)
                Else
                    Conector = Decenas(Digitos(Grupo * 3 + 2))
                End If
                Letras += Conector
            Else
                ' A group that is an exact non-zero hundred, such as 100 or 300, gets its hundreds
                ' word and its scale word here; 1 uses a separate word. Completo then stops the
                ' ordinary hundreds word from being added a second time below.
                If TresDigitos = 100 * Centena And Centena > 0 Then
                    If Centena = 1 Then
                        Letras += ResourceStringDecoder.GetString(1884995050)
                    Else
                        Letras += Centenas(Centena)
                    End If
                    Completo = 1
                    Select Case Grupo
                        Case 0
                            Letras += ResourceStringDecoder.GetString(1884995062)
                        Case 1
                            Letras += ResourceStringDecoder.GetString(1884995018)
                        Case 2
                            Letras += ResourceStringDecoder.GetString(1884995034)
                        Case 3
                            Letras += String.Empty
                    End Select
                End If
                If Completo = 0 Then Letras += Centenas(Digitos(Grupo * 3 + 1))
            End If
            ' A joining word goes between tens and units only when the pair is above 30 and the
            ' units digit is not zero, as in 45 but not 25 or 40.
            If DosDigitos > 30 And Digitos(Grupo * 3 + 3) > 0 Then
                Conector = ResourceStringDecoder.GetString(1884994981)
            Else
                Conector = String.Empty
            End If
            ' Pairs from 10 to 20 skip the units word, because Especiales already named them.
            If DosDigitos <= 9 Or DosDigitos >= 21 Then
                Letras = Letras & Conector & Unidades(Digitos(Grupo * 3 + 3))
            End If
            ' The scale word follows the group's position; in group 1, a last pair of exactly 01
            ' takes a different word. When the pair is 0 the Conector left from the units step is
            ' empty, so nothing is added; an exact hundred already got its scale word above.
            Select Case Grupo
                Case 0
                    If DosDigitos > 0 Then Conector = ResourceStringDecoder.GetString(1884995034)
                Case 1
                    If DosDigitos > 0 Then
                        If DosDigitos = 1 Then
                            Conector = ResourceStringDecoder.GetString(1884994991)
                        Else
                            Conector = ResourceStringDecoder.GetString(1884995018)
                        End If
                    End If
                Case 2
                    If DosDigitos > 0 Then Conector = ResourceStringDecoder.GetString(1884995034)
                Case 3
                    Conector = String.Empty
            End Select
            Letras += Conector
        Next
        Conector = String.Empty
        ' Int truncates, so any amount from 1.00 to 1.99 uses MonedaSingular.
        If Int(Cantidad) = 1 Then
            Conector = MonedaSingular & ResourceStringDecoder.GetString(1884948380)
        Else
            Conector = MonedaPlural & ResourceStringDecoder.GetString(1884948380)
        End If
        ' The cents are the last two characters of Cifra, reformatted with a decoded pattern and
        ' followed by a decoded piece and Sufijo.
        Letras = Letras & ResourceStringDecoder.GetString(1884948380) & Conector & Format(Val(Cifra.Substring(Cifra.Length - 2)), ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884995005) & Sufijo
        ' The final decoded replacements adjust the assembled phrase. Which set runs depends on
        ' whether the phrase contains one particular tens word.
        If Letras.StartsWith(ResourceStringDecoder.GetString(1884994953)) Then
            Letras = ResourceStringDecoder.GetString(1884994966) & Letras
        End If
        If Letras.Contains(ResourceStringDecoder.GetString(1884995480)) Then
            Return Letras.Replace(ResourceStringDecoder.GetString(1884994914), ResourceStringDecoder.GetString(1884948380))
        End If
        Return Letras.Replace(ResourceStringDecoder.GetString(1884994914), ResourceStringDecoder.GetString(1884948380)).Replace(ResourceStringDecoder.GetString(1884994923), ResourceStringDecoder.GetString(1884994880)).Replace(ResourceStringDecoder.GetString(1884994904), ResourceStringDecoder.GetString(1884994859)).Replace(ResourceStringDecoder.GetString(1884994875), ResourceStringDecoder.GetString(1884994830)).Replace(ResourceStringDecoder.GetString(1884994276), ResourceStringDecoder.GetString(1884994241))
    End Function

#End Region

    ''' <summary>
    ''' Splits seconds into days, hours, minutes and seconds by integer division, then prints the
    ''' units chosen by Tipo, folding larger units into the first unit shown. Example: 93784 s is 1
    ''' day, 2 h, 3 min and 4 s; HorasMinutos shows 26 hours 3 minutes, and MinutosSegundos shows
    ''' 1563 minutes 4 seconds. Unit labels come from GetMessage, so Messages must hold those
    ''' entries. Other Tipo values return an empty string.
    ''' </summary>
    Friend Function FormatDuration(ByVal Segundos As Long, ByVal Tipo As Estructuras.grTipoTiempo) As String
        Dim Horas As Long
        Dim Minutos As Long = CLng(Int(Segundos / 60))
        Dim Dias As Long
        Dim Resto As Long = Segundos Mod 60
        Horas = CLng(Int(Minutos / 60))
        Minutos = Minutos Mod 60
        Dias = CLng(Int(Horas / 24))
        Horas = Horas Mod 24
        Select Case Tipo
            Case Estructuras.grTipoTiempo.DiasHoras
                Return Format(Dias, ResourceStringDecoder.GetString(1884994261)) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 4, String.Empty) & ResourceStringDecoder.GetString(1884961963) & Format(Horas, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884995310) & Format(Minutos, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 5, String.Empty)
            Case Estructuras.grTipoTiempo.HorasMinutos
                Horas = Horas + Dias * 24
                Return Format(Horas, ResourceStringDecoder.GetString(1884994239)) & ResourceStringDecoder.GetString(1884995310) & Format(Minutos, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 7, String.Empty)
            Case Estructuras.grTipoTiempo.MinutosSegundos
                Minutos = Minutos + (Horas * 60 + Dias * 24 * 60)
                Return Format(Minutos, ResourceStringDecoder.GetString(1884994239)) & ResourceStringDecoder.GetString(1884995310) & Format(Resto, ResourceStringDecoder.GetString(1884950046))
            Case Estructuras.grTipoTiempo.HorasMinutosSegundos
                Horas = Horas + Dias * 24
                Return Format(Horas, ResourceStringDecoder.GetString(1884994239)) & ResourceStringDecoder.GetString(1884995310) & Format(Minutos, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884995310) & Format(Resto, ResourceStringDecoder.GetString(1884950046)) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 7, String.Empty)
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Dias counts both ends: the end is moved one day forward before DateDiff, so an identical
    ''' start and end give 1. DiasMeses counts whole months and then the remaining days, taking one
    ''' month back when the remainder would be negative. DiasHoras takes whole days, then prints the
    ''' seconds left after adding those days to Inicio as hours and minutes through FormatDuration.
    ''' Other Tipo values return an empty string.
    ''' </summary>
    Friend Function GetTimeDifference(ByVal Inicio As Date, ByVal Fin As Date, ByVal Tipo As Estructuras.grTipoTiempo) As String
        Dim Meses As Long
        Dim DiasRestantes As Long
        Dim Dias As Long
        Dim SegundosRestantes As Long
        Select Case Tipo
            Case Estructuras.grTipoTiempo.Dias
                Dias = DateDiff(DateInterval.Day, Inicio, DateAdd(DateInterval.Day, 1, Fin))
                Return CStr(Dias) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 4, String.Empty)
            Case Estructuras.grTipoTiempo.DiasMeses
                ' The month count is taken against the end moved two days forward, and the
                ' remaining days against the end moved one day forward.
                Meses = DateDiff(DateInterval.Month, Inicio, DateAdd(DateInterval.Day, 1, DateAdd(DateInterval.Day, 1, Fin)))
                DiasRestantes = DateDiff(DateInterval.Day, DateAdd(DateInterval.Month, Meses, Inicio), DateAdd(DateInterval.Day, 1, Fin))
                If DiasRestantes < 0 Then
                    Meses = Meses - 1
                    DiasRestantes = DateDiff(DateInterval.Day, DateAdd(DateInterval.Month, Meses, Inicio), DateAdd(DateInterval.Day, 1, Fin))
                End If
                Return CStr(Meses) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 6, String.Empty) & ResourceStringDecoder.GetString(1884961963) & CStr(DiasRestantes) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 4, String.Empty)
            Case Estructuras.grTipoTiempo.DiasHoras
                Dias = DateDiff(DateInterval.Day, Inicio, Fin)
                SegundosRestantes = DateDiff(DateInterval.Second, DateAdd(DateInterval.Day, Dias, Inicio), Fin)
                If Dias > 0 Then
                    Return CStr(Dias) & ResourceStringDecoder.GetString(1884948380) & GetMessage(ResourceStringDecoder.GetString(1884994213), ResourceStringDecoder.GetString(1884994229), 4, String.Empty) & ResourceStringDecoder.GetString(1884961963) & FormatDuration(SegundosRestantes, Estructuras.grTipoTiempo.HorasMinutos)
                End If
                Return FormatDuration(SegundosRestantes, Estructuras.grTipoTiempo.HorasMinutos)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Sends one SMTP message and returns a ResourceStringDecoder text or an exception description.
    ''' Account data comes from the IdCuenta row, decoded with SecurityProbe.DecodeText, or, when
    ''' UsarDatosCuenta is True, from DatosCuenta in this order: server, user, password, port,
    ''' sender, security, sender name. HTML mail gets the optional template, inline base64 images as
    ''' linked resources, and both plain and HTML alternate views. Adjuntos supplies the
    ''' attachments.
    ''' </summary>
    Friend Function SendEmail(ByVal IdPlantilla As Long, ByVal IdCuenta As Long, ByVal Destinos() As String, ByVal Nombres() As String, ByVal Asunto As String, ByVal TextoPlano As String, ByVal CuerpoHtml As String, ByVal Conexion As clsConexion, ByVal MostrarErrores As Boolean, ByVal IgnorarInactiva As Boolean, ByVal EsHtml As Boolean, ByVal Adjuntos As Collection, ByVal DatosCuenta() As String, ByVal UsarDatosCuenta As Boolean) As String
        Dim Servidor As String
        Dim Usuario As String
        Dim Contrasena As String
        Dim Puerto As Integer
        Dim Remitente As String
        Dim Seguridad As Byte
        Dim NombreRemitente As String
        Dim Resultado As String
        ' The account query runs even when UsarDatosCuenta is True; its rows are then ignored.
        Using Configuracion As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1884994191) & CStr(IdCuenta), True)
            If Configuracion.Rows.Count > 0 And Not UsarDatosCuenta Then
                Dim Fila As DataRow = Configuracion.Rows(0)
                Servidor = SecurityProbe.DecodeText(CStr(Fila(ResourceStringDecoder.GetString(1884949261))))
                Usuario = SecurityProbe.DecodeText(CStr(Fila(ResourceStringDecoder.GetString(1884950365))))
                Contrasena = SecurityProbe.DecodeText(CStr(Fila(ResourceStringDecoder.GetString(1884948660))))
                Puerto = CInt(Fila(ResourceStringDecoder.GetString(1884952096)))
                Remitente = SecurityProbe.DecodeText(CStr(Fila(ResourceStringDecoder.GetString(1884948583))))
                Seguridad = CByte(Fila(ResourceStringDecoder.GetString(1884957564)))
                ' When one decoded column holds 12, the sender name is fetched by ID through
                ' DataQueries.GetTrimmedNameById and stripped of accents, instead of being read
                ' from the row.
                If CLng(Fila(ResourceStringDecoder.GetString(1884952821))) = 12 Then
                    NombreRemitente = RemoveAccents(DataQueries.GetTrimmedNameById(Conexion, CLng(Fila(ResourceStringDecoder.GetString(1884957544)))))
                Else
                    NombreRemitente = SecurityProbe.DecodeText(CStr(Fila(ResourceStringDecoder.GetString(1884949251))))
                End If
                ' And binds tighter than Or, so IgnorarInactiva only skips the inactive check; an
                ' empty server or a zero port rejects the account in every case.
                If Servidor.Length = 0 Or Puerto = 0 Or CByte(Fila(ResourceStringDecoder.GetString(1884949393))) = 0 And Not IgnorarInactiva Then
                    Return ResourceStringDecoder.GetString(1884994083)
                End If
                Fila = Nothing
            ElseIf UsarDatosCuenta Then
                Servidor = DatosCuenta(0)
                Usuario = DatosCuenta(1)
                Contrasena = DatosCuenta(2)
                Puerto = CInt(DatosCuenta(3))
                Remitente = DatosCuenta(4)
                Seguridad = CByte(DatosCuenta(5))
                NombreRemitente = RemoveAccents(DatosCuenta(6))
                If Servidor.Length = 0 Or Puerto = 0 Then
                    Return ResourceStringDecoder.GetString(1884994083)
                End If
            Else
                Return ResourceStringDecoder.GetString(1884994050)
            End If
        End Using

        Dim Mensaje As New MailMessage
        If EsHtml Then
            Mensaje.BodyEncoding = Text.Encoding.UTF8
            Mensaje.SubjectEncoding = Text.Encoding.UTF8
        Else
            ' Plain-text mail is forced into ASCII. The encode/decode round trip turns each
            ' non-ASCII character, accented letters included, into '?'.
            Mensaje.BodyEncoding = Text.Encoding.ASCII
            TextoPlano = Text.Encoding.ASCII.GetString(Text.Encoding.ASCII.GetBytes(TextoPlano))
        End If
        ' Destinos and Nombres are parallel arrays. Each Destinos entry may hold several addresses
        ' split on a decoded separator, all sharing the name at the same index. A malformed
        ' address or a missing name throws inside the Try and ends that entry's loop without any
        ' error result.
        For Indice As Integer = 0 To Destinos.Length - 1
            If Destinos(Indice).Trim.Length > 0 Then
                Try
                    Dim Direcciones() As String = Split(Destinos(Indice).Trim, ResourceStringDecoder.GetString(1884994063))
                    For Each Direccion As String In Direcciones
                        If Direccion.Length > 0 Then
                            Dim Destinatario As New MailAddress(Direccion.Trim, Nombres(Indice).Trim)
                            Mensaje.To.Add(Destinatario)
                            Destinatario = Nothing
                        End If
                    Next
                Catch
                End Try
            End If
        Next
        ' With no usable recipient the message is discarded before any HTML is built or a
        ' connection is opened.
        If Mensaje.To.Count = 0 Then
            Mensaje.Dispose()
            Return ResourceStringDecoder.GetString(1884994050)
        End If
        ' Remitente must parse as an address. This line is outside any Try, so an invalid sender
        ' throws to the caller.
        Mensaje.From = New MailAddress(Remitente, NombreRemitente)
        If EsHtml Then
            Try
                ' With a template ID, the stored template is loaded into an ocxHTML control and a
                ' decoded placeholder is filled with the current user's name. The rendered HTML
                ' and text are then appended to the two bodies, the text after a line of 50
                ' repeated decoded characters.
                If IdPlantilla > 0 Then
                    Using Plantilla As DataTable = Conexion.Consultar(ResourceStringDecoder.GetString(1884994071) & CStr(IdPlantilla) & ResourceStringDecoder.GetString(1884994559) & CStr(CByte(1)), True)
                        If Plantilla.Rows.Count > 0 Then
                            Using Html As New ocxHTML
                                Html.Cargar(Estructuras.dcTipoObjeto.Empresa)
                                Html(1) = DirectCast(Plantilla.Rows(0)(ResourceStringDecoder.GetString(1884948583)), Byte())
                                Dim Sustituciones() As String = New String() {ResourceStringDecoder.GetString(1884994473) & SecurityProbe.CurrentUser.Nombre}
                                Html.CampoSustituir = Sustituciones
                                CuerpoHtml = CuerpoHtml & ResourceStringDecoder.GetString(1884994432) & Html.MensajeHTML
                                TextoPlano = TextoPlano & ResourceStringDecoder.GetString(1884953930) & StrDup(50, ResourceStringDecoder.GetString(1884953947)) & ResourceStringDecoder.GetString(1884953930) & Html.MensajeTexto
                            End Using
                        End If
                    End Using
                End If
                ' The HTML is split on a decoded marker. Each piece that starts with a second
                ' decoded marker is an inline image holding a name and a base64 payload, separated
                ' by a third marker. That piece is replaced by markup around a numbered content
                ' ID, and its bytes become a LinkedResource with the same ID. Other pieces pass
                ' through unchanged, and decoded text is added before and after the whole.
                Dim Partes() As String = Split(CuerpoHtml, ResourceStringDecoder.GetString(1884980646))
                Dim Recursos As New Collection
                Dim HtmlFinal As String = ResourceStringDecoder.GetString(1884994445)
                Dim Consecutivo As Integer = 1
                For Each Parte As String In Partes
                    If Parte.StartsWith(ResourceStringDecoder.GetString(1884993704)) Then
                        Dim DatosImagen() As String = Split(Parte, ResourceStringDecoder.GetString(1884993725))
                        ' Consecutivo follows the order of appearance, so each content ID in the
                        ' message is distinct.
                        Dim IdImagen As String = ResourceStringDecoder.GetString(1884993683) & Format(Consecutivo, ResourceStringDecoder.GetString(1884993691)) & ResourceStringDecoder.GetString(1884948887) & DatosImagen(0).Replace(ResourceStringDecoder.GetString(1884993704), String.Empty)
                        Parte = ResourceStringDecoder.GetString(1884993637) & IdImagen & ResourceStringDecoder.GetString(1884993658)
                        Dim Bytes() As Byte = Convert.FromBase64String(DatosImagen(1))
                        Dim Flujo As New IO.MemoryStream(Bytes)
                        Dim Recurso As New LinkedResource(Flujo, ResourceStringDecoder.GetString(1884950190))
                        Recurso.ContentId = IdImagen
                        Recursos.Add(Recurso)
                        Consecutivo += 1
                    End If
                    HtmlFinal += Parte
                Next
                HtmlFinal += ResourceStringDecoder.GetString(1884993604)
                CuerpoHtml = HtmlFinal
                Dim Vista As AlternateView = AlternateView.CreateAlternateViewFromString(CuerpoHtml, Text.Encoding.UTF8, ResourceStringDecoder.GetString(1884993625))
                For Each Enlazado As LinkedResource In Recursos
                    Vista.LinkedResources.Add(Enlazado)
                Next
                ' Clearing the collection drops only these references; the resources stay attached
                ' to the view.
                Recursos.Clear()
                ' The plain-text view is added before the HTML view. Among alternatives, mail
                ' readers normally show the last one they support, so HTML-capable readers show
                ' the HTML.
                Mensaje.AlternateViews.Add(AlternateView.CreateAlternateViewFromString(TextoPlano, Text.Encoding.UTF8, ResourceStringDecoder.GetString(1884993577)))
                Mensaje.AlternateViews.Add(Vista)
            Catch ex As Exception
                ' Any failure while assembling the HTML disposes the message and returns the error
                ' description before anything is sent.
                If MostrarErrores Then MsgBox(Err.Description, MsgBoxStyle.Information)
                Resultado = Err.Description
                Mensaje.Dispose()
                Return Resultado
            End Try
        End If
        With Mensaje
            .Subject = Asunto
            ' HTML mail leaves Body empty; its content lives only in the alternate views.
            If Not EsHtml Then .Body = TextoPlano
            .IsBodyHtml = EsHtml
            .Priority = MailPriority.Normal
            If Adjuntos IsNot Nothing Then
                For Each Adjunto As Estructuras.celArchivoAdjunto In Adjuntos
                    ' Each attachment uses the cell's content and MIME type. Its name has a
                    ' decoded substring removed and its accents stripped.
                    .Attachments.Add(New Attachment(Adjunto.Contenido, RemoveAccents(Adjunto.Nombre.Replace(ResourceStringDecoder.GetString(1884993594), String.Empty)), Adjunto.TipoMIME))
                Next
            End If
        End With
        Using Cliente As New SmtpClient
            Try
                With Cliente
                    ' Two minutes, in milliseconds.
                    .Timeout = 120000
                    .Port = Puerto
                    .Host = Servidor
                    .DeliveryMethod = SmtpDeliveryMethod.Network
                    .Credentials = New Net.NetworkCredential(Usuario, Contrasena)
                    ' Security values 1 and 2 both turn on EnableSsl; 0 and any other value send
                    ' without it.
                    Select Case Seguridad
                        Case 0
                        Case 1, 2
                            .EnableSsl = True
                    End Select
                    .Send(Mensaje)
                End With
                Resultado = ResourceStringDecoder.GetString(1884994050)
            Catch ex As Exception
                If MostrarErrores Then MsgBox(Err.Description, MsgBoxStyle.Information)
                Resultado = Err.Description
            End Try
        End Using
        ' Attachments are disposed from the last one back, whether or not sending succeeded,
        ' before the message itself is disposed.
        Do While Mensaje.Attachments.Count > 0
            Mensaje.Attachments(Mensaje.Attachments.Count - 1).Dispose()
            Mensaje.Attachments.RemoveAt(Mensaje.Attachments.Count - 1)
        Loop
        Mensaje.Dispose()
        Return Resultado
    End Function

    Friend Function PixelsToMillimeters(ByVal Pixeles As Integer) As Double
        ' Example: 100 pixels give about 25.4 millimetres.
        Return Pixeles / 3.937004226953009
    End Function

    Friend Function MillimetersToPixels(ByVal Milimetros As Double) As Integer
        ' CInt rounds to the nearest pixel, so 10 mm gives 39.
        Return CInt(Milimetros * 3.937004226953009)
    End Function

    ''' <summary>
    ''' Walks the container tree and hooks focus, leave, text-change and key-down handlers onto
    ''' every text box whose name starts with a decoded three-character prefix. It descends into any
    ''' control with children except user controls, whose contents are left alone.
    ''' DetachTextBoxEvents must receive the same delegates to undo this.
    ''' </summary>
    Friend Sub AttachTextBoxEvents(ByRef Contenedor As Control, ByVal AlEnfocar As EventHandler, ByVal AlSalir As EventHandler, ByVal AlCambiar As EventHandler, ByVal AlPresionarTecla As KeyEventHandler)
        For Each Ctrl As Control In Contenedor.Controls
            If TypeOf Ctrl Is TextBox Then
                If Ctrl.Name.Length > 0 AndAlso Ctrl.Name.Substring(0, 3) = ResourceStringDecoder.GetString(1884954062) Then
                    AddHandler Ctrl.GotFocus, AlEnfocar
                    AddHandler Ctrl.LostFocus, AlSalir
                    AddHandler Ctrl.TextChanged, AlCambiar
                    AddHandler Ctrl.KeyDown, AlPresionarTecla
                End If
            End If
            If Ctrl.HasChildren AndAlso Not TypeOf Ctrl Is UserControl Then
                AttachTextBoxEvents(Ctrl, AlEnfocar, AlSalir, AlCambiar, AlPresionarTecla)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of AttachTextBoxEvents. RemoveHandler only detaches a delegate equal to the one
    ''' added, meaning the same method on the same target.
    ''' </summary>
    Friend Sub DetachTextBoxEvents(ByRef Contenedor As Control, ByVal AlEnfocar As EventHandler, ByVal AlSalir As EventHandler, ByVal AlCambiar As EventHandler, ByVal AlPresionarTecla As KeyEventHandler)
        For Each Ctrl As Control In Contenedor.Controls
            If TypeOf Ctrl Is TextBox Then
                If Ctrl.Name.Length > 0 AndAlso Ctrl.Name.Substring(0, 3) = ResourceStringDecoder.GetString(1884954062) Then
                    RemoveHandler Ctrl.GotFocus, AlEnfocar
                    RemoveHandler Ctrl.LostFocus, AlSalir
                    RemoveHandler Ctrl.TextChanged, AlCambiar
                    RemoveHandler Ctrl.KeyDown, AlPresionarTecla
                End If
            End If
            If Ctrl.HasChildren AndAlso Not TypeOf Ctrl Is UserControl Then
                DetachTextBoxEvents(Ctrl, AlEnfocar, AlSalir, AlCambiar, AlPresionarTecla)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties text and masked boxes and unchecks check and radio boxes throughout the tree, again
    ''' without entering user controls. Combo boxes, lists and other controls keep their values.
    ''' </summary>
    Friend Sub ClearControls(ByVal Contenedor As Control)
        For Each Ctrl As Control In Contenedor.Controls
            If TypeOf Ctrl Is TextBox Or TypeOf Ctrl Is MaskedTextBox Then
                Ctrl.Text = String.Empty
            End If
            If TypeOf Ctrl Is CheckBox Then DirectCast(Ctrl, CheckBox).Checked = False
            If TypeOf Ctrl Is RadioButton Then DirectCast(Ctrl, RadioButton).Checked = False
            If Ctrl.HasChildren AndAlso Not TypeOf Ctrl Is UserControl Then
                ClearControls(Ctrl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Read-only mode turns text boxes into flat text: the border is removed and the box moves 3 px
    ''' right and down, then moves back when the border returns. The move depends on the current
    ''' border, so repeating a call with the same flag does not shift the box again. Other types are
    ''' disabled or hidden by name prefix.
    ''' </summary>
    Friend Sub SetControlsReadOnly(ByVal Contenedor As Control, ByVal SoloLectura As Boolean)
        If Contenedor Is Nothing Then Return
        ' Layout of this container is suspended while its children are restyled and moved, and
        ' resumed at the end.
        Contenedor.SuspendLayout()
        Dim Formularios As Control
        For Each Formularios In Contenedor.Controls
            Dim ctrEvaluar As Control
            ctrEvaluar = Formularios
            If TypeOf ctrEvaluar Is TextBox Then
                If ctrEvaluar.Name.Length > 0 Then
                    With DirectCast(ctrEvaluar, TextBox)
                        Dim Etiqueta As String = ctrEvaluar.Name.Substring(0, 3)
                        Select Case Etiqueta
                            ' Boxes named with 'lbl' keep their ReadOnly setting but still get the
                            ' border change.
                            Case "lbl"
                            Case Else
                                .ReadOnly = SoloLectura
                        End Select
                        If SoloLectura Then
                            If Not .BorderStyle = BorderStyle.None Then
                                .Top += 3
                                .Left += 3
                            End If
                        Else
                            'Al volver a mostrar el borde se regresa a su posición original
                            If .BorderStyle = BorderStyle.None Then
                                .Top -= 3
                                .Left -= 3
                            End If
                        End If
                        .BorderStyle = CType(IIf(SoloLectura, BorderStyle.None, BorderStyle.FixedSingle), BorderStyle)
                    End With
                End If
            End If
            If TypeOf ctrEvaluar Is MaskedTextBox Then
                DirectCast(ctrEvaluar, MaskedTextBox).ReadOnly = SoloLectura
            End If
            If TypeOf ctrEvaluar Is ComboBox Then ctrEvaluar.Enabled = Not SoloLectura
            ' ListBox, CheckBox and DateTimePicker are toggled only when the name prefix matches
            ' ('fra', 'chk', 'dtp'). Buttons starting with 'btn' are hidden, as in
            ' SetControlReadOnly.
            If TypeOf ctrEvaluar Is ListBox Then
                If ctrEvaluar.Name.Substring(0, 3) = "fra" Then ctrEvaluar.Enabled = Not SoloLectura
            End If
            If TypeOf ctrEvaluar Is RadioButton Then ctrEvaluar.Enabled = Not SoloLectura
            If TypeOf ctrEvaluar Is Button Then
                If ctrEvaluar.Name.Substring(0, 3) = "btn" Then
                    'Exclusivamente un botón creado por mí, no uno del sistema
                    ctrEvaluar.Visible = Not SoloLectura
                End If
            End If
            If TypeOf ctrEvaluar Is CheckBox Then
                If ctrEvaluar.Name.Substring(0, 3) = "chk" Then ctrEvaluar.Enabled = Not SoloLectura
            End If
            If TypeOf ctrEvaluar Is DateTimePicker Then
                If ctrEvaluar.Name.Substring(0, 3) = "dtp" Then ctrEvaluar.Enabled = Not SoloLectura
            End If
            If ctrEvaluar.HasChildren Then
                Try
                    ' A failure anywhere inside a child container is swallowed, and processing
                    ' continues with the next sibling.
                    If Not TypeOf ctrEvaluar Is UserControl Then SetControlsReadOnly(ctrEvaluar, SoloLectura)
                Catch
                End Try
            End If
        Next
        Contenedor.ResumeLayout()
    End Sub

#Region "    Nombre Propio    "

    ''' <summary>
    ''' Title-cases the text with StrConv, then puts listed words back in their stored casing. The
    ''' list is a set of decoded words plus every single letter A–Z and a–z surrounded by spaces,
    ''' built once and kept in ProperCaseExceptions. A trailing space lets a final word match its
    ''' surrounded form and is removed before returning. Each exception replaces only its first
    ''' case-insensitive occurrence.
    ''' </summary>
    Friend Function ToProperName(ByVal Texto As String) As String
        If Texto.Length = 0 Then Return String.Empty
        Dim Stopwords() As String
        Dim Indice As Integer
        Dim ProperCase As String
        If ProperCaseExceptions Is Nothing OrElse ProperCaseExceptions.Length = 0 Then
            Stopwords = New String() {ResourceStringDecoder.GetString(1884993545), ResourceStringDecoder.GetString(1884993556), ResourceStringDecoder.GetString(1884993567), ResourceStringDecoder.GetString(1884994026), ResourceStringDecoder.GetString(1884994037), _
                                      ResourceStringDecoder.GetString(1884993984), ResourceStringDecoder.GetString(1884993994), ResourceStringDecoder.GetString(1884994005), ResourceStringDecoder.GetString(1884993954), ResourceStringDecoder.GetString(1884993966)}
            ProperCaseExceptions = Stopwords
            Indice = ProperCaseExceptions.Length
            ' The 52 extra slots hold the 26 upper-case and 26 lower-case single letters. The
            ' lower-case entries come later and matching ignores case, so an isolated letter ends
            ' up lower case: 'JUAN Y PEDRO' becomes 'Juan y Pedro'.
            ReDim Preserve ProperCaseExceptions(ProperCaseExceptions.Length + 52 - 1)
            For C As Integer = 65 To 90
                ProperCaseExceptions(Indice) = " " & Chr(C) & " "
                Indice += 1
            Next
            For C As Integer = 97 To 122
                ProperCaseExceptions(Indice) = " " & Chr(C) & " "
                Indice += 1
            Next
        End If
        ProperCase = StrConv(Texto, VbStrConv.ProperCase) & " "
        Dim i As Integer
        Dim j As Integer
        For i = 0 To ProperCaseExceptions.Length - 1
            j = InStr(ProperCase, ProperCaseExceptions(i), CompareMethod.Text)
            If j > 0 Then
                ProperCase = ProperCase.Substring(0, j - 1) & ProperCaseExceptions(i) & ProperCase.Substring(j + ProperCaseExceptions(i).Length - 1)
            End If
        Next i
        Return ProperCase.Substring(0, ProperCase.Length - 1)
    End Function


#End Region

    ''' <summary>
    ''' Copies the grid as tab-separated text, with or without headers, taking either the current
    ''' selection or every cell. For a full copy it temporarily enables MultiSelect and selects all.
    ''' Afterwards ClipboardCopyMode is set to Disable, MultiSelect is restored, and after a full
    ''' copy the row recorded at the start is selected again.
    ''' </summary>
    Friend Sub CopyGridToClipboard(ByVal Grid As DataGridView, ByVal CopiarTodo As Boolean, ByVal IncluirEncabezados As Boolean)

        Try
            System.Windows.Forms.Clipboard.Clear()
        Catch ex As Exception
        End Try

        Dim copyMulti As Boolean = Grid.MultiSelect

        Dim IndiceRow As Integer = 0
        ' Only the first entry of SelectedRows is remembered; with no selected row, row 0 is used.
        If Grid.SelectedRows.Count > 0 Then IndiceRow = Grid.SelectedRows.Item(0).Index
        If IncluirEncabezados Then
            Grid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Else
            Grid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        End If
        If CopiarTodo Then
            Grid.MultiSelect = True
            Grid.SelectAll()
        End If
        Try
            ' GetClipboardContent returns Nothing when nothing is selected. The resulting
            ' exception is swallowed and the clipboard stays cleared.
            System.Windows.Forms.Clipboard.SetDataObject(Grid.GetClipboardContent.GetText())
        Catch ex As Exception
        End Try
        Grid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        If CopiarTodo Then Grid.MultiSelect = False
        Grid.MultiSelect = copyMulti
        If Grid.Rows.Count > 0 Then
            If CopiarTodo Then Grid.Rows.Item(IndiceRow).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from clipboard text. The text is split into lines on line feed, and each
    ''' line loses its double quotes. The first non-empty line becomes text columns through
    ''' UiHelpers.AddGridColumn, and every later non-empty line becomes a row of tab-separated
    ''' cells. Existing columns are removed first, and a progress window advances once per line. Any
    ''' exception closes the window, resumes layout and returns False.
    ''' </summary>
    Friend Function PasteClipboardToGrid(ByVal Grid As DataGridView) As Boolean
        Dim stringInClipboard As String
        Dim Export As Byte

        System.Windows.Forms.Clipboard.GetDataObject()

        Grid.SuspendLayout()
        Try
            stringInClipboard = Clipboard.GetText()
            Dim BreaksToLines() As String = Split(stringInClipboard, Chr(10))
            'La primera línea trae los encabezados de las columnas
            Export = 1
            Dim MaxLines As Integer = BreaksToLines.Length
            ShowProgress(1, True, MaxLines, "Procesando plana de datos en el Portapapeles")
            Grid.Columns.Clear()
            Dim TBCols() As String
            Dim Col As String
            For Each LineNum As String In BreaksToLines
                If LineNum.Length > 0 Then
                    LineNum = LineNum.Replace(Chr(34), String.Empty)
                    StepProgress()
                    If Export = 1 Then
                        TBCols = Split(LineNum, Chr(9))
                        For Each Col In TBCols
                            Dim Dummy As String = String.Empty
                            UiHelpers.AddGridColumn(Dummy, Grid, Col.Trim.Replace(Chr(10), String.Empty), 0, 100, DataGridViewContentAlignment.MiddleLeft, Estructuras.tvTipoCampo.Texto, 0, Col)
                        Next
                    Else
                        Grid.Rows.Add(LineNum.Split(Chr(9)))
                    End If
                    ' Cleared after the first non-empty line, so blank leading lines do not take
                    ' the header role.
                    Export = 0
                End If
            Next
            CloseProgress()
        Catch
            CloseProgress()
            Grid.ResumeLayout()
            Return False
        End Try
        Grid.ResumeLayout()
        Return True
    End Function

    ''' <summary>
    ''' Builds tab-separated text, one line per item, from the item text and SubItems 1 to column
    ''' count − 1. It covers every item or only the selected ones, with an optional header line of
    ''' column captions. Each item needs a sub-item for every column.
    ''' </summary>
    Friend Sub CopyListViewToClipboard(ByVal Lista As ListView, ByVal CopiarTodo As Boolean, ByVal IncluirEncabezados As Boolean)

        Try
            Clipboard.Clear()
        Catch ex As Exception
        End Try

        Dim CadenaDeLineas As String = String.Empty
        If IncluirEncabezados Then
            Dim Col As ColumnHeader
            For Each Col In Lista.Columns
                If CadenaDeLineas.Length > 0 Then CadenaDeLineas += vbTab
                CadenaDeLineas += Col.Text
            Next
            CadenaDeLineas += vbNewLine
        End If
        If CopiarTodo Then
            Dim CadItem As String
            Dim iSubItem As Integer
            Dim Itm As ListViewItem
            For Each Itm In Lista.Items
                CadItem = String.Empty
                CadItem = CadItem & Itm.Text
                For iSubItem = 1 To Lista.Columns.Count - 1
                    CadItem = CadItem & vbTab & Itm.SubItems(iSubItem).Text
                Next
                CadenaDeLineas = CadenaDeLineas & CadItem & vbNewLine
            Next
        Else
            Dim CadItem As String
            Dim iSubItem As Integer
            Dim Itm As ListViewItem
            For Each Itm In Lista.SelectedItems
                CadItem = String.Empty
                CadItem = CadItem & Itm.Text
                For iSubItem = 1 To Lista.Columns.Count - 1
                    CadItem = CadItem & vbTab & Itm.SubItems(iSubItem).Text
                Next
                CadenaDeLineas = CadenaDeLineas & CadItem & vbNewLine
            Next
        End If
        ' The trailing vbNewLine is two characters, carriage return and line feed, hence the
        ' length − 2.
        If CadenaDeLineas.EndsWith(vbNewLine) Then CadenaDeLineas = CadenaDeLineas.Substring(0, CadenaDeLineas.Length - 2)
        Try
            Clipboard.SetDataObject(CadenaDeLineas)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Splits Texto on '|' into Partes and rebuilds Texto from the parts, each wrapped in
    ''' Delimitador and followed by '|'. With a delimiter, parts of two characters or fewer are left
    ''' out of Texto but stay in Partes. Example: 'abc|de|fgh' with delimiter '*' becomes
    ''' '*abc*|*fgh*|'.
    ''' </summary>
    Friend Sub SplitAddressLines(ByRef Texto As String, ByVal Delimitador As String, ByRef Partes() As String)
        Texto = Texto.Trim
        Partes = Split(Texto, Chr(124))
        Texto = String.Empty
        For Each Is0 As String In Partes
            If Is0.Length > 2 Or Delimitador.Length = 0 Then Texto = Texto & Delimitador & Is0 & Delimitador & Chr(124)
        Next
    End Sub

    ''' <summary>
    ''' Items are visited in index order and Ids is grown to each index, so it ends with one slot
    ''' per item holding that item's Tag as Long. With no items, Ids is left as passed in.
    ''' </summary>
    Friend Sub GetListViewIds(ByRef Ids() As Long, ByVal Lista As ListView)
        For Each Oi As ListViewItem In Lista.Items
            ReDim Preserve Ids(Oi.Index)
            Ids(Oi.Index) = CType(Oi.Tag, Long)
        Next
    End Sub

    ''' <summary>
    ''' Same pattern for the capture's lines: Ids is sized by each line's Index and holds that
    ''' line's ID at that position.
    ''' </summary>
    Friend Sub GetCaptureLineIds(ByRef Ids() As Long, ByVal Captura As objCaptura.Captura)
        Dim Orden As objCaptura.Captura.capLinea
        For Each Orden In Captura.Lineas
            ReDim Preserve Ids(Orden.Index)
            Ids(Orden.Index) = Orden.ID
        Next
    End Sub

    ''' <summary>
    ''' Builds a search expression from the words of Texto for up to three targets chosen by the
    ''' flags. For each target, every word becomes a quoted term joined with decoded text and
    ''' Operador. The groups are joined with ' OR ' and the whole is wrapped in parentheses. Empty
    ''' input, or no target chosen, returns an empty string.
    ''' </summary>
    Friend Function FormatAddress(ByVal Texto As String, ByVal BuscarNombre As Boolean, ByVal BuscarEn As Boolean, ByVal BuscarApellido As Boolean, ByVal Operador As String) As String
        Dim Cadena As String = String.Empty
        Dim CadenaApellido As String = String.Empty
        Dim CadenaEn As String = String.Empty

        ' This copy keeps the hyphens and double quotes that the main Texto loses below. It
        ' supplies the whole-phrase term for a one-word name search.
        Dim CadenaEnComillas As String = Texto.Replace("|", String.Empty).Replace("/"c, " "c).Replace("´", String.Empty).Trim.ToLower

        Texto = Texto.Replace("|", String.Empty).Replace("-", String.Empty).Replace("/"c, " "c).Replace(Chr(34), String.Empty).Replace("´", String.Empty).Trim.ToLower
        If Texto.Length = 0 Then Return String.Empty
        If BuscarNombre Then
            Dim SintagmasNomb() As String = Split(Texto, " ")
            For Each Sintagmico As String In SintagmasNomb
                If Sintagmico.Trim.Length > 0 Then
                    Cadena = Cadena & ResourceStringDecoder.GetString(1884983933) & Operador & ResourceStringDecoder.GetString(1884993933) & Sintagmico.Trim & Chr(34)
                End If
            Next
            If Cadena.Length > 0 Then
                Cadena = "-" & Cadena
                ' Any pair of adjacent double quotes in the assembled group is removed.
                Cadena = Cadena.Replace(Chr(34) & Chr(34), String.Empty)
                Cadena = "(" & Cadena & " )"
            End If
            ' When the cleaned text is a single word, the phrase form, with its hyphens kept, is
            ' put in front as an extra quoted term.
            If SintagmasNomb.Length = 1 And CadenaEnComillas.Trim.Length > 0 Then
                Cadena = "(" & Operador & Chr(34) & CadenaEnComillas & Chr(34) & Cadena
            End If
        End If
        If BuscarApellido Then
            Dim SintagmasApes() As String = Split(Texto, " ")
            For Each Sintagmico As String In SintagmasApes
                If Sintagmico.Trim.Length > 0 Then
                    CadenaApellido = CadenaApellido & ResourceStringDecoder.GetString(1884983933) & Operador & ResourceStringDecoder.GetString(1884993872) & Sintagmico.Trim & Chr(34)
                End If
            Next
            If CadenaApellido.Length > 0 Then
                CadenaApellido = "-" & CadenaApellido
                CadenaApellido = CadenaApellido.Replace(Chr(34) & Chr(34), String.Empty)
                CadenaApellido = "(" & CadenaApellido & " )"
            End If
            ' A single-word surname search likewise gets that word in front as an extra term built
            ' from decoded pieces.
            If SintagmasApes.Length = 1 And SintagmasApes(0).Trim.Length > 0 Then
                CadenaApellido = "(" & Operador & ResourceStringDecoder.GetString(1884993872) & SintagmasApes(0).Trim & ResourceStringDecoder.GetString(1884993826) & CadenaApellido
            End If
        End If
        If BuscarEn Then
            Dim SintagmasEn() As String = Split(Texto, " ")
            For Each Sintagmico As String In SintagmasEn
                If Sintagmico.Trim.Length > 0 Then
                    CadenaEn = CadenaEn & ResourceStringDecoder.GetString(1884983933) & Operador & ResourceStringDecoder.GetString(1884993840) & Sintagmico.Trim & Chr(34)
                End If
            Next
            If CadenaEn.Length > 0 Then
                CadenaEn = "-" & CadenaEn
                CadenaEn = CadenaEn.Replace(Chr(34) & Chr(34), String.Empty)
                CadenaEn = "(" & CadenaEn & " )"
            End If
        End If
        Dim CadenaTotal As String = String.Empty

        If Cadena.Length > 0 Then CadenaTotal = Cadena
        If CadenaApellido.Length > 0 Then
            If CadenaTotal.Length > 0 Then CadenaTotal += " OR "
            CadenaTotal += CadenaApellido
        End If
        If CadenaEn.Length > 0 Then
            If CadenaTotal.Length > 0 Then CadenaTotal += " OR "
            CadenaTotal += CadenaEn
        End If
        If CadenaTotal.Length > 0 Then
            CadenaTotal = "(" & CadenaTotal & ")"
        Else
            CadenaTotal = String.Empty
        End If

        Return CadenaTotal

    End Function

    ''' <summary>
    ''' Uses the same word quoting as FormatAddress's groups, without operator or prefix. Each word
    ''' of the cleaned lower-case text is quoted, adjacent quotes are removed, a leading '-' is
    ''' added, and the result is wrapped in parentheses. Empty input returns an empty string.
    ''' </summary>
    Friend Function FormatLocationText(ByVal Texto As String) As String
        Dim CadenaEn As String = String.Empty

        Texto = Texto.Replace("/"c, " "c).Replace(Chr(34), String.Empty).Replace("´", String.Empty).Trim.ToLower

        Dim SintagmasEn() As String = Split(Texto, " ")
        For Each Sintagmico As String In SintagmasEn
            If Sintagmico.Trim.Length > 0 Then
                CadenaEn = CadenaEn & Chr(34) & Sintagmico.Trim & Chr(34)
            End If
        Next
        If CadenaEn.Length > 0 Then
            CadenaEn = "-" & CadenaEn
            CadenaEn = CadenaEn.Replace(Chr(34) & Chr(34), String.Empty)
            CadenaEn = "(" & CadenaEn & " )"
        End If
        Return CadenaEn

    End Function

    ''' <summary>
    ''' Returns the Indice of the selected celValores; no selection, or an item of another type,
    ''' gives 0.
    ''' </summary>
    Friend Function GetSelectedListIndex(ByVal Lista As ListBox) As Long
        Try
            If Lista.SelectedItem Is Nothing Then Return 0
            Return DirectCast(Lista.SelectedItem, Estructuras.celValores).Indice
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the selected item's numeric Tag as a Long; no selection, a non-numeric Tag or any
    ''' conversion error gives 0.
    ''' </summary>
    Friend Function GetSelectedListViewId(ByVal Lista As ListView) As Long
        Try
            If Lista.SelectedItems.Count = 0 Then Return 0
            If Not IsNumeric(Lista.SelectedItems.Item(0).Tag) Then Return 0
            Return CType(Lista.SelectedItems.Item(0).Tag, Long)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same rule, applied to the Tag of the first selected grid row.
    ''' </summary>
    Friend Function GetSelectedRowId(ByVal Grid As DataGridView) As Long
        Try
            If Grid.SelectedRows.Count = 0 Then Return 0L
            If Not IsNumeric(Grid.SelectedRows(0).Tag) Then Return 0L
            Return CType(Grid.SelectedRows(0).Tag, Long)
        Catch
            Return 0L
        End Try
    End Function

    ''' <summary>
    ''' Same rule, applied to the Tag of the named cell in the first selected row; an unknown column
    ''' name also gives 0 through the Catch.
    ''' </summary>
    Friend Function GetSelectedCellId(ByVal Grid As DataGridView, ByVal Columna As String) As Long
        Try
            If Grid.SelectedRows.Count = 0 Then Return 0L
            If Not IsNumeric(Grid.SelectedRows(0).Cells(Columna).Tag) Then Return 0L
            Return CType(Grid.SelectedRows(0).Cells(Columna).Tag, Long)
        Catch
            Return 0L
        End Try
    End Function

    ''' <summary>
    ''' Returns one celHorarioHabil per row for the given user, object and object type, holding the
    ''' day ID and the from and to times as TimeSpan. CStr writes the enum as its number. Callers
    ''' release the cells through ClearWorkSchedules.
    ''' </summary>
    Friend Function LoadWorkSchedules(ByVal Conexion As clsConexion, ByVal IdUsuario As Long, ByVal TipoObjeto As Estructuras.dcTipoObjeto, ByVal IdObjeto As Long) As Collection
        Dim Coleccion As New Collection
        Using DT As DataTable = Conexion.Consultar("" & _
            "SELECT * FROM DrataLor.dbo.ProcesosPermisosDefinición " & _
            "WHERE IDUsuario = " & CStr(IdUsuario) & " AND IDObjeto = " & _
                CStr(IdObjeto) & " AND IDTipoObjeto = " & _
                    CStr(TipoObjeto), True)
            For Each Fila As DataRow In DT.Rows
                Coleccion.Add(New Estructuras.celHorarioHabil(CInt(Fila("IDDía")), CType(Fila("LaboraDesde"), TimeSpan), CType(Fila("LaboraHasta"), TimeSpan)))
            Next
        End Using
        Return Coleccion
    End Function

    ''' <summary>
    ''' Disposes every cell and empties the caller's collection. Setting the ByVal parameter to
    ''' Nothing has no effect on the caller's variable.
    ''' </summary>
    Friend Sub ClearWorkSchedules(ByVal Horarios As Collection)
        Dim Celda As Estructuras.celHorarioHabil
        For Each Celda In Horarios
            Celda.Dispose()
        Next
        Horarios.Clear()
        Horarios = Nothing
    End Sub

    ''' <summary>
    ''' Centres the child on the parent and clamps the position so the child is not placed above or
    ''' left of the screen origin. It sets Manual start position so that showing the form keeps
    ''' these coordinates, and tags the child with a marker string. Example: a parent at 100,100
    ''' sized 800×600 with a child of 400×300 gives 300,250. A Nothing parent leaves the child
    ''' untouched.
    ''' </summary>
    Friend Sub CenterFormOver(ByVal Padre As Form, ByVal Hijo As Form)
        If Padre Is Nothing Then Return
        With Hijo
            .Left = Int(Padre.Left + ((Padre.Width / 2) - (Hijo.Width / 2)))
            .Top = Int(Padre.Top + ((Padre.Height / 2) - (Hijo.Height / 2)))
            If .Top < 0 Then .Top = 0
            If .Left < 0 Then .Left = 0
            .StartPosition = FormStartPosition.Manual
            .Tag = "IncluirEnListaVentanas"
        End With
    End Sub

    Friend Sub CollectGarbage()
        'libera recursos no administrados
        GC.Collect()
        'suspende el Thread actual hasta que finaliza el recolector
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Splits a code into the characters before its first digit and all the digits anywhere in it;
    ''' non-digits after the first digit are dropped. Example: 'AB12C3' gives prefix 'AB' and number
    ''' 123. A code with no digits gives 0.
    ''' </summary>
    Friend Sub ParseNumericPart(ByVal Texto As String, ByRef Prefijo As String, ByRef Numero As Long)
        Dim LetraActual As Integer
        Dim Indice As Integer
        Dim NoNumerico As Byte = 0
        Dim Digitos As String = String.Empty
        Dim Letras As String = String.Empty
        For Indice = 0 To Texto.Length - 1
            LetraActual = Asc(Texto.Substring(Indice, 1))
            If LetraActual > 47 And LetraActual < 58 Then
                'Es número
                NoNumerico = 1
                Digitos += Chr(LetraActual)
            Else
                'Sólo se guardan las letras que preceden al número
                If NoNumerico = 0 Then Letras += Chr(LetraActual)
            End If
        Next
        Prefijo = Letras.Replace("|", String.Empty)
        Numero = CLng(Val(Digitos))
    End Sub

    ''' <summary>
    ''' Creates a new progress window on every call, sets either the maximum or a percentage for bar
    ''' Barra, and shows the window without blocking. Any failure is ignored.
    ''' </summary>
    Private Sub ShowProgress(ByVal Barra As Integer, ByVal EsMaximo As Boolean, ByVal Valor As Integer, ByVal Titulo As String)
        Try
            ProgressForm = New frmProgreso
            If EsMaximo Then
                ProgressForm(Barra) = Valor
            Else
                ProgressForm.PorPorcentaje(Barra) = Valor
            End If
            ProgressForm.Text = Titulo
            ProgressForm.ShowInTaskbar = True
            ProgressForm.Show()
            ProgressForm.Refresh()
        Catch
            Return
        End Try
    End Sub

    ''' <summary>
    ''' DoEvents lets the window repaint during the caller's loop, which also lets other queued UI
    ''' events run at that point.
    ''' </summary>
    Private Sub StepProgress()
        If ProgressForm Is Nothing Then Return
        Try
            ProgressForm.Avanzar()
            Application.DoEvents()
        Catch
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the window and clears the field, so StepProgress stops at once.
    ''' </summary>
    Private Sub CloseProgress()
        If ProgressForm Is Nothing Then Return
        Try
            ProgressForm.Dispose()
            ProgressForm = Nothing
            Return
        Catch
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Pads to twelve digits in groups of four. Example: 1234567 gives '0000 0123 4567'. With
    ''' ConEspacios, a space is added on each side.
    ''' </summary>
    Friend Function FormatFolio(ByVal Folio As Long, ByVal ConEspacios As Boolean) As String
        If Not ConEspacios Then Return Format(Folio, "0000 0000 0000")
        Return " " & Format(Folio, "0000 0000 0000") & " "
    End Function

    ''' <summary>
    ''' Highlighted controls take the FondoMarco and TextoMarco colours; otherwise they are black on
    ''' white. Ctrl must be a Control, or the cast throws.
    ''' </summary>
    Friend Sub SetControlColors(ByVal Ctrl As Object, ByVal Resaltar As Boolean)
        With DirectCast(Ctrl, Control)
            If Resaltar Then
                .BackColor = Colors.FondoMarco
                .ForeColor = Colors.TextoMarco
            Else
                .BackColor = Drawing.Color.White
                .ForeColor = Drawing.Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' Icons must be assigned before this or GetFlagIcons is called.
    ''' </summary>
    Friend Function GetGeneralIcons() As ImageList
        Return Icons.IconosGeneral
    End Function

    Friend Function GetFlagIcons() As ImageList
        Return Icons.IconosBandera
    End Function

    ''' <summary>
    ''' UTF-8 encodes the text and gzips it in memory. The GZipStream is closed before ToArray so
    ''' its final block and trailer are in the buffer; MemoryStream.ToArray still works after the
    ''' stream is closed.
    ''' </summary>
    Friend Function CompressString(ByVal Texto As String) As Byte()
        Dim S01 As New IO.MemoryStream
        Dim b() As Byte = Text.Encoding.UTF8.GetBytes(Texto)
        Using gzs As New IO.Compression.GZipStream(S01, IO.Compression.CompressionMode.Compress)
            gzs.Write(b, 0, b.Length)
            gzs.Flush()
            gzs.Close()
            b = S01.ToArray()
        End Using
        S01.Close()
        Return b
    End Function

    ''' <summary>
    ''' Same gzip steps as CompressString, applied to raw bytes.
    ''' </summary>
    Friend Function CompressBytes(ByVal Datos As Byte()) As Byte()
        Dim S01 As New IO.MemoryStream
        Dim b() As Byte = Datos
        Using gzs As New IO.Compression.GZipStream(S01, IO.Compression.CompressionMode.Compress)
            gzs.Write(b, 0, b.Length)
            gzs.Flush()
            gzs.Close()
            b = S01.ToArray()
        End Using
        S01.Close()
        Return b
    End Function

    ''' <summary>
    ''' The buffer holds Tamano × 10 + 1 bytes, and output beyond that is not read. The loop stops
    ''' at end of stream or when the buffer is full, and the array is then shrunk to the bytes read.
    ''' Empty output gives an empty array.
    ''' </summary>
    Friend Function DecompressBytes(ByVal Datos As Byte(), ByVal Tamano As Long) As Byte()
        Dim S01 As New IO.MemoryStream(Datos)
        Dim b() As Byte = New Byte(CInt(Tamano * 10)) {}
        Using gzs As New IO.Compression.GZipStream(S01, IO.Compression.CompressionMode.Decompress)
            Dim F1 As Integer = 0
            Dim Leidos As Integer
            Do
                Leidos = gzs.Read(b, F1, b.Length - F1)
                F1 += Leidos
            Loop While Leidos > 0 AndAlso F1 < b.Length
            ReDim Preserve b(F1 - 1)
            gzs.Close()
        End Using
        S01.Close()
        Return b
    End Function

    ''' <summary>
    ''' Input under five bytes returns an empty string. The buffer holds 100 times the input length
    ''' plus one byte, and output beyond that is not read before UTF-8 decoding.
    ''' </summary>
    Friend Function DecompressToString(ByVal Datos As Byte()) As String
        If Datos.Length < 5 Then Return String.Empty
        Dim S01 As New IO.MemoryStream(Datos)
        Dim b() As Byte = New Byte(Datos.Length * 100) {}
        Using gzs As New IO.Compression.GZipStream(S01, IO.Compression.CompressionMode.Decompress)
            Dim F1 As Integer = 0
            Dim Leidos As Integer
            Do
                Leidos = gzs.Read(b, F1, b.Length - F1)
                F1 += Leidos
            Loop While Leidos > 0 AndAlso F1 < b.Length
            ReDim Preserve b(F1 - 1)
            gzs.Close()
        End Using
        S01.Close()
        Return Text.Encoding.UTF8.GetString(b)
    End Function

    ''' <summary>
    ''' Starts the program directly, without the shell; each '|' in the arguments becomes a double
    ''' quote. With CapturarSalida, the window is hidden and standard output, read as UTF-8, is
    ''' returned. Standard error is read asynchronously with no handler, so it is discarded. Without
    ''' CapturarSalida, the call returns an empty string right after starting.
    ''' </summary>
    Friend Function RunProcess(ByVal Archivo As String, ByVal Argumentos As String, ByVal CapturarSalida As Boolean) As String
        Dim RetVal As String
        Using objProceso As New Process
        With objProceso
            Dim objStartInfo As ProcessStartInfo = .StartInfo
            With objStartInfo
                .FileName = Archivo
                .Arguments = Argumentos.Replace("|"c, Chr(34))
                .UseShellExecute = False
                If CapturarSalida = True Then
                    .RedirectStandardError = True
                    .RedirectStandardOutput = True
                    .CreateNoWindow = True
                    .StandardOutputEncoding = Text.Encoding.UTF8
                End If
            End With
            objStartInfo = Nothing
            .Start()
            If CapturarSalida = True Then
                .BeginErrorReadLine()
                RetVal = .StandardOutput.ReadToEnd()
                Do
                Loop Until .HasExited
            Else
                RetVal = String.Empty
            End If
        End With
        End Using
        Return RetVal
    End Function

    ''' <summary>
    ''' Stores the value as a Date in Tag and shows it through FormatFieldValue. A value that CDate
    ''' cannot convert throws before the text changes.
    ''' </summary>
    Friend Sub SetButtonDate(ByVal Boton As Button, ByVal Fecha As Object, ByVal TipoCampo As Estructuras.tvTipoCampo)
        With Boton
            .Tag = CDate(Fecha)
            .Text = FormatFieldValue(Fecha, TipoCampo, 0, True, False)
        End With
    End Sub

    ''' <summary>
    ''' Applies the remembered-folder pattern of ShowOpenFileDialog to a folder picker. The stored
    ''' path opens selected, and on OK the chosen path is saved with '/' and returned as the dialog
    ''' gives it. Cancel returns an empty string.
    ''' </summary>
    Friend Function ShowFolderBrowser(ByVal ClaveCarpeta As String) As String
        Using dDir As New FolderBrowserDialog
        With dDir
            .RootFolder = Environment.SpecialFolder.Desktop
            .Description = "Selecciona la carpeta de destino del respaldo"
            .SelectedPath = CStr(GetSettingValue(ClaveCarpeta, String.Empty)).Replace("/"c, "\"c)
            .ShowNewFolderButton = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                SetSettingValue(ClaveCarpeta, .SelectedPath.Replace("\"c, "/"c))
                Return .SelectedPath
            End If
        End With
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' HH is the 24-hour clock, and the year-first digits sort chronologically as plain text.
    ''' </summary>
    Friend Function FormatShortDate(ByVal Fecha As Date) As String
        'Fecha coherente para Auditar
        Return Format(Fecha, "yyyyMMdd HH:mm:ss")
    End Function

End Module
