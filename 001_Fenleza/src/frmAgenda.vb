' Shows one user's agenda in three views: the hours of a chosen day, the days of the chosen week,
' and exact dates from today onward. Each view has its own cells, separators and appointments,
' held in three keyed collections indexed 0, 1 and 2 by view type. Initialization builds the fixed
' cells and separators once. A debounced refresh timer then runs a query that marks the cells that
' have events, hides or removes the unmarked ones and restores the previous selection. Selecting a
' cell starts a second timer that loads that cell's appointments through pr_CambioFechaEvento,
' which creates new entries and disposes stale ones. Keys move the selection between cells,
' separators and appointments, and closing either hides the form or disposes everything, depending
' on the viewing mode.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frmAgenda

#Region "Declaraciones generales"

#Region "Declaración de variables generales"

    'Definición de grupos ordenados para registrar los objetos de la agenda
    Dim vrgoObjetos(2) As Collection
    ''' <summary>
    ''' Separators for each view type. Index 0 gets the six ten-minute separators, and indexes 1 and
    ''' 2 get the 49 half-hour separators from 0 to 24, all built once during initialization. Their
    ''' keys are looked up by fn_PanelSeparador and matched against control tags by
    ''' pr_SeleccionarSeparador.
    ''' </summary>
    Dim vrgoSeparadores(2) As Collection
    ''' <summary>
    ''' Appointments for each view type, keyed by the composite key that pr_RegistrarEvento builds.
    ''' Entries persist across reloads and are only disposed by pr_DepurarEventos when a reload no
    ''' longer marks them.
    ''' </summary>
    Dim vreEventos(2) As Collection

    ''' <summary>
    ''' Also used as the index into the three collections above, so it must stay between 0 and 2.
    ''' pr_CambiarTipoVista persists it, and initialization reads it back when the agenda shows all
    ''' of the current user's items.
    ''' </summary>
    Dim vgbTipoAgenda As Byte               'Tipo de vista de la agenda (0 hora, 1 semana, 2 día)
    ''' <summary>
    ''' Set after the first initialization in Cargar, so later calls do not rebuild the collections.
    ''' e_CambioDeDia also ignores calendar changes until it is set, which keeps the SetDate calls
    ''' made during initialization from triggering a reload.
    ''' </summary>
    Dim vgbCargandoAgendaAnual As Boolean = False
    ''' <summary>
    ''' Reentrancy guard for e_CambioDeDia. That handler calls SetDate on both calendars, and each
    ''' call raises DateChanged again. While this flag is set, those nested calls return at once.
    ''' </summary>
    Dim vrbCambiandoProgramación As Boolean = False
    ''' <summary>
    ''' Day passed to Cargar. It is only applied to MonthCalendar in single-user mode. When Cargar
    ''' is called without arguments it holds the zero Date value.
    ''' </summary>
    Dim vgdtUnDia As Date
    ''' <summary>
    ''' User whose agenda is queried. Cargar sets it to the index it receives, or to the current
    ''' user's ID when that index is zero or less. It is concatenated into every query and compared
    ''' with the numeric indexes in each row's key list.
    ''' </summary>
    Dim vgIndiceUsuario As Long
    ''' <summary>
    ''' Becomes False when Cargar receives a positive user index. It then selects the single-user
    ''' layout, makes closing dispose everything instead of hiding the form, and makes
    ''' pr_AbrirEvento do nothing. Nothing shown here sets it back to True.
    ''' </summary>
    Dim vgbMostrarTodos As Boolean = True

    'Variables privadas
    Dim vrUsuario As String

    ''' <summary>
    ''' Cleared by FormClosing in both modes, including when the close is cancelled and the form is
    ''' only hidden.
    ''' </summary>
    Public Abierto As Boolean = True

#End Region

#Region "Declaración de clases internas"

    ''' <summary>
    ''' Clase que almacena una celda de la programación
    ''' </summary>
    ''' <remarks>Hay una sola clase para todos los tipos de programación: hora, día de la semana o día exacto.</remarks>
    Partial Private NotInheritable Class AgendaSlot
        Implements System.IDisposable

#Region "Declaraciones generales"
        ''' <summary>
        ''' Disposal flag for the cell, kept alongside the panel and label it owns.
        ''' </summary>
        Private eDesechado As Boolean = False
        Private pnCelda As Panel         'Panel que contiene los eventos de la celda
        Private lbCelda As Label
        Private eAgenda As frmAgenda
        Private eTipo As Byte            'Enumeración de tipos de celda
        ''' <summary>
        ''' Panel that the form shows, hides, brings to front and recolours according to selection.
        ''' Its Tag is what the cell click handlers pass to pr_SeleccionarCelda as the key.
        ''' </summary>
        Public _slotPanel As Panel
        ''' <summary>
        ''' Same key under which the cell is stored in vrgoObjetos. pr_SeleccionarCelda compares
        ''' against it, and the refresh methods save it to restore the selection after a reload.
        ''' </summary>
        Public _slotKey As String = String.Empty
        Public _isSelected As Boolean = False
        ''' <summary>
        ''' Cleared at the start of each refresh and set again whenever a query row lands in this
        ''' cell. Unmarked exact-date cells are disposed. Unmarked hour cells stay hidden unless
        ''' their hour is between 9 and 18.
        ''' </summary>
        Public _isMarked As Boolean
        ''' <summary>
        ''' Hour-cell value. Only the Date constructor sets it, so it is meaningful only in
        ''' vrgoObjetos(0).
        ''' </summary>
        Public _slotTime As Date
        ''' <summary>
        ''' Weekday number from 1 (Sunday) to 7, set only by the Integer constructor.
        ''' pr_CambioFechaEvento adds it minus one to the week's Sunday.
        ''' </summary>
        Public _dayIndex As Integer
        ''' <summary>
        ''' OLE date of an exact-date cell, set only by the Double constructor. pr_CambioFechaEvento
        ''' and the exact-day refresh convert it back with FromOADate or Int.
        ''' </summary>
        Public _oleDate As Double
#End Region

#Region "Constructor"

        'Los parámetros dependen del tipo de la celda
        'Tipo 0 hora
        'Tipo 1 día de la semana
        'Tipo 2 día específico
        Public Sub New(ByVal bpValor As Date, ByVal bpAgenda As frmAgenda)
            ' Hour cell. The key keeps only the hour, so any time from 14:00 to 14:59 on any day
            ' maps to "H14". That lets cells created for today at startup be reused for rows of
            ' any selected date.
            eTipo = 0
            _slotTime = bpValor
            eAgenda = bpAgenda
            _slotKey = "H" & bpValor.Hour
            Dim brTexto As String
            ' Midnight gets its own caption instead of the formatted time. Today's midnight uses a
            ' fixed text, and any other day uses a prefix followed by the day number, so the 5th
            ' at 00:00 gets that prefix and "5".
            If bpValor.Hour = 0 And bpValor.Minute = 0 Then
                If bpValor.Date = Now.Date Then
                    brTexto = StringDecoder.GetString(-943684179)
                Else
                    brTexto = StringDecoder.GetString(-943684185) & bpValor.Day
                End If
            Else
                brTexto = Format(bpValor, StringDecoder.GetString(-943684176))
            End If
            va_Crear(brTexto)
        End Sub

        ''' <summary>
        ''' Weekday cell. Overload resolution picks this constructor for Integer arguments, so
        ''' callers must pass a 1 to 7 day as Integer and not as Double, which would build an
        ''' exact-date cell instead.
        ''' </summary>
        Public Sub New(ByVal bpDia As Integer, ByVal bpAgenda As frmAgenda)
            eTipo = 1
            _dayIndex = bpDia
            eAgenda = bpAgenda
            _slotKey = "D" & _dayIndex
            Dim brTexto As String = AppGlobals.Variables.MostrarDia(_dayIndex)
            va_Crear(brTexto)
        End Sub

        ''' <summary>
        ''' Exact-date cell. The key takes Int of the OLE date, so the time of day is dropped:
        ''' 45000.75 gives "R45000". va_PosicionarDiaDelMes builds the same key from an already
        ''' whole value.
        ''' </summary>
        Public Sub New(ByVal bpDia As Double, ByVal bpAgenda As frmAgenda)
            eTipo = 2
            _oleDate = bpDia
            eAgenda = bpAgenda
            _slotKey = "R" & Int(bpDia)
            Dim brTexto As String = AppGlobals.Functions.Formato(Date.FromOADate(_oleDate), Estructuras.tvTipoCampo._Fecha, 0, True, False)
            va_Crear(brTexto)
        End Sub

#End Region

#Region "Propiedades y métodos"

        ''' <summary>
        ''' Resets every child panel's tag and its first child's text before a reload. Panels that
        ''' the reload fills get a tag again, and RemoveEmptyPanels(False) then drops the rest. Each
        ''' child panel must own at least one control, or Controls(0) throws.
        ''' </summary>
        Public Sub ClearSlotTags()
            Dim brControl As Control
            For Each brControl In pnCelda.Controls
                If TypeOf brControl Is Panel Then
                    brControl.Tag = String.Empty
                    brControl.Controls(0).Text = StringDecoder.GetString(-943711661)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Elimina los paneles de la celda que hayan quedado sin etiqueta durante una recarga, o todos.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RemoveEmptyPanels(ByVal bpTodos As Boolean)
            ' An index loop is used because the collection shrinks while it is walked. After a
            ' removal, i is stepped back so the control that shifts into the same slot is still
            ' checked. With panels at 0, 1 and 2, removing 1 moves the old 2 into slot 1, and i
            ' goes 1, 0, 1.
            Dim i As Integer = 0
            While i < pnCelda.Controls.Count
                Dim brControl As Control = pnCelda.Controls(i)
                If TypeOf brControl Is Panel Then
                    ' A missing tag compares equal to an empty string under VB string comparison,
                    ' so untagged panels also count as empty. Passing True removes every child
                    ' panel regardless of its tag.
                    If bpTodos Or CStr(brControl.Tag) = String.Empty Then
                        ' The panel's first child is disposed explicitly before the panel is
                        ' detached from the cell and disposed itself.
                        brControl.Controls(0).Dispose()
                        pnCelda.Controls.Remove(brControl)
                        brControl.Dispose()
                        i -= 1
                    End If
                End If
                i += 1
            End While
        End Sub

