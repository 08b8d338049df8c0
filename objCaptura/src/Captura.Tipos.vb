''' <summary>
''' Enumeraciones, columnas y lineas de la captura. Los llamadores nombran un mismo valor de
''' varias formas; los nombres que dicen lo mismo comparten valor, y los valores coinciden con
''' los numeros que los llamadores convierten (CType(5, celEditable) y similares).
''' </summary>
Partial Public Class Captura

    ''' <summary>
    ''' Como se captura una columna o celda: NoEditable (0) se ve sin editar ni buscar, y es como
    ''' se bloquea una celda ya capturada; Siempre (1) se edita en toda la columna; Variable (2) se
    ''' edita y cada celda puede cambiarlo; EditableConBusqueda (3) se edita o se lee un codigo;
    ''' ceNoEditable (4) es una columna interna sin captura; Oculta (5) no se muestra. Toda celda
    ''' que se edita (1, 2 y 3) ofrece su busqueda (BotonAplicado).
    ''' </summary>
    Public Enum celEditable
        NoEditable = 0
        No = 0
        Nunca = 0
        SinEditar = 0
        SoloLectura = 0
        [ReadOnly] = 0
        Lectura = 0
        CeldaNoEditable = 0
        celNoEditable = 0
        objNoEditable = 0
        ceNoPide = 0
        ceeNoModificable = 0
        clEditarNunca = 0
        No_entra = 0
        Falso = 0
        Calculable = 0
        LovCalculable = 0
        Automatico = 0
        Seleccion = 0
        captNinguna = 0
        ceNINGUNO = 0
        SoloLecturaBlanco = 0
        [Error] = 0
        Combinada = 0
        Traslape = 0
        Gestionado = 0
        Bloqueado = 0
        Bloqueada = 0
        BloqueadoPorLinea = 0
        ceBloqueado = 0
        cel_Bloqueada = 0
        Codigo = 0
        Deshabilitado = 0
        Desactivado = 0
        Disabled = 0
        Inhabilitado = 0
        celDeshabilitada = 0
        celSiempreDeshabilitada = 0

        Siempre = 1
        Editable = 1
        Si = 1
        EditableSiempre = 1
        clEditarSiempre = 1
        Habilitado = 1
        Enabled = 1
        Columna = 1
        ceEditable = 1
        CapturaTexto = 1
        CeldaTextoLibre = 1
        celManual = 1
        Texto = 1
        LecturaImporta = 1
        Solo_Escritura = 1
        captSolo = 1
        captBoolean = 1
        captMultiSel = 1
        ColumnasVarias = 1
        Conectores = 1
        EditableDespuesClicRaton = 1
        AccionInmediata = 1
        Forzado = 1
        CeldaEditableSinObjeto = 1
        ceTextoMultilineaBoton = 1
        cel_SinValidar = 1

        Variable = 2
        Celda = 2
        EditableIDHabilitado = 2
        CaptureFila = 2
        cePidePlanta = 2
        SoloModificar = 2
        EditableNumerico = 2
        celNumerica = 2
        ceNumero = 2
        Numero = 2
        Parcial = 2
        EditarUnaVez = 2
        GestionadoPantalla = 2
        GestionadoPantallaBloqueoSiHayValor = 2

        EditableConBusqueda = 3
        cePideAlta = 3
        SoloNuevo = 3
        SoloNuevas = 3
        GestionablePantallaBloqueo = 3
        AbrirVentana = 3
        BuscarDirecto = 3
        ceListaEditable = 3
        PedirAlConsultarForma = 3
        CeldaLectura = 3
        Mostrar = 3

        ceNoEditable = 4
        Boton = 4

        Oculta = 5
        Invisible = 5
        Normal = 5
        cePideDesglose = 5
    End Enum

    ''' <summary>Si la columna puede quedar vacia al validar la linea.</summary>
    Public Enum celOpcional
        No = 0
        NoEsOpcional = 0
        Obligatorio = 0
        Requerido = 0
        celRequerido = 0
        clCampoObligatorio = 0
        captObligatorio = 0
        cosPedir = 0
        cosNoMostrar = 0
        NoPermite = 0
        Siempre = 0
        SiempreVisible = 0
        Mostrar = 0
        Total = 0
        Identificador = 0

        Si = 1
        Opcional = 1
        Facultativo = 1
        EsOpcional = 1
        captOpcional = 1
        cel_Opcional = 1
        celOpcional = 1
        cosNulo = 1
        SiNo = 1
        Ninguno = 1
        Noaplica = 1
        Inmune = 1
        Predeterminado = 1
        Automatico = 1
        Ambos = 1
        NoVisibleExportar = 1
        captVisible = 1
        captInvisible = 1
        Invisible = 1
        NoVisible = 1
        Ocultar = 1
        VisibleTotalizar = 1
        Mostar0 = 1
        celNoHabilitado = 1
        Nunca = 1
        Solo_Lectura = 1

        ''' <summary>Requerido y distinto de cero.</summary>
        NoCero = 3
        RequeridoMayorCero = 3
        cosSoloLectura = 3

        ''' <summary>Puede quedar vacio, pero no negativo.</summary>
        Positivo = 6
    End Enum

    Public Enum celTipoCampo
        Objeto = 1
        celRefImagen = 1

        Texto = 2
        captTexto = 2
        ctcTexto = 2
        celTexto = 2
        cel_Texto = 2
        clCampoTexto = 2
        TexTBox = 2
        cadena = 2
        Letras = 2
        Caracter = 2
        Alfanumerico = 2
        tcCodigo = 2
        Identificador = 2

        Logico = 3
        BooleanoSI = 3
        tcVerdadero = 3
        ctcCombo = 3

        Entero = 4
        tcEntero = 4

        Numero = 6
        Numerico = 6
        ctcNumero = 6
        captNumero = 6
        [Decimal] = 6
        Numero2D = 6
        tcDecimales2 = 6
        Moneda = 6

        Fecha = 7
        ctcFecha = 7
    End Enum

    Public Enum celEstadoLinea
        Vacia = 0

        Completa = 1
        Completo = 1
        celCompleta = 1
        LineaCompleta = 1
        lin_Llena = 1
        Correcta = 1
        Valida = 1
        Validada = 1
        celNormal = 1
        capValidarLinea = 1

        Incompleta = 2
        Incompleto = 2
        IncompletaEliminar = 2
        IncorrectaDatosReq = 2
        Rellena_con_error = 2
        [Error] = 2
        Err = 2
        ConError = 2
        LineaError = 2
        Invalida = 2
        Incorrecta = 2
    End Enum

    Public Enum celError
        ValorRequerido = 1
        ValorNoValido = 2
    End Enum

    Public Class capColumna
        Private ReadOnly mNombre As String
        Friend mEditable As celEditable
        Friend ReadOnly Tipo As celTipoCampo
        Friend ReadOnly Opcional As celOpcional
        Friend ReadOnly Ancho As Integer
        Friend ReadOnly Columna As DataGridViewColumn

        Friend Sub New(ByVal columna As DataGridViewColumn, ByVal tipo As celTipoCampo, ByVal editable As celEditable, ByVal opcional As celOpcional, ByVal ancho As Integer, ByVal id As Long)
            Me.Columna = columna
            mNombre = columna.Name
            Me.Tipo = tipo
            mEditable = editable
            Me.Opcional = opcional
            Me.Ancho = ancho
            Me.ID = id
        End Sub

        Public ReadOnly Property ID As Long
        Public ReadOnly Property Nombre As String
            Get
                Return mNombre
            End Get
        End Property
        Public ReadOnly Property Editable As celEditable
            Get
                Return mEditable
            End Get
        End Property
        ''' <summary>Posicion de la columna en la rejilla, desde 0.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return Columna.Index
            End Get
        End Property
        ''' <summary>El titulo de la columna.</summary>
        Public ReadOnly Property Mensaje As String
            Get
                Return Columna.HeaderText
            End Get
        End Property
    End Class

    Public Class capColumnas
        Implements IEnumerable
        Private ReadOnly mLista As New List(Of capColumna)

        Default Friend ReadOnly Property Item(ByVal nombre As String) As capColumna
            Get
                Return mLista.Find(Function(c) String.Equals(c.Nombre, nombre, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Friend ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property
        Public Function Contains(ByVal nombre As String) As Boolean
            Return Item(nombre) IsNot Nothing
        End Function
        Friend Sub Agregar(ByVal columna As capColumna)
            mLista.Add(columna)
        End Sub
        Friend Sub Limpiar()
            mLista.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>Una linea de la captura; su numero (Index) va desde 1.</summary>
    Public Class capLinea
        Private ReadOnly mCaptura As Captura
        Friend Fila As DataGridViewRow
        Private ReadOnly mValores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly mAdicional As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly mEditable As New Dictionary(Of String, celEditable)(StringComparer.OrdinalIgnoreCase)
        Friend Bloqueada As Boolean
        Friend Pendiente As Boolean

        Friend Sub New(ByVal dueno As Captura, ByVal fila As DataGridViewRow)
            mCaptura = dueno
            Me.Fila = fila
            fila.Tag = Me
        End Sub

        Public Property ID As Long
        Public Property Objeto As Object

        Public ReadOnly Property Index As Integer
            Get
                Return Fila.Index + 1
            End Get
        End Property

        ''' <summary>True once the line has been removed from the grid.</summary>
        Public ReadOnly Property Eliminado As Boolean
            Get
                Return Fila.DataGridView Is Nothing
            End Get
        End Property

        Public Property Valor(ByVal columna As String) As Object
            Get
                Dim v As Object = Nothing
                mValores.TryGetValue(columna, v)
                Return v
            End Get
            Set(ByVal value As Object)
                Dim celda As DataGridViewCell = Fila.Cells(columna)
                mValores(columna) = value
                mCaptura.MostrarValor(celda, value)
            End Set
        End Property

        ''' <summary>Un dato de la celda que no se muestra.</summary>
        Public Property Adicional(ByVal columna As String) As Object
            Get
                Dim v As Object = Nothing
                mAdicional.TryGetValue(columna, v)
                Return v
            End Get
            Set(ByVal value As Object)
                mAdicional(columna) = value
            End Set
        End Property

        ''' <summary>Sin valor propio, la celda toma el de su columna.</summary>
        Public Property CeldaEditable(ByVal columna As String) As celEditable
            Get
                Dim v As celEditable
                If mEditable.TryGetValue(columna, v) Then Return v
                Return mCaptura.ColumnaEditable(columna)
            End Get
            Set(ByVal value As celEditable)
                mEditable(columna) = value
            End Set
        End Property

        Public Property ColorFondoCelda(ByVal columna As String) As Color
            Get
                Return Fila.Cells(columna).Style.BackColor
            End Get
            Set(ByVal value As Color)
                Fila.Cells(columna).Style.BackColor = value
            End Set
        End Property

        Friend Function AdicionalContiene(ByVal columna As String, ByVal valor As Object) As Boolean
            Dim v As Object = Nothing
            Return mAdicional.TryGetValue(columna, v) AndAlso v IsNot Nothing AndAlso Object.Equals(CStr(v), CStr(valor))
        End Function

        ''' <summary>Una linea pasa por su numero donde se pide el numero de linea.</summary>
        Public Shared Widening Operator CType(ByVal linea As capLinea) As Integer
            Return linea.Index
        End Operator
    End Class

    Public Class capLineas
        Implements IEnumerable
        Private ReadOnly mRejilla As DataGridView

        Friend Sub New(ByVal rejilla As DataGridView)
            mRejilla = rejilla
        End Sub

        ''' <summary>La linea numero <paramref name="linea"/>, desde 1.</summary>
        Default Public ReadOnly Property Item(ByVal linea As Integer) As capLinea
            Get
                Return DirectCast(mRejilla.Rows(linea - 1).Tag, capLinea)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return mRejilla.Rows.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim lista As New List(Of capLinea)
            For Each fila As DataGridViewRow In mRejilla.Rows
                lista.Add(DirectCast(fila.Tag, capLinea))
            Next
            Return lista.GetEnumerator()
        End Function
    End Class

    Friend Shared Function EsModoEditable(ByVal modo As celEditable) As Boolean
        Return modo = celEditable.Siempre OrElse modo = celEditable.Variable OrElse modo = celEditable.EditableConBusqueda
    End Function

End Class
