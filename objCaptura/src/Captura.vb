''' <summary>
''' Rejilla de captura: columnas con tipo, modo de captura (celEditable) y si pueden quedar
''' vacias (celOpcional); lineas numeradas desde 1, cada una con sus valores, un dato adicional
''' por celda, un ID y un objeto. Lo que el usuario captura se avisa por eventos.
''' </summary>
Public Class Captura
    Inherits UserControl

    Public Const dcNombreCampoSeleccionar As String = "Seleccionar"
    Public Const dcNombreCampoCantidad As String = "Cantidad"

    ''' <summary>Un valor capturado no es valido, o falta uno requerido al validar la linea.</summary>
    Public Event Errores(ByVal sender As Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByVal [error] As celError)
    ''' <summary>El usuario pide quitar la linea (Ctrl+Supr). Con quitar no se pide confirmacion.</summary>
    Public Event QuitarLinea(ByVal sender As Captura, ByVal linea As Integer, ByRef cancelar As Boolean, ByRef quitar As Boolean, ByRef valor As Object)
    Public Event CampoAplicado(ByVal sender As Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object)
    Public Event CampoModificado(ByVal sender As Captura, ByVal columna As String, ByVal linea As Integer)
    ''' <summary>Busqueda de una celda que se captura: F2 (teclado) o doble clic.</summary>
    Public Event BotonAplicado(ByVal sender As Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object, ByRef cancelar As Boolean, ByRef manejado As Boolean, ByVal teclado As Boolean)
    ''' <summary>Se termino de capturar la linea; cancelar la deja pendiente.</summary>
    Public Event LineaCompleta(ByVal sender As Captura, ByVal linea As Integer, ByRef cancelar As Boolean)
    ''' <summary>Antes de aplicar un valor capturado; el manejador puede cambiarlo o cancelarlo.</summary>
    Public Event CampoProcesando(ByVal sender As Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByRef cancelar As Boolean)
    Public Event LineaEliminada(ByVal sender As Captura, ByVal linea As Integer)
    Public Event LineaDobleClick(ByVal sender As Captura, ByVal linea As Integer)
    Public Event LineaClick(ByVal sender As Captura, ByVal linea As Integer)

    Private WithEvents grdCaptura As New DataGridView
    Private ReadOnly mColumnas As New capColumnas
    Private ReadOnly mLineas As capLineas
    Private mBloqueado, mCargado, mInterno As Boolean
    Private mDibujar As Boolean = True
    Private mColorFondo, mColorTitulo As Color
    Private mColumna As Integer
    Private mLineaActual As capLinea
    Private mCeldaEnCaptura As DataGridViewCell

    Public Sub New()
        With grdCaptura
            .Dock = DockStyle.Fill
            .BorderStyle = BorderStyle.None
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With
        mLineas = New capLineas(grdCaptura)
        Controls.Add(grdCaptura)
    End Sub

    Public Sub Iniciar(ByVal aplicacion As Object, ByVal licencia As Object, ByVal fuenteNormal As Font, ByVal fuenteTitulo As Font, ByVal altoLinea As Integer)
        If fuenteNormal IsNot Nothing Then grdCaptura.DefaultCellStyle.Font = fuenteNormal
        If fuenteTitulo IsNot Nothing Then grdCaptura.ColumnHeadersDefaultCellStyle.Font = fuenteTitulo
        If altoLinea > 0 Then grdCaptura.RowTemplate.Height = altoLinea
        mCargado = True
    End Sub

    Public ReadOnly Property Cargado As Boolean
        Get
            Return mCargado
        End Get
    End Property

