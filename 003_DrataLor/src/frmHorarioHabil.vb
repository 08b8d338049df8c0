''' <summary>
''' A Windows form that creates or edits time ranges for an entity in a company, each range tied to
''' a day index from 0 to 6. Cargar stores the context, builds the toolbar and day lists, then
''' CargarDatos fills the start and end selectors either with 08:00–20:00 defaults or with one
''' stored row read by indice. A nonzero indice means edit mode and shows the single-choice
''' ListaHorarios; zero means new mode and shows the checkable ListaDias, so one save can write a
''' row per checked day. Guardar always runs Validar first, which rejects empty fields, equal times,
''' no chosen day and any overlap with stored rows.
''' </summary>
Public Class frmHorarioHabil

    ''' <summary>
    ''' Together with empresa and indiceEntidad, this identifies whose ranges are shown; it is
    ''' written into every new row and used in every overlap query.
    ''' </summary>
    Private tipoObjetoEntidad As Estructuras.dcTipoObjeto
    Private indiceEntidad As Long
    ''' <summary>
    ''' Key of the row being edited; zero means a new entry, and the same value is appended to the
    ''' overlap queries in both modes.
    ''' </summary>
    Private indice As Long
    ''' <summary>
    ''' Field map filled by UiHelpers.ApplyFormLayout and passed on to the connection's load, save
    ''' and validation calls for this form.
    ''' </summary>
    Private campos As Collection
    Private esNuevo As Boolean
    Private empresa As Long

    ''' <summary>
    ''' Public flag that stays True until FormClosing clears it, so callers can poll whether the
    ''' form is still open.
    ''' </summary>
    Public Abierto As Boolean = True

    Sub New()
        MyBase.New()
        ' Double-buffered user painting is set before InitializeComponent so the controls it
        ' creates are drawn with these styles.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()

        'Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Callers must use this entry point before showing the form; the order matters because
    ''' CargarDatos reads esNuevo and campos, and the layout call must fill campos before data is
    ''' loaded into it.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndice As Long, ByVal mIndiceEntidad As Long, ByVal mTipoObjetoEntidad As Estructuras.dcTipoObjeto)
        empresa = mEmpresa
        indice = mIndice
        indiceEntidad = mIndiceEntidad
        tipoObjetoEntidad = mTipoObjetoEntidad

        campos = New Collection
        Call UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, campos, False, Nothing)

        Call PrepararControles()

        esNuevo = (indice = 0)
        Call CargarDatos()
    End Sub

    Private Sub PrepararControles()
        Call Me.SelectorInicio.Cargar()
        Call Me.SelectorFin.Cargar()
        Call Me.SelectorInicio.MostrarGuardar(True)
        Call Me.SelectorFin.MostrarGuardar(True)

        ' The empty-toolbar check keeps a second Cargar call on the same form from adding
        ' duplicate buttons; both buttons route to MenuItem_Click.
        If Me.ToolStrip.Items.Count = 0 Then
            Call AppUtilities.AddToolStripSeparator(Me.ToolStrip, ResourceStringDecoder.GetString(1884982619), String.Empty)
            Call UiHelpers.AddToolStripItem(String.Empty, CType(Me.ToolStrip, Control), ResourceStringDecoder.GetString(1884977495), 6, ResourceStringDecoder.GetString(1884977495), String.Empty, 0, AddressOf MenuItem_Click, Nothing, 1, Nothing)
            Call AppUtilities.AddToolStripSeparator(Me.ToolStrip, ResourceStringDecoder.GetString(1884982031), String.Empty)
            Call UiHelpers.AddToolStripItem(String.Empty, CType(Me.ToolStrip, Control), ResourceStringDecoder.GetString(1884981472), 7, ResourceStringDecoder.GetString(1884981472), String.Empty, 0, AddressOf MenuItem_Click, Nothing, 1, Nothing)
        End If

        ' Each list gets seven items whose Indice runs 0 to 6 while the visible text is 1 to 7, so
        ' the third item has Indice 2 and shows "3". Item position and Indice are always equal,
        ' which is why edit code can use SelectedIndex and SelectedItem.Indice interchangeably.
        If Me.ListaHorarios.Items.Count = 0 Then
            Dim i As Integer
            For i = 1 To 7
                Me.ListaHorarios.Items.Add(New Estructuras.celValores(i - 1, DataQueries.FormatIntegerText(i), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Me.ListaDias.Items.Add(New Estructuras.celValores(i - 1, DataQueries.FormatIntegerText(i), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        End If
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return ResourceStringDecoder.GetString(1884981273)
        End Get
    End Property

    Private Sub CargarDatos()
        If esNuevo Then
            ' Only the time of day matters; today's date is used as a carrier, and setting
            ' HoraMinima before Hora keeps the end selector from being set below the start.
            Me.SelectorInicio.Hora = New DateTime(Now.Year, Now.Month, Now.Day, 8, 0, 0)
            Me.SelectorFin.HoraMinima = Me.SelectorInicio.Hora
            Me.SelectorFin.Hora = New DateTime(Now.Year, Now.Month, Now.Day, 20, 0, 0)

            Me.ListaDias.Show()
            Me.ListaHorarios.Hide()
        Else
            ' Edit mode expects the query to return at least one row; Rows(0) throws if the record
            ' for indice is missing.
            Using mRegistros As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981740) & Me.indice, True)
                Dim mLinea As DataRow = mRegistros.Rows(0)

                Call AppUtilities.Connection.CargarCamposVentana(Me, campos, mRegistros, ResourceStringDecoder.GetString(1884981713), False)

                ' Start and end come back as TimeSpan and are added to today's midnight, so a
                ' stored 09:30 becomes today at 09:30 in the selector.
                Me.SelectorInicio.Hora = Now.Date.AddTicks(CType(mLinea(ResourceStringDecoder.GetString(1884950365)), TimeSpan).Ticks)
                Me.SelectorFin.HoraMinima = Me.SelectorInicio.Hora
                Me.SelectorFin.Hora = Now.Date.AddTicks(CType(mLinea(ResourceStringDecoder.GetString(1884948660)), TimeSpan).Ticks)
                ' The stored day index is used directly as the list position, which works because
                ' item position equals Indice.
                Me.ListaHorarios.SelectedIndex = CInt(mLinea(ResourceStringDecoder.GetString(1884949261)))

                mLinea = Nothing
            End Using

            Me.ListaDias.Hide()
            Me.ListaHorarios.Show()
        End If
    End Sub

    Private Sub MenuItem_Click(ByVal e As Object, ByVal x As EventArgs)
        ' The clicked item's Name is compared with the same resource strings used when the two
        ' buttons were added, one saving and one closing the form.
        Select Case CType(e, ToolStripItem).Name
            Case ResourceStringDecoder.GetString(1884977495)
                Call Guardar()
            Case ResourceStringDecoder.GetString(1884981472)
                Me.Close()
        End Select
    End Sub

    Private Sub Guardar()
        ' Nothing is written unless every check in Validar passes; on success the form closes
        ' itself at the end.
        If Me.Validar() = False Then Exit Sub

        If Me.esNuevo Then
            ' The statements run before the loop and after it bracket all per-day saves of a new
            ' entry.
            AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954458), False)
            Dim Linea As DataRow
            ' One new row is built and saved for each checked day, so checking three days produces
            ' three rows with identical start and end times.
            For Each Item As Estructuras.celValores In Me.ListaDias.CheckedItems
                Using mRegistros As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981724), ResourceStringDecoder.GetString(1884977495), True, True)
                    Linea = mRegistros.NewRow()
                    mRegistros.Rows.Add(Linea)

                    ' Defaults are applied before the explicit assignments, so the company,
                    ' entity, type, day and times set below override any default for those
                    ' columns.
                    Call AppUtilities.Connection.ValoresPredeterminados(mRegistros, Linea)

                    Linea.Item(ResourceStringDecoder.GetString(1884948637)) = Me.empresa
                    Linea.Item(ResourceStringDecoder.GetString(1884947148)) = Me.indiceEntidad
                    Linea.Item(ResourceStringDecoder.GetString(1884948583)) = Me.tipoObjetoEntidad
                    Linea.Item(ResourceStringDecoder.GetString(1884949261)) = Item.Indice

                    Linea.Item(ResourceStringDecoder.GetString(1884950365)) = AppUtilities.FormatShortDate(Me.SelectorInicio.Hora)
                    Linea.Item(ResourceStringDecoder.GetString(1884948660)) = AppUtilities.FormatShortDate(Me.SelectorFin.Hora)

                    ' Values of fields bound through campos are copied into the row before the
                    ' connection saves it.
                    Call AppUtilities.Connection.GuardarCamposVentana(Me, campos, mRegistros, ResourceStringDecoder.GetString(1884981713), False)
                    Call AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
                End Using
            Next
            AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954418), False)
        Else
            Using mRegistros As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981740) & Me.indice, ResourceStringDecoder.GetString(1884977495), True, True)
                Dim mLinea As DataRow = mRegistros.Rows(0)

                ' Editing changes only the day and the two times of the existing row; company,
                ' entity and type stay as stored.
                mLinea.Item(ResourceStringDecoder.GetString(1884949261)) = CType(Me.ListaHorarios.SelectedItem, Estructuras.celValores).Indice
                mLinea.Item(ResourceStringDecoder.GetString(1884950365)) = AppUtilities.FormatShortDate(Me.SelectorInicio.Hora)
                mLinea.Item(ResourceStringDecoder.GetString(1884948660)) = AppUtilities.FormatShortDate(Me.SelectorFin.Hora)

                Call AppUtilities.Connection.GuardarCamposVentana(Me, campos, mRegistros, ResourceStringDecoder.GetString(1884981713), False)
                Call AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
            End Using
        End If

        Me.Close()
    End Sub

    Private Function Validar() As Boolean
        ' Both selectors are asked to validate their time before their Hora values are compared
        ' below.
        Call Me.SelectorFin.ValidarHora()
        Call Me.SelectorInicio.ValidarHora()

        Dim mValidacion As Estructuras.ValidacionCampo = AppUtilities.Connection.ValidarCamposVentana(Me, campos, ResourceStringDecoder.GetString(1884981713), False)
        If Not mValidacion.Valido Then
            ' On a field error the message is shown and focus is moved to the offending control
            ' via a timer.
            Call MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884981634), CByte(mValidacion.MensajeError)), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Call AppUtilities.StartFocusTimer(mValidacion.Objeto, True)
            Return False
        End If

        ' Comparison uses only TimeOfDay, so a range whose start and end are the same time is
        ' refused regardless of date.
        If Me.SelectorInicio.Hora.TimeOfDay = Me.SelectorFin.Hora.TimeOfDay Then
            Call MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 3, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return False
        End If

        If Me.esNuevo Then
            If Me.ListaDias.CheckedItems.Count = 0 Then
                Call MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return False
            End If

            For Each Item As Estructuras.celValores In Me.ListaDias.CheckedItems
                ' For each checked day, the stored rows for the same company, entity, type and day
                ' are fetched and compared with the new range.
                Using mRegistros As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981656) & Me.empresa & ResourceStringDecoder.GetString(1884962529) & Me.indiceEntidad & ResourceStringDecoder.GetString(1884952721) & CInt(Me.tipoObjetoEntidad) & ResourceStringDecoder.GetString(1884948619) & Item.Indice & ResourceStringDecoder.GetString(1884981630) & Me.indice, True)
                    For Each Fila As DataRow In mRegistros.Rows
                        ' A clash is found if the new start falls inside a stored range, the new
                        ' end falls inside it, or the new range encloses it. Example: stored
                        ' 09:00–12:00 and new 08:00–13:00 fail the first two tests but match the
                        ' third. Bounds are inclusive, so a new 12:00–14:00 is rejected because
                        ' its start equals the stored end.
                        If ((Me.SelectorInicio.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And (Me.SelectorInicio.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Or _
                            ((Me.SelectorFin.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And _
                             (Me.SelectorFin.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Or _
                            ((Me.SelectorInicio.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And _
                             (Me.SelectorFin.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Then
                            Call MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 2, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                            Return False
                        End If
                    Next
                End Using
            Next
        Else
            ' Edit mode requires a day selected in ListaHorarios; the same message number as the
            ' new-mode empty-check is shown.
            If Me.ListaHorarios.SelectedItem Is Nothing Then
                Call MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return False
            End If

            ' Uses SelectedIndex as the day value, which equals the selected item's Indice that
            ' Guardar writes.
            Using mRegistros As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981656) & Me.empresa & ResourceStringDecoder.GetString(1884962529) & Me.indiceEntidad & ResourceStringDecoder.GetString(1884952721) & CInt(Me.tipoObjetoEntidad) & ResourceStringDecoder.GetString(1884948619) & Me.ListaHorarios.SelectedIndex & ResourceStringDecoder.GetString(1884981630) & Me.indice, True)
                For Each Fila As DataRow In mRegistros.Rows
                    If ((Me.SelectorInicio.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And (Me.SelectorInicio.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Or _
                            ((Me.SelectorFin.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And _
                             (Me.SelectorFin.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Or _
                            ((Me.SelectorInicio.Hora.TimeOfDay <= CType(Fila.Item(ResourceStringDecoder.GetString(1884950365)), TimeSpan)) And _
                             (Me.SelectorFin.Hora.TimeOfDay >= CType(Fila.Item(ResourceStringDecoder.GetString(1884948660)), TimeSpan))) Then
                        Call MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 2, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                        Return False
                    End If
                Next
            End Using
        End If

        Return True
    End Function

    Private Sub Selector_Modificado(ByVal sender As Object) Handles SelectorFin.Modificado, SelectorInicio.Modificado
        ' Whichever selector changes, the end's minimum is reset to the current start time,
        ' keeping the end from being set earlier than the start.
        Me.SelectorFin.HoraMinima = Me.SelectorInicio.Hora
    End Sub

    Private Sub frmHorarioHabil_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the flag here covers every path that closes the form, including Guardar and the
        ' close button.
        Me.Abierto = False
    End Sub
End Class
