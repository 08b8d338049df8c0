' Holds a user's data. The default indexer maps a company number to a personal index, reading 0
' for numbers past the array's end and enlarging the array when a value is stored past it.
' Reinicar must run before the indexer or the group methods, since it creates both the array and
' the group collection.
Namespace Estructuras
Public Structure celUsuario
    Public Nombre As String
    Public ID As Long
    Public Administrador As Byte
    Public IndicesGrupoTrabajo As Collection
    Private mIndicePersonal() As Long
    Public NombreEmpresaLicencia As String

    Default Public Property IndicePersonal(ByVal Empresa As Long) As Long
        Get
            If mIndicePersonal.Length - 1 < Empresa Then
                Return 0
            Else
                Return mIndicePersonal(Empresa)
            End If
        End Get
        Set(ByVal value As Long)
            ' Setting company 3 after Reinicar grows the array from 0..0 to 0..3, keeping slot 0
            ' and leaving slots 1 and 2 at 0.
            If Empresa > mIndicePersonal.Length - 1 Then
                ReDim Preserve mIndicePersonal(0 To Empresa)
            End If
            mIndicePersonal(Empresa) = value
        End Set
    End Property
    Public Sub AgregarGrupoTrabajo(ByVal mIndiceGrupo As Long)
        Me.IndicesGrupoTrabajo.Add(mIndiceGrupo)
    End Sub
    Public Function VerificarGrupoTrabajo(ByVal mIndiceGrupo As Long) As Boolean
        For Each ind As Long In Me.IndicesGrupoTrabajo
            If ind = mIndiceGrupo Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub Reinicar()
        If Not Me.IndicesGrupoTrabajo Is Nothing Then
            Me.IndicesGrupoTrabajo.Clear()
        End If
        Me.IndicesGrupoTrabajo = New Collection
        Me.Nombre = String.Empty
        Me.ID = 0
        Me.Administrador = 0
        ReDim Me.mIndicePersonal(0 To 0)
    End Sub
End Structure
End Namespace