#Region "Columnas"

    Public Sub AgregarColumna(ByVal nombre As String, ByVal titulo As String, ByVal ancho As Integer, ByVal tipo As celTipoCampo, ByVal editable As celEditable, Optional ByVal decimales As Integer = 0, Optional ByVal alineacion As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal opcional As celOpcional = celOpcional.Si, Optional ByVal id As Long = 0)
        Dim col As DataGridViewColumn
        If tipo = celTipoCampo.Logico Then
            col = New DataGridViewCheckBoxColumn With {.TrueValue = 1, .FalseValue = 0}
        Else
            Dim txt As New DataGridViewTextBoxColumn With {.ValueType = GetType(Object)}
            If tipo = celTipoCampo.Texto AndAlso decimales > 0 Then txt.MaxInputLength = decimales
            If EsNumerico(tipo) Then txt.DefaultCellStyle.Format = "N" & decimales
            If tipo = celTipoCampo.Fecha Then txt.DefaultCellStyle.Format = "d"
            col = txt
        End If
        col.Name = nombre
        col.HeaderText = titulo
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        col.Width = Math.Max(ancho, col.MinimumWidth)
        Select Case alineacion
            Case HorizontalAlignment.Right : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Case HorizontalAlignment.Center : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Case Else : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End Select
        Dim c As New capColumna(col, tipo, editable, opcional, ancho, id)
        grdCaptura.Columns.Add(col)
        mColumnas.Agregar(c)
        MostrarColumna(c)
    End Sub

    Public ReadOnly Property Columnas As capColumnas
        Get
            Return mColumnas
        End Get
    End Property

    Public Function TotalColumnas() As Integer
        Return mColumnas.Count
    End Function

    ''' <summary>Oculta (5) esconde la columna; cualquier otro modo la muestra si tiene ancho.</summary>
    Public Property ColumnaEditable(ByVal columna As String) As celEditable
        Get
            Dim c As capColumna = mColumnas(columna)
            Return If(c Is Nothing, celEditable.NoEditable, c.Editable)
        End Get
        Set(ByVal value As celEditable)
            Dim c As capColumna = mColumnas(columna)
            c.mEditable = value
            MostrarColumna(c)
        End Set
    End Property

    Public Property TituloColumna(ByVal columna As String) As String
        Get
            Return grdCaptura.Columns(columna).HeaderText
        End Get
        Set(ByVal value As String)
            grdCaptura.Columns(columna).HeaderText = value
        End Set
    End Property

    Private Sub MostrarColumna(ByVal c As capColumna)
        c.Columna.Visible = c.Ancho > 0 AndAlso c.Editable <> celEditable.Oculta
    End Sub

#End Region

#Region "Lineas y valores"

    Public Function AgregarLinea(Optional ByVal id As Long = 0, Optional ByVal enfocar As Boolean = False, Optional ByVal objeto As Object = Nothing, Optional ByVal bloqueada As Boolean = False, Optional ByVal posicion As Integer = 0) As capLinea
        Dim fila As DataGridViewRow = DirectCast(grdCaptura.RowTemplate.Clone(), DataGridViewRow)
        fila.CreateCells(grdCaptura)
        Dim lin As New capLinea(Me, fila) With {.ID = id, .Objeto = objeto, .Bloqueada = bloqueada}
        Dim indice As Integer
        mInterno = True
        Try
            If posicion > 0 AndAlso posicion <= grdCaptura.Rows.Count Then
                indice = posicion - 1
                grdCaptura.Rows.Insert(indice, fila)
            Else
                indice = grdCaptura.Rows.Add(fila)
            End If
            lin.Fila = grdCaptura.Rows(indice)
            lin.Fila.Tag = lin
        Finally
            mInterno = False
        End Try
        If enfocar Then Seleccionar(indice, SiguienteEditable(lin, -1))
        Return lin
    End Function

    Public ReadOnly Property Lineas As capLineas
        Get
            Return mLineas
        End Get
    End Property

    Public Function TotalLineas() As Integer
        Return grdCaptura.Rows.Count
    End Function

    Public Property Valor(ByVal columna As String, ByVal linea As Integer) As Object
        Get
            Return mLineas(linea).Valor(columna)
        End Get
        Set(ByVal value As Object)
            mLineas(linea).Valor(columna) = value
        End Set
    End Property

    Public Property Adicional(ByVal columna As String, ByVal linea As Integer) As Object
        Get
            Return mLineas(linea).Adicional(columna)
        End Get
        Set(ByVal value As Object)
            mLineas(linea).Adicional(columna) = value
        End Set
    End Property

    Public ReadOnly Property Objeto(ByVal linea As Integer) As Object
        Get
            Return mLineas(linea).Objeto
        End Get
    End Property

    Public Property LineaID(ByVal linea As Integer) As Long
        Get
            Return mLineas(linea).ID
        End Get
        Set(ByVal value As Long)
            mLineas(linea).ID = value
        End Set
    End Property

    Public Property CeldaEditable(ByVal columna As String, ByVal linea As Integer) As celEditable
        Get
            Return mLineas(linea).CeldaEditable(columna)
        End Get
        Set(ByVal value As celEditable)
            mLineas(linea).CeldaEditable(columna) = value
        End Set
    End Property

    Public Property ColorFondoCelda(ByVal columna As String, ByVal linea As Integer) As Color
        Get
            Return mLineas(linea).ColorFondoCelda(columna)
        End Get
        Set(ByVal value As Color)
            mLineas(linea).ColorFondoCelda(columna) = value
        End Set
    End Property

    Public Function ExisteID(ByVal id As Long) As Boolean
        For Each lin As capLinea In mLineas
            If lin.ID = id Then Return True
        Next
        Return False
    End Function

    Public Function ExisteAdicional(ByVal valor As Object, ByVal columna As String) As Boolean
        For Each lin As capLinea In mLineas
            If lin.AdicionalContiene(columna, valor) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Quita la linea; con lanzarEventos avisa LineaEliminada.</summary>
    Public Sub EliminarLinea(ByVal linea As Integer, Optional ByVal lanzarEventos As Boolean = True)
        If linea < 1 OrElse linea > grdCaptura.Rows.Count Then Return
        mInterno = True
        Try
            grdCaptura.Rows.RemoveAt(linea - 1)
        Finally
            mInterno = False
        End Try
        If lanzarEventos Then RaiseEvent LineaEliminada(Me, linea)
    End Sub

    Public Sub BorrarLineas(ByVal lanzarEventos As Boolean)
        For linea As Integer = grdCaptura.Rows.Count To 1 Step -1
            EliminarLinea(linea, lanzarEventos)
        Next
        mLineaActual = Nothing
    End Sub

    ''' <summary>Quita lineas y columnas.</summary>
    Public Sub BorrarTodo(ByVal lanzarEventos As Boolean)
        BorrarLineas(lanzarEventos)
        grdCaptura.Columns.Clear()
        mColumnas.Limpiar()
    End Sub

    Public Sub SubirLinea(ByVal linea As Integer)
        MoverLinea(linea, linea - 1)
    End Sub

    Public Sub BajarLinea(ByVal linea As Integer)
        MoverLinea(linea, linea + 1)
    End Sub

    Private Sub MoverLinea(ByVal linea As Integer, ByVal destino As Integer)
        If linea < 1 OrElse destino < 1 OrElse linea > grdCaptura.Rows.Count OrElse destino > grdCaptura.Rows.Count Then Return
        Dim lin As capLinea = mLineas(linea)
        Dim columna As Integer = ColumnaSeleccionada
        mInterno = True
        Try
            grdCaptura.Rows.Remove(lin.Fila)
            grdCaptura.Rows.Insert(destino - 1, lin.Fila)
            lin.Fila = grdCaptura.Rows(destino - 1)
        Finally
            mInterno = False
        End Try
        Seleccionar(destino - 1, columna)
    End Sub

