Imports DrataLor.Estructuras

Partial Friend NotInheritable Class CaptureForm
    Inherits System.Windows.Forms.UserControl

    'Ficha Padre
    'Variable para definir si se efectuo un cambio
    'Variable que determina el tipo de objeto al que pertence el campo

    Public Sub SaveRecord()
        'Clasificacion del objeto
        Call FormManager.RegenerateSchedule(Me.ObjectType, _endTicks, Me.FindForm)

        'Unicamente para campos de la clasificacion 601, que son campos de objetos del Sistema
        If Me.ObjectType = dcTipoObjeto.TicketAtencion Then
            Call FormManager.ScheduleWorkflowSteps(_lastTicks, Me.FindForm)
        End If
    End Sub
    Private Sub ResetFields()

        ' Nothing is cleared unless _hasChanges is True.
        If _hasChanges = True Then
            'No hacer nada
        Else
            'No se puede eliminar nada
            Exit Sub
        End If

        'Limpia las celdas de los campos
        If Me._fieldCells Is Nothing = False Then
            ' The Collection is 1-based, so Count is the last item. Cells are disposed from last
            ' to first until none remain.
            Do Until Me._fieldCells.Count = 0
                DirectCast(Me._fieldCells(Me._fieldCells.Count), celCampo).Dispose()
                Me._fieldCells.Remove(Me._fieldCells.Count)
            Loop

            Me._fieldCells.Clear()
            Me._fieldCells = Nothing
        End If

        'Descarga las fichas
        GetMainCapture().BorrarTodo(False)
        GetActiveCapture().BorrarTodo(False)
        GetLastCapture().BorrarTodo(False)
        GetSelectedCapture().BorrarTodo(False)
        GetCaptura().BorrarTodo(False)
    End Sub

    Private Sub HandleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicks are ignored while the control is disabled, while nothing can be changed, or while
        ' _isLoaded is set.
        If DirectCast(sender, System.Windows.Forms.Control).Enabled = False Or _hasChanges = False Or _isLoaded = True Then
            Exit Sub
        End If

        Dim Nombre As String = DirectCast(sender, System.Windows.Forms.Control).Name
        If Nombre = StringResolver.Decode(-2072547317) Then
            Dim ManejadorMarca As CheckChangedHandler = _checkChangedHandler
            If ManejadorMarca IsNot Nothing Then
                ManejadorMarca.Invoke(Me.Name, GetOptionCheck().Checked)
            End If
        ElseIf Nombre = StringResolver.Decode(-2072545064) OrElse _
            Nombre = StringResolver.Decode(-2072544476) _
        Then
            Call UpdateButtonStates()
        End If

        ' The field is read once so the null check and the call use the same delegate.
        Dim Manejador As StateChangedHandler = _changeHandler
        If Manejador IsNot Nothing Then
            Manejador.Invoke(True)
        End If

        'Indica que se guarda el registro cuando cambia de campo
        _changePending = True
    End Sub
    Private Sub HandleTextEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        With DirectCast(sender, System.Windows.Forms.TextBox)

            ' A read-only box gets the caret at the start with nothing selected. An editable box
            ' selects all, so typing replaces the value.
            If .ReadOnly = True Then
                'Aplica el foco al campo cuando sea de solo lectura
                .Select(0, 0)
            Else
                'Selecciona el contenido del campo
                .SelectAll()
            End If

            'Cambia el color de fondo cuando obtiene el foco, para indicar con que campo se esta trabajando
            .BackColor = Color.White
        End With
    End Sub
    Private Sub HandleFieldValidating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Campo As celCampo
        Dim Mensaje As ValidacionCampo
        Dim Objeto As System.Windows.Forms.Control = DirectCast(sender, System.Windows.Forms.Control)

        'Esta ve que los sub componentes esten Activados para validar el Valor.
        If Objeto.Tag Is Nothing Then
            'Salir, es un objeto interno no definido para publicarce
            Exit Sub
        ElseIf Not CStr(Objeto.Tag).Contains(StringResolver.Decode(-2072626740)) Then
            'Salir, es un objeto interno no definido para publicarce
            Exit Sub
        End If

        ' Any failure, including a missing key, is swallowed, and the control keeps its current
        ' color.
        Try
            Campo = DirectCast(Me._fieldCells(Objeto.Tag), celCampo)

            'Mensaje relacionado a los campos y la validacion
            Mensaje = FormManager.Connection.ValidarCampo(Campo, Objeto, True, False)

            'Si el campo contiene un Error se marca con el color de campo requerido faltante
            If Mensaje.Valido = False Then
                'Cambia el color de fondo cuando el foco es removido, para indicar que falta el dato, este color es en tono rojo
                Objeto.BackColor = FormManager.Colors.CampoRequerido(False)
            End If

        Catch
            'No enviar mensaje
        End Try
    End Sub
    Private Sub HandleTextFormatting(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Campo As celCampo
        Dim Texto As System.Windows.Forms.TextBox = DirectCast(sender, System.Windows.Forms.TextBox)

        'Controla la ves que hay conflicto con el formato de los componentes
        If _isBusy Or Texto.ReadOnly Or _isLoaded Or Not _hasChanges Or Texto.Tag Is Nothing Then
            Exit Sub
        End If

        ' The Tag must be a key in _fieldCells. There is no Try here, so a missing key throws.
        Campo = DirectCast(Me._fieldCells(Texto.Tag), celCampo)

        'Indica que se guarda el registro cuando cambia de campo
        _changePending = True
        Dim Manejador As StateChangedHandler = _changeHandler
        If Manejador IsNot Nothing Then
            Manejador.Invoke(True)
        End If

        'Formatos el control si es None, Entero, Real, Fecha, Pesos, Hora
        _isBusy = True
        FormManager.Functions.FormatoTexto(Texto, Campo.Mensaje.TipoCampo, Campo.Mensaje.Longitud, False)
        _isBusy = False
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Me.Enabled = False Then
            'Ejecuta el evento ProcessCmdKey default
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        'El key presionado es controlado por el WM_KEYDOWN (&H100) o su equivalente WM_SYSKEYDOWN (&H104, si la tecla ALT fue presionada)
        If msg.Msg = &H100 Or msg.Msg = &H104 Then

            Select Case keyData

                Case Keys.Enter

                    If Me.ActiveControl Is Nothing Then
                    Else

                        With Me.ActiveControl
                            Select Case .Name
                                Case StringResolver.Decode(-2072555827)
                                    ' Returning True consumes Enter for this control, so the
                                    ' default Enter handling does not run.
                                    Call BuildSelectionOptions(9, True)
                                    Return True
                                Case Else
                                    'Ejecuta el evento ProcessCmdKey default
                            End Select
                        End With

                    End If
            End Select
        End If

        'Ejecuta el evento ProcessCmdKey default
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    Private Sub OpenQuestionDialog(ByVal Todos As Boolean)
        Dim ConsultaID As Long

        If Todos Then
            ConsultaID = 0

        Else
            ConsultaID = FormManager.Functions.ItemID(GetQueryList())

            If ConsultaID = 0 Then
                Exit Sub
            End If

        End If

        'Muestra pantalla para eliminar los parametros pasados
        Using Consultas As New ClaveCFG.frmPregunta
            With Consultas
                'Carga la vista para que pueda ser mostrada
                Call .Cargar(ConsultaID, Me._elapsedTicks, _parentId, 0, 0)

                'Actualiza lista
                AddHandler Consultas.PreguntaGuardado, AddressOf UpdateListItem
                Call .ShowDialog(Me.FindForm())
                RemoveHandler Consultas.PreguntaGuardado, AddressOf UpdateListItem
            End With
        End Using

        'Indica que se guarda el registro cuando cambia de campo
        _changePending = True
        Dim Manejador As StateChangedHandler = _changeHandler
        If Manejador IsNot Nothing Then
            Manejador.Invoke(True)
        End If
    End Sub
    Private Sub UpdateListItem(ByVal ID As Long, ByVal Valor As String, ByVal Nuevo As Boolean)
        Dim Elemento As System.Windows.Forms.ListViewItem

        If Nuevo Then
            'Crear nueva lista
            Elemento = New System.Windows.Forms.ListViewItem

        Else
            'Si existe identificador buscar
            Elemento = GetQueryList().Items.Item(StringResolver.Decode(-2072622682) & CStr(ID))

        End If

        'Carga valores a lista
        With Elemento
            .Text = Valor
            .Tag = ID
            ' The Name uses the same prefix and ID used in the lookup above, so later updates can
            ' find this item.
            .Name = StringResolver.Decode(-2072622682) & CStr(ID)

        End With

        If Nuevo Then
            GetQueryList().Items.Add(Elemento)
        End If

    End Sub

    Private Sub HandleCaptureChanging(ByVal sender As objCaptura.Captura, ByVal Enlace As String, ByVal LineaID As Integer, ByVal Valor As Object, ByRef ValoresValidos As Boolean, ByRef ValoresConError As Boolean, ByVal NoMensaje As Boolean)
        'Verifica control para manejar valores validos
        Select Case sender.Name

            Case StringResolver.Decode(-2072546232)
                Select Case Enlace
                    Case StringResolver.Decode(-2072549484)
                        Call BuildSelectionOptions(101, False)

                End Select

            Case StringResolver.Decode(-2072544524)
                Select Case Enlace
                    Case StringResolver.Decode(-2072549484)
                        Call BuildSelectionOptions(122, False)

                End Select

        End Select

    End Sub
    Private Sub UpdateSelectedLine(ByVal sender As objCaptura.Captura, ByVal Enlace As String, ByVal LineaID As Integer, ByVal Valor As Object)
        Dim Grilla As CaptureGrid

        Select Case sender.Name

            Case StringResolver.Decode(-2072544524)
                Select Case Enlace
                    Case StringResolver.Decode(-2072549500)
                        'Actualiza la linea seleccionada del registro de la grilla
                        Grilla = DirectCast(GetRecordGrid().SelectedRows(0).Tag, CaptureGrid)
                        With sender
                            Grilla.UpdateLine(.LineaID(.LineaSeleccionada), CStr(.Valor(StringResolver.Decode(-2072549484), .LineaSeleccionada)), .Adicional(StringResolver.Decode(-2072549484), .LineaSeleccionada), CInt(.Valor(StringResolver.Decode(-2072549500), .LineaSeleccionada)))
                        End With
                End Select

        End Select

    End Sub
    Private Sub HandleCaptureChanged(ByVal sender As objCaptura.Captura, ByVal Enlace As String, ByVal LineaID As Integer)
        Dim Manejador As StateChangedHandler = _changeHandler
        If Manejador IsNot Nothing Then
            Manejador.Invoke(True)
        End If

        'Indica que se guarda el registro cuando cambia de campo
        _changePending = True
    End Sub

    Private Sub LoadGridRows()
        Dim Actualizar As Byte

        'Si es subficha
        If Me.ObjectType = dcTipoObjeto.OrdenEmbarque Then
            'Se actualiza cada vez que se entra al proyecto
        Else
            Exit Sub
        End If

        'Obtengo informacion de los campos asociados al catalogo
        Using Camposbd As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072638547) & CStr(Me._elapsedTicks) & StringResolver.Decode(-2072618137), True)
            For Each FilaDR As System.Data.DataRow In Camposbd.Rows

                'buscar un campo en la lista 
                Actualizar = 1
                For Each Fila As System.Windows.Forms.DataGridViewRow In GetRecordGrid().Rows
                    If DirectCast(Fila.Tag, CaptureGrid).ItemId = CLng(FilaDR.Item(StringResolver.Decode(-2072614484))) Then Actualizar = 0
                Next

                'Agregar el regigistro a la grilla si no existe
                If Actualizar = 1 Then
                    'Agregar nuevo elemento a grilla
                    GetRecordGrid().RowCount += 1

                    'Colocar valores a grilla
                    With GetRecordGrid().Rows.Item(GetRecordGrid().RowCount - 1).Cells
                        'Nombre de la tabla
                        .Item(StringResolver.Decode(-2072638481)).Value = SessionManager.DecodeText(CStr(FilaDR.Item(StringResolver.Decode(-2072614497))))

                    End With
                    GetRecordGrid().Rows.Item(GetRecordGrid().RowCount - 1).Tag = _
                        New CaptureGrid(Me, CLng(FilaDR.Item(StringResolver.Decode(-2072614484))))
                End If
            Next

            'Ordenar lista
            Call GetRecordGrid().Sort(GetRecordGrid().Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End Using
    End Sub
    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        With e
            'A Esta tabla no se le puede modificar informacion pero hay que poner Read Only a la grilla cuando se passa a la derecha
            If .RowIndex >= 0 Then
                'Aplica ultimo valor en la grilla
                GetPendingCapture().AplicarUltimoValor()

                'Dibuja las lineas del registro seleccionado
                DirectCast(GetRecordGrid().Rows.Item(.RowIndex).Tag, CaptureGrid).RedrawLines()

            End If

        End With

    End Sub
    Private Sub SyncSelectedRow()
        With Me
            'Valida que exista alguna seleccionada
            If .GetRecordGrid().SelectedRows.Count = 0 Then
                Exit Sub
            End If

            'Actualiza el orden de las lineas del registro seleccionado
            DirectCast(.GetRecordGrid().SelectedRows().Item(0).Tag, CaptureGrid).RefreshLineIndexes()
        End With

    End Sub
    Private Sub HandleCaptureRequest(ByVal sender As objCaptura.Captura, ByVal LineaID As Integer, ByRef Mostrar As Boolean, ByRef Signo As Boolean, ByRef Contenido As Object)

        'Siempre se mostrara
        Mostrar = True

    End Sub
    'Function para revisar guardado
    Friend Function HasMatchingItems() As Boolean

        'Si lista vacia grabar
        If GetFieldList().Items.Count = 0 Then
            'Salir regresar anterior
            Return True
        End If

        'Revisa cada uno de los elementos que se carguen a la lista de campos para saber que tipo de Objeto se esta editando
        Dim Guardar As Boolean = False
        For Each Elemento As System.Windows.Forms.ListViewItem In GetFieldList().Items

            'Consultar Tabla de Campos
            Using objFiguras As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072557264) & CStr(CLng(Elemento.Tag)), True)

                'Si no hay consulta salir
                If objFiguras.Rows.Count = 0 Then
                    ' Any item with no record makes the whole result False at once.
                    Return False
                End If

                'Tabla de objetos
                With objFiguras.Rows.Item(0)

                    'Revisar que el registro Seleccionado sea del tipo correcto
                    Select Case CByte(.Item(StringResolver.Decode(-2072616119)))
                        ' The result is True if at least one item has type 1, 4 or 8. Other types
                        ' never reset it.
                        Case 1, 4, 8
                            Guardar = True
                        Case Else
                    End Select

                End With

            End Using

        Next Elemento

        Return Guardar

    End Function
    Private Sub HandleStateChange(ByVal sender As Object, ByVal Valor As Boolean)
        Dim Manejador As StateChangedHandler = _changeHandler
        If Manejador IsNot Nothing Then
            Manejador.Invoke(True)
        End If
    End Sub

    ''' <summary>
    ''' Holds the lines of one grid record, keyed by line ID, and mirrors them into the owner's
    ''' pending capture.
    ''' </summary>
    Private NotInheritable Class CaptureGrid
        Private _lineItems As Collection
        Private _owner As CaptureForm
        Public ItemId As Long

        Public Sub New(ByVal Owner As CaptureForm, ByVal ID As Long)
            _owner = Owner
            ItemId = ID
            _lineItems = New Collection
        End Sub

        Public Sub AddLine(ByVal LineaID As Long, ByVal Texto As String, ByVal Orden As Integer, ByVal Valor As String, ByVal Adicional As Long, ByVal Categoria As Integer)
            ' A LineaID that is already stored is ignored. It is neither stored again nor added to
            ' the capture.
            If Not _lineItems.Contains(StringResolver.Decode(-2072622682) & CStr(LineaID)) Then
                ' An Orden of 0 appends the line. With 3 lines stored, the new line gets order 4.
                If Orden = 0 Then
                    Orden = _lineItems.Count + 1
                End If

                Dim Linea As New LineEntry
                Linea.LineId = LineaID
                Linea.Text = Texto
                Linea.Order = Orden
                Linea.Additional = Adicional
                Linea.Value = Valor
                Linea.Category = Categoria
                _lineItems.Add(Linea, StringResolver.Decode(-2072622682) & CStr(LineaID))

                Call AddCaptureLine(LineaID, Texto, Valor, Adicional, Categoria)
            End If
        End Sub

        Public Sub UpdateLine(ByVal LineaID As Long, ByVal Valor As String, ByVal Adicional As Long, ByVal Categoria As Integer)
            ' The line must already exist under its key; the Collection indexer throws for a
            ' missing key.
            With DirectCast(_lineItems(StringResolver.Decode(-2072622682) & CStr(LineaID)), LineEntry)
                .Value = Valor
                .Additional = Adicional
                .Category = Categoria
            End With
        End Sub

        Private Sub AddCaptureLine(ByVal LineaID As Long, ByVal Texto As String, ByVal Valor As String, ByVal Adicional As Long, ByVal Categoria As Integer)
            Dim Linea As objCaptura.Captura.capLinea = _owner.GetPendingCapture().AgregarLinea(LineaID, False, Nothing, False, 0)
            With Linea
                .Valor(StringResolver.Decode(-2072625737)) = Texto
                .Adicional(StringResolver.Decode(-2072549484)) = Adicional
                .Valor(StringResolver.Decode(-2072549484)) = Valor
                .Valor(StringResolver.Decode(-2072549500)) = Categoria
            End With
        End Sub

        Public Sub RedrawLines()
            ' Drawing stays off while the capture is cleared and refilled, and is turned back on
            ' once every line is added.
            _owner.GetPendingCapture().Dibujar = False
            _owner.GetPendingCapture().BorrarLineas(False)

            Dim Linea As LineEntry
            Dim Siguiente As Integer = 1
            ' Lines are redrawn in ascending Order starting at 1. Each outer pass scans every line
            ' and draws those whose Order matches the next expected value. With 3 lines, that is
            ' at most 3 passes of 3 checks each, so lines stored as 2, 3, 1 are drawn as 1, 2, 3.
            For Indice As Integer = 1 To _lineItems.Count
                For Each Linea In _lineItems
                    If Linea.Order = Siguiente Then
                        Call AddCaptureLine(Linea.LineId, Linea.Text, Linea.Value, Linea.Additional, Linea.Category)
                        Siguiente += 1
                    End If
                Next
            Next

            _owner.GetPendingCapture().Dibujar = True
        End Sub

        Public Sub RefreshLineIndexes()
            Dim Linea As objCaptura.Captura.capLinea
            For Each Linea In _owner.GetPendingCapture().Lineas
                ' Copies the capture's current on-screen position into Order, so RedrawLines
                ' reproduces the order the user sees. Every capture line must have an entry stored
                ' under its ID key.
                DirectCast(_lineItems(StringResolver.Decode(-2072622682) & CStr(Linea.ID)), LineEntry).Order = Linea.Index
            Next
        End Sub

        Public Sub DeleteLine()
            ' A LineaSeleccionada of 0 means no line is selected.
            If _owner.GetPendingCapture().LineaSeleccionada = 0 Then
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            If MsgBox(FormManager.Languages.MensajePantallaReferencia(_owner.GetDisplayText(), StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549)) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The key is built from the selected line before EliminarLinea runs, while
            ' LineaSeleccionada still points at the line being deleted.
            _lineItems.Remove(StringResolver.Decode(-2072622682) & CStr(_owner.GetPendingCapture().LineaID(_owner.GetPendingCapture().LineaSeleccionada)))
            _owner.GetPendingCapture().EliminarLinea(_owner.GetPendingCapture().LineaSeleccionada, True)
            ' Renumbers the remaining lines from their new positions in the capture.
            Call RefreshLineIndexes()
        End Sub

        ''' <summary>
        ''' Stored copy of one line, used to rebuild the capture when another record is selected.
        ''' </summary>
        Friend NotInheritable Class LineEntry
            Public LineId As Long
            Public Text As String
            Public Order As Integer
            Public Additional As Long
            Public Value As String
            Public Category As Integer = 0
        End Class
    End Class

    Public Delegate Sub ItemState(ByVal Name As String, ByVal Value As String)
    Public Delegate Sub CheckChangedHandler(ByVal Name As String, ByVal Checked As Boolean)
    Public Delegate Sub StateChangedHandler(ByVal Changed As Boolean)
End Class
