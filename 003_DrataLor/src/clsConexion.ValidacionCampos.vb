' Moves values between a field collection and the tagged WinForms controls of a window, in both
' directions. LoadControlValues reads row 0 of a DataTable and fills each control.
' ValidateControlTree validates each control, and ValidateControl writes the control's normalized
' value back into its celCampo. A control takes part only when its Tag is "FM", then a
' four-character table code, then a column name; the collection is keyed by that full tag. The
' recursive walks skip the insides of UserControls. Validation stops at the first failing control
' and returns its error.
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class clsConexion
    Implements IDisposable


    ''' <summary>
    ''' Fills every control under contenedor whose tag names the table tabla, taking the value from
    ''' the first row of datos, and recurses into child containers. Tag "FMCLIEnombre" matches tabla
    ''' "CLIE" and reads column "nombre". The value is first stored in the field's Valor, then shown
    ''' according to the control's three-letter name prefix.
    ''' </summary>
    Private Sub LoadControlValues(ByVal contenedor As System.Windows.Forms.Control, ByRef campos As Microsoft.VisualBasic.Collection, _
                    ByVal datos As DataTable, _
                    ByVal tabla As String, ByVal descifrar As Boolean)

        Dim ctl As System.Windows.Forms.Control, campo As Estructuras.celCampo, etiqueta As String, prefijo As String
        For Each hijo As System.Windows.Forms.Control In contenedor.Controls
            ctl = hijo
            If ctl.Tag IsNot Nothing Then
                ' Tags of two characters or fewer are ignored, so controls with short or unrelated
                ' tags are never looked up in campos.
                If CStr(ctl.Tag).Length > 2 Then
                    etiqueta = CStr(ctl.Tag)
                    If etiqueta.Substring(0, 2) = "FM" Then
                        ' Characters 3 to 6 of the tag must equal the table code exactly; the rest
                        ' of the tag, from index 6, is the column name.
                        If etiqueta.Substring(2, 4) = tabla Then
                            campo = campos(etiqueta)
                            Select Case campo.Mensaje.TipoCampo
                                Case Estructuras.tvTipoCampo.CorreoElectronico, Estructuras.tvTipoCampo.RFC, _
                                Estructuras.tvTipoCampo.Telefono, Estructuras.tvTipoCampo.Texto, Estructuras.tvTipoCampo.RFCCorto, _
                                Estructuras.tvTipoCampo.CuadroTexto, Estructuras.tvTipoCampo.CURP
                                    ' When descifrar is set, text-like columns go through
                                    ' SecurityProbe.DecodeText. Otherwise they are trimmed and
                                    ' every Chr(252) is replaced with "ñ".
                                    If descifrar Then
                                        campo.Valor = SecurityProbe.DecodeText(CStr(datos.Rows(0)(etiqueta.Substring(6))))
                                    Else
                                        campo.Valor = CStr(datos.Rows(0)(etiqueta.Substring(6))).Trim().Replace(Chr(252), "ñ")
                                    End If
                                Case Estructuras.tvTipoCampo.Moneda
                                    ' Money values are kept as Decimal rounded to six places,
                                    ' matching the rounding ValidateControl applies when reading
                                    ' them back.
                                    campo.Valor = Decimal.Round(CDec(datos.Rows(0)(etiqueta.Substring(6))), 6)
                                Case Else
                                    campo.Valor = datos.Rows(0)(etiqueta.Substring(6))
                            End Select

                            ' The first three characters of the control's name choose how the
                            ' value is displayed, the same prefix scheme that ValidateControl
                            ' uses.
                            prefijo = ctl.Name.Substring(0, 3)
                            Select Case prefijo
                                Case "txt"
                                    ctl.Text = AppUtilities.FormatFieldValue(campo.Valor, campo.Mensaje.TipoCampo, campo.Mensaje.Longitud, True, False)
                                Case "rvw"
                                    ctl.Text = AppUtilities.FormatFieldValue(campo.Valor, campo.Mensaje.TipoCampo, campo.Mensaje.Longitud, True, False)
                                Case "chk"
                                    ' A check box is ticked only when the stored value converts to
                                    ' byte 1; any other value leaves it unticked.
                                    CType(ctl, CheckBox).Checked = CByte(campo.Valor) = 1
                                Case "lst"
                                    With CType(ctl, ListBox)
                                        ' The selection is cleared first. If no item's Indice
                                        ' equals the stored value, the list ends with nothing
                                        ' selected, which ValidateControl then reports as a
                                        ' required field.
                                        .SelectedIndex = -1
                                        For xv As Integer = 0 To .Items.Count - 1
                                            If (CType(.Items(xv), Estructuras.celValores).Indice = CInt(campo.Valor)) Then
                                                .SelectedIndex = xv
                                                Exit For
                                            End If
                                        Next
                                    End With
                                Case "cmb"
                                    With CType(ctl, ComboBox)
                                        ' Same matching as for list boxes: the item whose
                                        ' celValores.Indice equals the value is selected,
                                        ' otherwise none.
                                        .SelectedIndex = -1
                                        For xv As Integer = 0 To .Items.Count - 1
                                            If (CType(.Items(xv), Estructuras.celValores).Indice = CInt(campo.Valor)) Then
                                                .SelectedIndex = xv
                                                Exit For
                                            End If
                                        Next
                                    End With
                                Case "rdb"
                                    ' The radio button's name is built from the container's name
                                    ' without its "rdb" prefix and its last two characters, plus
                                    ' "_" and the value. Container "rdbEstado01" with value 2
                                    ' looks for "rdbEstado_2". If no such button exists, the
                                    ' current selection is left as it is.
                                    If ctl.Controls.ContainsKey("rdb" & ctl.Name.Substring(3, ctl.Name.Length - 5) & "_" & CStr(campo.Valor)) Then
                                        With CType(ctl.Controls("rdb" & ctl.Name.Substring(3, ctl.Name.Length - 5) & "_" & CStr(campo.Valor)), RadioButton)
                                            ' Clearing and then setting Checked makes the state
                                            ' really change, so CheckedChanged is raised even when
                                            ' that button was already checked.
                                            .Checked = False
                                            .Checked = True
                                        End With
                                    End If
                                Case "dtp"
                                    CType(ctl, DateTimePicker).Value() = CDate(campo.Valor)
                            End Select
                        End If
                    End If
                End If
            End If
            ' Recursion goes into any control with children except UserControls, so tagged
            ' controls inside a UserControl are never filled by this walk.
            If ctl.HasChildren AndAlso Not (TypeOf (ctl) Is UserControl) Then _
                LoadControlValues(ctl, campos, datos, tabla, descifrar)
        Next

    End Sub

    ''' <summary>
    ''' Copies the process status into SecurityProbe.Seed and the text-handling byte into ScanFlag,
    ''' then passes the same seed to SetSeed.
    ''' </summary>
    Public Sub Seguridad(ByVal mStatusProceso As Long, ByVal mManejoTexto As Byte)
        SecurityProbe.Seed = mStatusProceso
        SecurityProbe.ScanFlag = mManejoTexto
        SecurityProbe.SetSeed(SecurityProbe.Seed)
    End Sub

    ''' <summary>
    ''' Public entry point that validates every control tagged for mTabla under Objeto. With the
    ''' default empty mTabla, no four-character tag segment can match, so nothing is checked and the
    ''' result is valid.
    ''' </summary>
    Public Function ValidarCamposVentana(ByVal Objeto As Windows.Forms.Control, ByRef Campos As Collection, Optional ByVal mTabla As String = "", Optional ByVal ForzarValor As Boolean = False) As Estructuras.ValidacionCampo
        ValidarCamposVentana = ValidateControlTree(Objeto, Campos, mTabla, ForzarValor)
    End Function

    ''' <summary>
    ''' Walks the controls depth-first in Controls order and validates each one tagged for tabla.
    ''' The first invalid result is returned at once, so later controls are neither checked nor
    ''' written to their fields. If nothing fails, the last result is returned, or the initial valid
    ''' one when no control matched.
    ''' </summary>
    Private Function ValidateControlTree(ByVal contenedor As System.Windows.Forms.Control, ByRef campos As Microsoft.VisualBasic.Collection, ByVal tabla As String, ByVal forzar As Boolean) As Estructuras.ValidacionCampo

        Dim ctl As System.Windows.Forms.Control, resultado As Estructuras.ValidacionCampo, etiqueta As String
        resultado.Valido = True
        For Each hijo As System.Windows.Forms.Control In contenedor.Controls
            ctl = hijo
            If ctl.Tag IsNot Nothing Then
                If CStr(ctl.Tag).Length > 2 Then
                    etiqueta = CStr(ctl.Tag)
                    If etiqueta.Substring(0, 2) = "FM" Then
                        If etiqueta.Substring(2, 4) = tabla Then
                            ' The field is looked up by its full tag. ValidateControl both checks
                            ' the control and stores its value into that field, always asking for
                            ' the text to be redisplayed.
                            resultado = ValidateControl(campos(etiqueta), ctl, True, forzar)
                            If resultado.Valido = False Then
                                Return resultado
                            End If
                        End If
                    End If
                End If
            End If
            ' A child container's failure stops the whole walk, just as a failure of a direct
            ' child does.
            If ctl.HasChildren AndAlso Not (TypeOf (ctl) Is UserControl) Then
                resultado = ValidateControlTree(ctl, campos, tabla, forzar)
                If resultado.Valido = False Then
                    Return resultado
                End If
            End If
        Next

        Return resultado

    End Function

    ''' <summary>
    ''' Public entry point for checking a single control against its field, with optional redisplay
    ''' of the formatted text and optional relaxing of the required check for text boxes.
    ''' </summary>
    Public Function ValidarCampo(ByRef Campo As Estructuras.celCampo, _
                                    ByRef mControl As Windows.Forms.Control, _
                                    Optional ByVal mMostrarValor As Boolean = True, _
                                    Optional ByVal ForzarValor As Boolean = False) As Estructuras.ValidacionCampo
        ValidarCampo = ValidateControl(Campo, mControl, mMostrarValor, ForzarValor)
    End Function

    ''' <summary>
    ''' Reads and checks one control's value by its name prefix, stores it in campo.Valor and
    ''' returns the result. On failure it returns early with Objeto set to the control and an error
    ''' code, and campo.Valor is left unchanged. IndiceContenido is copied from the field, so
    ''' callers know which container holds the control.
    ''' </summary>
    Private Function ValidateControl(ByRef campo As Estructuras.celCampo, ByRef ctl As System.Windows.Forms.Control, ByVal mostrarValor As Boolean, ByVal forzar As Boolean) As Estructuras.ValidacionCampo

        Dim valor As Object, resultado As Estructuras.ValidacionCampo, prefijo As String
        resultado.IndiceContenido = campo.Mensaje.IndiceContenedor
        resultado.Valido = True
        prefijo = ctl.Name.Substring(0, 3)
        Select Case prefijo
            Case "txt"
                valor = ctl.Text.Trim()
                ' forzar lets an empty required text box through; the empty string then goes
                ' through the type-specific handling below.
                If campo.Mensaje.Requerido = 1 And CStr(valor).Length = 0 And Not forzar Then
                    resultado.Objeto = ctl
                    resultado.MensajeError = Estructuras.evErroresValidacion.CampoRequerido
                    resultado.Valido = False
                    Return resultado
                Else
                    Select Case campo.Mensaje.TipoCampo
                        Case Estructuras.tvTipoCampo.Fecha
                            ' Dates and times are parsed only for required fields. An optional
                            ' date text box keeps its raw trimmed string.
                            If campo.Mensaje.Requerido = 1 Then
                                If IsDate(valor) Then
                                    valor = CDate(valor)
                                Else
                                    resultado.Objeto = ctl
                                    resultado.MensajeError = Estructuras.evErroresValidacion.FechaInvalida
                                    resultado.Valido = False
                                    Return resultado
                                End If
                            End If
                        Case Estructuras.tvTipoCampo.Hora
                            If campo.Mensaje.Requerido = 1 Then
                                If IsDate(valor) Then
                                    valor = CDate(valor)
                                Else
                                    resultado.Objeto = ctl
                                    resultado.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                                    resultado.Valido = False
                                    Return resultado
                                End If
                            End If
                        Case Estructuras.tvTipoCampo.CuadroTexto
                            ' The text-like types below strip or swap quote, dash, backslash and
                            ' tab characters, each with its own set. Texto also drops commas and
                            ' periods, and CorreoElectronico keeps dashes. The cleaned string is
                            ' what gets stored and redisplayed.
                            valor = CStr(valor).Trim().Replace("-", String.Empty).Replace("ñ", String.Empty).Replace("""", String.Empty).Replace("\", "/").Replace("'", String.Empty).Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                        Case Estructuras.tvTipoCampo.Texto
                            valor = CStr(valor).Trim().Replace("-", String.Empty).Replace("""", String.Empty).Replace(",", String.Empty).Replace(".", String.Empty).Replace("\", "/").Replace("'", String.Empty).Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                        Case Estructuras.tvTipoCampo.Telefono
                            valor = CStr(valor).Trim().Replace("-", String.Empty).Replace("ñ", String.Empty).Replace("""", String.Empty).Replace("'", String.Empty).Replace("\", "/").Replace("'", String.Empty).Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                        Case Estructuras.tvTipoCampo.CorreoElectronico
                            valor = CStr(valor).Trim().Replace("ñ", String.Empty).Replace("""", String.Empty).Replace("'", String.Empty).Replace("\", "/").Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                            If CStr(valor).Length > 0 Then
                                Dim lgPos As Integer = InStr(CStr(valor), "@")
                                If lgPos = 0 Then
                                    resultado.Objeto = ctl
                                    resultado.MensajeError = Estructuras.evErroresValidacion.CorreoElectronicoInvalido
                                    resultado.Valido = False
                                    Return resultado
                                ElseIf InStr(lgPos, CStr(valor), ".", CompareMethod.Binary) = 0 Then
                                    resultado.Objeto = ctl
                                    resultado.MensajeError = Estructuras.evErroresValidacion.CorreoElectronicoInvalido
                                    resultado.Valido = False
                                    Return resultado
                                End If
                            End If
                        Case Estructuras.tvTipoCampo.CURP
                            valor = CStr(valor).Trim().Replace("-", String.Empty).Replace("ñ", String.Empty).Replace("""", String.Empty).Replace("'", String.Empty).Replace("\", "/").Replace("'", String.Empty).Replace("'", String.Empty).Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                        Case Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.RFCCorto
                            valor = CStr(valor).Trim().Replace("-", String.Empty).Replace("ñ", String.Empty).Replace("""", String.Empty).Replace("'", String.Empty).Replace("\", "/").Replace("'", String.Empty).Replace("'", String.Empty).Replace("""", "'").Replace("‘", "'").Replace("´", "'").Replace(Chr(9), " ")
                            ' An empty RFC is accepted. Otherwise AppUtilities.IsValidRfc is
                            ' called with its second argument True for RFCCorto and False for the
                            ' full RFC.
                            If CStr(valor).Length > 0 Then
                                If campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.RFC And Not AppUtilities.IsValidRfc(CStr(valor), False) Or _
                                    campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.RFCCorto And Not AppUtilities.IsValidRfc(CStr(valor), True) Then
                                    resultado.Objeto = ctl
                                    resultado.MensajeError = Estructuras.evErroresValidacion.RFCInvalido
                                    resultado.Valido = False
                                    Return resultado
                                End If
                            End If
                        Case Else
                            ' Any other field type is treated as numeric. CDbl throws on text that
                            ' is not a number, and the fallback Val takes only the leading numeric
                            ' part, so "12abc" becomes 12 and "abc" becomes 0 instead of failing.
                            Try
                                valor = CDbl(CStr(valor))
                            Catch
                                valor = Val(CStr(valor))
                            End Try
                            ' NumeroDoble keeps the Double as it is. The integer types are
                            ' range-checked after rounding and then narrowed, so "40000" fails for
                            ' NumeroEnteroMedio because it exceeds 32767.
                            If campo.Mensaje.TipoCampo <> Estructuras.tvTipoCampo.NumeroDoble Then
                                If campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.NumeroEnteroLargo Then
                                    ' Math.Round and CInt round half to even, so "2.5" passes and
                                    ' is stored as 2.
                                    If Math.Round(CDbl(valor)) > Integer.MaxValue Or Math.Round(CDbl(valor)) < Integer.MinValue Then
                                        resultado.Objeto = ctl
                                        resultado.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                                        resultado.Valido = False
                                        Return resultado
                                    End If
                                    valor = CInt(valor)
                                ElseIf campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.NumeroEnteroMedio Then
                                    If Math.Round(CDbl(valor)) > Short.MaxValue Or Math.Round(CDbl(valor)) < Short.MinValue Then
                                        resultado.Objeto = ctl
                                        resultado.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                                        resultado.Valido = False
                                        Return resultado
                                    End If
                                    valor = CShort(valor)
                                ElseIf campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.NumeroEnteroPequeño Then
                                    ' The small-integer type accepts only 0 to 255 after rounding,
                                    ' the range CByte can hold.
                                    If Math.Round(CDbl(valor)) > 255 Or Math.Round(CDbl(valor)) < 0 Then
                                        resultado.Objeto = ctl
                                        resultado.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                                        resultado.Valido = False
                                        Return resultado
                                    End If
                                    valor = CByte(valor)
                                ElseIf campo.Mensaje.TipoCampo = Estructuras.tvTipoCampo.Moneda Then
                                    ' Money must lie strictly inside the Decimal range before
                                    ' CDec, then it is rounded to six places like the loaded
                                    ' values.
                                    If CDbl(valor) >= Decimal.MaxValue Or CDbl(valor) <= Decimal.MinValue Then
                                        resultado.Objeto = ctl
                                        resultado.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                                        resultado.Valido = False
                                        Return resultado
                                    End If
                                    valor = Decimal.Round(CDec(valor), 6)
                                End If
                            End If
                    End Select
                End If
                ' The text box is rewritten in the field's display format, so a typed "1234.5" can
                ' reappear formatted. BackColor is reset to white to clear any error highlight.
                If mostrarValor Then ctl.Text = AppUtilities.FormatFieldValue(valor, campo.Mensaje.TipoCampo, campo.Mensaje.Longitud, True, False)
                ctl.BackColor = Color.White
            Case "rvw"
                ' Controls with the "rvw" prefix are always valid and return before campo.Valor is
                ' touched, so the field keeps whatever value it had.
                Return resultado
            Case "chk"
                With CType(ctl, CheckBox)
                    ' A check box always passes and is stored as byte 1 or 0.
                    valor = CByte(IIf(.Checked = True, 1, 0))
                End With
                ctl.BackColor = AppUtilities.Colors.FondoVentana(False)
            Case "lst"
                With CType(ctl, ListBox)
                    ' A list box with no selected item fails as a required field whether or not it
                    ' is visible.
                    If .SelectedItem Is Nothing Then
                        resultado.Objeto = ctl
                        resultado.MensajeError = Estructuras.evErroresValidacion.CampoRequerido
                        resultado.Valido = False
                        Return resultado
                    ElseIf .Items.Count = 0 Then
                        resultado.Objeto = ctl
                        resultado.MensajeError = Estructuras.evErroresValidacion.CampoRequerido
                        resultado.Valido = False
                        Return resultado
                    Else
                        If Not .SelectedItem Is Nothing Then
                            valor = CType(.SelectedItem, Estructuras.celValores).Indice
                        Else
                            valor = 0
                        End If
                    End If
                End With
                ctl.BackColor = AppUtilities.Colors.FondoVentana(False)
            Case "cmb"
                With CType(ctl, ComboBox)
                    ' A combo box with no selection fails only while visible. A hidden one with
                    ' items but no selection passes with value 0, while one with no items fails
                    ' even when hidden.
                    If .SelectedItem Is Nothing And .Visible = True Then
                        resultado.Objeto = ctl
                        resultado.MensajeError = Estructuras.evErroresValidacion.CampoRequerido
                        resultado.Valido = False
                        Return resultado
                    Else
                        If .Items.Count = 0 Then
                            resultado.Objeto = ctl
                            resultado.MensajeError = Estructuras.evErroresValidacion.CampoRequerido
                            resultado.Valido = False
                            Return resultado
                        Else
                            If Not .SelectedItem Is Nothing Then
                                valor = CType(.SelectedItem, Estructuras.celValores).Indice
                            Else
                                valor = 0
                            End If
                        End If
                    End If
                End With
                ctl.BackColor = AppUtilities.Colors.FondoVentana(False)
            Case "rdb"
                valor = Nothing
                ' Only direct RadioButton children of the "rdb" container are looked at. The
                ' checked one's value is the text after its "_", because the 1-based InStr
                ' position equals the 0-based start of that text. "rdbEstado_2" gives InStr 10 and
                ' Substring(10) = "2".
                For Each hijo As System.Windows.Forms.Control In ctl.Controls
                    If TypeOf hijo Is RadioButton Then
                        If DirectCast(hijo, RadioButton).Checked Then
                            valor = CByte(hijo.Name.Substring(InStr(hijo.Name, "_")))
                            Exit For
                        End If
                    End If
                Next
                ' Nothing stays in valor only when no button is checked, which is reported as
                ' SeleccionarOpcion rather than CampoRequerido.
                If valor Is Nothing Then
                    resultado.MensajeError = Estructuras.evErroresValidacion.SeleccionarOpcion
                    resultado.Objeto = ctl
                    resultado.Valido = False
                    Return resultado
                End If
                ctl.BackColor = AppUtilities.Colors.FondoVentana(False)
            Case "dtp"
                valor = CType(ctl, DateTimePicker).Value
                ' Fecha keeps only the date part, Hora stores a TimeSpan from TimeOfDay and
                ' FechaHora keeps the full DateTime. Other field types keep the picker's DateTime
                ' unchanged.
                Select Case campo.Mensaje.TipoCampo
                    Case Estructuras.tvTipoCampo.Fecha
                        valor = CDate(valor).Date
                    Case Estructuras.tvTipoCampo.Hora
                        valor = CDate(valor).TimeOfDay
                    Case Estructuras.tvTipoCampo.FechaHora
                        valor = CDate(valor)
                    Case Else
                End Select
            ' For an unrecognized prefix valor is still Nothing, so the field's value is set to
            ' Nothing and the result stays valid.
            Case Else
        End Select

        ' Reached only when every check passed; this is the single place where a validated value
        ' reaches the field.
        campo.Valor = valor
        Return resultado

    End Function

End Class