#End Region

#Region "Validacion"

    ''' <summary>
    ''' Vacia: la linea no tiene ningun valor, ID ni objeto. Incompleta: una columna visible le
    ''' falta segun su celOpcional. Con mostrarErrores se avisa Errores en la primera que falta.
    ''' </summary>
    Public Function ValidarLinea(ByVal linea As Integer, ByVal mostrarErrores As Boolean) As celEstadoLinea
        Dim lin As capLinea = mLineas(linea)
        If EstaVacia(lin) Then Return celEstadoLinea.Vacia
        For Each c As capColumna In mColumnas
            If c.Editable = celEditable.Oculta OrElse c.Tipo = celTipoCampo.Logico Then Continue For
            Dim v As Object = lin.Valor(c.Nombre)
            Dim vacio As Boolean = EsVacio(v)
            Dim correcto As Boolean
            Select Case c.Opcional
                Case celOpcional.No : correcto = Not vacio
                Case celOpcional.NoCero : correcto = Not vacio AndAlso Not (IsNumeric(v) AndAlso CDec(v) = 0)
                Case celOpcional.Positivo : correcto = vacio OrElse Not IsNumeric(v) OrElse CDec(v) >= 0
                Case Else : correcto = True
            End Select
            If Not correcto Then
                If mostrarErrores Then
                    Seleccionar(linea - 1, c.Index)
                    RaiseEvent Errores(Me, c.Nombre, linea, v, If(vacio, celError.ValorRequerido, celError.ValorNoValido))
                End If
                Return celEstadoLinea.Incompleta
            End If
        Next
        Return celEstadoLinea.Completa
    End Function

    ''' <summary>Termina la captura de la ultima linea si quedo pendiente (LineaCompleta).</summary>
    Public Sub ValidarUltimaLinea()
        If grdCaptura.Rows.Count > 0 Then CompletarLinea(mLineas(grdCaptura.Rows.Count))
    End Sub

    ''' <summary>Aplica el valor que se esta capturando en la celda actual.</summary>
    Public Sub AplicarUltimoValor()
        If grdCaptura.IsCurrentCellInEditMode Then grdCaptura.EndEdit()
    End Sub

    Private Function CompletarLinea(ByVal lin As capLinea) As Boolean
        If Not lin.Pendiente Then Return True
        Dim cancelar As Boolean
        RaiseEvent LineaCompleta(Me, lin.Index, cancelar)
        If Not cancelar Then lin.Pendiente = False
        Return Not cancelar
    End Function

    Private Function EstaVacia(ByVal lin As capLinea) As Boolean
        If lin.ID <> 0 OrElse lin.Objeto IsNot Nothing Then Return False
        For Each c As capColumna In mColumnas
            Dim v As Object = lin.Valor(c.Nombre)
            If Not EsVacio(v) AndAlso Not (c.Tipo = celTipoCampo.Logico AndAlso Not CBool(v)) Then Return False
        Next
        Return True
    End Function

    Private Shared Function EsVacio(ByVal v As Object) As Boolean
        Return v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso CStr(v).Trim().Length = 0)
    End Function

    Private Shared Function EsNumerico(ByVal tipo As celTipoCampo) As Boolean
        Return tipo = celTipoCampo.Numero OrElse tipo = celTipoCampo.Entero
    End Function

    ''' <summary>Convierte lo capturado al tipo de la columna; False si no se puede.</summary>
    Private Shared Function Convertir(ByVal c As capColumna, ByVal capturado As Object, ByRef valor As Object) As Boolean
        If c.Tipo = celTipoCampo.Logico Then
            valor = If(CBool(capturado), 1, 0)
            Return True
        End If
        Dim texto As String = If(capturado Is Nothing, String.Empty, capturado.ToString())
        valor = texto
        If texto.Trim().Length = 0 Then
            valor = Nothing
            Return True
        End If
        If EsNumerico(c.Tipo) Then
            Dim d As Decimal
            If Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return False
            If c.Tipo = celTipoCampo.Entero AndAlso d <> Decimal.Truncate(d) Then Return False
            valor = d
        ElseIf c.Tipo = celTipoCampo.Fecha Then
            Dim f As Date
            If Not Date.TryParse(texto, f) Then Return False
            valor = f
        End If
        Return True
    End Function

#End Region

#Region "Estado y seleccion"

    ''' <summary>Bloqueada, la captura no deja editar ninguna celda; con repintar se redibuja ya.</summary>
    Public Property Bloqueado(Optional ByVal repintar As Boolean = False) As Boolean
        Get
            Return mBloqueado
        End Get
        Set(ByVal value As Boolean)
            mBloqueado = value
            If repintar Then grdCaptura.Invalidate()
        End Set
    End Property

    ''' <summary>En False se suspende el acomodo de la rejilla hasta volver a True.</summary>
    Public Property Dibujar As Boolean
        Get
            Return mDibujar
        End Get
        Set(ByVal value As Boolean)
            If value = mDibujar Then Return
            mDibujar = value
            If value Then
                grdCaptura.ResumeLayout()
                grdCaptura.Invalidate()
            Else
                grdCaptura.SuspendLayout()
            End If
        End Set
    End Property

    Public Property ColorFondo As Color
        Get
            Return mColorFondo
        End Get
        Set(ByVal value As Color)
            mColorFondo = value
            grdCaptura.DefaultCellStyle.BackColor = If(value.IsEmpty, SystemColors.Window, value)
        End Set
    End Property

    Public Property ColorTitulo As Color
        Get
            Return mColorTitulo
        End Get
        Set(ByVal value As Color)
            mColorTitulo = value
            grdCaptura.EnableHeadersVisualStyles = value.IsEmpty
            grdCaptura.ColumnHeadersDefaultCellStyle.BackColor = If(value.IsEmpty, SystemColors.Control, value)
        End Set
    End Property

    ''' <summary>Numero de la linea actual, desde 1; 0 sin linea.</summary>
    Public Property LineaSeleccionada As Integer
        Get
            Return If(grdCaptura.CurrentCell Is Nothing, 0, grdCaptura.CurrentCell.RowIndex + 1)
        End Get
        Set(ByVal value As Integer)
            Seleccionar(value - 1, ColumnaSeleccionada)
        End Set
    End Property

    ''' <summary>Posicion de la columna actual, desde 0 (capColumna.Index).</summary>
    Public Property ColumnaSeleccionada As Integer
        Get
            Return If(grdCaptura.CurrentCell Is Nothing, mColumna, grdCaptura.CurrentCell.ColumnIndex)
        End Get
        Set(ByVal value As Integer)
            mColumna = value
            If grdCaptura.CurrentCell IsNot Nothing Then Seleccionar(grdCaptura.CurrentCell.RowIndex, value)
        End Set
    End Property

    Public Property NombreColumnaSeleccionada As String
        Get
            Dim i As Integer = ColumnaSeleccionada
            Return If(i >= 0 AndAlso i < grdCaptura.Columns.Count, grdCaptura.Columns(i).Name, String.Empty)
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) AndAlso grdCaptura.Columns.Contains(value) Then ColumnaSeleccionada = grdCaptura.Columns(value).Index
        End Set
    End Property

    ''' <summary>Pasa a la siguiente columna que se puede capturar en la linea actual.</summary>
    Public Sub SiguienteColumna()
        If grdCaptura.CurrentCell Is Nothing Then Return
        Dim fila As Integer = grdCaptura.CurrentCell.RowIndex
        Dim siguiente As Integer = SiguienteEditable(mLineas(fila + 1), grdCaptura.CurrentCell.ColumnIndex)
        If siguiente >= 0 Then Seleccionar(fila, siguiente)
    End Sub

    ''' <summary>Desplaza la rejilla para que se vea la linea actual.</summary>
    Public Sub MostrarBloque()
        If grdCaptura.CurrentCell IsNot Nothing Then ForzarMostrarLinea(grdCaptura.CurrentCell.RowIndex + 1)
        grdCaptura.Invalidate()
    End Sub

    Public Sub ForzarMostrarLinea(ByVal linea As Integer)
        If linea < 1 OrElse linea > grdCaptura.Rows.Count OrElse Not grdCaptura.IsHandleCreated Then Return
        If Not grdCaptura.Rows(linea - 1).Displayed Then grdCaptura.FirstDisplayedScrollingRowIndex = linea - 1
    End Sub

    Private Sub Seleccionar(ByVal fila As Integer, ByVal columna As Integer)
        If fila < 0 OrElse fila >= grdCaptura.Rows.Count Then Return
        If columna < 0 OrElse columna >= grdCaptura.Columns.Count OrElse Not grdCaptura.Columns(columna).Visible Then
            Dim primera As DataGridViewColumn = grdCaptura.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            If primera Is Nothing Then Return
            columna = primera.Index
        End If
        Try
            grdCaptura.CurrentCell = grdCaptura(columna, fila)
        Catch ex As InvalidOperationException
            ' La rejilla esta cambiando de celda; la seleccion queda como esta.
        End Try
    End Sub

    ''' <summary>Primera columna visible y editable despues de la posicion desde; -1 si no hay.</summary>
    Private Function SiguienteEditable(ByVal lin As capLinea, ByVal desde As Integer) As Integer
        For i As Integer = desde + 1 To grdCaptura.Columns.Count - 1
            If grdCaptura.Columns(i).Visible AndAlso EsEditable(i, lin.Index - 1) Then Return i
        Next
        Return -1
    End Function

    Private Function ColumnaDe(ByVal indice As Integer) As capColumna
        Return mColumnas(grdCaptura.Columns(indice).Name)
    End Function

    Private Function EsEditable(ByVal columna As Integer, ByVal fila As Integer) As Boolean
        If mBloqueado OrElse columna < 0 OrElse fila < 0 Then Return False
        Dim lin As capLinea = mLineas(fila + 1)
        Return Not lin.Bloqueada AndAlso EsModoEditable(lin.CeldaEditable(ColumnaDe(columna).Nombre))
    End Function

