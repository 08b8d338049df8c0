Namespace evrelor

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.example/")>  _
    Public Enum tmTipoProceso
        TimbradoCFDi
        CanceladoCFDi
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.example/")>  _
    Public Enum dcTipoFolio
        DigitalCFDi32
        DigitalCFDi33
    End Enum

    Public Delegate Sub TimbradoCompletedEventHandler(ByVal sender As Object, ByVal e As TimbradoCompletedEventArgs)
    Public Delegate Sub CanceladoCompletedEventHandler(ByVal sender As Object, ByVal e As CanceladoCompletedEventArgs)
    Public Delegate Sub Timbrado33CompletedEventHandler(ByVal sender As Object, ByVal e As Timbrado33CompletedEventArgs)
    Public Delegate Sub Cancelado33CompletedEventHandler(ByVal sender As Object, ByVal e As Cancelado33CompletedEventArgs)

    ''' <summary>All four operations answer with a tmResultado; the other three event args share this one.</summary>
    Public Class TimbradoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As tmResultado
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), tmResultado)
            End Get
        End Property
    End Class

    Public Class CanceladoCompletedEventArgs
        Inherits TimbradoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class Timbrado33CompletedEventArgs
        Inherits TimbradoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class Cancelado33CompletedEventArgs
        Inherits TimbradoCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

End Namespace
