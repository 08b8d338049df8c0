Namespace Estructuras
    ''' <summary>
    ''' The date format and the list separator of the session's culture, which
    ''' clsConexion.AplicarIdiomaLocal sets.
    ''' </summary>
    Public Module Formatos
        Public ReadOnly Property FormatoFecha As String
            Get
                Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            End Get
        End Property

        Public ReadOnly Property Car_SepLista As String
            Get
                Return Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            End Get
        End Property
    End Module

    ''' <summary>
    ''' Stand-in: the form key of 002's configuration profiles is missing from this copy; it holds
    ''' its own name.
    ''' </summary>
    Public NotInheritable Class FichaGUID
        Public Const Configuracion As String = "Configuracion"
    End Class
End Namespace
