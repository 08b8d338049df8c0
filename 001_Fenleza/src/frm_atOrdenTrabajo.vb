' Declares the controls of a form derived from frmDatos as Friend WithEvents fields, so code in
' the same assembly can reach them and event handlers can be bound to them with Handles clauses.
' Standard panels, labels, text boxes, buttons and a ToolStrip sit alongside controls from the
' DrataLor library and three ColumnSetupControl instances. Each field is Nothing until a control
' is assigned to it.
Imports DrataLor.MasterForm
Imports DrataLor.DataSetClave
Imports System.Data.OleDb
Imports System.Math
Imports Fenleza.Ventas


Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches Handles-bound
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _panelTop As System.Windows.Forms.Panel
    Friend WithEvents _panelFolio As System.Windows.Forms.Panel
    Friend WithEvents _panelSeries As System.Windows.Forms.Panel

    Friend WithEvents _panelDetail As System.Windows.Forms.Panel
    Friend WithEvents _panelObservations As System.Windows.Forms.Panel
    Friend WithEvents _textObservations As System.Windows.Forms.TextBox
    Friend WithEvents _labelFolio As System.Windows.Forms.Label
    Friend WithEvents _panelDocument As System.Windows.Forms.Panel

    ''' <summary>
    ''' This field is typed to a DrataLor library control rather than a standard Windows Forms
    ''' class, so its members come from that library.
    ''' </summary>
    Friend WithEvents _documentFolioControl As DrataLor.ocxFolioDocumento
    Friend WithEvents _panelCustomer As System.Windows.Forms.Panel
    Friend WithEvents _panelAgent As System.Windows.Forms.Panel
    Friend WithEvents _panelVehicle As System.Windows.Forms.Panel
    Friend WithEvents _textVehicle As System.Windows.Forms.TextBox

    Friend WithEvents _labelVehicle As System.Windows.Forms.Label
    Friend WithEvents _labelAgent As System.Windows.Forms.Label
    Friend WithEvents _textAgent As System.Windows.Forms.TextBox
    Friend WithEvents _textCustomer As System.Windows.Forms.TextBox
    Friend WithEvents _labelCustomer As System.Windows.Forms.Label
    Friend WithEvents _panelCustomerSearch As System.Windows.Forms.Panel
    Friend WithEvents _buttonCustomerSearch As System.Windows.Forms.Button
    Friend WithEvents _labelDeliveryDate As System.Windows.Forms.Label
    Friend WithEvents _labelDeliveryTime As System.Windows.Forms.Label
    Friend WithEvents _panelDeliveryDate As System.Windows.Forms.Panel
    Friend WithEvents _buttonDeliveryDate As System.Windows.Forms.Button
    Friend WithEvents _labelExpiry As System.Windows.Forms.Label
    Friend WithEvents _panelExpiry As System.Windows.Forms.Panel
    Friend WithEvents _textExpiry As System.Windows.Forms.TextBox
    Friend WithEvents _labelExpiryNote As System.Windows.Forms.Label
    Friend WithEvents _labelTotal As System.Windows.Forms.Label
    Friend WithEvents _textTotal As System.Windows.Forms.TextBox
    Friend WithEvents _panelTotal As System.Windows.Forms.Panel
    Friend WithEvents _labelTax As System.Windows.Forms.Label
    Friend WithEvents _textTax As System.Windows.Forms.TextBox
    Friend WithEvents _panelTax As System.Windows.Forms.Panel
    Friend WithEvents _panelDiscount As System.Windows.Forms.Panel
    Friend WithEvents _panelSubtotal As System.Windows.Forms.Panel
    Friend WithEvents _panelBalance As System.Windows.Forms.Panel
    ''' <summary>
    ''' _balanceLookup, _secondLookup and _thirdLookup are separate fields of the same
    ''' ColumnSetupControl type, so setup applied to one does not carry over to the others.
    ''' </summary>
    Friend WithEvents _balanceLookup As ColumnSetupControl
    Friend WithEvents _panelLookup As System.Windows.Forms.Panel
    Friend WithEvents _secondLookup As ColumnSetupControl
    ''' <summary>
    ''' The ToolStrip's buttons have no fields of their own, so code reaches them through its Items
    ''' collection.
    ''' </summary>
    Friend WithEvents _toolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents _panelToolbar As System.Windows.Forms.Panel
    Friend WithEvents _thirdLookup As ColumnSetupControl
    Friend WithEvents _personalControl As DrataLor.ocxPersonal
    Friend WithEvents _selectorControl As DateDisplay
    Friend WithEvents _panelPersonal As System.Windows.Forms.Panel
    Friend WithEvents _labelPersonal As System.Windows.Forms.Label
    Friend WithEvents _customerCodeControl As DrataLor.ocxCodigoCliente
End Class
