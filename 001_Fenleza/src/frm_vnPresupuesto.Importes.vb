' Extends the base form's focus-loss handling. For the vnPresupuesto object type, and only while
' GuardarVisible is set, the one text box whose name matches a looked-up string colours
' txtObligatorio: the palette's ProcesoDenegado colour when empty, white otherwise.
' GuardarImportes passes the totals and ctlFormaPago to the payment panel unless the payment index
' is 0. ActivarModificacion sets BotonModificando(1) on ObtenerFichas() and sends a looked-up key
' string.
Partial Public Class frm_vnPresupuesto
    Inherits Fenleza.frmDatos

    Protected Overrides Sub Texto_LostFocus(sender As Object, e As System.EventArgs)

        MyBase.Texto_LostFocus(sender, e)

        If Not GuardarVisible Then Exit Sub

        If _objectType = DrataLor.Estructuras.dcTipoObjeto.vnPresupuesto Then
            Dim mTexto As TextBox = CType(sender, TextBox)
            If mTexto.Name = StringTable.GetString(-943665539) Then
                If txtObligatorio.Text.Length = 0 Then
                    txtObligatorio.BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
                Else
                    txtObligatorio.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    Private Sub GuardarImportes()

        If ctlFormaPago.IndiceFormaPago = 0 Then Exit Sub

        GetPaymentPanel().ShowPaymentDetails(TotalConImpuestos, TotalFinanciado, ctlFormaPago)

    End Sub

    Private Sub ActivarModificacion(mObjeto As Object, mValor As Boolean)
        ObtenerFichas().BotonModificando(1) = True
        System.Windows.Forms.SendKeys.Send(StringTable.GetString(-943681823))
    End Sub
End Class