#End Region

        ''' <summary>
        ''' SuppressFinalize stops the finalizer once the Boolean overload has released the cell's
        ''' controls.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Esta clase representa un separador de la programación (minuto, hora o día)
    ''' </summary>
    ''' <remarks></remarks>
    Partial Private NotInheritable Class CalendarCell
        Implements System.IDisposable

#Region "Declaraciones generales"
        ''' <summary>
        ''' Disposal flag for the separator, kept alongside its label and panels.
        ''' </summary>
        Private eDesechado As Boolean = False
        Private lbSeparador As Label
        Private eAgenda As frmAgenda
        ''' <summary>
        ''' Holds the appointment panels placed under this separator. The form treats more than one
        ''' child control as having appointments, and it reads the appointment key from the
        ''' second-last child.
        ''' </summary>
        Public _cellContainer As Panel
        ''' <summary>
        ''' Header strip that is highlighted on selection and shown or hidden by
        ''' pr_CambioFechaEvento, depending on whether the container holds appointments.
        ''' </summary>
        Public _cellHeader As Panel
        Public eEtiqueta As String = String.Empty      'Clave del separador
        ''' <summary>
        ''' For minute separators this holds the minute (0, 10, ..., 50), which also forms the key
        ''' and the caption.
        ''' </summary>
        Public _dayNumber As Integer
        Public _isSelected As Boolean = False
        ''' <summary>
        ''' Hour position from 0 to 24 in half steps for kinds 1 and 2, for example 9.5 for half
        ''' past nine.
        ''' </summary>
        Public _timeValue As Double
        ''' <summary>
        ''' 0 for minute separators, 1 for the week view and 2 for the exact-date view.
        ''' pr_SeleccionarSeparador passes it as the view index to pr_SeleccionarEvento.
        ''' </summary>
        Public _cellKind As Byte
#End Region

#Region "Constructor"

        ''' <summary>
        ''' Minute separator. The key is a fixed prefix plus the minute, and va_SepararMinuto stores
        ''' the separator under that same key.
        ''' </summary>
        Public Sub New(ByVal bpMinuto As Integer, ByVal bpAgenda As frmAgenda)
            _cellKind = 0
            _dayNumber = bpMinuto
            eAgenda = bpAgenda
            eEtiqueta = StringDecoder.GetString(-943684266) & _dayNumber
            Dim brTexto As String = Format(_dayNumber, StringDecoder.GetString(-943684253))
            va_Crear(brTexto)
        End Sub

        ''' <summary>
        ''' Half-hour separator. The key is a prefix, the kind and the value, so kind 1 at 9.5 gives
        ''' the prefix followed by "19.5". The Double is converted with the current culture, so its
        ''' decimal mark follows the system settings, and fn_PanelSeparador builds its lookup the
        ''' same way.
        ''' </summary>
        Public Sub New(ByVal bpValor As Double, ByVal bpAgenda As frmAgenda, ByVal bpTipo As Byte)
            _cellKind = bpTipo
            _timeValue = bpValor
            eAgenda = bpAgenda
            eEtiqueta = StringDecoder.GetString(-943684230) & _cellKind & bpValor
            Dim brTexto As String
            ' Value 0 gets an empty caption and skips the suffixes below. Values under 13 keep
            ' their whole hour and larger values subtract 12, giving a 12-hour clock: 9.5 gives 9,
            ' 12.5 gives 12, 15 gives 3 and 24 gives 12.
            If _timeValue = 0 Then
                brTexto = String.Empty
            ElseIf _timeValue < 13 Then
                brTexto = Format(Int(_timeValue), StringDecoder.GetString(-943684253)) & StringDecoder.GetString(-943684236)
            Else
                brTexto = Format(Int(_timeValue) - 12, StringDecoder.GetString(-943684253)) & StringDecoder.GetString(-943684236)
            End If
            If brTexto <> String.Empty Then
                ' Mod 1 is zero only for whole hours, so 9 and 9.5 get different minute suffixes.
                If _timeValue Mod 1 = 0 Then
                    brTexto &= StringDecoder.GetString(-943684253)
                Else
                    brTexto &= StringDecoder.GetString(-943703104)
                End If
                ' Values below 12 take the first period suffix, and 12 and above take the second,
                ' so 12 and 12.5 fall in the afternoon. A zero value never reaches this point
                ' because its caption is empty.
                If _timeValue = 0 Or _timeValue < 12 Then
                    brTexto &= StringDecoder.GetString(-943684212)
                Else
                    brTexto &= StringDecoder.GetString(-943684218)
                End If
            End If
            va_Crear(brTexto)
        End Sub

#End Region

        ''' <summary>
        ''' Removes only PictureBox children from the container, stepping the index back after each
        ''' removal the same way RemoveEmptyPanels does. Other controls keep their positions.
        ''' </summary>
        Public Sub RemovePictureBoxes()
            Dim i As Integer = 0
            While i < _cellContainer.Controls.Count
                Dim brControl As Control = _cellContainer.Controls(i)
                If TypeOf brControl Is PictureBox Then
                    _cellContainer.Controls.Remove(brControl)
                    brControl.Dispose()
                    i -= 1
                End If
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' SuppressFinalize stops the finalizer once the Boolean overload has released the
        ''' separator's controls.
        ''' </summary>
        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class


    ''' <summary>
    ''' Esta clase representa un evento de Agenda
    ''' </summary>
    ''' <remarks></remarks>
    Partial Private NotInheritable Class Appointment
        Implements System.IDisposable

#Region "Declaraciones generales"
        ''' <summary>
        ''' A 1-based position given by pr_RegistrarEvento in query row order. pr_DepurarEventos
        ''' uses it to restack the panels.
        ''' </summary>
        Public _slotIndex As Integer                'Orden en el que se presenta el objeto
        ''' <summary>
        ''' Composite key under which the appointment is stored in vreEventos. The appointment click
        ''' handlers pass it back as a control tag.
        ''' </summary>
        Public _appointmentKey As String
        ''' <summary>
        ''' Cleared for every appointment of the view at the start of pr_CambioFechaEvento and set
        ''' again by pr_RegistrarEvento. Appointments still unmarked afterwards are disposed.
        ''' </summary>
        Public _isMarked As Boolean = False
        ''' <summary>
        ''' Object index passed to CheckObjectAccess. For some workflow lines pr_AbrirEvento
        ''' substitutes another index.
        ''' </summary>
        Public _eventId As Long = 0
        Public _eventType As Estructuras.dcTipoObjeto
        Public _appointmentPanel As Panel
        Public _ownerId As Long
        Public _flowId As Long
        ''' <summary>
        ''' Refreshed from the row on every reload. pr_AbrirEvento treats the value 2 specially for
        ''' workflow lines.
        ''' </summary>
        Public _statusCode As Byte
        Public _isSelected As Boolean = False
        ''' <summary>
        ''' Compared with the separators' keys so that selecting this appointment also highlights
        ''' its separator.
        ''' </summary>
        Public _groupKey As String
        ''' <summary>
        ''' View index (0, 1 or 2) that created this appointment.
        ''' </summary>
        Public _kind As Byte

        Private eCargado As Boolean = False
        Private pnContenedor As Panel
        Private lbEtiqueta As Label                 'Etiqueta real que se muestra a los usuarios
        Private pbIcono As PictureBox
        Private eAgenda As frmAgenda
        Private eEtiqueta As String                 'Texto de la etiqueta
        'Cuando pueda ser cambiado a varios tipos de instancia de flujo, se toma el valor del tipo último.
        Private eTipoDeObjetoFlujoTrabajo As Estructuras.dcTipoObjeto
        ''' <summary>
        ''' May be promoted to TareaProgramada by the constructor. Its equality with the workflow
        ''' object type then picks the label layout in MostrarFechaProgramacion.
        ''' </summary>
        Private eTipoTareaProgramada As Estructuras.dcTipoObjeto
        Private eMostrarFechaProgramacion As Date
        Private eTitulo As String
        ''' <summary>
        ''' Description read from the database when the appointment is created. When both object
        ''' types match, a separator is appended to it so that the label can concatenate it
        ''' directly.
        ''' </summary>
        Private eInformacionProgramacion As String
#End Region


        ''' <summary>
        ''' Constructor de la clase
        ''' </summary>
        Public Sub New(ByVal bpIndiceFTProceso As Long, ByVal bpDescripcion As String, _
                       ByRef bpAgenda As frmAgenda, ByVal bpIndiceObjeto As Long, ByVal bpTipoObjeto As Estructuras.dcTipoObjeto, ByVal bpTipoTarea As Estructuras.dcTipoObjeto, ByVal bpTipoObjetoFT As Estructuras.dcTipoObjeto, ByVal bpTitulo As String, _
                       ByVal bpIndiceFlujoTrabajo As Long, ByVal bpIndiceProceso As Long, ByVal bpFechaProgramacion As Date, ByVal bpIndiceFALTDI As Byte)
            ' Stores the row's values and then runs one database query for the description, so
            ' each newly seen key costs a query. Existing appointments are updated without calling
            ' this constructor again.
            _kind = bpIndiceFALTDI
            _appointmentKey = bpDescripcion
            _flowId = bpIndiceFlujoTrabajo
            _ownerId = bpIndiceFTProceso
            eTitulo = bpTitulo
            eAgenda = bpAgenda
            _eventId = bpIndiceObjeto
            _eventType = bpTipoObjeto
            eTipoTareaProgramada = bpTipoTarea
            eTipoDeObjetoFlujoTrabajo = bpTipoObjetoFT
            eMostrarFechaProgramacion = bpFechaProgramacion
            'Cuando el objeto sea una programación asociada a una tarea, entonces se cambia el tipo de objeto a la tarea programada.
            If eTipoTareaProgramada = Estructuras.dcTipoObjeto.Tarea And eTipoDeObjetoFlujoTrabajo = Estructuras.dcTipoObjeto.TareaProgramada Then
                eTipoTareaProgramada = Estructuras.dcTipoObjeto.TareaProgramada
            End If

            ' Queried once at construction. Later label changes reuse this cached text, and the
            ' label setter may replace it with the type name when it is empty.
            eInformacionProgramacion = va_ObtenerInformacionProgramación(bpIndiceProceso)
            ' When the two types match, the label setter concatenates this text directly with the
            ' type name. The other label branches add their own separator, so the separator is
            ' only pre-appended here, and only to a non-empty description.
            If eTipoDeObjetoFlujoTrabajo = eTipoTareaProgramada Then
                If eInformacionProgramacion.Length > 0 Then eInformacionProgramacion &= StringDecoder.GetString(-943712813)
            End If
            va_AsignarTooltip()
        End Sub