#End Region

#Region "Eventos de la rejilla"

    Private Sub grdCaptura_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grdCaptura.CellBeginEdit
        e.Cancel = Not EsEditable(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Lo capturado se convierte y pasa por CampoProcesando antes de guardarse en la linea. La
    ''' celda en captura no se escribe hasta terminar su edicion; se muestra con CellFormatting.
    ''' </summary>
    Private Sub grdCaptura_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles grdCaptura.CellValidating
        If mInterno OrElse Not grdCaptura.IsCurrentCellInEditMode Then Return
        Dim lin As capLinea = mLineas(e.RowIndex + 1)
        Dim c As capColumna = ColumnaDe(e.ColumnIndex)
        Dim valor As Object = Nothing
        If Not Convertir(c, e.FormattedValue, valor) Then
            RaiseEvent Errores(Me, c.Nombre, lin.Index, valor, celError.ValorNoValido)
            e.Cancel = True
            Return
        End If
        If Object.Equals(valor, lin.Valor(c.Nombre)) Then Return
        Dim cancelar As Boolean
        RaiseEvent CampoProcesando(Me, c.Nombre, lin.Index, valor, cancelar)
        If cancelar Then Return
        mCeldaEnCaptura = grdCaptura(e.ColumnIndex, e.RowIndex)
        lin.Valor(c.Nombre) = valor
    End Sub

    Private Sub grdCaptura_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdCaptura.CellEndEdit
        If mCeldaEnCaptura Is Nothing OrElse mCeldaEnCaptura IsNot grdCaptura(e.ColumnIndex, e.RowIndex) Then Return
        Dim lin As capLinea = mLineas(e.RowIndex + 1)
        Dim nombre As String = ColumnaDe(e.ColumnIndex).Nombre
        Try
            lin.Pendiente = True
            RaiseEvent CampoAplicado(Me, nombre, lin.Index, lin.Valor(nombre))
            RaiseEvent CampoModificado(Me, nombre, lin.Index)
            ' Aplicada la ultima columna que se captura, la linea esta completa.
            If lin.Fila.DataGridView Is grdCaptura AndAlso SiguienteEditable(lin, e.ColumnIndex) < 0 Then CompletarLinea(lin)
        Finally
            mCeldaEnCaptura = Nothing
        End Try
    End Sub

    Private Sub grdCaptura_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles grdCaptura.CellFormatting
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not TypeOf grdCaptura.Rows(e.RowIndex).Tag Is capLinea Then Return
        Dim c As capColumna = ColumnaDe(e.ColumnIndex)
        If c.Tipo <> celTipoCampo.Logico Then e.Value = DirectCast(grdCaptura.Rows(e.RowIndex).Tag, capLinea).Valor(c.Nombre)
    End Sub

    ''' <summary>La celda que se esta capturando solo se redibuja; las demas reciben el valor.</summary>
    Friend Sub MostrarValor(ByVal celda As DataGridViewCell, ByVal valor As Object)
        If celda Is mCeldaEnCaptura Then
            grdCaptura.InvalidateCell(celda)
        Else
            celda.Value = valor
        End If
    End Sub

    Private Sub grdCaptura_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdCaptura.CurrentCellChanged
        Dim anterior As capLinea = mLineaActual
        mLineaActual = If(grdCaptura.CurrentCell Is Nothing, Nothing, mLineas(grdCaptura.CurrentCell.RowIndex + 1))
        If mInterno OrElse anterior Is Nothing OrElse anterior Is mLineaActual OrElse anterior.Fila.DataGridView IsNot grdCaptura Then Return
        CompletarLinea(anterior)
    End Sub

    Private Sub grdCaptura_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdCaptura.CellClick
        If e.RowIndex >= 0 Then RaiseEvent LineaClick(Me, e.RowIndex + 1)
    End Sub

    Private Sub grdCaptura_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdCaptura.CellDoubleClick
        If e.RowIndex < 0 Then Return
        If e.ColumnIndex >= 0 Then AplicarBoton(e.ColumnIndex, e.RowIndex, False)
        RaiseEvent LineaDobleClick(Me, e.RowIndex + 1)
    End Sub

    Private Sub grdCaptura_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdCaptura.KeyDown
        If grdCaptura.CurrentCell Is Nothing Then Return
        If e.KeyCode = Keys.F2 AndAlso AplicarBoton(grdCaptura.CurrentCell.ColumnIndex, grdCaptura.CurrentCell.RowIndex, True) Then
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete AndAlso e.Control AndAlso Not mBloqueado Then
            e.Handled = True
            PedirQuitarLinea(grdCaptura.CurrentCell.RowIndex + 1)
        End If
    End Sub

    ''' <summary>En una celda que se captura avisa BotonAplicado; sin manejarla se captura a mano.</summary>
    Private Function AplicarBoton(ByVal columna As Integer, ByVal fila As Integer, ByVal teclado As Boolean) As Boolean
        Dim lin As capLinea = mLineas(fila + 1)
        Dim c As capColumna = ColumnaDe(columna)
        If Not EsEditable(columna, fila) Then Return False
        Dim cancelar, manejado As Boolean
        RaiseEvent BotonAplicado(Me, c.Nombre, fila + 1, grdCaptura(columna, fila).Value, cancelar, manejado, teclado)
        If Not cancelar AndAlso Not manejado AndAlso lin.Fila.DataGridView Is grdCaptura Then
            Seleccionar(lin.Index - 1, columna)
            grdCaptura.BeginEdit(True)
        End If
        Return True
    End Function

    Private Sub PedirQuitarLinea(ByVal linea As Integer)
        Dim cancelar, quitar As Boolean
        Dim valor As Object = mLineas(linea).Objeto
        RaiseEvent QuitarLinea(Me, linea, cancelar, quitar, valor)
        If cancelar Then Return
        If Not quitar AndAlso MsgBox("¿Quitar la línea " & linea & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Return
        EliminarLinea(linea, True)
    End Sub

#End Region

End Class
