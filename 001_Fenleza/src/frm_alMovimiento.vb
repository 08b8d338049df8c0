Imports DrataLor.Operaciones
Imports DrataLor.Sesion

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_alMovimiento
    Inherits frmDatos

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private _personalControl As DrataLor.ocxPersonal

    '   Declaración de variables privadas del formulario
    Private _objectType As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' The total starts at zero and is kept as Decimal so money amounts are summed without binary
    ''' rounding.
    ''' </summary>
    Private DocumentTotal As Decimal = 0
    Private Client As DrataLor.Estructuras.celCliente
    Private _documentState As DrataLor.Estructuras.dcEstadoDocumento
    ''' <summary>
    ''' A new form starts unlocked; Bloqueado must be set True explicitly.
    ''' </summary>
    Private Bloqueado As Boolean = False
    Private SelectedSerieLote As DrataLor.Estructuras.celSerieLotePedimento
    ''' <summary>
    ''' The warehouse index starts at zero.
    ''' </summary>
    Private _currentWarehouseIndex As Long = 0
    ''' <summary>
    ''' HasLocations and EmpresaValida start False and stay so until set.
    ''' </summary>
    Private HasLocations As Boolean = False
    Private EmpresaValida As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first; until it does, every control field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza al método Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only release the container on an explicit Dispose call, not from the finalizer, and only
        ' if the designer created one, so a form without components does not fail here.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base form must always be disposed, on both paths, so frmDatos can release what it
        ' holds.
        MyBase.Dispose(disposing)
    End Sub

End Class
