' Windows Forms designer half of an import form: it holds company, client, date, pending-invoice
' and signature fields at empty or zero start values, and its constructor only builds the designer
' controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmImportarFactura
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    Private Label9 As System.Windows.Forms.Label

    Private CompanyId As Long
    Private ClientIndex As Long
    Private _importDate As Date
    Private Company As New DrataLor.Estructuras.celEmpresa
    Private Client As New DrataLor.Estructuras.celCliente
    Private PendingInvoiceId As Long = 0
    Private SavedReference As String = String.Empty
    ''' <summary>
    ''' A zero-length array rather than Nothing, so reading Length before any assignment gives 0.
    ''' </summary>
    Private SignatureBytes() As Byte = New Byte() {}
    Friend Ready As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
