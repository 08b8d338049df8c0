' Partial form class derived from frmDatos that holds fields for a command control, eight
' command-list controls, a selected index, a start and end date, an object type, a report mode, a
' caption and a state value. The constructor fills the caption before InitializeComponent runs,
' and Dispose releases the component container before passing on to the base form.
Imports DrataLor.Estructuras
Imports DrataLor.Procedimientos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_rFacturacion
    Inherits frmDatos

    'Descartar reemplazos de Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, not during finalization, and
        ' only when it is not Nothing.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer


    Private CmdComandos As DrataLor.ocxComandos

#Region " Parámetros del Formulario "

    Private _commandListA As DrataLor.ocxListaComando
    Private _commandListB As DrataLor.ocxListaComando
    Private _commandListC As DrataLor.ocxListaComando
    Private _commandListD As DrataLor.ocxListaComando
    Private _commandListE As DrataLor.ocxListaComando
    Private _commandListF As DrataLor.ocxListaComando
    Private _commandListExtra As DrataLor.ocxListaComando
    Private _commandListH As DrataLor.ocxListaComando

    Private _selectedIndex As Integer

    Private _startDate As Date
    Private _endDate As Date

    Private _endObjectType As DrataLor.Estructuras.dcTipoObjeto

    Private _reportMode As Integer
    Private _localizedCaption As String

    Private _formState As Integer

#End Region


#Region " Constructor de la Clase "

    Public Sub New()

        ' The caption is set before InitializeComponent, so it already holds its value while the
        ' designer setup runs.
        _localizedCaption = StringDecoder.GetString(-943550273)
        InitializeComponent()

    End Sub

#End Region


End Class
