Option Strict On
Option Explicit On

Imports DrataLor
Imports System.Text

Public NotInheritable Class BlobStore
    Implements IDisposable

#Region "Metodos principales"

    Sub New(ByVal Conexion As clsConexion)
        Me.BaseDeDatos = Conexion
    End Sub

    Public Function HasFlaggedRecord(ByVal idBiblioteca As Long, ByVal recursiva As Boolean) As Boolean
        Using Datos As DataTable = Me.BaseDeDatos.Consultar(StringDecoder.GetString(-943718246) & CStr(idBiblioteca), True)
            If Datos.Rows.Count > 0 Then
                If CType(Datos.Rows(0)(StringDecoder.GetString(-943718184)), Long) > 1 Then Return True
                If Datos.Rows.Count > 0 And recursiva = False Then Return True
            End If
        End Using
        Return False
    End Function

    Public Function GetContent(ByVal idEstructura As Long) As Byte()

        Using Datos As DataTable = Me.BaseDeDatos.Consultar(StringDecoder.GetString(-943718190) & CStr(idEstructura), True)
            If Datos.Rows.Count = 0 Then Return {}
            Dim FilaDatos As DataRow = Datos.Rows(0)
            Return System.Text.ASCIIEncoding.UTF8.GetBytes(Encoding.UTF8.GetString(LicenseManager.XorWithSeededStreamReversed(CType(FilaDatos(StringDecoder.GetString(-943716409)), Byte()), idEstructura)).Replace(StringDecoder.GetString(-943717609), Convert.ToBase64String(RecuperarLogotipoSobre(CType(FilaDatos(StringDecoder.GetString(-943717558)), Long)))))
        End Using

    End Function

    Private Function RecuperarLogotipoSobre(ByVal idLogotipo As Long) As Byte()

        Using Datos As DataTable = Me.BaseDeDatos.Consultar(StringDecoder.GetString(-943717564) & CStr(idLogotipo), True)
            Dim DR As DataRow = Datos.Rows(0)
            Return LicenseManager.XorWithSeededStreamReversed(CType(DR(StringDecoder.GetString(-943717029)), Byte()), idLogotipo)
        End Using

    End Function

    Protected Sub Dispose(ByVal disposing As Boolean)
        Me.disposed = True
    End Sub

#End Region


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    Private BaseDeDatos As clsConexion
    Private disposed As Boolean = False

End Class
