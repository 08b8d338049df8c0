''' <summary>
''' A dialog for picking a date and, unless set to day only, a time, using a calendar, day, month
''' and year text boxes, and a time picker control. The caller calls Cargar and sets Fecha, then
''' listens for Seleccionados and AbrirAgenda. MostrarFechaSeleccionada writes the calendar's date
''' into the boxes, and ValidarRangoFecha reads the boxes back into the calendar, so the two stay in
''' step. Fecha always joins the calendar's day with the time picker's Hora. Seleccionar commits the
''' boxes and the time, raises Seleccionados with the index given to Cargar, and then closes the
''' form.
''' </summary>
Public Class frmSeleccionarFechaHora

    ''' <summary>
    ''' The index is the one given to Cargar, so a caller that opens this form for several targets
    ''' can tell which one the date belongs to.
    ''' </summary>
    Public Event Seleccionados(ByVal FechaSeleccionada As DateTime, ByVal mCancelar As Boolean, ByVal mIndex As Integer)

    Public Event AbrirAgenda(ByVal sender As System.Windows.Forms.Form, ByVal mFecha As DateTime, ByVal mIndex As Integer)


    ''' <summary>
    ''' Stays False until the first activation, so calendar changes made while the caller sets Fecha
    ''' before showing the form are not clamped or echoed.
    ''' </summary>
    Dim Carga As Boolean = False
    ''' <summary>
    ''' Set to True only by Seleccionar just before it closes the form, and read in FormClosing.
    ''' </summary>
    Dim Cancelar As Boolean = False
    Dim Cargando As Boolean = False
    Public Cancelado As Boolean = False

    ''' <summary>
    ''' Becomes False once the form starts closing.
    ''' </summary>
    Public Abierto As Boolean = True


    Dim mIndex As Integer = 0
    ''' <summary>
    ''' The bounds are enforced only in calFecha_DateChanged, and they are compared against the full
    ''' date and time.
    ''' </summary>
    Public MinFecha As DateTime
    Public MaxFecha As DateTime

    ''' <summary>
    ''' When True, Fecha drops the time, Enter in the year box selects instead of tabbing, and a
    ''' full year does not jump to the hour box.
    ''' </summary>
    Dim bolSoloDia As Boolean = False
    ''' <summary>
    ''' Read only in InicializarBarra during Load, so Cargar must run before the form loads for the
    ''' Agenda button to appear.
    ''' </summary>
    Dim bolSoloFechaHora As Boolean = False

    Public Sub New()
        MyBase.New()
        ' Double buffering with user painting cuts flicker, and UpdateStyles applies the new
        ' styles at once.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

#Region " Barra herramientas "

    Private Sub tlsOpcion_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The item names match the names given to AddToolStripItem in InicializarBarra.
        Dim mOp As String = CType(sender, ToolStripItem).Name

        If mOp = "Salir" Then
            Me.Close()
        ElseIf mOp = "Seleccionar" Then
            Seleccionar()
        ElseIf mOp = "Agenda" Then
            ' The handler runs synchronously, so the toolbar and panel stay disabled until it
            ' returns, which blocks a second click meanwhile.
            EnableBarra(False)
            RaiseEvent AbrirAgenda(Me, Fecha, mIndex)
            EnableBarra(True)
        End If

    End Sub
    Private Sub EnableBarra(ByVal Valor As Boolean)
        ContentPanel.Enabled = Valor
        ToolStripMenu.Enabled = Valor
    End Sub
    Private Sub frmCalendarioFechaNac_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on the first activation only: it enables calendar handling, shows the time picker's
        ' save option and puts focus in the day box.
        If Carga = False Then
            Carga = True
            TimePicker.MostrarGuardar(True)
            AppUtilities.StartFocusTimer(DayBox, False)
        End If
    End Sub
#End Region
    Private Sub frmCalendarioFechaNac_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        UiHelpers.SaveFormPlacement(Me, 1)

        ' Cancelado ends True for every close that did not go through Seleccionar, such as Escape
        ' or Salir.
        If Not Cancelar Then
            Cancelado = True
        Else
            Cancelado = False
        End If
        Abierto = False

    End Sub

    Private Sub frmCalendarioFechaNac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form as cancelled, and F7 acts like the Seleccionar button.
        Select Case e.KeyData
            Case Keys.Escape
                Me.Close()
            Case Keys.F7
                Seleccionar()
        End Select
    End Sub


#Region "Inicializar"


    Private Sub frmcalendarioFechaNac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, Nothing, False, Nothing)

        InicializarBarra()
    End Sub

    Private Sub InicializarBarra()
        ' Builds the items only while the strip is empty, so a second Load adds no duplicates.
        If ToolStripMenu.Items.Count = 0 Then
            AppUtilities.AddToolStripSeparator(ToolStripMenu, ResourceStringDecoder.GetString(1884982619), String.Empty)
            UiHelpers.AddToolStripItem(String.Empty, CType(ToolStripMenu, Control), "Seleccionar", 6, ResourceStringDecoder.GetString(1884980360), String.Empty, 0, AddressOf tlsOpcion_Click, Nothing, 1, Nothing)
            If bolSoloFechaHora Then
                UiHelpers.AddToolStripItem(Nombre, CType(ToolStripMenu, Control), "Agenda", 1, "Agenda", String.Empty, 0, AddressOf tlsOpcion_Click, Nothing, 1, Nothing)
            End If
            UiHelpers.AddToolStripItem(String.Empty, CType(ToolStripMenu, Control), "Salir", 7, "Salir", String.Empty, 0, AddressOf tlsOpcion_Click, Nothing, 1, Nothing)
        End If
    End Sub

#End Region

    Public ReadOnly Property Nombre() As String
        Get
            Return "Selección de fecha y hora"
        End Get
    End Property

#Region "Manejo de fecha"
    ''' <summary>
    ''' Sets the limits, whether only a day is picked, the index the events hand back and whether
    ''' the Agenda button shows; the date the caller set in Fecha stays as given.
    ''' </summary>
    Public Sub Cargar(ByVal FechaMinima As DateTime, ByVal FechaMaxima As DateTime, ByVal SoloDia As Boolean, ByVal Index As Integer, ByVal SoloFechaHora As Boolean)
        MinFecha = FechaMinima
        MaxFecha = FechaMaxima
        bolSoloDia = SoloDia
        mIndex = Index
        bolSoloFechaHora = SoloFechaHora
    End Sub

    Public Property Fecha() As DateTime
        Get
            ' For example, day 5 on the calendar with Hora 14:20:10 gives day 5 at 14:20:10, or
            ' day 5 at midnight when bolSoloDia is set.
            Dim mFechaSeleccionada As DateTime = Calendar.SelectionRange.Start
            Dim mHora As DateTime = TimePicker.Hora
            If bolSoloDia Then
                Dim mFechaCombinada As New DateTime(mFechaSeleccionada.Year, mFechaSeleccionada.Month, mFechaSeleccionada.Day, mHora.Hour, mHora.Minute, mHora.Second)
                Return mFechaCombinada.Date
            Else
                Dim mFechaCombinada As New DateTime(mFechaSeleccionada.Year, mFechaSeleccionada.Month, mFechaSeleccionada.Day, mHora.Hour, mHora.Minute, mHora.Second)
                Return mFechaCombinada
            End If
        End Get

        Set(ByVal value As DateTime)
            Me.Calendar.SetSelectionRange(value, value)
            ' Filling the boxes raises TextChanged, which moves focus from box to box, so the
            ' focused control is saved here and restored afterwards.
            Dim mActiveControl As Control = Me.ActiveControl
            MostrarFechaSeleccionada()
            TimePicker.Cargar()
            TimePicker.Hora = value
            If Not mActiveControl Is Nothing Then
                mActiveControl.Select()
            End If
        End Set
    End Property

    Private Sub Seleccionar()
        ' This local shadows the field and is passed by value to the event.
        Dim Cancelar As Boolean = False
        ' Typed values that never left their box are committed before Fecha is read, so the event
        ' carries what the user sees.
        ValidarRangoFecha()
        TimePicker.ValidarHora()
        RaiseEvent Seleccionados(Fecha, Cancelar, mIndex)
        If Not Cancelar Then
            ' Marks this close as a selection, so FormClosing sets Cancelado to False.
            Me.Cancelar = True
            Me.Close()
        End If
    End Sub
    Private Sub calFecha_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Calendar.DateChanged
        If Not Carga Then Exit Sub
        ' Collapses a dragged multi-day range to its first day.
        If Calendar.SelectionRange.Start <> Calendar.SelectionRange.End Then
            Calendar.SetSelectionRange(Calendar.SelectionRange.Start, Calendar.SelectionRange.Start)
        End If
        ' Setting Fecha reselects the calendar, which can raise this handler again, and that
        ' second pass finds the value in range.
        If Fecha < MinFecha Then
            Fecha = MinFecha
        End If
        If Fecha > MaxFecha Then
            Fecha = MaxFecha
        End If
        ' Keeps the time picker on the clamped value, for example on MaxFecha's time after
        ' clamping down.
        TimePicker.Hora = Fecha
        MostrarFechaSeleccionada()
    End Sub

    Private Sub calFecha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Calendar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                Seleccionar()
        End Select
    End Sub
#End Region

#Region "Manejo de texto"

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Enter in the day or month box acts as Tab, and in the year box it selects when only a
        ' day is picked. Returning True stops further handling of the key.
        If msg.Msg = 256 Or msg.Msg = 260 Then 'Es key down o alt
            If Me.ActiveControl Is Nothing Then Return MyBase.ProcessCmdKey(msg, keyData)
            Select Case keyData
                Case Keys.Enter
                    Select Case Me.ActiveControl.Name
                        Case DayBox.Name, MonthBox.Name
                            SendKeys.Send("{TAB}")
                            Return True
                        Case YearBox.Name
                            If bolSoloDia Then
                                Seleccionar()

                            Else
                                SendKeys.Send("{TAB}")
                            End If

                            Return True
                    End Select

            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub TextosGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearBox.GotFocus, DayBox.GotFocus, MonthBox.GotFocus
        ' Selecting all the text lets typing replace the old digits.
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub TextosLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearBox.LostFocus
        ' Only the year box commits on leaving. Day and month are committed when the year box
        ' loses focus, the time picker is entered, or Seleccionar runs.
        ValidarRangoFecha()
    End Sub
    Private Sub ValidarRangoFecha()
        Try
            ' Val turns non-numeric text into 0. An impossible date such as day 31 of month 2, or
            ' month 0, throws here, so the calendar keeps its date and the next line writes that
            ' date back into the boxes.
            Dim mFecha As New DateTime(CInt(Val(YearBox.Text)), CInt(Val(MonthBox.Text)), CInt(Val(DayBox.Text)))
            Calendar.SetSelectionRange(mFecha, mFecha)
        Catch ex As Exception
        End Try
        MostrarFechaSeleccionada()
    End Sub
    Private Sub MostrarFechaSeleccionada()
        Dim mFecha As DateTime = Fecha
        ' Padding makes day 5 show as "05", and that length of 2 fires the auto-advance in
        ' txtDia_TextChanged.
        DayBox.Text = Format(mFecha.Day, "00")
        MonthBox.Text = Format(mFecha.Month, "00")
        YearBox.Text = Format(mFecha.Year, "0000")
    End Sub
    Private Sub txtDia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayBox.TextChanged
        ' Two digits complete a day, so focus moves to the month box.
        If DayBox.Text.Length = 2 Then
            MonthBox.Select()
        End If
    End Sub

    Private Sub txtMes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthBox.TextChanged
        If MonthBox.Text.Length = 2 Then
            YearBox.Select()
        End If
    End Sub

    Private Sub txtAnio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearBox.TextChanged
        ' A four-digit year moves focus to the hour box, unless only a day is being picked.
        If YearBox.Text.Length = 4 And Not bolSoloDia Then
            TimePicker.HourTextBox.Select()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The time picker's apply action completes the selection just like the toolbar button.
    ''' </summary>
    Private Sub ocxHora_AplicarSeleccion() Handles TimePicker.AplicarSeleccion
        Seleccionar()
    End Sub

    Private Sub ocxHora_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimePicker.Enter
        ' Entering the time picker commits the date boxes first.
        ValidarRangoFecha()
    End Sub

End Class
