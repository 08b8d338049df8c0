' Shows one LineCaptureControl per event row under a parent location and pairs each with a
' ButtonBar button. The button's ItemName ("Obj" & id) is also the child's Name in ContentPanel,
' and most methods rely on that shared name to find the child. LoadContext sets the company,
' object and content context first. SetScheduleId or SyncSchedule then reload the rows through
' ShowEvents, which clears the buttons and children and rebuilds them with AddEventItem. Each
' child's RecordChanged, StatusChanged and Closed events come back here and are relayed as this
' control's StateChanged and Refreshed events.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class EventScheduler
#Region " Constructor "

    Public Sub New()
        ' All painting is done in WM_PAINT with double buffering and user painting, and
        ' UpdateStyles applies these flags, so showing and hiding many children flickers less.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.UserPaint Or _
        ControlStyles.DoubleBuffer, True)
        UpdateStyles()
        'Esta llamada es exigida por el Diseñador Windows Forms.
        Me.InitializeComponent()
    End Sub
#End Region

#Region " Propiedades internas "
#Region "Propiedades del usuario"
    Private _initialized As Boolean = False
    Private _loading As Boolean = False
    Private _companyId As Long
    ''' <summary>
    ''' Parent location whose child rows in DatosUbicaciones are listed; every query here and each
    ''' child's LoadEvent use it.
    ''' </summary>
    Private _parentLocationId As Long
    ''' <summary>
    ''' Kept by SetDateRange so that children created later (in OnItemsSelected and after
    ''' SyncSchedule) get the same range; until then it holds the default DateTime.
    ''' </summary>
    Private _startDate As DateTime
    Private _endDate As DateTime
    Private _objectId As Long
    Private _contentId As Long
    Private _keepValue As Boolean
#End Region

#Region "Propiedades calculadas"
    ''' <summary>
    ''' Handed to each new child through LoadCompany; after ClearAll it is Nothing until LoadContext
    ''' runs again.
    ''' </summary>
    Private _dashboard As CaptureDashboard
#End Region
#End Region


#Region " Rutinas Públicas "

    ''' <summary>
    ''' Asigna los valores de funcionamiento del control
    ''' </summary>
    Public Sub LoadContext(ByVal companyId As Long, ByVal objectId As Long, ByVal contentId As Long, ByVal dashboard As CaptureDashboard)
        _companyId = companyId
        Me._dashboard = dashboard
        Me._objectId = objectId
        Me._contentId = contentId
        If Not Me._initialized Then
            Me._initialized = True
        End If
        ' MantenerValor is read only for a positive content id, from the first row; Rows(0) throws
        ' if no row exists for that IdContenido, and only a stored byte of 1 gives True.
        If Me._contentId > 0 Then
            Using dt As DataTable = Connection.Consultar("SELECT * FROM DatosContenidos WHERE IdContenido=" & Me._contentId, True)
                With dt.Rows(0)
                    Me._keepValue = (CByte(.Item("MantenerValor")) = 1)
                End With
            End Using
        End If
    End Sub
#Region "Rutinas de visualización"
    ''' <summary>Agrega un evento temporal al timeLine atendiendo a la ficha que está siendo capturada</summary>
    Public Sub LoadButtonBar()
        ' Nothing is passed as the group argument, so the bar is loaded for the company alone.
        Me.ButtonBar.LoadUnnamedGroup(Me._companyId, Nothing)
    End Sub

    ''' <summary>Quita la ubicación actual del TimeLine al objeto vacio</summary>
    Public Sub ClearAll()
        ' Dropping the dashboard first means any child added before the next LoadContext is
        ' created with Nothing as its dashboard.
        Me._dashboard = Nothing
        Me.RemoveEventControls()
        Me.ButtonBar.ClearButtons()
    End Sub

    ''' <summary>
    ''' Bloquea ó desbloquea el timeLine
    ''' </summary>
    Public Sub SetEditMode(ByVal enableControls As Boolean)
        ' Add is visible only when editing is on and the license grants "A0100036" for the
        ' company; TNNEXT is shown in the opposite state, only while editing is off.
        Me.ButtonBar.AgregarVisible = (enableControls = True And LicenseManager.HasPermission("A0100036", _companyId))
        Functions.BotonVisible(Me.TitleStrip, "TNNEXT", (enableControls = False), False)


        Functions.BloquearVentana(Me, (enableControls = False))
        ' Each button's ItemName looks up the child of the same name, so a button without its
        ' child control would fail here.
        If Me.ButtonBar._isReady Then
            For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
                CType(Me.ContentPanel.Controls(u.ItemName), LineCaptureControl).SetEditMode(enableControls)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Visualiza el tipo de fecha que se está mostrando inicialmente
    ''' </summary>
    ''' <param name="dateType">
    ''' Tipo de fecha a habilitar:
    ''' <list type="bullet">
    ''' <item>True: Mostrar la fecha de origen de los eventos</item>
    ''' <item>False: Mostrar la fecha del evento atendiendo al tipo del mismo</item>
    ''' </list>
    ''' </param>
    ''' <param name="parentId">
    ''' Identificador del objeto a visualizar.
    ''' Si el identificador es mayor que 0, las ubicaciones que se muestran son las del objeto indicado
    ''' </param>
    Public Sub SetScheduleId(ByVal dateType As Boolean, ByVal parentId As Long)
        Me._loading = True
        Me._parentLocationId = parentId
        ' With dateType True the parent resets to 0 and nothing is reloaded; with False the given
        ' id is kept and ShowEvents rebuilds, e.g. SetScheduleId(False, 42) lists the children of
        ' 42.
        If dateType Then
            Me._parentLocationId = 0
        Else
            Me.ShowEvents()
        End If
        Me._loading = False
    End Sub

    ''' <summary>
    ''' Visualizar los eventos del timeLine
    ''' <seealso cref="SetScheduleId"/>
    ''' </summary>
    Private Sub ShowEvents()
        ' Layout is suspended and drawing is turned off so the bar and panel do not repaint once
        ' per added item.
        Me.ContentPanel.SuspendLayout()
        Me.ButtonBar.Dibujar = False
        ' Rows are ordered by FechaUbicacion, which sets the order of the buttons.
        Using dt As DataTable = Connection.Consultar("SELECT * FROM DatosUbicaciones WHERE IdUbicacionpadre=" & Me._parentLocationId & " ORDER BY FechaUbicacion", True)
            With Me.ButtonBar
                .Dibujar = False
                ' The Id of the selected button is saved before clearing so the same item can be
                ' reselected after the rebuild; it stays 0 when the bar is empty.
                Dim lngUbicacion As Long = 0
                If .TotalBotones > 0 Then
                    lngUbicacion = CType(._buttons.Item(.BotonSeleccionado), ButtonListPanel.ListButton).Id
                End If
                .ClearButtons()
                Me.RemoveEventControls()
                For Each row As DataRow In dt.Rows
                    ' IdUbicacion text becomes the label and FechaUltimaModificacion becomes the
                    ' location id; a stored 0 makes AddEventItem create a negative temporary id.
                    Me.AddEventItem(CStr(row.Item("IdUbicacion")), CLng(row.Item("FechaUltimaModificacion")), CType(CByte(row.Item("IdTipoEvento")), srTipoEvento))
                Next
                .Dibujar = True
                .Show()
                Me.ButtonBar.SelectItem(CInt(lngUbicacion), False, False)
            End With
        End Using
        Me.ButtonBar.Dibujar = True
        Me.ContentPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Dibuja una ubicación en el control para la ubicación y tipo de evento especificado
    ''' </summary>
    ''' <param name="label">Etiqueta del evento</param>
    ''' <param name="locationId">Identificador de la ubicación a añadir</param>
    ''' <param name="eventType">Tipo de evento a añadir</param>
    Private Sub AddEventItem(ByVal label As String, ByVal locationId As Long, ByVal eventType As srTipoEvento)
        ' Stored ids are positive, so a missing id is replaced by a random one from -5,000,000 to
        ' -1; the loop redraws while "Obj" & id already names a button.
        If locationId = 0 Then
            ' Rnd(-1) resets the generator and Randomize then seeds it with the button count, so
            ' the same count gives the same sequence, e.g. with 3 buttons the seed is 3.
            Rnd(-1)
            Randomize(CDbl(Me.ButtonBar.TotalBotones))
            Do
                locationId = -CLng(Int(Rnd() * 5000000) + 1)
                For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
                    If u.ItemName = "Obj" & locationId Then
                        Continue Do
                    End If
                Next
                Exit Do
            Loop
        End If
        ' The id serves as both button Id and value, and "Obj" & id is reused as the child's Name
        ' so that later lookups by name match.
        Me.ButtonBar.AddButton(locationId, "Obj" & locationId, label, locationId, String.Empty)
        Dim ctlEvento As New LineCaptureControl
        With ctlEvento
            ' Company and dashboard are set before LoadEvent, and the child stays hidden until
            ' ButtonBar_ButtonSelected shows it.
            .LoadCompany(Me._companyId, Me._objectId, Me._dashboard)
            .Dock = DockStyle.Fill
            .Visible = False
            .Name = "Obj" & locationId
            .LoadEvent(locationId, eventType, _parentLocationId)
            ' These three subscriptions must be removed in RemoveEventControls and
            ' OnRemoveRequested before the child is disposed.
            AddHandler ctlEvento.RecordChanged, AddressOf Me.OnEventChanged
            AddHandler ctlEvento.StatusChanged, AddressOf Me.OnButtonsRedraw
            AddHandler ctlEvento.Closed, AddressOf Me.OnRemoveRequested
        End With
        Me.ContentPanel.Controls.Add(ctlEvento)
        ctlEvento.BringToFront()
        ctlEvento = Nothing
    End Sub

    ''' <summary>
    ''' Dispose takes a child out of ContentPanel.Controls and later items shift down one index, so
    ''' i is decremented to check the same slot again. Example: [A as LineCaptureControl, B as
    ''' another control]: A is disposed at 0, B moves to 0 and is skipped, and the loop ends.
    ''' Controls of other types are kept.
    ''' </summary>
    Private Sub RemoveEventControls()
        'Quitar los objetos del control
        Dim i As Integer = 0
        Do While i < Me.ContentPanel.Controls.Count
            Dim ctlObj As Control = Me.ContentPanel.Controls.Item(i)
            If TypeOf ctlObj Is LineCaptureControl Then
                With CType(ctlObj, LineCaptureControl)
                    RemoveHandler .RecordChanged, AddressOf Me.OnEventChanged
                    RemoveHandler .StatusChanged, AddressOf Me.OnButtonsRedraw
                    RemoveHandler .Closed, AddressOf Me.OnRemoveRequested
                    .DetachEvents()
                End With
                ctlObj.Dispose()
                i -= 1
            End If
            i += 1
        Loop
        Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Comprueba que todos los eventos del timeLine son correctos
    ''' </summary>
    ''' <returns>Booleano con el resultado de la comprobación</returns>
    Public Function AreAllEmpty() As Boolean
        ' Returns False at the first child whose ValidateForm fails and True when all pass,
        ' including when there are no buttons.
        For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
            If Not CType(Me.ContentPanel.Controls.Item(u.ItemName), LineCaptureControl).ValidateForm Then
                Return False
            End If
        Next
        Return True
    End Function


    ''' <summary>
    ''' Establece cual es la ubicación seleccionada sin que se produzca ninguna notificación
    ''' </summary>
    Friend Sub DeselectItems(ByVal selectedValue As Long)
        ' Each button whose child's RecordId equals selectedValue is selected by name, with False
        ' passed to SelectByName.
        For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
            If CType(Me.ContentPanel.Controls.Item(u.ItemName), LineCaptureControl).RecordId = selectedValue Then
                'Cambiar el valor del control para que coincida
                Me.ButtonBar.SelectByName(u.ItemName, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Muestra las ubicaciones asociadas a un contenido entre dos fechas determinadas
    ''' y visualiza los cuadros de mando asociados al contenido
    ''' </summary>
    ''' <param name="parentId">Identificador de la ubicación a seleccionar</param>
    ''' <param name="objectId">Identificador del contenido al que hace referencia la ubicación</param>
    ''' <param name="locationPressed">Ubicación a seleccionar por defecto</param>
    Public Sub SyncSchedule(ByVal parentId As Long, ByVal objectId As Long, ByVal locationPressed As Boolean)
        ' The rows are read first, before each child saves under the new parent with SaveSchedule.
        ' Buttons are then added from those rows, and rows whose id has no "Obj" button are
        ' cleaned up. ShowEvents then rebuilds everything, and SetDateRange gives the new children
        ' the stored dates.
        Me._objectId = objectId
        Me._parentLocationId = parentId
        Using dt As DataTable = Connection.Consultar("SELECT IdUbicacion,FechaUltimaModificacion,IdTipoEvento FROM DatosUbicaciones WHERE IdUbicacionPadre=" & Me._parentLocationId & " ORDER BY FechaUbicacion", True)
            Dim re As DataRow
            For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
                With CType(Me.ContentPanel.Controls.Item(u.ItemName), LineCaptureControl)
                    .SaveSchedule(Me._parentLocationId, Me._objectId, locationPressed)
                End With
            Next
            Me.ButtonBar.AddButtonsFromTable(dt, "")
            For Each re In dt.Rows
                ' A row counts as orphaned when its non-null FechaUltimaModificacion does not
                ' match any "Obj" & value button key. Its field is reset to 0 and agenda entries
                ' for its type-0 actions in DatosEventos are deleted.
                If re.Item("FechaUltimaModificacion") IsNot DBNull.Value AndAlso Not Me.ButtonBar._buttons.Contains("Obj" & CLng(re.Item("FechaUltimaModificacion"))) Then
                    'Eliminar las acciones temporales de este evento
                    Connection.Ejecutar("UPDATE DatosUbicaciones SET FechaUltimaModificacion=0 WHERE idubicacion=" & CStr(re.Item("FechaUltimaModificacion")) & "", False)
                    Using dtUbi As DataTable = Connection.Consultar("SELECT IdTipoAccion,IdObjeto,IdTipoObjeto FROM DatosEventos WHERE IdUbicacion=" & CLng(re.Item("FechaUltimaModificacion")), True)
                        For Each rw As DataRow In dtUbi.Rows
                            If CByte(rw.Item("IdTipoAccion")) = 0 Then
                                Connection.BorrarAgenda(CLng(rw.Item("IdObjeto")), CType(CInt(rw.Item("IdTipoObjeto")), dcTipoObjeto))
                            End If
                        Next
                    End Using
                End If
            Next
        End Using
        ' ShowEvents creates new children without dates, so the stored range is applied again
        ' right after.
        Me.ShowEvents()
        Me.SetDateRange(Me._startDate, Me._endDate)
    End Sub
