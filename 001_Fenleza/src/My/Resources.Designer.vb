Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The program's string resources, looked up by name in its resource file.</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Fenleza.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property sapPersona() As String
            Get
                Return ResourceManager.GetString("sapPersona", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnbk_p() As String
            Get
                Return ResourceManager.GetString("prnbk_p", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnbk_m() As String
            Get
                Return ResourceManager.GetString("prnbk_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sapTitulo() As String
            Get
                Return ResourceManager.GetString("sapTitulo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnbk_0() As String
            Get
                Return ResourceManager.GetString("prnbk_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnbk_1() As String
            Get
                Return ResourceManager.GetString("prnbk_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnbk_2() As String
            Get
                Return ResourceManager.GetString("prnbk_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sap3325() As String
            Get
                Return ResourceManager.GetString("sap3325", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property c3137() As String
            Get
                Return ResourceManager.GetString("c3137", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prn_0() As String
            Get
                Return ResourceManager.GetString("prn_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prn_1() As String
            Get
                Return ResourceManager.GetString("prn_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property prnCName() As String
            Get
                Return ResourceManager.GetString("prnCName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property STR_CFDI_VERSION_INVALIDO() As String
            Get
                Return ResourceManager.GetString("STR_CFDI_VERSION_INVALIDO", resourceCulture)
            End Get
        End Property
    End Module

    '''<summary>The font resource the closing notice uses; fuente is its family name.</summary>
    Friend Module letras
        Friend ReadOnly Property fuente() As String
            Get
                Return ResourceManager.GetString("letras", Nothing)
            End Get
        End Property
    End Module

End Namespace
