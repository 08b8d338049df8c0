Imports DrataLor.AccesoDatos
Imports DrataLor.Busqueda
Imports DrataLor.Mensajes
Imports DrataLor.Estructuras
Imports DrataLor.Modulos
Imports DrataLor.Constantes
Imports System.math
Imports DrataLor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProveedorServicio
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private ServiceType As srTipoProveedorServicio
    Private _company As celEmpresa
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length reads 0 and loops run zero times
    ''' before any bytes are assigned.
    ''' </summary>
    Private AccessBytes As Byte() = {}

#Region "Eventos de la forma"
    ''' <summary>
    ''' Code that uses the controls must come after InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

#End Region

    'Descartar reemplazos de formulario llamando a Dispose
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, and other managed objects must not be
        ' touched there, so the container is disposed only on the explicit path. It stays Nothing
        ' when no designer component needed a container, hence the check.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Always reached, so the base form releases its own resources even when there is no
        ' container.
        MyBase.Dispose(disposing)
    End Sub

End Class
