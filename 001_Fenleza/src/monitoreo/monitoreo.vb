' SOAP client for the Operaciones web service and the XML-serializable records it exchanges.
' ObtenerConsumible sends an array of Equipo, each with its Consumible list, and gets Nivel
' entries back. ObtenerConsumibleBajo returns flat Consumible2 rows, and ActualizarIndiceEvento
' returns a Boolean. Each operation has a blocking form through Invoke and an async form through
' InvokeAsync; the async form finishes in a private callback that raises a typed Completed event
' whose Result property rethrows any failure. The Url and UseDefaultCredentials properties share
' one flag, so default credentials can be switched off automatically when the endpoint leaves
' localhost.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace monitoreo

    ''' <summary>
    ''' Request record for ObtenerConsumible, serialized by XmlSerializer under the namespace named
    ''' in XmlTypeAttribute; the same namespace is used by every type and operation in this proxy.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://proveedor.example/")>  _
    Public Class Equipo
        
        ''' <summary>
        ''' Nullable so that an unknown order date can be sent; see the IsNullable attribute on the
        ''' property.
        ''' </summary>
        Private fechaPedidoField As System.Nullable(Of Date)
        
        Private fechaEntregaField As System.Nullable(Of Date)
        
        Private numeroSerieField As String
        
        Private consumiblesField() As Consumible
        
        ''' <summary>
        ''' IsNullable:=true makes XmlSerializer write Nothing as an empty element carrying
        ''' xsi:nil="true" instead of leaving the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property FechaPedido() As System.Nullable(Of Date)
            Get
                Return Me.fechaPedidoField
            End Get
            Set
                Me.fechaPedidoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property FechaEntrega() As System.Nullable(Of Date)
            Get
                Return Me.fechaEntregaField
            End Get
            Set
                Me.fechaEntregaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reference type with no IsNullable setting, so a Nothing serial number is omitted from
        ''' the XML rather than sent as nil.
        ''' </summary>
        Public Property NumeroSerie() As String
            Get
                Return Me.numeroSerieField
            End Get
            Set
                Me.numeroSerieField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each element is serialized as a Consumible child of a Consumibles wrapper element; a
        ''' Nothing array leaves the wrapper out.
        ''' </summary>
        Public Property Consumibles() As Consumible()
            Get
                Return Me.consumiblesField
            End Get
            Set
                Me.consumiblesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One consumable inside an Equipo request. IndicePartida is a Long value type, so it is always
    ''' written, as 0 when never set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://proveedor.example/")>  _
    Public Class Consumible
        
        Private numeroParteField As String
        
        Private indicePartidaField As Long
        
        Public Property NumeroParte() As String
            Get
                Return Me.numeroParteField
            End Get
            Set
                Me.numeroParteField = value
            End Set
        End Property
        
        Public Property IndicePartida() As Long
            Get
                Return Me.indicePartidaField
            End Get
            Set
                Me.indicePartidaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Entry of the array returned by ObtenerConsumible; carries an IndicePartida like Consumible,
    ''' plus order and delivery levels that may be nil.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://proveedor.example/")>  _
    Public Class Nivel
        
        Private indicePartidaField As Long
        
        ''' <summary>
        ''' Nullable Double, so a nil element in the response becomes Nothing here instead of 0.
        ''' </summary>
        Private nivelPedidoField As System.Nullable(Of Double)
        
        Private nivelEntregaField As System.Nullable(Of Double)
        
        Public Property IndicePartida() As Long
            Get
                Return Me.indicePartidaField
            End Get
            Set
                Me.indicePartidaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property NivelPedido() As System.Nullable(Of Double)
            Get
                Return Me.nivelPedidoField
            End Get
            Set
                Me.nivelPedidoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property NivelEntrega() As System.Nullable(Of Double)
            Get
                Return Me.nivelEntregaField
            End Get
            Set
                Me.nivelEntregaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Row of the array returned by ObtenerConsumibleBajo. Every field except the three strings is
    ''' a non-nullable value type, so a missing element deserializes to the type's default (0 or
    ''' Date's default) and cannot be told apart from a real zero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://proveedor.example/")>  _
    Public Class Consumible2
        
        Private indiceEquipot121Field As Long
        
        Private numeroSerieField As String
        
        Private nivelActualField As Double
        
        Private nivelAlertaField As Integer
        
        Private diasRestantesField As Integer
        
        Private diasAlertaField As Integer
        
        Private numeroParteField As String
        
        Private ultimoCambioField As Date
        
        Private rendimientoOptimoField As Long
        
        Private contadorUltimoCambioField As Long
        
        Private ultimaConexionField As Date
        
        Private ubicacionField As String
        
        Private coberturaField As Double
        
        Private promedioCambioField As Double
        
        Private contadorActualField As Long
        
        Private indiceConsumibleActualField As Long
        
        Private descripcionField As String
        
        Public Property IndiceEquipot121() As Long
            Get
                Return Me.indiceEquipot121Field
            End Get
            Set
                Me.indiceEquipot121Field = value
            End Set
        End Property
        
        Public Property NumeroSerie() As String
            Get
                Return Me.numeroSerieField
            End Get
            Set
                Me.numeroSerieField = value
            End Set
        End Property
        
        Public Property NivelActual() As Double
            Get
                Return Me.nivelActualField
            End Get
            Set
                Me.nivelActualField = value
            End Set
        End Property
        
        Public Property NivelAlerta() As Integer
            Get
                Return Me.nivelAlertaField
            End Get
            Set
                Me.nivelAlertaField = value
            End Set
        End Property
        
        Public Property DiasRestantes() As Integer
            Get
                Return Me.diasRestantesField
            End Get
            Set
                Me.diasRestantesField = value
            End Set
        End Property
        
        Public Property DiasAlerta() As Integer
            Get
                Return Me.diasAlertaField
            End Get
            Set
                Me.diasAlertaField = value
            End Set
        End Property
        
        Public Property NumeroParte() As String
            Get
                Return Me.numeroParteField
            End Get
            Set
                Me.numeroParteField = value
            End Set
        End Property
        
        Public Property UltimoCambio() As Date
            Get
                Return Me.ultimoCambioField
            End Get
            Set
                Me.ultimoCambioField = value
            End Set
        End Property
        
        Public Property RendimientoOptimo() As Long
            Get
                Return Me.rendimientoOptimoField
            End Get
            Set
                Me.rendimientoOptimoField = value
            End Set
        End Property
        
        Public Property ContadorUltimoCambio() As Long
            Get
                Return Me.contadorUltimoCambioField
            End Get
            Set
                Me.contadorUltimoCambioField = value
            End Set
        End Property
        
        Public Property UltimaConexion() As Date
            Get
                Return Me.ultimaConexionField
            End Get
            Set
                Me.ultimaConexionField = value
            End Set
        End Property
        
        Public Property Ubicacion() As String
            Get
                Return Me.ubicacionField
            End Get
            Set
                Me.ubicacionField = value
            End Set
        End Property
        
        Public Property Cobertura() As Double
            Get
                Return Me.coberturaField
            End Get
            Set
                Me.coberturaField = value
            End Set
        End Property
        
        Public Property PromedioCambio() As Double
            Get
                Return Me.promedioCambioField
            End Get
            Set
                Me.promedioCambioField = value
            End Set
        End Property
        
        Public Property ContadorActual() As Long
            Get
                Return Me.contadorActualField
            End Get
            Set
                Me.contadorActualField = value
            End Set
        End Property
        
        Public Property IndiceConsumibleActual() As Long
            Get
                Return Me.indiceConsumibleActualField
            End Get
            Set
                Me.indiceConsumibleActualField = value
            End Set
        End Property
        
        Public Property Descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Proxy class: each public method maps to one SOAP action through SoapDocumentMethodAttribute,
    ''' with literal use and wrapped parameters, so argument names and order must match the service
    ''' contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OperacionesSoap", [Namespace]:="http://proveedor.example/")>  _
    Public Class Operaciones
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegates are created lazily on the first async call of each operation and
        ''' then reused for every later call.
        ''' </summary>
        Private ObtenerConsumibleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ObtenerConsumibleBajoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActualizarIndiceEventoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was chosen by the caller (True) or switched on
        ''' automatically for a localhost URL (False); only in the automatic case may the Url setter
        ''' undo it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from application settings. Assigning Me.Url goes through the
        ''' shadowing setter below, which only compares URLs and stores the new one.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.Fenleza.My.MySettings.Default.Fenleza_monitoreo_Operaciones
            ' A localhost endpoint on port 1024 or above gets default credentials with the flag
            ' left False, so a later move to a remote URL turns them off again; any other endpoint
            ' sets the flag True and the credentials are never touched automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so every assignment first checks the credential rule before storing
        ''' the value.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False; going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any caller assignment, even of the current value, marks the choice as explicit and stops
        ''' the Url setter from changing it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from the completion callback of ObtenerConsumibleAsync; the handler reads the
        ''' Nivel array through e.Result.
        ''' </summary>
        Public Event ObtenerConsumibleCompleted As ObtenerConsumibleCompletedEventHandler
        
        Public Event ObtenerConsumibleBajoCompleted As ObtenerConsumibleBajoCompletedEventHandler
        
        Public Event ActualizarIndiceEventoCompleted As ActualizarIndiceEventoCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call: Invoke serializes the arguments in array order as the wrapped request and
        ''' returns the decoded response parts, with the return value at index 0. SOAP faults and
        ''' transport errors surface as exceptions from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://proveedor.example/ObtenerConsumible", RequestNamespace:="http://proveedor.example/", ResponseNamespace:="http://proveedor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenerConsumible(ByVal Equipos() As Equipo, ByVal IndiceDistribuidor As Long) As Nivel()
            Dim results() As Object = Me.Invoke("ObtenerConsumible", New Object() {Equipos, IndiceDistribuidor})
            Return CType(results(0),Nivel())
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state, so the completion event cannot tell concurrent
        ''' calls apart.
        ''' </summary>
        Public Overloads Sub ObtenerConsumibleAsync(ByVal Equipos() As Equipo, ByVal IndiceDistribuidor As Long)
            Me.ObtenerConsumibleAsync(Equipos, IndiceDistribuidor, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; when the response or an error arrives, InvokeAsync calls the cached
        ''' delegate with an InvokeCompletedEventArgs. userState is passed through to the event and
        ''' is also the key CancelAsync uses.
        ''' </summary>
        Public Overloads Sub ObtenerConsumibleAsync(ByVal Equipos() As Equipo, ByVal IndiceDistribuidor As Long, ByVal userState As Object)
            If (Me.ObtenerConsumibleOperationCompleted Is Nothing) Then
                Me.ObtenerConsumibleOperationCompleted = AddressOf Me.OnObtenerConsumibleOperationCompleted
            End If
            Me.InvokeAsync("ObtenerConsumible", New Object() {Equipos, IndiceDistribuidor}, Me.ObtenerConsumibleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' ObtenerConsumibleCompletedEvent is the backing field Visual Basic creates for the event;
        ''' when no handler is attached, the result is dropped without building event arguments.
        ''' </summary>
        Private Sub OnObtenerConsumibleOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenerConsumibleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only wraps the results; any error or cancellation is kept on the arguments and
                ' thrown when the handler reads Result.
                RaiseEvent ObtenerConsumibleCompleted(Me, New ObtenerConsumibleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call for the low-consumable query; the distributor index and company are sent
        ''' in this order, and results(0) is cast to a Consumible2 array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://proveedor.example/ObtenerConsumibleBajo", RequestNamespace:="http://proveedor.example/", ResponseNamespace:="http://proveedor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ObtenerConsumibleBajo(ByVal IndiceDistribuidor As Long, ByVal Empresa As Integer) As Consumible2()
            Dim results() As Object = Me.Invoke("ObtenerConsumibleBajo", New Object() {IndiceDistribuidor, Empresa})
            Return CType(results(0),Consumible2())
        End Function
        
        ''' <summary>
        ''' Overload without user state; it forwards Nothing as the state.
        ''' </summary>
        Public Overloads Sub ObtenerConsumibleBajoAsync(ByVal IndiceDistribuidor As Long, ByVal Empresa As Integer)
            Me.ObtenerConsumibleBajoAsync(IndiceDistribuidor, Empresa, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate pattern as ObtenerConsumibleAsync, with its own cached callback so
        ''' that completions of different operations are never mixed up.
        ''' </summary>
        Public Overloads Sub ObtenerConsumibleBajoAsync(ByVal IndiceDistribuidor As Long, ByVal Empresa As Integer, ByVal userState As Object)
            If (Me.ObtenerConsumibleBajoOperationCompleted Is Nothing) Then
                Me.ObtenerConsumibleBajoOperationCompleted = AddressOf Me.OnObtenerConsumibleBajoOperationCompleted
            End If
            Me.InvokeAsync("ObtenerConsumibleBajo", New Object() {IndiceDistribuidor, Empresa}, Me.ObtenerConsumibleBajoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ObtenerConsumibleBajoCompleted only when a handler is attached; failures travel
        ''' inside the event arguments.
        ''' </summary>
        Private Sub OnObtenerConsumibleBajoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenerConsumibleBajoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenerConsumibleBajoCompleted(Me, New ObtenerConsumibleBajoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends the new event index and the current consumable index, and
        ''' returns the service's Boolean from results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://proveedor.example/ActualizarIndiceEvento", RequestNamespace:="http://proveedor.example/", ResponseNamespace:="http://proveedor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActualizarIndiceEvento(ByVal IndiceEventoNuevo As Long, ByVal IndiceConsumibleActual As Long) As Boolean
            Dim results() As Object = Me.Invoke("ActualizarIndiceEvento", New Object() {IndiceEventoNuevo, IndiceConsumibleActual})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload without user state; it forwards Nothing as the state.
        ''' </summary>
        Public Overloads Sub ActualizarIndiceEventoAsync(ByVal IndiceEventoNuevo As Long, ByVal IndiceConsumibleActual As Long)
            Me.ActualizarIndiceEventoAsync(IndiceEventoNuevo, IndiceConsumibleActual, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of ActualizarIndiceEvento; its completion is reported through
        ''' ActualizarIndiceEventoCompleted.
        ''' </summary>
        Public Overloads Sub ActualizarIndiceEventoAsync(ByVal IndiceEventoNuevo As Long, ByVal IndiceConsumibleActual As Long, ByVal userState As Object)
            If (Me.ActualizarIndiceEventoOperationCompleted Is Nothing) Then
                Me.ActualizarIndiceEventoOperationCompleted = AddressOf Me.OnActualizarIndiceEventoOperationCompleted
            End If
            Me.InvokeAsync("ActualizarIndiceEvento", New Object() {IndiceEventoNuevo, IndiceConsumibleActual}, Me.ActualizarIndiceEventoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ActualizarIndiceEventoCompleted only when a handler is attached; the Boolean is
        ''' read later through Result.
        ''' </summary>
        Private Sub OnActualizarIndiceEventoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ActualizarIndiceEventoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActualizarIndiceEventoCompleted(Me, New ActualizarIndiceEventoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with the same userState; its Completed event is
        ''' then raised with Cancelled set, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Nothing or empty counts as not local, so the Uri constructor below is never
                ' given an empty string.
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which then escapes from the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Event arguments for ObtenerConsumibleAsync; they hold the raw results together with the
    ''' error, cancellation and user state handled by the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ObtenerConsumibleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response parts from InvokeCompletedEventArgs.Results; index 0 is the operation's return
        ''' value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' RaiseExceptionIfNecessary throws InvalidOperationException if the call was cancelled, or
        ''' a TargetInvocationException wrapping the error if it failed; check Error and Cancelled
        ''' first to avoid the throw.
        ''' </summary>
        Public ReadOnly Property Result() As Nivel()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Nivel())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for ObtenerConsumibleBajoAsync, typed to the Consumible2 array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ObtenerConsumibleBajoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on cancellation or failure before casting results(0) to the Consumible2 array.
        ''' </summary>
        Public ReadOnly Property Result() As Consumible2()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Consumible2())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event arguments for ActualizarIndiceEventoAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ActualizarIndiceEventoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on cancellation or failure; otherwise returns the Boolean from results(0).
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
