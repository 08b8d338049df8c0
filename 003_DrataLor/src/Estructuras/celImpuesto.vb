Namespace Estructuras
    ''' <summary>
    ''' A tax or withholding of the catalogue: its number, name and percentage. Base is the number as
    ''' text, the suffix of the document columns that hold this tax.
    ''' </summary>
    Public Class celImpuesto
        Implements IDisposable

        Public Numero As Integer
        Public Nombre As String = String.Empty
        Public Porcentaje As Decimal

        Public ReadOnly Property Base As String
            Get
                Return CStr(Numero)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            GC.SuppressFinalize(Me)
        End Sub
    End Class
End Namespace
