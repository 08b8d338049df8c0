Imports System.Drawing

Namespace Estructuras
    ''' <summary>
    ''' The colours of the forms. Each state colour comes as a pair: the background, or with Texto the
    ''' text drawn on it. The default member is the pair of a pending state.
    ''' </summary>
    Public Structure celColores

        ' A Structure needs one field.
        Private mSinUso As Byte

        Default Public ReadOnly Property Item(ByVal Texto As Boolean) As Color
            Get
                Return If(Texto, SystemColors.WindowText, SystemColors.Window)
            End Get
        End Property
        Public ReadOnly Property ProcesoDenegado(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.DarkRed, Color.MistyRose)
            End Get
        End Property
        Public ReadOnly Property ProcesoAutorizado(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.DarkGreen, Color.Honeydew)
            End Get
        End Property
        Public ReadOnly Property ProcesoEnRevision(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.DarkGoldenrod, Color.LightYellow)
            End Get
        End Property
        Public ReadOnly Property ProcesoTerminado(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.Navy, Color.AliceBlue)
            End Get
        End Property
        Public ReadOnly Property ProcesoVigente(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.SeaGreen, Color.MintCream)
            End Get
        End Property
        Public ReadOnly Property ProcesoExcedidoVencido(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.OrangeRed, Color.SeaShell)
            End Get
        End Property
        Public ReadOnly Property ProcesoCancelado(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, Color.DimGray, Color.Gainsboro)
            End Get
        End Property
        Public ReadOnly Property CampoRequerido(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, SystemColors.WindowText, Color.LemonChiffon)
            End Get
        End Property
        Public ReadOnly Property FondoVentana(Optional ByVal Texto As Boolean = False) As Color
            Get
                Return If(Texto, SystemColors.WindowText, SystemColors.Window)
            End Get
        End Property
        Public ReadOnly Property FondoMarco As Color
            Get
                Return SystemColors.Control
            End Get
        End Property
        Public ReadOnly Property TextoMarco As Color
            Get
                Return SystemColors.ControlText
            End Get
        End Property
        Public ReadOnly Property FondoPrincipal As Color
            Get
                Return SystemColors.Window
            End Get
        End Property
        Public ReadOnly Property TextoPrincipal As Color
            Get
                Return SystemColors.WindowText
            End Get
        End Property
        Public ReadOnly Property FondoEstado As Color
            Get
                Return SystemColors.Info
            End Get
        End Property
        Public ReadOnly Property FondoInhabilitado As Color
            Get
                Return SystemColors.Control
            End Get
        End Property
        Public ReadOnly Property TextoInhabilitado As Color
            Get
                Return SystemColors.GrayText
            End Get
        End Property
        Public ReadOnly Property FondoSeleccionPrincipal As Color
            Get
                Return SystemColors.Highlight
            End Get
        End Property
        Public ReadOnly Property TextoSeleccionPrincipal As Color
            Get
                Return SystemColors.HighlightText
            End Get
        End Property
        Public ReadOnly Property FondoSeleccionSecundaria As Color
            Get
                Return SystemColors.InactiveCaption
            End Get
        End Property
        Public ReadOnly Property TextoSeleccionSecundaria As Color
            Get
                Return SystemColors.InactiveCaptionText
            End Get
        End Property
        Public ReadOnly Property ColorComision As Color
            Get
                Return Color.DarkOrange
            End Get
        End Property
    End Structure
End Namespace
