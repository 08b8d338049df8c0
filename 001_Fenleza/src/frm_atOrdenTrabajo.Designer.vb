<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_atOrdenTrabajo
    Inherits frmDatos

    Private _components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

     'Descripción: Este procedimiento es llamado antes de llamar al destructor.
    'Parámetro(s):   Disposing = Indica si se deben liberar los recursos administrador y no administrados
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private _client As DrataLor.Estructuras.celCliente
    Private StepEditable As Boolean = Nothing
    Private AutoAdvance As Boolean = Nothing
    Private ContactIndex As Long
    Private _contractIndex As Long
    Private PhoneIndex As Long
    Private _documentState As DrataLor.Estructuras.dcEstadoDocumento
    Private _clientIndex As Long
    Private RelatedDocumentId As Long
    Private FlowStepId As Long
    Private _workflowLine As DrataLor.clsLineaFlujoTrabajo
    Private IsReadOnly As Boolean
    Private _activityIndex As Long
    Private _subType As DrataLor.Estructuras.dcSubTipoObjeto
    Private OriginalSubType As DrataLor.Estructuras.dcSubTipoObjeto
    Private _hasLinePanel As Boolean
    Private _hasSpecialMenu As Boolean
    Private _hasDispatchSelection As Boolean
    Private _isLocked As Boolean = False
    Private _conditionIndex As Long
    Private StepCompleted As Boolean
    Private _mode As Byte
    Private _previousState As DrataLor.Estructuras.dcEstadoDocumento
    Private _addressIndex As Long
    Private _lineNumber As Long
End Class
