''' <summary>
''' A time-of-day picker control that shows a stored date-time as a two-digit hour, two-digit
''' minutes and an AM/PM choice, keeping the value between a minimum and a maximum. Nothing is shown
''' and the value properties read as DateTime.MinValue until Cargar is called. MostrarGuardar
''' switches between a read-only label view and an editable view. In the editable view, focus loss,
''' radio changes and Enter parse the boxes back into the value through ValidarHora, which redraws
''' through Mostrar and raises Modificado. The flags Procesando and Iniciando stop the control's own
''' writes to the radios and boxes from re-entering validation or moving focus.
''' </summary>
Public Class ocxSeleccionarHora

    Private Modificando As Boolean = False

    Public Sub New()

        ' Double buffering with user painting is set before the designer builds child controls.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()

        ' Llamada necesaria para el Diseñador de Windows Form.
        InitializeComponent()

    End Sub

    Private ValorMaximo As Date = System.DateTime.MaxValue
    Private ValorMinimo As Date = System.DateTime.MinValue
    Private ValorHora As Date = Now
    Private Iniciando As Boolean = False
    Private Estilo As Boolean = False
    Private Procesando As Boolean = False

    Public Event Modificado As ModificadoEventHandler
    Public Event AplicarSeleccion As AplicarSeleccionEventHandler

    Public Sub Cargar()
        Modificando = True
    End Sub

    Public Property HoraMaxima() As Date
        Get
            ' Before Cargar, reads return DateTime.MinValue rather than the stored limit.
            If Modificando = False Then Return System.DateTime.MinValue
            Return ValorMaximo
        End Get
        Set(ByVal Value As Date)
            ' Before Cargar, new limits are ignored, so limits must be set after Cargar.
            If Modificando = False Then Exit Property

            ValorMaximo = Value
            ' Raising the maximum never moves the value; lowering it below the value pulls the
            ' value down to it and redraws.
            If ValorHora > ValorMaximo Then
                ValorHora = ValorMaximo
                Me.Mostrar()
            End If
        End Set
    End Property

    Public Property HoraMinima() As Date
        Get
            If Modificando = False Then Return System.DateTime.MinValue
            Return ValorMinimo
        End Get
        Set(ByVal Value As Date)
            If Modificando = False Then Exit Property

            ValorMinimo = Value
            If ValorHora < ValorMinimo Then
                ValorHora = ValorMinimo
                Me.Mostrar()
            End If
        End Set
    End Property

    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        Estilo = Valor
        ' True gives editable boxes with AM/PM radios; False gives read-only boxes with the AM/PM
        ' label.
        HourTextBox.ReadOnly = Not Valor
        MinuteTextBox.ReadOnly = Not Valor
        Me.RadioPanel.Visible() = Valor
        Me.LabelPanel.Visible() = Not Valor
    End Sub

    Public Property Hora() As Date
        Get
            If Modificando = False Then Return System.DateTime.MinValue
            Return ValorHora
        End Get
        Set(ByVal Value As Date)
            ' The value is clamped even before Cargar, but the redraw only happens after it;
            ' example, with a maximum of 18:00, setting 19:30 stores 18:00.
            If Value > ValorMaximo Then Value = ValorMaximo
            If Value < ValorMinimo Then Value = ValorMinimo
            ValorHora = Value
            Me.Mostrar()
        End Set
    End Property

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' While the control is read-only, command keys are passed straight to the base class.
        If Estilo = False Then Return MyBase.ProcessCmdKey(msg, keyData)

        ' Key handling applies only to the two listed message codes; all other messages and keys
        ' go to the base class.
        Select Case msg.Msg
            Case 256, 260
                Select Case keyData
                    Case Keys.A
                        Me.AmRadioButton.Checked() = True
                        Return True
                    Case Keys.P
                        Me.radMañana.Checked() = True
                        Return True
                    ' Enter moves focus on with a Tab; on the minutes box it also raises
                    ' AplicarSeleccion, so a caller can commit the choice after the last field.
                    Case Keys.Enter
                        If Not Me.ActiveControl Is Nothing Then
                            Select Case Me.ActiveControl.Name
                                Case "H", "radTarde", "radMañana"
                                    System.Windows.Forms.SendKeys.Send("{Tab}")
                                    Return True
                                Case "M"
                                    System.Windows.Forms.SendKeys.Send("{Tab}")
                                    RaiseEvent AplicarSeleccion()
                                    Return True
                            End Select
                        End If
                        System.Windows.Forms.SendKeys.Send("{Tab}")
                        Return True
                End Select
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub obj_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourTextBox.GotFocus, MinuteTextBox.GotFocus
        ' Selecting all text lets typing replace the whole field.
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub objhm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourTextBox.LostFocus, MinuteTextBox.LostFocus
        Me.ValidarHora()
    End Sub


    ''' <summary>
    ''' Converts the 24-hour value to 12-hour display; example, 15:07 shows "03", "07", PM, 12:30
    ''' shows "12" PM, and 00:10 shows "00" AM.
    ''' </summary>
    Private Sub Mostrar()
        If Modificando = False Then Exit Sub

        ' Procesando stops the radio CheckedChanged handler from calling ValidarHora while the
        ' radio is set here.
        Procesando = True
        Dim Hora As Integer = ValorHora.Hour
        Dim Minutos As Integer = ValorHora.Minute
        Dim cliteralhora As String = "AM"

        If Hora >= 12 Then
            cliteralhora = "PM"
            Me.radMañana.Checked() = True
            If Hora > 12 Then Hora = Hora - 12
        Else
            cliteralhora = "AM"
            Me.AmRadioButton.Checked() = True
        End If

        ' Iniciando stops H_TextChanged from moving focus while the hour box is filled.
        Iniciando = True
        HourTextBox.Text = Format(Hora, "00")
        MinuteTextBox.Text = Format(Minutos, "00")
        Me.AmPmLabel.Text = cliteralhora

        Iniciando = False
        Procesando = False
    End Sub


    Public Sub ValidarHora()
        If Estilo = False Then Exit Sub

        ' Val reads only the leading number, so empty or non-numeric text gives 0.
        Dim Hora As Integer = Val(HourTextBox.Text)
        Dim Minutos As Integer = Val(MinuteTextBox.Text)
        Dim ValorAM_PM As Byte = IIf(Me.AmRadioButton.Checked, 1, 2)

        'Comprobar Limites
        If Hora < 0 Then Hora = 0
        If Hora > 23 Then Hora = 23
        If Minutos < 0 Then Minutos = 0
        If Minutos > 59 Then Minutos = 59

        'Reformatear
        If Hora > 12 Then
            ValorAM_PM = 2
            Hora = Hora - 12
        End If
        If ValorAM_PM = 2 And Hora < 12 Then Hora = Hora + 12

        If Hora > 23 Then Hora = 0

        ' Only hour and minute come from the boxes; the day is kept from the current value and
        ' seconds become zero.
        Dim ValorTemporal As New Date(ValorHora.Year, ValorHora.Month, ValorHora.Day, Hora, Minutos, 0)

        'Comprobar
        If ValorTemporal > ValorMaximo Then ValorTemporal = ValorMaximo
        If ValorTemporal < ValorMinimo Then ValorTemporal = ValorMinimo

        'Aplicar Valor
        ValorHora = ValorTemporal
        ' Redrawing normalises the boxes, such as "7" becoming "07".
        Me.Mostrar()
        RaiseEvent Modificado(Me)

    End Sub

    Private Sub rad1_CheckedChanged(sender As Object, e As System.EventArgs) Handles AmRadioButton.CheckedChanged, radMañana.CheckedChanged
        ' The checked radio is highlighted navy on white text and the other plain, in every mode.
        If Me.radMañana.Checked() = True Then Me.radMañana.BackColor() = Color.Navy Else Me.radMañana.BackColor() = Color.White
        If Me.radMañana.Checked() = True Then Me.radMañana.ForeColor() = Color.White Else Me.radMañana.ForeColor() = Color.Black
        If Me.AmRadioButton.Checked() = True Then Me.AmRadioButton.BackColor() = Color.Navy Else Me.AmRadioButton.BackColor() = Color.White
        If Me.AmRadioButton.Checked() = True Then Me.AmRadioButton.ForeColor() = Color.White Else Me.AmRadioButton.ForeColor() = Color.Black

        If Estilo = False Then Exit Sub
        If Procesando = True Then Exit Sub

        ' Switching to AM while the hour box holds 12 or more resets it to "1" before validation;
        ' a one-digit text does not trigger the focus jump.
        If Me.AmRadioButton.Checked() = True AndAlso CInt(Val(Me.HourTextBox.Text)) >= 12 Then Me.HourTextBox.Text() = "1"
        ValidarHora()
    End Sub


    'Pruebas
    Private Sub ocxSeleccionarHora_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        ' Any change of background color is turned back to transparent.
        Me.BackColor = Color.Transparent
    End Sub

    Private Sub ocxSeleccionarHora_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
    End Sub


    Private Sub H_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HourTextBox.TextChanged
        If Me.Estilo = False Or Me.Iniciando = True Then Exit Sub
        ' Typing a second hour digit moves focus straight to the minutes box.
        If HourTextBox.Text.Length = 2 Then Me.MinuteTextBox.Select()
    End Sub
    Public Sub DarFoco()
        AppUtilities.StartFocusTimer(HourTextBox, False)
    End Sub


    ''' <summary>
    ''' Modificado passes the control itself as sender; AplicarSeleccion carries no arguments.
    ''' </summary>
    Public Delegate Sub ModificadoEventHandler(ByVal sender As Object)
    Public Delegate Sub AplicarSeleccionEventHandler()

End Class
