' Controls these files use by name: the payment form and the required notes box are the designer's.
Partial Class frm_vnPresupuesto
    Friend ReadOnly Property ctlFormaPago() As DrataLor.ocxFormaPago
        Get
            Return _paymentMethodControl
        End Get
    End Property
    Friend ReadOnly Property txtObligatorio() As System.Windows.Forms.TextBox
        Get
            Return TextBoxNotes
        End Get
    End Property
End Class