#Region "Propiedades"

        ''' <summary>
        ''' Setting this rebuilds the whole label text and writes it to lbEtiqueta, so it must be
        ''' set after construction before the label shows anything. pr_RegistrarEvento sets it for
        ''' both new and existing appointments.
        ''' </summary>
        Public Property MostrarFechaProgramacion() As Date
            Get
                Return eMostrarFechaProgramacion
            End Get
            Set(ByVal bpValor As Date)
                'Se usa para mostrar el titulo del evento.
                eEtiqueta = eInformacionProgramacion & StringDecoder.GetString(-943712813) & AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, _flowId, AppGlobals.Variables.TipoObjeto_FlujoTrabajo(eTipoDeObjetoFlujoTrabajo)) & StringDecoder.GetString(-943718069) & eTitulo

                ' Every branch below replaces eEtiqueta, so the composition made above never
                ' reaches the label. The layout chosen depends on how the two object types
                ' compare.
                eMostrarFechaProgramacion = bpValor
                ' Three layouts follow. Matching types give the description, type name and title.
                ' A scheduled task gives the description, flow name and title. Anything else
                ' depends on the workflow object type.
                If eTipoDeObjetoFlujoTrabajo = eTipoTareaProgramada Then
                    eEtiqueta = eInformacionProgramacion & AppGlobals.Variables.MostrarTipoObjeto(eTipoTareaProgramada) & StringDecoder.GetString(-943718069) & eTitulo
                Else
                    'Para los documentos asociados por el usuario se usa el título completo.
                    If eTipoTareaProgramada = Estructuras.dcTipoObjeto.TareaProgramada Then
                        ' An empty description falls back to the type name. The assignment is to
                        ' the field, so the fallback persists for later sets as well.
                        If eInformacionProgramacion.Length = 0 Then eInformacionProgramacion = AppGlobals.Variables.MostrarTipoObjeto(eTipoDeObjetoFlujoTrabajo)
                        eEtiqueta = eInformacionProgramacion & StringDecoder.GetString(-943712813) & AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, _flowId, AppGlobals.Variables.TipoObjeto_FlujoTrabajo(eTipoDeObjetoFlujoTrabajo)) & StringDecoder.GetString(-943718069) & eTitulo
                    Else
                        If eInformacionProgramacion.Length = 0 Then eInformacionProgramacion = AppGlobals.Variables.MostrarTipoObjeto(eTipoDeObjetoFlujoTrabajo)
                        ' A Select on the enumeration with numeric literals. The listed codes get
                        ' only the description and the type name, without the title. Every other
                        ' code gets the scheduled-task type and the title.
                        Select Case eTipoDeObjetoFlujoTrabajo
                            Case 201, 211, 212, 217, 202, 204, 210, 214, 208, 209, 601, 604, 602, 603
                                eEtiqueta = eInformacionProgramacion & StringDecoder.GetString(-943684346) & AppGlobals.Variables.MostrarTipoObjeto(eTipoDeObjetoFlujoTrabajo)
                            Case Else
                                eEtiqueta = eInformacionProgramacion & StringDecoder.GetString(-943712813) & AppGlobals.Variables.MostrarTipoObjeto(eTipoTareaProgramada) & StringDecoder.GetString(-943718069) & eTitulo
                        End Select
                    End If
                End If

                ' Appends a relative day. Today, yesterday and tomorrow use localized message
                ' entries 1, 2 and 3, and the time is omitted when the value is exactly midnight.
                ' If now is the 10th, the 11th at 00:00 shows entry 3 alone, while the 11th at
                ' 15:30 adds the formatted hour.
                If eMostrarFechaProgramacion.Date = Now.Date Then
                    If eMostrarFechaProgramacion = eMostrarFechaProgramacion.Date Then
                        'No se muestra la hora
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 1, String.Empty)
                    Else
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 1, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(eMostrarFechaProgramacion, Estructuras.tvTipoCampo._Hora, 0, True, False)
                    End If
                ElseIf eMostrarFechaProgramacion.Date = DateAdd(DateInterval.Day, -1, Now).Date Then
                    If eMostrarFechaProgramacion = eMostrarFechaProgramacion.Date Then
                        'No se muestra la hora
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 2, String.Empty)
                    Else
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 2, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(eMostrarFechaProgramacion, Estructuras.tvTipoCampo._Hora, 0, True, False)
                    End If
                ElseIf eMostrarFechaProgramacion.Date = DateAdd(DateInterval.Day, 1, Now).Date Then
                    If eMostrarFechaProgramacion = eMostrarFechaProgramacion.Date Then
                        'No se muestra la hora
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 3, String.Empty)
                    Else
                        eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943684329), StringDecoder.GetString(-943684313), 3, String.Empty) & StringDecoder.GetString(-943718069) & AppGlobals.Functions.Formato(eMostrarFechaProgramacion, Estructuras.tvTipoCampo._Hora, 0, True, False)
                    End If
                Else
                    ' Other dates are appended as a full date when the time is midnight, or in a
                    ' relative short form otherwise. A date equal to Date.MinValue appends
                    ' nothing.
                    If Not eMostrarFechaProgramacion.Date = Date.MinValue Then
                        If eMostrarFechaProgramacion = eMostrarFechaProgramacion.Date Then
                            eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Functions.Formato(eMostrarFechaProgramacion, Estructuras.tvTipoCampo._Fecha, 0, True, False)
                        Else
                            eEtiqueta = eEtiqueta & StringDecoder.GetString(-943712813) & AppGlobals.Functions.Formato(eMostrarFechaProgramacion, Estructuras.tvTipoCampo._FechaRelativaSuccint, 0, True, False)
                        End If
                    End If
                End If
                ' The visible label is the only place the composed text goes. Tooltips are
                ' assigned separately at construction.
                lbEtiqueta.Text = eEtiqueta
            End Set
        End Property

#End Region


#Region "Métodos"

        ''' <summary>
        ''' Función que regresa la descripción de la programación.
        ''' </summary>
        ''' <param name="pnIndice"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function va_ObtenerInformacionProgramación(ByVal pnIndice As Long) As String
            'Se tiene que obtener el título de la programación.
            Using brDatos As DataTable = AppGlobals.Connection.Consultar("Select tbVistasWebDescripcion From tbInstanciasFlujoTrabajo Where tbInstanciaFlujoTrabajo= " & pnIndice, True)
                ' Returns the first row's description decoded, or an empty string when the query
                ' finds no row. The index is concatenated as a number into the query text. The
                ' Using block disposes the table on both returns.
                If brDatos.Rows.Count > 0 Then
                    ' A DBNull value in that column makes CStr throw, so the column is expected to
                    ' hold text for existing rows.
                    Return LicenseManager.DecodeCipherText(CStr(brDatos.Rows(0)(StringDecoder.GetString(-943717029))))
                End If
                Return String.Empty
            End Using
        End Function

#End Region

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class


#End Region

#End Region


#Region "Procedimientos de inicialización"

    ''' <summary>
    ''' Procedimiento que se utiliza para iniciar los grupos ordenados de la aplicación.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub pr_InicializarVariablesGeneral()

    'Se cambia el color de fondo de los marcos.
        Me.WeekHeaderPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
        Me.WeekMainPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
        Me.MonthMainPanel.BackColor = AppGlobals.ColorPalette.FondoMarco

        Dim brTipo As Integer
        ' The nine collections must exist before the loops below, since every va_ call adds to
        ' them. Re-running this method would replace the collections without disposing their
        ' contents, which is why Cargar guards it.
        For brTipo = 0 To 2
            vrgoObjetos(brTipo) = New Collection
            vrgoSeparadores(brTipo) = New Collection
            vreEventos(brTipo) = New Collection
        Next

        'Se cargan detectores de movimiento
        Dim brHora As Integer
        ' Creates the 24 hour cells in hour order. This order fixes their positions in
        ' vrgoObjetos(0), which next and previous navigation follow. Each cell is built with
        ' today's date, which affects only the midnight caption.
        For brHora = 0 To 23
            Me.va_DetectorDeMovimiento(New Date(Now.Year, Now.Month, Now.Day, brHora, 0, 0), Estructuras.dcTipoObjeto.Usuario)
        Next

        '1.Se agrega el separador.
        Dim brMinuto As Integer
        ' Six minute separators: 0, 10, 20, 30, 40 and 50.
        For brMinuto = 0 To 59 Step 10
            va_SepararMinuto(brMinuto)
        Next

        'Se posicionan los días de la semana.
        Dim brDia As Integer
        ' Seven weekday cells from 1 (Sunday) to 7 (Saturday), added in that order.
        For brDia = 1 To 7
            va_PosicionarDiaDeSemana(brDia, Estructuras.dcTipoObjeto.Usuario)
        Next

        'Se cargan detectores de movimiento por hora.
        Dim brDiaExacto As Double
        ' Steps of 0.5 are exact in binary, so the loop lands exactly on 24 and produces 49
        ' values. The first loop fills separator collection 1 with kind 1, and the second fills
        ' collection 2 with kind 2.
        For brDiaExacto = 0 To 24 Step 0.5
            va_PosicionarDiaExacto(brDiaExacto)
        Next
        For brDiaExacto = 0 To 24 Step 0.5
            va_DetectorDeMovimientoDiaExacto(brDiaExacto)
        Next

        ' Single-user mode: hour view, a fixed 800 by 600 dialog without taskbar, resize or
        ' calendar controls, dated from Cargar's argument. Cargar has already set vgbMostrarTodos
        ' before this runs.
        If Not vgbMostrarTodos Then
            vrUsuario = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, vgIndiceUsuario)
            vgbTipoAgenda = 0

            ' Mostrar o esconder controles del visor
            Me.HeaderBarPanel.Hide()
            Me.MonthCalendar.Hide()
            Me.ShowInTaskbar = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Size = New System.Drawing.Size(800, 600)
            ' SetDate raises DateChanged, but e_CambioDeDia returns early because
            ' vgbCargandoAgendaAnual is only set after this method finishes.
            Me.MonthCalendar.SetDate(vgdtUnDia)
        Else
            vrUsuario = LicenseManager.CurrentUser.Nombre
            ' Restores the last chosen view. CByte throws for values outside 0 to 255, and only 0
            ' to 2 match the collection indexes.
            vgbTipoAgenda = CByte(AppGlobals.ReadKeyValue("tvTipoVista Agenda", 0))
            Me.MonthCalendar.SetDate(Now)
            Me.WeekSideCalendar.SetDate(Now)
        End If

        ' The window text loaded here must contain " - ", because the next line cuts it at the
        ' first occurrence and appends the user name. InStr returns 0 when it is missing, and
        ' Substring then receives length -1 and throws.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, True, True, Nothing, True, Nothing)

        'Se agrega el nombre del usuario al título
        Me.Text = Me.Text.Substring(0, InStr(Me.Text, " - ") - 1) & " - " & vrUsuario
        ' All three view panels fill the client area. pr_MostrarTipoProgramacion then keeps only
        ' one of them visible.
        Me.DayViewPanel.Dock = DockStyle.Fill
        Me.WeekViewPanel.Dock = DockStyle.Fill
        Me.MonthViewPanel.Dock = DockStyle.Fill
        Me.DayViewLabel.Font = AppGlobals.Variables.FuenteSistemaMenuNormalNegrita
        Me.WeekViewLabel.Font = AppGlobals.Variables.FuenteSistemaMenuNormalNegrita
        Me.MonthViewLabel.Font = AppGlobals.Variables.FuenteSistemaMenuNormalNegrita

        ' Shows the panel for the view chosen above. The data itself is loaded later, when
        ' RefreshTimer ticks.
        Call Me.pr_MostrarTipoProgramacion()

    End Sub

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Double buffering and user painting are enabled before InitializeComponent creates the
    ''' controls, which reduces flicker when many panels are shown, hidden or restacked.
    ''' </summary>
    Public Sub New()
        'Estilos para evitar ver el parpadeo de otra forma
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        ' Call to UpdateStyles will cause appplication of the style change
        Me.UpdateStyles()

        Call Me.InitializeComponent()
    End Sub
#End Region


#Region "Métodos"

    ''' <summary>
    ''' The default date literal is the zero Date, January 1 of year 1. A user index of 0 means the
    ''' current user with all items shown.
    ''' </summary>
    Public Sub Cargar(Optional ByVal mUnDia As Date = #12:00:00 AM#, Optional ByVal mIndiceUsuario As Long = 0)
        vgdtUnDia = mUnDia
        vgIndiceUsuario = mIndiceUsuario
        ' A positive index switches to single-user mode. Otherwise the current user's ID is used
        ' and vgbMostrarTodos keeps its value.
        If vgIndiceUsuario > 0 Then
            vgbMostrarTodos = False
        Else
            vgIndiceUsuario = LicenseManager.CurrentUser.ID
        End If
        ' The controls are built only on the first call. Later calls just show the window again
        ' and restart the refresh.
        If Not vgbCargandoAgendaAnual Then
            pr_InicializarVariablesGeneral()
            vgbCargandoAgendaAnual = True
        End If
        AppGlobals.MostrarVentana(Me, Estructuras.dcTipoObjeto.Agenda)
        ' The first data load happens when this timer ticks, not synchronously here.
        Me.RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Nombre de la vista. Este método se usa por extensibilidad.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Nombre() As String
        Get
            ' Key passed to CargarOpcionesVentana when the window's texts and options are loaded.
            Return "cwagenda"
        End Get
    End Property

    ''' <summary>
    ''' Obtiene el índice numérico de una clave, sin su primer carácter.
    ''' </summary>
    Private Function fn_IndiceDeClave(ByVal bpClave As String) As Long
        ' Drops the first character and reads the number with Val, which parses a leading numeric
        ' part and returns 0 when there is none: "x42" gives 42 and "x" gives 0. An empty string
        ' makes Substring(1) throw, so callers check Length first.
        Return CLng(Val(bpClave.Substring(1)))
    End Function

    ''' <summary>
    ''' Revisa las celdas por hora y carga los eventos del día seleccionado.
    ''' </summary>
    Private Sub pr_RevisarDetectoresDeMovimiento()
        Dim brCelda As AgendaSlot
        Dim brPartes() As String
        Dim i As Integer
        Dim j As Integer
        Dim brFila As DataRow
        Dim brMostrar As Byte
        Dim brSeleccionada As String = String.Empty

        ' Layout is suspended so the many Show, Hide and BringToFront calls below cause one
        ' relayout. ResumeLayout at the end must stay paired with these calls.
        Me.MonthBottomPanel.SuspendLayout()
        Me.WeekNumberPanel.SuspendLayout()
        ' Reset pass. It clears panel tags and marks, hides hours before 9 or after 18, and
        ' remembers the selected cell's key so the selection can be restored after the reload.
        For Each brCelda In vrgoObjetos(0)
            brCelda.ClearSlotTags()
            If brCelda._slotTime.Hour < 9 Or brCelda._slotTime.Hour > 18 Then
                brCelda._slotPanel.Hide()
            End If
            brCelda._isMarked = False
            If brCelda._isSelected Then
                brSeleccionada = brCelda._slotKey
            End If
        Next

        ' Query for the selected calendar day and the agenda's user. Every row then goes through
        ' the same key-list visibility check used by the other refresh methods.
        Using brDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943683588) & AppGlobals.Functions.FechaMySQL(Me.MonthCalendar.SelectionStart, True) & StringDecoder.GetString(-943684040) & vgIndiceUsuario & StringDecoder.GetString(-943684027), True)
            For Each brFila In brDatos.Rows
                brMostrar = 0
                ' Visibility rule. The row's key list must contain the user's token. It is then
                ' split, and every part whose index equals the user sets the row to shown, unless
                ' an earlier part's index is found in the session collection. With parts x5, x7
                ' and x9 for user 9, a session entry for 7 hides the row.
                If CStr(brFila(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & vgIndiceUsuario & StringDecoder.GetString(-943683999)) Then
                    brPartes = Split(CStr(brFila(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                    If brPartes.Length > 0 Then
                        For i = 0 To brPartes.Length - 1
                            ' AndAlso keeps fn_IndiceDeClave from receiving empty parts, which
                            ' consecutive separators produce and which would make Substring throw.
                            ' The outer loop does not exit, so the last matching part decides.
                            If brPartes(i).Length > 0 AndAlso fn_IndiceDeClave(brPartes(i)) = vgIndiceUsuario Then
                                brMostrar = 1
                                For j = i - 1 To 0 Step -1
                                    If brPartes(j).Length > 0 AndAlso AppGlobals.GetSessionCollection().Contains(StringDecoder.GetString(-943694192) & fn_IndiceDeClave(brPartes(j))) Then
                                        brMostrar = 0
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                If brMostrar = 1 Then
                    ' Marks the cell for the row's hour and registers the row's object type on it.
                    pr_AgregarEventoHora(brFila)
                End If
            Next

            Dim brCeldaFinal As AgendaSlot
            For Each brCeldaFinal In vrgoObjetos(0)
                ' Drops panels that this reload did not re-tag. The condition parses as marked Or
                ' (hour between 9 and 18) because And binds tighter than Or, so working hours
                ' always show and other hours only when they have events.
                brCeldaFinal.RemoveEmptyPanels(False)
                If brCeldaFinal._isMarked Or brCeldaFinal._slotTime.Hour >= 9 And brCeldaFinal._slotTime.Hour <= 18 Then
                    brCeldaFinal._slotPanel.Show()
                    brCeldaFinal._slotPanel.BringToFront()
                End If
            Next
        End Using

        ' Restores the remembered selection, which restarts PendingTimer and reloads that cell's
        ' appointments. When nothing was selected, the empty key matches no cell and every cell is
        ' drawn unselected.
        pr_SeleccionarCelda(brSeleccionada, 0)
        Me.WeekNumberPanel.ResumeLayout()
        Me.MonthBottomPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Revisa las celdas por día de la semana y carga los eventos de la semana seleccionada.
    ''' </summary>
    Private Sub pr_RevisarDetectoresDeMovimientoSemanal()
        Dim brCelda As AgendaSlot
        Dim brPartes() As String
        Dim i As Integer
        Dim j As Integer
        Dim brFila As DataRow
        Dim brMostrar As Byte
        Dim brSeleccionada As String

        ' Walks back to the Sunday on or before the selected date: a Wednesday goes back three
        ' days. The Saturday six days later ends the queried range.
        Dim brInicio As Date = Me.WeekSideCalendar.SelectionRange.Start
        Do While brInicio.DayOfWeek <> DayOfWeek.Sunday
            brInicio = brInicio.AddDays(-1)
        Loop
        Dim brFin As Date = brInicio.AddDays(6)
        brSeleccionada = String.Empty

        Me.WeekSideListPanel.SuspendLayout()
        Me.WeekScrollPanel.SuspendLayout()
        ' Week cells are never hidden, so only their panels and marks are reset.
        For Each brCelda In vrgoObjetos(1)
            brCelda.ClearSlotTags()
            brCelda._isMarked = False
            If brCelda._isSelected Then
                brSeleccionada = brCelda._slotKey
            End If
        Next

        Using brDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943683976) & AppGlobals.Functions.FechaMySQL(brInicio, True) & StringDecoder.GetString(-943683929) & AppGlobals.Functions.FechaMySQL(brFin, True) & StringDecoder.GetString(-943684040) & vgIndiceUsuario & StringDecoder.GetString(-943684027), True)
            For Each brFila In brDatos.Rows
                brMostrar = 0
                If CStr(brFila(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & vgIndiceUsuario & StringDecoder.GetString(-943683999)) Then
                    brPartes = Split(CStr(brFila(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                    If brPartes.Length > 0 Then
                        For i = 0 To brPartes.Length - 1
                            If brPartes(i).Length > 0 AndAlso fn_IndiceDeClave(brPartes(i)) = vgIndiceUsuario Then
                                brMostrar = 1
                                For j = i - 1 To 0 Step -1
                                    If brPartes(j).Length > 0 AndAlso AppGlobals.GetSessionCollection().Contains(StringDecoder.GetString(-943694192) & fn_IndiceDeClave(brPartes(j))) Then
                                        brMostrar = 0
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                If brMostrar = 1 Then
                    ' DayOfWeek plus one turns Sunday (0) into weekday cell 1.
                    pr_AgregarEventoSemana(brFila)
                End If
            Next

            Dim brCeldaFinal As AgendaSlot
            For Each brCeldaFinal In vrgoObjetos(1)
                brCeldaFinal.RemoveEmptyPanels(False)
                ' BringToFront in collection order, 1 to 7, fixes the z-order of the weekday
                ' panels.
                brCeldaFinal._slotPanel.BringToFront()
            Next
        End Using

        pr_SeleccionarCelda(brSeleccionada, 1)
        Me.WeekScrollPanel.ResumeLayout()
        Me.WeekSideListPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Revisa las celdas por día exacto y carga los eventos a partir del día actual.
    ''' </summary>
    Private Sub pr_RevisarDetectoresDeMovimientoDiaExacto()
        Dim brCelda As AgendaSlot
        Dim brSeparador As CalendarCell
        Dim brPartes() As String
        Dim i As Integer
        Dim j As Integer
        Dim brFila As DataRow
        Dim brMostrar As Byte
        Dim brSeleccionada As String

        ' The exact-date view always queries from today's date, independently of either calendar's
        ' selection.
        Dim brDia As Date = DateAdd(DateInterval.Day, 0, Now.Date)
        brSeleccionada = String.Empty

        Me.MonthListPanel.SuspendLayout()
        Me.MonthScrollPanel.SuspendLayout()
        For Each brCelda In vrgoObjetos(2)
            brCelda.ClearSlotTags()
            brCelda._isMarked = False
            If brCelda._isSelected Then
                brSeleccionada = brCelda._slotKey
            End If
        Next

        Using brDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943683896) & AppGlobals.Functions.FechaMySQL(brDia, True) & StringDecoder.GetString(-943684040) & vgIndiceUsuario & StringDecoder.GetString(-943684027), True)
            For Each brFila In brDatos.Rows
                brMostrar = 0
                If CStr(brFila(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & vgIndiceUsuario & StringDecoder.GetString(-943683999)) Then
                    brPartes = Split(CStr(brFila(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                    If brPartes.Length > 0 Then
                        For i = 0 To brPartes.Length - 1
                            If brPartes(i).Length > 0 AndAlso fn_IndiceDeClave(brPartes(i)) = vgIndiceUsuario Then
                                brMostrar = 1
                                For j = i - 1 To 0 Step -1
                                    If brPartes(j).Length > 0 AndAlso AppGlobals.GetSessionCollection().Contains(StringDecoder.GetString(-943694192) & fn_IndiceDeClave(brPartes(j))) Then
                                        brMostrar = 0
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                If brMostrar = 1 Then
                    pr_AgregarEventoDia(brFila)
                End If
            Next

            'Se eliminan las celdas que ya no tienen eventos
            Dim brCeldaFinal As AgendaSlot
            ' 1-based Collection index loop. Each unmarked cell is disposed and removed, and i is
            ' stepped back so the item that shifts into its place is still checked. Every
            ' separator header is hidden on each removal.
            i = 1
            While i <= vrgoObjetos(2).Count
                brCeldaFinal = CType(vrgoObjetos(2)(i), AgendaSlot)
                If Not brCeldaFinal._isMarked Then
                    brCeldaFinal.Dispose()
                    vrgoObjetos(2).Remove(i)
                    i -= 1
                    For Each brSeparador In vrgoSeparadores(2)
                        brSeparador._cellHeader.Hide()
                    Next
                End If
                i += 1
                brCeldaFinal = Nothing
            End While

            ' Tidies each cell that matches a returned row's whole OLE day. Exit For stops at the
            ' first match, and a day with several rows is tidied once per row.
            Dim brFilaDia As DataRow
            Dim brCeldaDia As AgendaSlot
            For Each brFilaDia In brDatos.Rows
                For Each brCeldaDia In vrgoObjetos(2)
                    If Int(brCeldaDia._oleDate) = Int(CDate(brFilaDia(StringDecoder.GetString(-943716409))).Date.ToOADate) Then
                        brCeldaDia.RemoveEmptyPanels(False)
                        brCeldaDia._slotPanel.BringToFront()
                        Exit For
                    End If
                Next
            Next
        End Using

        pr_SeleccionarCelda(brSeleccionada, 2)
        Me.MonthScrollPanel.ResumeLayout()
        Me.MonthListPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Carga los eventos de la celda seleccionada según el tipo de la agenda.
    ''' </summary>
    Private Sub pr_CambioFechaEvento(ByVal bpTipo As Byte, ByVal bpHora As Integer)
        Dim brFecha As Date
        Dim brCelda As AgendaSlot
        Dim brSeparador As CalendarCell
        Dim brEvento As Appointment
        Dim brPartes() As String
        Dim i As Integer
        Dim j As Integer
        Dim brFila As DataRow
        Dim brMostrar As Byte
        Dim brCambios As Boolean
        Dim brOrden As Integer

        ' Picks the date to load. View 0 uses the calendar selection. View 1 uses the week's
        ' Sunday plus the selected weekday minus one, so with Sunday the 5th and cell D4 it loads
        ' the 8th. View 2 uses the selected exact-date cell. Without a selection the date keeps
        ' the zero Date.
        Select Case bpTipo
            Case 0
                brFecha = Me.MonthCalendar.SelectionStart
                For Each brSeparador In vrgoSeparadores(0)
                    brSeparador._cellContainer.SuspendLayout()
                Next
                For Each brEvento In vreEventos(0)
                    brEvento._isMarked = False
                Next
                Me.WeekNumberPanel.SuspendLayout()
            Case 1
                brFecha = Me.WeekSideCalendar.SelectionRange.Start
                Do While brFecha.DayOfWeek <> DayOfWeek.Sunday
                    brFecha = brFecha.AddDays(-1)
                Loop
                For Each brCelda In vrgoObjetos(1)
                    If brCelda._isSelected Then
                        brFecha = brFecha.AddDays(brCelda._dayIndex - 1)
                        Exit For
                    End If
                Next
                For Each brSeparador In vrgoSeparadores(1)
                    brSeparador._cellContainer.SuspendLayout()
                Next
                For Each brEvento In vreEventos(1)
                    brEvento._isMarked = False
                Next
                Me.WeekScrollPanel.SuspendLayout()
            Case 2
                For Each brCelda In vrgoObjetos(2)
                    If brCelda._isSelected Then
                        brFecha = Date.FromOADate(brCelda._oleDate)
                        Exit For
                    End If
                Next
                For Each brSeparador In vrgoSeparadores(2)
                    brSeparador._cellContainer.SuspendLayout()
                Next
                For Each brEvento In vreEventos(2)
                    brEvento._isMarked = False
                Next
                Me.MonthScrollPanel.SuspendLayout()
        End Select

        brOrden = 1
        brCambios = False
        ' This query adds no user filter suffix, so the key-list check below decides which rows
        ' belong to the agenda's user.
        Using brDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943683588) & AppGlobals.Functions.FechaMySQL(brFecha, True) & StringDecoder.GetString(-943683852), True)
            For Each brFila In brDatos.Rows
                brMostrar = 0
                If CStr(brFila(StringDecoder.GetString(-943718184))).Contains(StringDecoder.GetString(-943689454) & vgIndiceUsuario & StringDecoder.GetString(-943683999)) Then
                    brPartes = Split(CStr(brFila(StringDecoder.GetString(-943718184))), StringDecoder.GetString(-943715399))
                    If brPartes.Length > 0 Then
                        For i = 0 To brPartes.Length - 1
                            If brPartes(i).Length > 0 AndAlso fn_IndiceDeClave(brPartes(i)) = vgIndiceUsuario Then
                                brMostrar = 1
                                For j = i - 1 To 0 Step -1
                                    If brPartes(j).Length > 0 AndAlso AppGlobals.GetSessionCollection().Contains(StringDecoder.GetString(-943694192) & fn_IndiceDeClave(brPartes(j))) Then
                                        brMostrar = 0
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
                ' In the hour view a shown row must also fall in the requested hour, so a 14:45
                ' row appears only when bpHora is 14. The week and exact-date views keep every
                ' shown row of the day.
                If brMostrar = 1 Then
                    brMostrar = 0
                    Select Case bpTipo
                        Case 0
                            If CDate(brFila(StringDecoder.GetString(-943716409))).Hour = bpHora Then
                                brMostrar = 1
                            End If
                        Case 1, 2
                            brMostrar = 1
                    End Select
                End If
                If brMostrar = 1 Then
                    ' bpCambios and bpOrden are passed ByRef, so new entries are recorded and each
                    ' shown row gets the next position.
                    pr_RegistrarEvento(brFila, brCambios, brOrden, bpTipo)
                End If
            Next
        End Using

        ' Disposes the appointments this load did not mark and restacks the rest. It must run
        ' after the loop, when the marks are complete.
        pr_DepurarEventos(brCambios, bpTipo)

        Select Case bpTipo
            Case 0
                For Each brSeparador In vrgoSeparadores(0)
                    brSeparador._cellContainer.ResumeLayout()
                Next
                Me.WeekNumberPanel.ResumeLayout()
            Case 1
                For Each brSeparador In vrgoSeparadores(1)
                    Try
                        ' Shows a separator's header only when its container holds appointments.
                        ' Any exception is swallowed so that ResumeLayout still runs for that
                        ' separator. The hour view leaves its headers unchanged.
                        If brSeparador._cellContainer.Controls.Count > 1 Then
                            brSeparador._cellHeader.Show()
                            brSeparador._cellHeader.BringToFront()
                        Else
                            brSeparador._cellHeader.Hide()
                        End If
                    Catch ex As Exception
                    End Try
                    brSeparador._cellContainer.ResumeLayout()
                Next
                Me.WeekScrollPanel.ResumeLayout()
            Case 2
                For Each brSeparador In vrgoSeparadores(2)
                    Try
                        If brSeparador._cellContainer.Controls.Count > 1 Then
                            brSeparador._cellHeader.Show()
                            brSeparador._cellHeader.BringToFront()
                        Else
                            brSeparador._cellHeader.Hide()
                        End If
                    Catch ex As Exception
                    End Try
                    brSeparador._cellContainer.ResumeLayout()
                Next
                Me.MonthScrollPanel.ResumeLayout()
        End Select
    End Sub

    ''' <summary>
    ''' Elimina los eventos que ya no están marcados y reordena los restantes.
    ''' </summary>
    Private Sub pr_DepurarEventos(ByVal bpCambios As Boolean, ByVal bpTipo As Byte)
        ' bpCambios is ByVal, so the True set here stays local, but it still triggers the restack
        ' when removals occurred. The index is stepped back after each Remove, as with the other
        ' 1-based collection loops.
        Dim i As Integer = 1
        Dim j As Integer
        While i <= vreEventos(bpTipo).Count
            Dim brEvento As Appointment = CType(vreEventos(bpTipo)(i), Appointment)
            If Not brEvento._isMarked Then
                brEvento.Dispose()
                vreEventos(bpTipo).Remove(i)
                bpCambios = True
                i -= 1
            End If
            i += 1
            brEvento = Nothing
        End While
        If bpCambios Then
            Dim brOrdenado As Appointment
            ' Brings panels to front in order 1 to Count, so the one with the highest order ends
            ' up on top of the z-order. Each step scans the whole collection for that order.
            For j = 1 To vreEventos(bpTipo).Count
                For Each brOrdenado In vreEventos(bpTipo)
                    If brOrdenado._slotIndex = j Then
                        brOrdenado._appointmentPanel.BringToFront()
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub pr_AgregarEventoHora(ByVal bpFila As DataRow)
        Me.va_DetectorDeMovimiento(CDate(bpFila(StringDecoder.GetString(-943716409))), CType(CInt(bpFila(StringDecoder.GetString(-943714825))), Estructuras.dcTipoObjeto))
    End Sub

    Private Sub pr_AgregarEventoSemana(ByVal bpFila As DataRow)
        Me.va_PosicionarDiaDeSemana(CDate(bpFila(StringDecoder.GetString(-943716409))).DayOfWeek + 1, CType(CInt(bpFila(StringDecoder.GetString(-943714825))), Estructuras.dcTipoObjeto))
    End Sub

    Private Sub pr_AgregarEventoDia(ByVal bpFila As DataRow)
        Me.va_PosicionarDiaDelMes(CDate(bpFila(StringDecoder.GetString(-943716409))).Date.ToOADate, CType(CInt(bpFila(StringDecoder.GetString(-943714825))), Estructuras.dcTipoObjeto))
    End Sub

    ''' <summary>
    ''' Agrega o actualiza un evento de la agenda a partir de un registro.
    ''' </summary>
    Private Sub pr_RegistrarEvento(ByVal bpFila As DataRow, ByRef bpCambios As Boolean, ByRef bpOrden As Integer, ByVal bpTipo As Byte)
        Dim brClave As String
        Dim brEvento As Appointment
        ' Key: prefix, view, owner index, separator, object index, separator, object type. View 1
        ' with owner 12, object 340 and type 5 gives the prefix, "112", separator, "340",
        ' separator, "5". The same row always maps to the same key, so reloads update it instead
        ' of duplicating it.
        brClave = StringDecoder.GetString(-943683614) & bpTipo & CStr(bpFila(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943716936) & CStr(bpFila(StringDecoder.GetString(-943717296))) & StringDecoder.GetString(-943716936) & CStr(bpFila(StringDecoder.GetString(-943717029)))
        ' A new key creates the appointment, sets its label date and status, and reports a change.
        ' An existing key only refreshes status and label, so its panel is kept.
        If Not vreEventos(bpTipo).Contains(brClave) Then
            brEvento = New Appointment(CLng(bpFila(StringDecoder.GetString(-943717056))), brClave, Me, CLng(bpFila(StringDecoder.GetString(-943717296))), _
                                       CType(CInt(bpFila(StringDecoder.GetString(-943717029))), Estructuras.dcTipoObjeto), _
                                       CType(CInt(bpFila(StringDecoder.GetString(-943714819))), Estructuras.dcTipoObjeto), _
                                       CType(CInt(bpFila(StringDecoder.GetString(-943714825))), Estructuras.dcTipoObjeto), _
                                       CStr(bpFila(StringDecoder.GetString(-943714839))), CLng(bpFila(StringDecoder.GetString(-943703060))), _
                                       CLng(bpFila(StringDecoder.GetString(-943685348))), CDate(bpFila(StringDecoder.GetString(-943716409))), bpTipo)
            brEvento.MostrarFechaProgramacion = CDate(bpFila(StringDecoder.GetString(-943716409)))
            brEvento._statusCode = CByte(bpFila(StringDecoder.GetString(-943717442)))
            vreEventos(bpTipo).Add(brEvento, brClave)
            bpCambios = True
        Else
            brEvento = CType(vreEventos(bpTipo)(brClave), Appointment)
            brEvento._statusCode = CByte(bpFila(StringDecoder.GetString(-943717442)))
            brEvento.MostrarFechaProgramacion = CDate(bpFila(StringDecoder.GetString(-943716409)))
        End If
        ' Position follows the order of the rows that pass the filter and is the same for new and
        ' existing entries. The mark keeps the appointment from being disposed by
        ' pr_DepurarEventos.
        brEvento._slotIndex = bpOrden
        brEvento._isMarked = True
        bpOrden += 1
        brEvento = Nothing
    End Sub

    ''' <summary>
    ''' Key from the hour only. Since initialization creates all 24 hour cells, rows always find an
    ''' existing cell here. The object type is registered and the cell is marked on every call.
    ''' </summary>
    Private Sub va_DetectorDeMovimiento(ByVal bpHora As Date, ByVal bpTipoObjeto As Estructuras.dcTipoObjeto)
        Dim brClave As String = "H" & bpHora.Hour
        Dim brCelda As AgendaSlot
        If Not vrgoObjetos(0).Contains(brClave) Then
            brCelda = New AgendaSlot(bpHora, Me)
            vrgoObjetos(0).Add(brCelda, brClave)
        Else
            brCelda = CType(vrgoObjetos(0)(brClave), AgendaSlot)
        End If
        brCelda.va_AgregarTipoObjeto(bpTipoObjeto)
        brCelda._isMarked = True
        brCelda = Nothing
    End Sub

    ''' <summary>
    ''' Creates a minute separator only once. Calls with a minute that already exists do nothing.
    ''' </summary>
    Private Sub va_SepararMinuto(ByVal bpMinuto As Integer)
        Dim brClave As String = StringDecoder.GetString(-943684266) & bpMinuto
        Dim brSeparador As CalendarCell
        If Not vrgoSeparadores(0).Contains(brClave) Then
            brSeparador = New CalendarCell(bpMinuto, Me)
            vrgoSeparadores(0).Add(brSeparador, brClave)
        End If
        brSeparador = Nothing
    End Sub

    ''' <summary>
    ''' Creates the weekday cell when missing, otherwise reuses it, then registers the object type
    ''' and marks it for the current refresh.
    ''' </summary>
    Private Sub va_PosicionarDiaDeSemana(ByVal bpDia As Integer, ByVal bpTipoObjeto As Estructuras.dcTipoObjeto)
        Dim brClave As String = "D" & bpDia
        Dim brCelda As AgendaSlot
        If Not vrgoObjetos(1).Contains(brClave) Then
            brCelda = New AgendaSlot(bpDia, Me)
            vrgoObjetos(1).Add(brCelda, brClave)
        Else
            brCelda = CType(vrgoObjetos(1)(brClave), AgendaSlot)
        End If
        brCelda.va_AgregarTipoObjeto(bpTipoObjeto)
        brCelda._isMarked = True
        brCelda = Nothing
    End Sub

    ''' <summary>
    ''' Fills separator collection 1 with kind 1 separators. The Double is converted with the
    ''' current culture into the key.
    ''' </summary>
    Private Sub va_PosicionarDiaExacto(ByVal bpValor As Double)
        Dim brClave As String = StringDecoder.GetString(-943685354) & bpValor
        Dim brSeparador As CalendarCell
        If Not vrgoSeparadores(1).Contains(brClave) Then
            brSeparador = New CalendarCell(bpValor, Me, 1)
            vrgoSeparadores(1).Add(brSeparador, brClave)
        End If
        brSeparador = Nothing
    End Sub

    ''' <summary>
    ''' Exact-date cells are created on demand as rows arrive, so their collection order follows the
    ''' query's row order. The value is already a whole day, so "R" plus bpDia matches the key the
    ''' constructor computes.
    ''' </summary>
    Private Sub va_PosicionarDiaDelMes(ByVal bpDia As Double, ByVal bpTipoObjeto As Estructuras.dcTipoObjeto)
        Dim brClave As String = "R" & bpDia
        Dim brCelda As AgendaSlot
        If Not vrgoObjetos(2).Contains(brClave) Then
            brCelda = New AgendaSlot(bpDia, Me)
            vrgoObjetos(2).Add(brCelda, brClave)
        Else
            brCelda = CType(vrgoObjetos(2)(brClave), AgendaSlot)
        End If
        brCelda.va_AgregarTipoObjeto(bpTipoObjeto)
        brCelda._isMarked = True
        brCelda = Nothing
    End Sub

    ''' <summary>
    ''' Fills separator collection 2 with kind 2 separators, created once per value.
    ''' </summary>
    Private Sub va_DetectorDeMovimientoDiaExacto(ByVal bpValor As Double)
        Dim brClave As String = StringDecoder.GetString(-943685341) & bpValor
        Dim brSeparador As CalendarCell
        If Not vrgoSeparadores(2).Contains(brClave) Then
            brSeparador = New CalendarCell(bpValor, Me, 2)
            vrgoSeparadores(2).Add(brSeparador, brClave)
        End If
        brSeparador = Nothing
    End Sub

    ''' <summary>
    ''' Marca la celda seleccionada y desmarca las demás.
    ''' </summary>
    Private Sub pr_SeleccionarCelda(ByVal bpClave As String, ByVal bpTipo As Byte)
        ' One pass highlights the matching cell and resets the others, so an unknown or empty key
        ' deselects everything. Restarting PendingTimer on each selection debounces: quick
        ' successive selections load appointments only for the last one.
        Dim brCelda As AgendaSlot
        For Each brCelda In vrgoObjetos(bpTipo)
            If brCelda._slotKey = bpClave Then
                brCelda._slotPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
                brCelda._slotPanel.ForeColor = AppGlobals.ColorPalette.TextoMarco
                brCelda._isSelected = True
                brCelda._slotPanel.Select()
                Me.PendingTimer.Stop()
                Me.PendingTimer.Start()
            Else
                brCelda._slotPanel.BackColor = Color.Transparent
                brCelda._slotPanel.ForeColor = Color.Black
                brCelda._isSelected = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marca el separador seleccionado y desmarca los demás.
    ''' </summary>
    Private Sub pr_SeleccionarSeparador(ByVal bpClave As String, ByVal bpSinEventos As Boolean, ByVal bpTipo As Byte)
        ' bpSinEventos True only highlights. False also selects the appointment in the container's
        ' second-last child. That selection calls back here with True, which stops the recursion,
        ' and an empty container just focuses the header.
        Dim brSeparador As CalendarCell
        For Each brSeparador In vrgoSeparadores(bpTipo)
            If brSeparador.eEtiqueta = bpClave Then
                brSeparador._cellHeader.BackColor = Color.FromArgb(255, 224, 224, 224)
                brSeparador._isSelected = True
                If Not bpSinEventos Then
                    If brSeparador._cellContainer.Controls.Count > 1 Then
                        pr_SeleccionarEvento(CStr(brSeparador._cellContainer.Controls(brSeparador._cellContainer.Controls.Count - 2).Tag), brSeparador._cellKind)
                    Else
                        brSeparador._cellHeader.Select()
                    End If
                End If
            Else
                brSeparador._cellHeader.BackColor = Color.Transparent
                brSeparador._isSelected = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marca el evento seleccionado y desmarca los demás.
    ''' </summary>
    Private Sub pr_SeleccionarEvento(ByVal bpClave As String, ByVal bpTipo As Byte)
        ' Highlights the matching appointment, highlights its separator through _groupKey and
        ' focuses its panel. All other appointments are reset.
        Dim brEvento As Appointment
        For Each brEvento In vreEventos(bpTipo)
            If brEvento._appointmentKey = bpClave Then
                brEvento._appointmentPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
                brEvento._appointmentPanel.ForeColor = AppGlobals.ColorPalette.TextoMarco
                brEvento._isSelected = True
                pr_SeleccionarSeparador(brEvento._groupKey, True, bpTipo)
                brEvento._appointmentPanel.Select()
            Else
                brEvento._appointmentPanel.BackColor = Color.Transparent
                brEvento._appointmentPanel.ForeColor = Color.Black
                brEvento._isSelected = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves to the next cell in collection order. Nothing happens at the last cell or when no cell
    ''' is selected. Hidden hour cells are still visited.
    ''' </summary>
    Private Sub pr_CeldaSiguiente(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = 1 To vrgoObjetos(bpTipo).Count
            Dim brCelda As AgendaSlot = CType(vrgoObjetos(bpTipo)(i), AgendaSlot)
            If brCelda._isSelected Then
                If i + 1 <= vrgoObjetos(bpTipo).Count Then
                    pr_SeleccionarCelda(CType(vrgoObjetos(bpTipo)(i + 1), AgendaSlot)._slotKey, bpTipo)
                    Exit Sub
                End If
            End If
            brCelda = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves to the previous cell in collection order. Nothing happens at the first cell or when no
    ''' cell is selected.
    ''' </summary>
    Private Sub pr_CeldaAnterior(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = vrgoObjetos(bpTipo).Count To 1 Step -1
            Dim brCelda As AgendaSlot = CType(vrgoObjetos(bpTipo)(i), AgendaSlot)
            If brCelda._isSelected Then
                If i - 1 >= 1 Then
                    pr_SeleccionarCelda(CType(vrgoObjetos(bpTipo)(i - 1), AgendaSlot)._slotKey, bpTipo)
                    Exit Sub
                End If
            End If
            brCelda = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves to the next separator with bpSinEventos False, so it also selects that separator's
    ''' last appointment when it has one.
    ''' </summary>
    Private Sub pr_SeparadorSiguiente(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = 1 To vrgoSeparadores(bpTipo).Count
            Dim brSeparador As CalendarCell = CType(vrgoSeparadores(bpTipo)(i), CalendarCell)
            If brSeparador._isSelected Then
                If i + 1 <= vrgoSeparadores(bpTipo).Count Then
                    pr_SeleccionarSeparador(CType(vrgoSeparadores(bpTipo)(i + 1), CalendarCell).eEtiqueta, False, bpTipo)
                    Exit Sub
                End If
            End If
            brSeparador = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves to the previous separator the same way, selecting its last appointment when it has
    ''' one.
    ''' </summary>
    Private Sub pr_SeparadorAnterior(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = vrgoSeparadores(bpTipo).Count To 1 Step -1
            Dim brSeparador As CalendarCell = CType(vrgoSeparadores(bpTipo)(i), CalendarCell)
            If brSeparador._isSelected Then
                If i - 1 >= 1 Then
                    pr_SeleccionarSeparador(CType(vrgoSeparadores(bpTipo)(i - 1), CalendarCell).eEtiqueta, False, bpTipo)
                    Exit Sub
                End If
            End If
            brSeparador = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Selects the next appointment in collection order, which follows creation order and not
    ''' _slotIndex. It highlights that appointment's separator first and then the appointment.
    ''' </summary>
    Private Sub pr_EventoSiguiente(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = 1 To vreEventos(bpTipo).Count
            Dim brEvento As Appointment = CType(vreEventos(bpTipo)(i), Appointment)
            If brEvento._isSelected Then
                If i + 1 <= vreEventos(bpTipo).Count Then
                    pr_SeleccionarSeparador(CType(vreEventos(bpTipo)(i + 1), Appointment)._groupKey, True, bpTipo)
                    pr_SeleccionarEvento(CType(vreEventos(bpTipo)(i + 1), Appointment)._appointmentKey, bpTipo)
                    Exit Sub
                End If
            End If
            brEvento = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Selects the previous appointment in collection order, highlighting its separator first.
    ''' </summary>
    Private Sub pr_EventoAnterior(ByVal bpTipo As Byte)
        Dim i As Integer
        For i = vreEventos(bpTipo).Count To 1 Step -1
            Dim brEvento As Appointment = CType(vreEventos(bpTipo)(i), Appointment)
            If brEvento._isSelected Then
                If i - 1 >= 1 Then
                    pr_SeleccionarSeparador(CType(vreEventos(bpTipo)(i - 1), Appointment)._groupKey, True, bpTipo)
                    pr_SeleccionarEvento(CType(vreEventos(bpTipo)(i - 1), Appointment)._appointmentKey, bpTipo)
                    Exit Sub
                End If
            End If
            brEvento = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Abre el objeto asociado al evento de la agenda.
    ''' </summary>
    Private Sub pr_AbrirEvento(ByVal bpEvento As Appointment)
        ' Single-user mode never opens objects. The server time is read first because the
        ' scheduled date is compared with the server's date and not the local one.
        If Not vgbMostrarTodos Then Exit Sub
        Dim brEvento As Appointment
        Dim brLinea As clsLineaFlujoTrabajo
        Dim brIndice As Long
        Dim brTipo As Estructuras.dcTipoObjeto
        Dim brHoraServidor As Date = AppGlobals.Connection.HoraServidor()
        brEvento = bpEvento
        brIndice = brEvento._eventId
        brTipo = brEvento._eventType
        ' A workflow line with status 2 that is scheduled after today's server date opens with its
        ' start-document index, unless its activity is a start or an end.
        If brTipo = Estructuras.dcTipoObjeto.LineaFlujoTrabajo Then
            If brEvento._statusCode = 2 Then
                brLinea = New clsLineaFlujoTrabajo(brEvento._eventId, AppGlobals.Connection)
                If brLinea.FechaProgramacion.Date > brHoraServidor.Date Then
                    Select Case brLinea.TipoActividad
                        Case Estructuras.acTipoActividad.Inicio, Estructuras.acTipoActividad.Fin
                        Case Else
                            brIndice = brLinea.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo
                    End Select
                End If
            End If
        End If
        ' When CheckObjectAccess returns False, the agenda reloads both the cells and the selected
        ' cell's appointments.
        If Not AppGlobals.CheckObjectAccess(brEvento._flowId, brEvento._ownerId, brEvento._eventType, brIndice, False) Then
            ActualizarPendientes(True)
        End If
        brEvento = Nothing
    End Sub

    ''' <summary>
    ''' Obtiene el panel del separador que corresponde a un valor.
    ''' </summary>
    Private Function fn_PanelSeparador(ByVal bpValor As Double, ByRef bpClave As String, ByVal bpTipo As Byte) As Panel
        ' In view 0 the value is rounded down to ten minutes: 37 gives Int(3.7) * 10 = 30. Views 1
        ' and 2 append the value as it is. A missing key makes the collection lookup throw.
        ' bpClave returns the found separator's key.
        Dim brClave As String = StringDecoder.GetString(-943684230) & bpTipo
        Select Case bpTipo
            Case 0
                brClave &= CInt(Int(bpValor / 10) * 10)
            Case 1, 2
                brClave &= bpValor
        End Select
        Dim brSeparador As CalendarCell = CType(vrgoSeparadores(bpTipo)(brClave), CalendarCell)
        bpClave = brSeparador.eEtiqueta
        Return brSeparador._cellContainer
    End Function

    ''' <summary>
    ''' Procesa las teclas de navegación de la agenda.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' A disabled form gets default key handling only.
        If Not Me.Enabled Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
        ' 256 and 260 are the Win32 key-down and system-key-down messages, so key releases are
        ' ignored.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Escape
                    Me.Close()
                    Return True
                ' Ctrl+Left and Ctrl+Right move MonthCalendar by one day. Its DateChanged event
                ' then syncs the other calendar and schedules a reload. Only Escape returns True,
                ' so every other key also reaches the base handler.
                Case Keys.Control Or Keys.Left
                    Me.MonthCalendar.SelectionStart = DateAdd(DateInterval.Day, -1, Me.MonthCalendar.SelectionStart)
                    Me.MonthCalendar.SelectionEnd = Me.MonthCalendar.SelectionStart
                Case Keys.Control Or Keys.Right
                    Me.MonthCalendar.SelectionStart = DateAdd(DateInterval.Day, 1, Me.MonthCalendar.SelectionStart)
                    Me.MonthCalendar.SelectionEnd = Me.MonthCalendar.SelectionStart
                ' Ctrl+Tab cycles hour, week, exact date and back to hour. Ctrl+Shift+Tab cycles
                ' the other way.
                Case Keys.Control Or Keys.Tab
                    Select Case vgbTipoAgenda
                        Case 0
                            pr_CambiarTipoVista(Me.WeekViewLabel.Name)
                        Case 1
                            pr_CambiarTipoVista(Me.MonthViewLabel.Name)
                        Case 2
                            pr_CambiarTipoVista(Me.DayViewLabel.Name)
                    End Select
                Case Keys.Control Or Keys.Shift Or Keys.Tab
                    Select Case vgbTipoAgenda
                        Case 0
                            pr_CambiarTipoVista(Me.MonthViewLabel.Name)
                        Case 1
                            pr_CambiarTipoVista(Me.DayViewLabel.Name)
                        Case 2
                            pr_CambiarTipoVista(Me.WeekViewLabel.Name)
                    End Select
                Case Else
                    ' The focused control's tag must be longer than four characters. Its first
                    ' three characters choose cell, separator or appointment navigation: Up and
                    ' Down move through the rows, and for appointments Left and Right move through
                    ' the entries.
                    If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Tag IsNot Nothing AndAlso CStr(Me.ActiveControl.Tag).Length > 4 Then
                        Select Case CStr(Me.ActiveControl.Tag).Substring(0, 3)
                            Case StringDecoder.GetString(-943683608)
                                Select Case keyData
                                    Case Keys.Down
                                        pr_CeldaSiguiente(vgbTipoAgenda)
                                    Case Keys.Up
                                        pr_CeldaAnterior(vgbTipoAgenda)
                                End Select
                            Case StringDecoder.GetString(-943684230)
                                Select Case keyData
                                    Case Keys.Down
                                        pr_SeparadorSiguiente(vgbTipoAgenda)
                                    Case Keys.Up
                                        pr_SeparadorAnterior(vgbTipoAgenda)
                                End Select
                            Case StringDecoder.GetString(-943683614)
                                Select Case keyData
                                    Case Keys.Right
                                        pr_EventoSiguiente(vgbTipoAgenda)
                                    Case Keys.Left
                                        pr_EventoAnterior(vgbTipoAgenda)
                                    Case Keys.Down
                                        pr_SeparadorSiguiente(vgbTipoAgenda)
                                    Case Keys.Up
                                        pr_SeparadorAnterior(vgbTipoAgenda)
                                End Select
                        End Select
                    End If
            End Select
        End If
        ' Keys are always passed on after handling, except Escape.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Eventos"


    ''' <summary>
    ''' Destruye los objetos almacenados
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BorrarTodo()
        ' Timers stop first so that no tick touches the collections after they are set to Nothing.
        ' After this, any method that indexes them throws, so it must be the form's last use.
        Me.RefreshTimer.Stop()
        Me.PendingTimer.Stop()
        Me.MonthRefreshTimer.Stop()
        Dim i As Integer
        For i = 0 To 2
            ' Appointments are emptied before separators and cells, and each collection is cleared
            ' before its reference is dropped.
            pr_VaciarColeccionDeEventos(Me.vreEventos(i))
            pr_VaciarColeccionDeEtiquetas(Me.vrgoSeparadores(i))
            pr_VaciarColeccionDeTitulos(Me.vrgoObjetos(i))
            vrgoObjetos(i) = Nothing
            vrgoSeparadores(i) = Nothing
            vreEventos(i) = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Procedimiento que se manda llamar para vaciar los objetos visuales de un grupo ordenado.
    ''' </summary>
    ''' <param name="brGrupoOrdenado">Grupo ordenado que contiene los elementos que se desean destruir</param>
    ''' <remarks></remarks>
    Private Sub pr_VaciarColeccionDeTitulos(ByVal brGrupoOrdenado As Collection)
        ' Each element is cast to AgendaSlot, so the collection must hold only cells. The
        ' references are released with Clear after every element is disposed.
        Dim brElemento As AgendaSlot
        For Each brElemento In brGrupoOrdenado
            brElemento.Dispose()
        Next
        brGrupoOrdenado.Clear()
    End Sub

    ''' <summary>
    ''' Procedimiento que se manda llamar para vaciar los objetos visuales de un grupo ordenado.
    ''' </summary>
    ''' <param name="brGrupoOrdenado">Grupo ordenado que contiene los elementos que se desean destruir</param>
    ''' <remarks></remarks>
    Private Sub pr_VaciarColeccionDeEtiquetas(ByVal brGrupoOrdenado As Collection)
        ' Each element is cast to CalendarCell, so only separator collections may be passed.
        Dim brElemento As CalendarCell
        For Each brElemento In brGrupoOrdenado
            brElemento.Dispose()
        Next
        brGrupoOrdenado.Clear()
    End Sub

    ''' <summary>
    ''' Procedimiento que se manda llamar para vaciar los objetos visuales de un grupo ordenado.
    ''' </summary>
    ''' <param name="brGrupoOrdenado">Grupo ordenado que contiene los elementos que se desean destruir</param>
    ''' <remarks></remarks>
    Private Sub pr_VaciarColeccionDeEventos(ByVal brGrupoOrdenado As Collection)
        ' Each element is cast to Appointment, so only appointment collections may be passed.
        Dim brElemento As Appointment
        For Each brElemento In brGrupoOrdenado
            brElemento.Dispose()
        Next
        brGrupoOrdenado.Clear()
    End Sub

    ''' <summary>
    ''' In all-users mode a visible form saves its window options, hides and cancels the close,
    ''' bringing back the main window unless it is minimized. In single-user mode everything is
    ''' disposed and the form closes. Abierto is cleared in both cases.
    ''' </summary>
    Private Sub frmAgenda_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If vgbMostrarTodos Then
            If Me.Visible = True Then
                AppGlobals.Languages.GuardarOpcionesVentana(Me, 1)
                Me.Hide()
                e.Cancel = True
                If AppGlobals.MainForm.WindowState = FormWindowState.Minimized Then
                    'No se muestra nada
                Else
                    AppGlobals.MainForm.Show()
                    AppGlobals.MainForm.Activate()
                End If
            End If
        Else
            Call BorrarTodo()
        End If
        Me.Abierto = False
    End Sub

    ''' <summary>
    ''' Evento que se manda llamar cuando cambia de día el calendario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub e_CambioDeDia(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateChanged, WeekSideCalendar.DateChanged

        'Se valida que la Agenda ya esté cargada.
        If Not Me.vgbCargandoAgendaAnual Then
            ' Also ignores the DateChanged events raised while initialization sets the calendar
            ' dates.
            Exit Sub
        End If

        If vrbCambiandoProgramación Then Exit Sub
        vrbCambiandoProgramación = True

        Dim brSeleccionarDia As System.Windows.Forms.MonthCalendar
        ' Either calendar may be the sender. Its start date is then copied to both calendars so
        ' they stay in sync.
        brSeleccionarDia = CType(sender, System.Windows.Forms.MonthCalendar)
        Dim brFechaCalendario As Date
        brFechaCalendario = brSeleccionarDia.SelectionRange.Start.Date

        Me.MonthCalendar.SetDate(brFechaCalendario)
        Me.WeekSideCalendar.SetDate(brFechaCalendario)

        ' Restarting rather than calling the load directly means several quick date changes cause
        ' only one reload.
        Me.RefreshTimer.Stop()
        'Esperar 3 décimas de segundo luego comenzar la carga de la agenda para el dia en cuestión.
        Me.RefreshTimer.Start()

        vrbCambiandoProgramación = False

    End Sub

    ''' <summary>
    ''' Cuando el tiempo definido termina, se carga la programación según el tipo de la agenda.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' While the application is stopped the tick returns before Stop, so the timer keeps
        ' ticking and the load runs on a later tick.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        ' Stopping first makes the timer one-shot until a date change, a view change or Cargar
        ' starts it again.
        Me.RefreshTimer.Stop()
        Me.pr_CargarProgramacion()
    End Sub

    ''' <summary>
    ''' Dispatches the cell refresh for the current view. That refresh restores the selection, which
    ''' in turn restarts PendingTimer for the appointments.
    ''' </summary>
    Private Sub pr_CargarProgramacion()
        Select Case Me.vgbTipoAgenda
            Case 0
                Me.pr_RevisarDetectoresDeMovimiento()
            Case 1
                Me.pr_RevisarDetectoresDeMovimientoSemanal()
            Case 2
                pr_RevisarDetectoresDeMovimientoDiaExacto()
        End Select
    End Sub

    ''' <summary>
    ''' Cuando el tiempo definido termina, los pendientes podrán recargarse.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PendingTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PendingTimer.Tick
        ' Reloads only the selected cell's appointments (False), without re-checking the cells.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        Me.PendingTimer.Stop()
        Me.ActualizarPendientes(False)
    End Sub

    ''' <summary>
    ''' Procedimiento que se manda llamar cuando se programa un timer por recargar la programación.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MonthRefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthRefreshTimer.Tick
        ' Same work as PendingTimer: it reloads only the selected cell's appointments.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        Me.MonthRefreshTimer.Stop()
        Me.ActualizarPendientes(False)
    End Sub

    Private Sub e_SeleccionarCeldaHora(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender must be a Control whose Tag holds a cell key. The following handlers pass
        ' their tags on the same way, with the view index fixed by the handler.
        Me.pr_SeleccionarCelda(CStr(CType(sender, Control).Tag), 0)
    End Sub

    Private Sub e_SeleccionarCeldaSemana(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarCelda(CStr(CType(sender, Control).Tag), 1)
    End Sub

    Private Sub e_SeleccionarCeldaDia(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarCelda(CStr(CType(sender, Control).Tag), 2)
    End Sub

    Private Sub e_SeleccionarSeparadorHora(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarSeparador(CStr(CType(sender, Control).Tag), False, 0)
    End Sub

    Private Sub e_SeleccionarSeparadorSemana(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarSeparador(CStr(CType(sender, Control).Tag), False, 1)
    End Sub

    Private Sub e_SeleccionarSeparadorDia(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarSeparador(CStr(CType(sender, Control).Tag), False, 2)
    End Sub

    Private Sub e_SeleccionarEventoHora(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarEvento(CStr(CType(sender, Control).Tag), 0)
    End Sub

    Private Sub e_SeleccionarEventoSemana(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarEvento(CStr(CType(sender, Control).Tag), 1)
    End Sub

    Private Sub e_SeleccionarEventoDia(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_SeleccionarEvento(CStr(CType(sender, Control).Tag), 2)
    End Sub

    Private Sub e_AbrirEventoHora(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The tag must be a key in vreEventos(0). A missing key makes the collection lookup throw
        ' before pr_AbrirEvento runs.
        Me.pr_AbrirEvento(CType(Me.vreEventos(0)(CStr(CType(sender, Control).Tag)), Appointment))
    End Sub

    Private Sub e_AbrirEventoSemana(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_AbrirEvento(CType(Me.vreEventos(1)(CStr(CType(sender, Control).Tag)), Appointment))
    End Sub

    Private Sub e_AbrirEventoDia(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.pr_AbrirEvento(CType(Me.vreEventos(2)(CStr(CType(sender, Control).Tag)), Appointment))
    End Sub


    ''' <summary>
    ''' Actualiza los elementos de la programación.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ActualizarPendientes(ByVal RevisarHoras As Boolean)

        ' True re-runs the cell refresh first, which restores the selection and restarts
        ' PendingTimer. The appointments of the selected cell are then loaded immediately below.
        If RevisarHoras Then
            Select Case vgbTipoAgenda
                Case 0
                    pr_RevisarDetectoresDeMovimiento()
                Case 1
                    pr_RevisarDetectoresDeMovimientoSemanal()
                Case 2
                    pr_RevisarDetectoresDeMovimientoDiaExacto()
            End Select
        End If

        'Se cargan los eventos por hora, semana o día.
        Select Case vgbTipoAgenda
            ' The hour view passes the selected cell's hour, so only rows within that hour are
            ' loaded. The other views pass 0, which pr_CambioFechaEvento does not use. Nothing is
            ' loaded when no cell is selected.
            Case 0
                Dim brCelda As AgendaSlot
                For Each brCelda In Me.vrgoObjetos(0)
                    If brCelda._isSelected Then
                        Call Me.pr_CambioFechaEvento(vgbTipoAgenda, brCelda._slotTime.Hour)
                    End If
                Next
            Case 1, 2
                Dim brCelda As AgendaSlot
                For Each brCelda In Me.vrgoObjetos(vgbTipoAgenda)
                    If brCelda._isSelected Then
                        Call Me.pr_CambioFechaEvento(vgbTipoAgenda, 0)
                    End If
                Next
        End Select
    End Sub


#Region "Cambio de tipo de agenda"


    ''' <summary>
    ''' Muestra el panel de la programación según el tipo de la agenda.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub pr_MostrarTipoProgramacion()
        ' Shows the panel of the current view and highlights its label with the frame colours,
        ' resetting the other two labels to black on white.
        Select Case Me.vgbTipoAgenda
            Case 0 'por hora
                Me.DayViewPanel.Show()
                Me.WeekViewPanel.Hide()
                Me.MonthViewPanel.Hide()
                Me.DayViewLabel.BackColor = AppGlobals.ColorPalette.FondoMarco
                Me.DayViewLabel.ForeColor = AppGlobals.ColorPalette.TextoMarco
                Me.WeekViewLabel.BackColor = Color.White
                Me.WeekViewLabel.ForeColor = Color.Black
                Me.MonthViewLabel.BackColor = Color.White
                Me.MonthViewLabel.ForeColor = Color.Black
            Case 1 ' Por semana
                Me.DayViewPanel.Hide()
                Me.WeekViewPanel.Show()
                Me.MonthViewPanel.Hide()
                Me.DayViewLabel.BackColor = Color.White
                Me.DayViewLabel.ForeColor = Color.Black
                Me.WeekViewLabel.BackColor = AppGlobals.ColorPalette.FondoMarco
                Me.WeekViewLabel.ForeColor = AppGlobals.ColorPalette.TextoMarco
                Me.MonthViewLabel.BackColor = Color.White
                Me.MonthViewLabel.ForeColor = Color.Black
            Case 2 'por día exacto
                Me.DayViewPanel.Hide()
                Me.WeekViewPanel.Hide()
                Me.MonthViewPanel.Show()
                Me.DayViewLabel.BackColor = Color.White
                Me.DayViewLabel.ForeColor = Color.Black
                Me.WeekViewLabel.BackColor = Color.White
                Me.WeekViewLabel.ForeColor = Color.Black
                Me.MonthViewLabel.BackColor = AppGlobals.ColorPalette.FondoMarco
                Me.MonthViewLabel.ForeColor = AppGlobals.ColorPalette.TextoMarco
        End Select
    End Sub

    ''' <summary>
    ''' Selecciona el cambio del tipo de programación.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub e_CambioTipoVista(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DayViewLabel.Click, WeekViewLabel.Click, MonthViewLabel.Click
        ' The clicked label's name selects the view.
        Me.pr_CambiarTipoVista(CType(sender, Control).Name)
    End Sub

    ''' <summary>
    ''' An unknown name leaves the view unchanged, but the value is still saved and the display
    ''' still refreshed. The saved value is read back at initialization in all-users mode.
    ''' </summary>
    Private Sub pr_CambiarTipoVista(ByVal bpNombre As String)
        Select Case bpNombre
            Case Me.DayViewLabel.Name
                Me.vgbTipoAgenda = 0
            Case Me.WeekViewLabel.Name
                Me.vgbTipoAgenda = 1
            Case Me.MonthViewLabel.Name
                Me.vgbTipoAgenda = 2
        End Select
        Call AppGlobals.WriteKeyValue("tvTipoVista Agenda", vgbTipoAgenda)
        Call pr_MostrarTipoProgramacion()

        ' Restarting RefreshTimer loads the new view's data on its next tick.
        Me.RefreshTimer.Stop()
        Me.RefreshTimer.Start()
    End Sub

#End Region

#End Region

End Class