#End Region
#Region "Propiedades de sólo Lectura"

    Public ReadOnly Property Nombre() As String
        Get
            ' Used as the screen key for the Languages messages in OnRemoveRequested.
            Return "TimeLine"
        End Get
    End Property

    Friend Sub SetTitleStrip(ByVal value As System.Windows.Forms.ToolStrip)
        ' SetEditMode later toggles the TNNEXT button on this strip.
        TitleStrip = value
    End Sub
#End Region
#End Region


#Region " Eventos públicos del control "
    Private Sub OnEventChanged(ByVal sender As LineCaptureControl, ByVal caption As String)
        ' Sets the bar's default indexed property to True for the button named like the sender.
        Me.ButtonBar(sender.Name) = True
        ' An empty caption makes the button text fall back to the display name of the child's
        ' TipoEventoAplicado.
        If caption.Length = 0 Then
            Me.ButtonBar.SetButtonText(sender.Name, Variables.MostrarTipoEvento(CType(CType(Me.ContentPanel.Controls.Item(sender.Name), LineCaptureControl).TipoEventoAplicado, Integer)))
        Else
            Me.ButtonBar.SetButtonText(sender.Name, caption)
        End If

        RaiseEvent StateChanged(True)
    End Sub

    Private Sub OnButtonsRedraw()
        RaiseEvent Refreshed()
    End Sub


    ''' <summary>
    ''' Introduce en la colección cel el valor del tipo de evento siempre que el tipo de evento no esté
    ''' añadido anteriormente
    ''' </summary>
    Private Sub AddEventType(ByVal values As Collection, ByVal eventType As srTipoEvento)
        ' Only type 0 is deduplicated: it is skipped when any child already applies it. Every
        ' other type is always added as a celValores whose index is the type value.
        Select Case eventType
            Case 0
                For Each u As Control In Me.ContentPanel.Controls
                    If TypeOf u Is LineCaptureControl Then
                        If CType(u, LineCaptureControl).TipoEventoAplicado = eventType Then
                            Exit Sub
                        End If
                    End If
                Next
        End Select
        values.Add(New celValores(CLng(CUInt(eventType)), Variables.MostrarTipoEvento(CInt(eventType)), [String].Empty, [String].Empty, [String].Empty, [String].Empty, [String].Empty, [String].Empty), Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The five candidate types are offered through SeleccionGeneral, and the user's choice comes
    ''' back in OnItemsSelected.
    ''' </summary>
    Private Sub SelectNewEvent()
        Dim cel As New Collection
        Me.AddEventType(cel, srTipoEvento.Redaccion)
        Me.AddEventType(cel, srTipoEvento.Estudio)
        Me.AddEventType(cel, srTipoEvento.Descripcion)
        Me.AddEventType(cel, srTipoEvento.Entrevista)
        Me.AddEventType(cel, srTipoEvento.Alfanumericos)
        Dim bol As Boolean = False
        General.SeleccionGeneral(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf Me.OnGeneralEnabled), tsgTipoSeleccion.AlfaNumericos, Me._companyId, 0, 0, New clsGeneral.SeleccionadosEventHandler(AddressOf Me.OnItemsSelected), True, 1, String.Empty, cel, 0, bol, String.Empty, "", Me.FindForm, Nothing, False)

        ' When the selector sets bol, the method returns without disposing the items or raising
        ' StateChanged.
        If bol Then Exit Sub

        ' Items are disposed and removed from the last one down, because Collection indices start
        ' at 1 and removing the end shifts nothing.
        Do Until cel.Count = 0
            CType(cel.Item(cel.Count), celValores).Dispose()
            cel.Remove(cel.Count)
        Loop

        cel.Clear()

        RaiseEvent StateChanged(True)
    End Sub

    ''' <summary>
    ''' Permite al objeto principal realizar las gestiones convenientes cuando no existe ningún tipo de evento para el que se contexto
    ''' </summary>
    Private Sub OnGeneralEnabled(ByVal enable As Boolean)
        ' FindForm is not reached once this control is disposed.
        If Me.IsDisposed Then Exit Sub

        ' This assumes the host form is a Fenleza.frmDatos. Any other form makes the cast fail.
        CType(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(enable)
    End Sub

    Private Sub OnItemsSelected(ByVal Idelemento As Long, ByVal TipoSeleccion As Integer, ByVal coleccionCel As Collection, ByRef SalirSinAnotar As Boolean)
        ' Only the first selected item is used, and only the Evento selection type is handled.
        If coleccionCel.Count = 0 Then Exit Sub

        Dim agrDatosObjeto As ButtonListPanel
        Dim CelTipoEvento As celValores
        CelTipoEvento = CType(coleccionCel.Item(1), celValores)
        Dim rw As DataTable
        Dim lngUbicacion As Long
        Select Case TipoSeleccion
            Case tsgTipoSeleccion.Evento
                lngUbicacion = 0
                Select Case CType(CelTipoEvento.Indice, srTipoEvento)
                    ' For these three types an existing row under the parent with the same
                    ' IdTipoEvento is reused through its FechaUltimaModificacion. Other types keep
                    ' 0, so AddEventItem makes a negative temporary id.
                    Case srTipoEvento.Entrevista, srTipoEvento.Estudio, srTipoEvento.Alfanumericos
                        'Buscar si está introducido
                        rw = Connection.Consultar("SELECT * FROM DatosUbicaciones WHERE IdUbicacionPadre=" & Me._parentLocationId & " AND IdTipoEvento=" & CelTipoEvento.Indice & " ORDER BY FechaUbicacion", True)
                        Using rw
                            If rw.Rows.Count > 0 Then
                                lngUbicacion = CLng(rw.Rows(0).Item("FechaUltimaModificacion"))
                            End If
                        End Using

                    Case srTipoEvento.Enlace
                    Case srTipoEvento.Resumen
                    Case srTipoEvento.Redaccion
                    Case srTipoEvento.Tema
                End Select
                Me.AddEventItem(Variables.MostrarTipoEvento(CType(CelTipoEvento.Indice, Integer)), lngUbicacion, CType(CelTipoEvento.Indice, srTipoEvento))
                agrDatosObjeto = Me.ButtonBar
                With agrDatosObjeto
                    ' TotalBotones used as a 1-based Collection index is the last button, the one
                    ' just added, which is selected, focused and given the stored date range.
                    .SelectByName(CType(._buttons.Item(.TotalBotones), ButtonListPanel.ListButton).ItemName, False)
                    'Dar el foco a la ultima imagen introducida
                    Functions.DarFoco(Me.ContentPanel.Controls(CType(._buttons.Item(.TotalBotones), ButtonListPanel.ListButton).ItemName), False)
                    CType(Me.ContentPanel.Controls(CType(._buttons.Item(.TotalBotones), ButtonListPanel.ListButton).ItemName), LineCaptureControl).SetDateRange(Me._startDate, Me._endDate)
                End With
                RaiseEvent StateChanged(True)
        End Select
    End Sub

    Private Sub OnRemoveRequested(ByVal sender As LineCaptureControl)
        If Me.ButtonBar.TotalBotones = 0 Then Exit Sub

        Dim ctlEventoBasico As LineCaptureControl
        Dim NomObjeto As String = sender.Name
        With CType(Me.ContentPanel.Controls(NomObjeto), LineCaptureControl)
            ' A child with pending buttons is not removed; message 22 is shown instead.
            If .HasPendingButtons Then
                MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, "M200010", 22, String.Empty), MsgBoxStyle.Information, "")
                Exit Sub
            End If
        End With
        ' Confirmation message 10 defaults to No, and only Yes continues.
        LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, "M200010", 10, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "")
        If LastMsgBoxResult = MsgBoxResult.No Then Exit Sub
        ctlEventoBasico = CType(Me.ContentPanel.Controls(NomObjeto), LineCaptureControl)
        With ctlEventoBasico
            ' Handlers are removed before the child is removed and disposed, then its button is
            ' dropped and item 0 is selected.
            RemoveHandler .RecordChanged, AddressOf Me.OnEventChanged
            RemoveHandler .StatusChanged, AddressOf Me.OnButtonsRedraw
            RemoveHandler .Closed, AddressOf Me.OnRemoveRequested
        End With
        Me.ContentPanel.Controls.Remove(ctlEventoBasico)
        ctlEventoBasico.Dispose()
        ctlEventoBasico = Nothing
        Me.ButtonBar.RemoveButton(NomObjeto)
        Me.ButtonBar.SelectItem(0, False, False)
        RaiseEvent StateChanged(True)
    End Sub

#Region "Gestión de fechas"
    ''' <summary>
    ''' Establece la fecha alta y baja que se utizan para el cálculo de las ubicaciones
    ''' </summary>
    ''' <param name="startDate">Fecha de alta de la seccion</param>
    ''' <param name="endDate">Fecha de baja de la sección</param>
    Public Sub SetDateRange(ByVal startDate As DateTime, ByVal endDate As DateTime)
        ' Stored first so later children inherit the range, then pushed to each existing
        ' LineCaptureControl; other control types are ignored.
        Me._startDate = startDate
        Me._endDate = endDate
        For Each u As Control In Me.ContentPanel.Controls
            If TypeOf u Is LineCaptureControl Then
                CType(u, LineCaptureControl).SetDateRange(Me._startDate, Me._endDate)
            End If
        Next
    End Sub

    Public Function HasItemWithName(ByVal value As String) As Boolean
        For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
            ' Stops at the first child whose FindLineByValue finds the value, in button order.
            If CType(Me.ContentPanel.Controls(u.ItemName), LineCaptureControl).FindLineByValue(value) Then Return True
        Next
        Return False
    End Function

    Public Function CheckItemStatus(ByVal value As String, ByVal firstId As Long, ByVal secondId As Long, ByVal thirdId As Long) As Integer
        For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
            With CType(Me.ContentPanel.Controls(u.ItemName), LineCaptureControl)
                ' The first 1 or 2 from any child is returned and other codes are passed over,
                ' e.g. children giving 0, 2, 1 return 2; no match gives 0.
                Select Case .FindMatchingLine(value, firstId, secondId, thirdId)
                    Case 1
                        Return 1
                    Case 2
                        Return 2
                End Select
            End With
        Next
        Return 0
    End Function

