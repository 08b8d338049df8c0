' Adds to clsLineaFlujoTrabajo a private structure holding two Long values and a label, and a
' constructor for celImpresora that fills its three fields.
Option Explicit On
Option Strict On

Imports DrataLor.Ficheros
Imports DrataLor.XMLConfiguraciones

Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

    Private Structure TaggedRecord
        Public FirstValue As Long
        Public SecondValue As Long
        Public Label As String
    End Structure

#Region "Impresora"
    Partial Public Structure celImpresora

        ''' <summary>
        ''' Arguments are stored without any check, so a zero or negative Copias passes through
        ''' unchanged.
        ''' </summary>
        Sub New(mIndiceImpresora As Long, mCopias As Integer, mIndiceUsuario As Long)
            Me.IndiceImpresora = mIndiceImpresora
            Me.Copias = mCopias
            Me.IndiceUsuario = mIndiceUsuario
        End Sub
    End Structure

#End Region


End Class
