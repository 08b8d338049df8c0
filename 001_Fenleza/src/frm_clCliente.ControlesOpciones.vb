' Declares the Windows Forms controls of a partial class inheriting frmDatos as Friend WithEvents
' fields: panels, radio buttons, check boxes, labels, a text box, a list view with one column
' header, two buttons, and custom ActionButton, ButtonListPanel and objCaptura.Captura controls.
' Because they are WithEvents, a method of this class can name any of these fields in a Handles
' clause to receive that control's events. Assigning a different control to a field moves those
' handlers to the new control. Each field stays Nothing until a control is assigned to it, so any
' code touching these controls must run after that assignment.
Partial Public Class frm_clCliente
    Inherits frmDatos

    Friend WithEvents panelSection20 As System.Windows.Forms.Panel

    ''' <summary>
    ''' In Windows Forms, radio buttons that share a parent container form one group, so if this and
    ''' radioOption08 share a container, checking one clears the other without extra code.
    ''' </summary>
    Friend WithEvents radioOption07 As System.Windows.Forms.RadioButton

    Friend WithEvents radioOption08 As System.Windows.Forms.RadioButton

    Friend WithEvents checkOption10 As System.Windows.Forms.CheckBox

    Friend WithEvents panelSection21 As System.Windows.Forms.Panel

    Friend WithEvents labelCaption27 As System.Windows.Forms.Label

    Friend WithEvents listViewRecords03 As System.Windows.Forms.ListView

    ''' <summary>
    ''' A ListView shows its column headers only in Details view, so this header affects the layout
    ''' of listViewRecords03 only when that view is set.
    ''' </summary>
    Friend WithEvents columnHeaderRecords03 As System.Windows.Forms.ColumnHeader

    Friend WithEvents buttonAction01 As System.Windows.Forms.Button

    Friend WithEvents buttonAction02 As System.Windows.Forms.Button

    Friend WithEvents panelSection22 As System.Windows.Forms.Panel

    Friend WithEvents labelCaption28 As System.Windows.Forms.Label

    Friend WithEvents panelSection23 As System.Windows.Forms.Panel

    Friend WithEvents labelCaption29 As System.Windows.Forms.Label

    Friend WithEvents checkOption11 As System.Windows.Forms.CheckBox

    Friend WithEvents labelCaption30 As System.Windows.Forms.Label

    Friend WithEvents textBoxInput15 As System.Windows.Forms.TextBox

    Friend WithEvents labelCaption31 As System.Windows.Forms.Label

    Friend WithEvents panelSection24 As System.Windows.Forms.Panel

    Friend WithEvents panelSection25 As System.Windows.Forms.Panel

    Friend WithEvents fieldGroupMain As ActionButton

    Friend WithEvents panelSection26 As System.Windows.Forms.Panel

    Friend WithEvents panelSection27 As System.Windows.Forms.Panel

    Friend WithEvents panelSection28 As System.Windows.Forms.Panel

    Friend WithEvents panelSection29 As System.Windows.Forms.Panel

    Friend WithEvents panelSection30 As System.Windows.Forms.Panel

    Friend WithEvents panelSection31 As System.Windows.Forms.Panel

    Friend WithEvents panelSection32 As System.Windows.Forms.Panel

    Friend WithEvents panelSection33 As System.Windows.Forms.Panel

    ''' <summary>
    ''' The four ButtonListPanel fields below are separate instances, so each raises its own events
    ''' and needs its own Handles clause.
    ''' </summary>
    Friend WithEvents itemSelectorPrimary As ButtonListPanel

    Friend WithEvents panelSection34 As System.Windows.Forms.Panel

    Friend WithEvents panelSection35 As System.Windows.Forms.Panel

    Friend WithEvents panelSection36 As System.Windows.Forms.Panel

    Friend WithEvents panelSection37 As System.Windows.Forms.Panel

    Friend WithEvents itemSelectorSecondary As ButtonListPanel

    Friend WithEvents panelSection38 As System.Windows.Forms.Panel

    Friend WithEvents itemSelectorTertiary As ButtonListPanel

    Friend WithEvents panelSection39 As System.Windows.Forms.Panel

    Friend WithEvents itemSelectorQuaternary As ButtonListPanel

    Friend WithEvents panelSection40 As System.Windows.Forms.Panel

    Friend WithEvents panelSection41 As System.Windows.Forms.Panel

    Friend WithEvents labelCaption32 As System.Windows.Forms.Label

    Friend WithEvents captureSide03 As objCaptura.Captura

    Friend WithEvents panelSection42 As System.Windows.Forms.Panel

    Friend WithEvents panelSection43 As System.Windows.Forms.Panel

    Friend WithEvents panelSection44 As System.Windows.Forms.Panel

    Friend WithEvents panelSection45 As System.Windows.Forms.Panel

End Class
