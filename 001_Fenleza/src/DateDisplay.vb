Public Class DateDisplay

    'Fecha
    Private lfFecha As Date

    'Tipo de fecha que se muestra en el título
    Private ltTipoCampo As DrataLor.Estructuras.tvTipoCampo

    'Titulo del control
    Private lsTitulo As String

    'Indica si el control se ha iniciado (si no, se deja en blanco sin validar ni marcar como seleccionado)
    Private mlSeleccionable As Boolean = False

    ''' <summary>Constructor de la clase</summary>
    Public Sub New()
        MyBase.New()

        'Instanciamos el acceso doble a buffer
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        'Iniciamos el componente
        InitializeComponent()
    End Sub

    ''' <summary>Asignar la fecha temporal al control</summary>
    ''' <remarks>Esta se utiliza como fecha por defecto</remarks>
    Public Sub SetValue(ByVal Fecha As Date, ByVal Tipo As DrataLor.Estructuras.tvTipoCampo, ByVal Titulo As String)

        'Asignamos parámetros de ejecución
        lfFecha = Fecha : ltTipoCampo = Tipo : lsTitulo = Titulo

        'Pintamos la fecha
        Pintar()

        'Operación correcta
        mlSeleccionable = True
    End Sub

    ''' <summary>Devuelve o asigna la fecha seleccionada</summary>
    Public Property Fecha() As Date
        Get
            If Not mlSeleccionable Then Return DateTime.MinValue
            Return lfFecha
        End Get
        Set(ByVal value As Date)
            If Not mlSeleccionable Then Exit Property

            lfFecha = value : Pintar()
        End Set
    End Property

    ''' <summary>Pinta el título de este control según la fecha seleccionada y el título</summary>
    Private Sub Pintar()
        If lsTitulo.Length = 0 Then
            lblTitulo.Text = Variables.MostrarSistema(StringDecoder.GetString(-943710376), 53) & StringDecoder.GetString(-943718069) & Functions.Formato(lfFecha, ltTipoCampo, 0, True, False)
        Else
            lblTitulo.Text = Variables.MostrarSistema(StringDecoder.GetString(-943710376), 53) & StringDecoder.GetString(-943718069) & Functions.Formato(lfFecha, ltTipoCampo, 0, True, False) & StringDecoder.GetString(-943718069) & Variables.MostrarSistema(StringDecoder.GetString(-943710376), 52) & StringDecoder.GetString(-943718069) & lsTitulo
        End If
    End Sub
End Class
