' Designer-side part of a report form derived from frmDatos: it declares the form's list controls
' and its filter and report state, builds the controls when constructed, and releases its
' component container when disposed.
Option Strict On
Option Explicit On

Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_rEmbarques
    Inherits frmDatos

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Container whose contents Dispose releases; it can be Nothing, so Dispose checks it before
    ''' use.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    Private _commandListB As DrataLor.ocxListaComando
    Private _clientList As DrataLor.ocxListaComando
    Private _commandListD As DrataLor.ocxListaComando
    Private _commandListE As DrataLor.ocxListaComando
    Private _commandListF As DrataLor.ocxListaComando
    Private _commandListG As DrataLor.ocxListaComando
    Private _commandListH As DrataLor.ocxListaComando
#End Region

#Region " Declaraciones "

    Private _filterTabs As Collection
    Private _selectedCount As Integer
    Private _startDate As Date
    Private _endDate As Date

    Private _objectType As dcTipoObjeto
    Private _secondaryObjectTypeFilter As dcTipoObjeto
    Private _reportIndex As Integer

    Private _reportProfile As DrataLor.frmPerfilreporte


    Private _reportCode As String = "1+17-8*1*9"
    Private ReportCode As Byte = 0
    Private _isInitialized As Boolean = False
    Private _displayMode As Integer = 0
#End Region

    ''' <summary>
    ''' InitializeComponent runs here so the designer-built controls exist before any other member
    ''' of the form uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'The Windows Form Designer requires the following procedure
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True; when it is False, only the base
        ' class's Dispose runs.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs after the branch on every path, so frmDatos always gets to release
        ' its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
