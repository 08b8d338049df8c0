' A date-filter user control turns a choice among five period types, made with radio buttons and
' one or two month calendars, into a start date, an end date and a caption. Callers run Iniciar
' first. It checks the host assembly's identity and records the report profile, company and owner.
' Cargar then restores the last saved type and dates and sizes the parent container. Each change
' of type or date is written back through GuardarValor, refreshes the caption and raises
' FechaModificada. Until the identity check passes, gLicencia stays False and several getters and
' setters fall back or do nothing.
Imports System.Windows.Forms

Public Class ocxSeleccionFecha

  Sub New()
    ' Double buffering with full user painting is set before the designer controls are created.
    SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
    UpdateStyles()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Raised after a type change or a date change in either calendar; handlers can read FechaIni,
  ''' FechaFin or RangoFecha from the sender.
  ''' </summary>
  Public Event FechaModificada(ByVal sender As ocxSeleccionFecha)

  ''' <summary>
  ''' Propiedades para hacer la verificación de la licencia
  ''' </summary>
  Private gLicencia As Boolean = False
  Private gEmpresa As Long = 0

  ''' <summary>
  ''' Must run before Cargar, because the profile, company and owner stored here decide where
  ''' LeerValor and GuardarValor read and write. These values are stored even when the identity
  ''' check fails; in that case only gLicencia stays False.
  ''' </summary>
  Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mPerfilReporte As frmPerfilreporte, Optional ByVal mPropietario As String = "", Optional ByVal mFijo As Boolean = False)
    VerificarLicencia(mAplicacion)

    gPerfilReporte = mPerfilReporte
    gEmpresa = mEmpresa
    gFijo = mFijo

    gPropietario = mPropietario
  End Sub

  Private Sub VerificarLicencia(ByVal e As Object)
    ' The host passes its assembly information as Object, and anything that is not an AssemblyInfo
    ' makes this implicit conversion throw.
    Dim Asm As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = e

    ' Each failed check shows its numbered message and returns early, leaving gLicencia False;
    ' only passing every check reaches the assignment at the end.
    If Not (Asm.AssemblyName = "ModuloRH") And Not (Asm.AssemblyName = "Nomina") And Not (Asm.AssemblyName = "SistRecOper") And _
      Not (Asm.AssemblyName = "Capacitacion") And Not (Asm.AssemblyName = "MisRegTablasComunes") And Not (Asm.AssemblyName = "SoloControlAsis") And _
      Not (Asm.AssemblyName = "VisorIncidencias") And Not (Asm.AssemblyName = "Presupuestos") And Not (Asm.AssemblyName = "Selector") Then
      MostrarMensajeLicencia(CLng(70))
      Exit Sub
    End If

    If Not (Asm.Version.Major = 4) And Not (Asm.Version.Minor = 0) Then
      MostrarMensajeLicencia(CLng(71))
      Exit Sub
    End If

    If Asm.CompanyName <> "Desarrollos Ejemplo S.A." Then
      MostrarMensajeLicencia(CLng(72))
      Exit Sub
    End If

    ' Este es el validador de Producción, no se debe de cambiar por ningun motivo
    If Asm.Trademark <> "VALIDADOR_OBJETO_PLACEHOLDER" Then
      MostrarMensajeLicencia(CLng(73))
      Exit Sub
    End If

    Asm = Nothing

    ' Si pasó todas las validaciones , se puede crear el objeto...
    gLicencia = True
  End Sub

  ''' <summary>
  ''' Numbers 70 to 73 map to the four check failures, and any other number is echoed in a generic
  ''' message.
  ''' </summary>
  Private Sub MostrarMensajeLicencia(ByVal xNoMsg As Int64)
    Select Case xNoMsg
      Case 70 : MsgBox("Componente V4 no incluido en la Licencia.")
      Case 71 : MsgBox("Versión del componente V4 no incluido en la Licencia.")
      Case 72 : MsgBox("Autor del componente V4 no registrado en la Licencia.")
      Case 73 : MsgBox("Validador del componente V4 no registrado en la Licencia.")
      Case Else : MsgBox("Licencia no identificada (Opción: " & CStr(xNoMsg) & ").")
    End Select
  End Sub
  '---------------------------------------------------------------------------------------------------

  Dim gControlPadre As Control
  Dim gPerfilReporte As frmPerfilreporte
  Dim gPropietario As String = String.Empty
  Dim gFijo As Boolean = False
  Dim gGuardarSilenciosamente As Boolean = False
  Public Sub Cargar(ByVal mContenedor As Control)
    UiHelpers.ApplyFormLayout(Me, 2, Me.Nombre, False, True, Nothing, False, Nothing)

    ' Assigned before the type button is checked below, because checking it raises CheckedChanged,
    ' whose handler calls MostrarCalendario and resizes this container.
    gControlPadre = mContenedor
    Try
      ' Both defaults are three days before now. Any failure converting or applying a stored date
      ' is swallowed, so the calendars keep their current dates.
      calFecha.SetDate(CDate(LeerValor("FechaSeleccionada.FechaIniSemana", Now.AddDays(-3))))
      calFecha2.SetDate(CDate(LeerValor("FechaSeleccionada.FechaIniQuinc", Now.AddDays(-3))))
    Catch : End Try
    calFecha2.MinDate = calFecha.SelectionRange.Start

    ' The stored number, 2 by default, is appended to build a button name looked up in Panel1, so
    ' it must match a button there or the lookup yields Nothing.
    DirectCast(Panel1.Controls("rgTipoFecha" & CStr(LeerValor("FechaSeleccionada.TipoFecha", 2))), RadioButton).Checked = True

    MostrarRango()
    MostrarCalendario()

    ' An empty caption marks the first load: default captions are filled in, and
    ' gGuardarSilenciosamente makes later MostrarRango calls drop the duration suffix, while the
    ' caption already written above keeps it until the next refresh.
    If rgDiaDesde.Text.Length = 0 Then
      rgDiaDesde.Text = "Del día"
      gGuardarSilenciosamente = True
    End If
    If rgSemanal.Text.Length = 0 Then rgSemanal.Text = "Semana"
    If rgDiaHasta.Text.Length = 0 Then rgDiaHasta.Text = "Al día"
    If rgRango.Text.Length = 0 Then rgRango.Text = "Rango"
    If rgQuincena.Text.Length = 0 Then rgQuincena.Text = "Quincenal"

  End Sub

  ''' <summary>
  ''' Reads come from the report profile, or without one from the owner's settings that
  ''' GuardarValor writes. With neither, the default is returned.
  ''' </summary>
  Private Function LeerValor(ByVal Clave As String, ByVal valDefault As Object) As Object
      If gPerfilReporte IsNot Nothing Then
          Return gPerfilReporte.LeerValor(Clave, valDefault)
      ElseIf gPropietario.Length > 0 Then
          ' The key joins the prefix, company, owner, current user ID and key, so company 3, owner
          ' Reporte1 and user 12 give
          ' ConfiguracionEmpleado.3.Reporte1.12.FechaSeleccionada.TipoFecha, one setting per
          ' company, owner and user.
          Return AppUtilities.GetSettingValue("ConfiguracionEmpleado." & CStr(gEmpresa) & "." & gPropietario & "." & CStr(SecurityProbe.CurrentUser.ID) & "." & Clave, valDefault)
      End If
      Return valDefault
  End Function

  ''' <summary>
  ''' Uses the same store and key choice as LeerValor; with no profile and an empty owner, the value
  ''' is not stored anywhere.
  ''' </summary>
  Private Sub GuardarValor(ByVal Clave As String, ByVal Valor As Object)
    If gPerfilReporte IsNot Nothing Then
      gPerfilReporte.GuardarValor(Clave, Valor)
    ElseIf gPropietario.Length > 0 Then
      AppUtilities.SetSettingValue("ConfiguracionEmpleado." & CStr(gEmpresa) & "." & gPropietario & "." & CStr(SecurityProbe.CurrentUser.ID) & "." & Clave, Valor)
    End If
  End Sub

  Public Sub Recargar()
    Call Me.Cargar(gControlPadre)
  End Sub

  ''' <summary>
  ''' Permite asignar o recuperar la fecha de inicio de un tipo de filtro
  ''' </summary>
  Public Property FechaIni() As Date
    Get
      ' Quincenal walks back from the selected date to day 1 or 16, so 22 March 2024 gives 16
      ' March; semanal walks back to Monday, so Sunday 10 March 2024 gives 4 March. Neither path
      ' looks at gLicencia.
      If rgQuincena.Checked Then
        ' Calcular la fecha según el día de la fecha seleccionada
        Dim fdd As Date = calFecha.SelectionRange.Start
        Do Until fdd.Day = 1 Or fdd.Day = 16
          fdd = fdd.AddDays(-1)
        Loop
        Return fdd
      ElseIf rgSemanal.Checked Then
        ' Calcular la fecha según el día de la fecha seleccionada la fecha de inicio será la semana del día
        Dim fdd As Date = calFecha.SelectionRange.Start
        Do Until fdd.DayOfWeek = DayOfWeek.Monday
          fdd = fdd.AddDays(-1)
        Loop
        Return fdd
      ElseIf Not gFijo Then
        If Not gLicencia Then Return Now

        Return calFecha.SelectionRange.Start
      Else
        ' If no button matches here, the getter ends without a Return and yields the default Date
        ' value.
        If rgDiaDesde.Checked Then
          ' Se requiere tomar la fecha inicial
          Return calFecha.SelectionRange.Start
        ElseIf rgDiaHasta.Checked Then
          ' Se requiere tomar el primer dia del mes.
          Dim fdd As Date = calFecha.SelectionRange.Start
          ' Al día starts on the first of the selected month, so 20 Feb 2024 gives 1 Feb 2024.
          Return New Date(fdd.Year, calFecha.SelectionRange.Start.Month, 1)
        ElseIf rgRango.Checked Then
          If Not gLicencia Then Return Now
          Return calFecha.SelectionRange.Start
        End If
      End If
    End Get
    Set(ByVal value As Date)
      ' Ignored while unlicensed. calFecha's date becomes calFecha2's minimum before calFecha2
      ' gets the same date, so the second SetDate is never below MinDate.
      If Not gLicencia Then Exit Property
      calFecha.SetDate(value)
      calFecha2.MinDate = calFecha.SelectionRange.Start
      calFecha2.SetDate(value)
      MostrarRango()
    End Set
  End Property

  ''' <summary>
  ''' Permite recuperar la fecha de fin de un tipo de filtro
  ''' </summary>
  Public ReadOnly Property FechaFin() As Date
    Get
      ' Every branch except Rango recomputes FechaIni, so it follows the same gFijo and license
      ' rules; Rango reads the second calendar instead. Semanal adds 6 days, and al día adds a
      ' month then subtracts a day, so 1 Feb 2024 gives 29 Feb.
      If rgSemanal.Checked Then
        Return DateAdd(DateInterval.Day, 6, FechaIni)
      ElseIf rgDiaHasta.Checked Then
        ' Último día del mes
        Return DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, FechaIni))
      ElseIf rgDiaDesde.Checked Then
        ' Se requiere tomar la fecha inicial
        Return FechaIni
      ElseIf rgRango.Checked Then
        Return calFecha2.SelectionRange.Start
      ElseIf rgQuincena.Checked Then
        Dim resFechaFin As Date = FechaIni
        ' A day below 16 is the first half and ends 14 days later on the 15th. Otherwise the
        ' offset from the 16th is the month length minus 16, so every branch lands on the last
        ' day; a 28-day February gives 16 + 12 = 28.
        If resFechaFin.Day < 16 Then
          ' Del 1 al 15
          Return DateAdd(DateInterval.Day, 14, resFechaFin)
        Else
          ' Del 16 al #, depende del mes.
          If Date.DaysInMonth(resFechaFin.Year, resFechaFin.Month) = 31 Then
            Return DateAdd(DateInterval.Day, 15, resFechaFin)
          ElseIf Date.DaysInMonth(resFechaFin.Year, resFechaFin.Month) = 30 Then
            Return DateAdd(DateInterval.Day, 14, resFechaFin)
          ElseIf Date.DaysInMonth(resFechaFin.Year, resFechaFin.Month) = 29 Then
            Return DateAdd(DateInterval.Day, 13, resFechaFin)
          ElseIf Date.DaysInMonth(resFechaFin.Year, resFechaFin.Month) = 28 Then
            Return DateAdd(DateInterval.Day, 12, resFechaFin)
          End If
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Permite recuperar/establecer el tipo de fecha actual
  ''' </summary>
  Public Property TipoFecha() As Byte
    Get
      ' The codes match those used by ActivarFecha and OcultarFiltro: 1 semanal, 2 al día, 3 del
      ' día, 4 rango, 5 quincenal. The getter returns 0 while unlicensed and 1 if no button is
      ' checked.
      If Not gLicencia Then Return 0
      If rgSemanal.Checked Then
        Return 1
      ElseIf rgDiaHasta.Checked Then
        Return 2
      ElseIf rgDiaDesde.Checked Then
        Return 3
      ElseIf rgRango.Checked Then
        Return 4
      ElseIf rgQuincena.Checked Then
        Return 5
      End If
      Return 1
    End Get
    Set(ByVal value As Byte)
      If Not gLicencia Then Exit Property

      ' The button is looked up by name in Panel1, as in Cargar. Checking it fires ActivarFecha,
      ' which saves the type, redraws and raises FechaModificada.
      DirectCast(Me.Panel1.Controls("rgTipoFecha" & CStr(value)), RadioButton).Checked = True
    End Set
  End Property

  Private Sub calFecha_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calFecha.DateSelected
    ' calFecha2's minimum is moved up before its date is read and saved. The key FechaIniQuinc
    ' holds calFecha2's date, which Cargar restores into calFecha2.
    GuardarValor("FechaSeleccionada.FechaIniSemana", calFecha.SelectionRange.Start)
    calFecha2.MinDate = calFecha.SelectionRange.Start
    GuardarValor("FechaSeleccionada.FechaIniQuinc", calFecha2.SelectionRange.Start)
  End Sub

  Private Sub calFecha2_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calFecha2.DateSelected
    GuardarValor("FechaSeleccionada.FechaIniQuinc", calFecha2.SelectionRange.Start)
  End Sub

  ''' <summary>
  ''' Bound to every type button, so it can run once for each button whose state flips in a single
  ''' change; each run saves the code of whichever button is currently checked.
  ''' </summary>
  Private Sub ActivarFecha(ByVal sender As Object, ByVal e As EventArgs) _
  Handles rgDiaHasta.CheckedChanged, rgDiaDesde.CheckedChanged, rgQuincena.CheckedChanged, rgSemanal.CheckedChanged, _
rgRango.CheckedChanged
    If rgSemanal.Checked Then
      GuardarValor("FechaSeleccionada.TipoFecha", 1)
    ElseIf rgDiaHasta.Checked Then
      GuardarValor("FechaSeleccionada.TipoFecha", 2)
    ElseIf rgDiaDesde.Checked Then
      GuardarValor("FechaSeleccionada.TipoFecha", 3)
    ElseIf rgRango.Checked Then
      GuardarValor("FechaSeleccionada.TipoFecha", 4)
    ElseIf rgQuincena.Checked Then
      GuardarValor("FechaSeleccionada.TipoFecha", 5)
    End If
    MostrarCalendario()
    MostrarRango()
    RaiseEvent FechaModificada(Me)
  End Sub

  ''' <summary>
  ''' Needs gControlPadre, which Cargar sets. Width is the calendar width, doubled for Rango, plus
  ''' 22 plus Padding.All (-1 when the sides differ), so width 180 and padding 5 give 387 or 207;
  ''' height is 310 plus the padding.
  ''' </summary>
  Private Sub MostrarCalendario()
    If rgRango.Checked Then
      calFecha2.Show()
      gControlPadre.Width = calFecha.Width * 2 + 22 + gControlPadre.Padding.All
      gControlPadre.Height = 310 + gControlPadre.Padding.All
    Else
      calFecha2.Hide()
      gControlPadre.Width = calFecha.Width + 22 + gControlPadre.Padding.All
      gControlPadre.Height = 310 + gControlPadre.Padding.All
    End If
    ' Placed right after the first calendar even while hidden, so it is already positioned when
    ' Rango is chosen.
    calFecha2.Left = calFecha.Left + calFecha.Width
  End Sub

  ''' <summary>
  ''' El nombre de este control
  ''' </summary>
  Public ReadOnly Property Nombre() As String
    Get
      Return "SeleccionFecha"
    End Get
  End Property

  ''' <summary>
  ''' Permite recuperar el rango de fecha actual
  ''' </summary>
  Public ReadOnly Property RangoFecha() As String
    Get
      ' Dates are joined using their default string conversion, so the format follows the current
      ' culture.
      Return "Del " & FechaIni & " al " & FechaFin
    End Get
  End Property

  ''' <summary>
  ''' Handles both calendars: a change in either one reapplies the minimum, refreshes the caption
  ''' and notifies listeners.
  ''' </summary>
  Private Sub calFecha_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calFecha.DateChanged, calFecha2.DateChanged
    calFecha2.MinDate = calFecha.SelectionRange.Start
    MostrarRango()
    RaiseEvent FechaModificada(Me)
  End Sub

  Private Sub MostrarRango()
    If Not gGuardarSilenciosamente Then
      ' The suffix is AppUtilities.GetTimeDifference between the two dates in days and months;
      ' FechaIni and FechaFin are recomputed for each use.
      lblTitulo.Text = "Del " & FechaIni & " al " & FechaFin & " (" & AppUtilities.GetTimeDifference(FechaIni, FechaFin, Estructuras.grTipoTiempo.DiasMeses) & ")"
    Else
      lblTitulo.Text = "Del " & FechaIni & " al " & FechaFin
    End If
  End Sub

  ''' <summary>
  ''' Permite ocultar un radio button especifico
  ''' </summary>
  Public Sub OcultarFiltro(ByVal Index As Byte, ByVal Valor As Boolean)
    ' Index uses TipoFecha's codes and Valor becomes the Visible value; other indexes do nothing.
    ' Hiding a checked button does not change the selection.
    Select Case Index
      Case 1 : rgSemanal.Visible = Valor
      Case 2 : rgDiaHasta.Visible = Valor
      Case 3 : rgDiaDesde.Visible = Valor
      Case 4 : rgRango.Visible = Valor
      Case 5 : rgQuincena.Visible = Valor
    End Select
  End Sub

  Public Sub DarFoco()
    AppUtilities.StartFocusTimer(Me.calFecha, False)
  End Sub

  Private Sub ocxSeleccionFecha_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
    ' Skipped while unlicensed; otherwise the parent is resized again, which needs Cargar to have
    ' set it.
    If Not gLicencia Then Exit Sub
    MostrarCalendario()
  End Sub

  Public Sub OcultarMasUnMes()
    ' Only hides the Rango choice; if Rango is already checked, it stays selected.
    rgRango.Visible = False
  End Sub
End Class
