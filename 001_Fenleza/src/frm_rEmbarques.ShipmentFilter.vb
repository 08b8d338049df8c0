Partial Public Class frm_rEmbarques
    Inherits frmDatos

    Partial Private NotInheritable Class ShipmentFilter

        ''' <summary>
        ''' Start date is kept in _orderDate, which this getter and SetStartDate share; Nothing is
        ''' passed through unchanged.
        ''' </summary>
        Friend Function GetStartDate() As Date?
            Return _orderDate
        End Function

        Friend Sub SetStartDate(value As Date?)
            _orderDate = value
        End Sub

        ''' <summary>
        ''' End date lives in _deliveryDate; neither setter compares it with the start date, so they
        ''' may run in any order.
        ''' </summary>
        Friend Function GetEndDate() As Date?
            Return _deliveryDate
        End Function

        Friend Sub SetEndDate(value As Date?)
            _deliveryDate = value
        End Sub

        Friend Function GetId() As Long
            Return _id
        End Function

        ''' <summary>
        ''' Any Long is stored as given, with no range check.
        ''' </summary>
        Friend Sub SetId(value As Long)
            _id = value
        End Sub
    End Class

End Class
