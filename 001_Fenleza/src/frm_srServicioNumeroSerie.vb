' Declares the form's private state, builds its controls through InitializeComponent in the
' constructor, and on disposal releases the component container before handing off to the base
' form.
Imports DrataLor.Estructuras

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_srServicioNumeroSerie
    Inherits frmDatos

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _itemCapture As objCaptura.Captura

#Region " Datos Privados "
    Private _selectedClient As celCliente
    Private _firstRecordId As Long
    Private ContractConditionIndex As Long
    Private ContractConditionDate As Date
    Private ClientIndex As Long = 0
    Private AddressIndex As Long = 0
    Private StaffIndex As Long = 0
    Private HasLinkedDocuments As Boolean = False
    ''' <summary>
    ''' Documents start in the ceBorrador state until other code assigns a different status.
    ''' </summary>
    Private DocumentStatus As dcEstadoDocumento = dcEstadoDocumento.ceBorrador
    Private _monitorForm As frm_srServicioNumeroSerieQUAREVANMonitor = Nothing
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, so finalizer passes skip it.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' Base disposal runs even when no container was ever created.
        MyBase.Dispose(disposing)
    End Sub

End Class
