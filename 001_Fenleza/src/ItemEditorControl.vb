' Partial designer-generated user control whose fields hold numeric identifiers, an object type
' and three delegate references.
Imports DrataLor.Estructuras
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ItemEditorControl
    Inherits System.Windows.Forms.UserControl

    Private _components As System.ComponentModel.IContainer

    Private ProductId As Long
    Private ObjectId As Long
    Private _objectType As dcTipoObjeto
    Private WorkflowId As Long
    ''' <summary>
    ''' Its delegate type is declared on frm_acSeguimientoProducto; like the other two delegate
    ''' fields, it stays Nothing until assigned.
    ''' </summary>
    Private QuoteCreatedHandler As Fenleza.frm_acSeguimientoProducto.CrearCotizacionHandler
    Private RefreshHandler As ItemEditorControl.FlagChangedHandler
    Private ActionHandler As ItemEditorControl.ActionCallback

End Class