#End Region

    Public Sub ResetAllItems()
        For Each u As ButtonListPanel.ListButton In Me.ButtonBar._buttons
            With CType(Me.ContentPanel.Controls(u.ItemName), LineCaptureControl)
                ' For each child the grid is refreshed first, then lines reload, then the event
                ' layout is applied, in that order.
                .RefreshGrid(False, False)
                .LoadLines()
                .ApplyEventLayout()
            End With
        Next
    End Sub

#End Region

#Region " Eventos privados del control "


    Private Sub ButtonBar_HelpRequested() Handles ButtonBar.HelpRequested
        ' A help request from the bar opens the new-event selector.
        Me.SelectNewEvent()
    End Sub

    Private Sub ButtonBar_ButtonSelected(ByVal itemName As String, ByVal itemId As Long, ByVal itemValue As Long) Handles ButtonBar.ButtonSelected
        Dim obj As Control
        ' The panel is hidden while the other children are hidden, then the chosen child named
        ' itemName is shown and focused.
        Me.ContentPanel.Hide()
        For Each obj In Me.ContentPanel.Controls
            If TypeOf obj Is LineCaptureControl Then
                If obj.Name <> itemName Then
                    obj.Hide()
                End If
            End If
        Next
        Me.ContentPanel.Show()
        CType(Me.ContentPanel.Controls.Item(itemName), LineCaptureControl).Show()
        Functions.DarFoco(CType(Me.ContentPanel.Controls.Item(itemName), LineCaptureControl), False)
    End Sub

    Public Sub FocusSelectedItem()
        If Me.ButtonBar.TotalBotones > 0 Then
            ' Only with buttons present is BotonSeleccionado used to find the child in
            ' ContentPanel.Controls.
            Functions.DarFoco(Me.ContentPanel.Controls(Me.ButtonBar.BotonSeleccionado), False)
        End If
    End Sub
#End Region

#Region "Declaración de eventos"
    ''' <summary>
    ''' In the shown code StateChanged is only raised with True; Refreshed relays each child's
    ''' StatusChanged.
    ''' </summary>
    Public Event StateChanged As StateChangedHandler
    Public Event Refreshed As RefreshedHandler

    Public Delegate Sub RefreshedHandler()
    Public Delegate Sub StateChangedHandler(ByVal isValid As Boolean)
#End Region
End Class
