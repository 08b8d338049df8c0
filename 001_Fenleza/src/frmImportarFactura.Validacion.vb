' Checks the invoice import form's inputs before saving and keeps the amount and installment boxes
' consistent when the user leaves them. ConfirmAndSave runs ValidateInvoice, asks for a Yes/No
' confirmation, then calls ImportXmlInvoice. It records the start and the outcome through
' AppGlobals.Connection.Ejecutar, and on success updates a pending invoice and closes the form.
' The two Leave handlers limit what ValidateInvoice later checks: the description amount stays
' between zero and the note label's value, and the reference box holds an installment number from
' 1 to TotalParcialidades. The note label's text serves throughout as the upper bound for amounts.
Imports DrataLor.AccesoDB.Comando.tcConstantesComando
Imports System.Data.SqlClient
Imports DrataLor.Estructuras
Imports System.Windows.Forms
Imports DrataLor.AccesoDB.Comando
Imports objCaptura
Imports objContenidos
Imports objFichas
Imports objUbicacion
Imports objQR
Imports DrataLor.AccesoDB
Imports System.Text
Imports System.Net.Mime.MediaTypeNames
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports objHerramientasCorreo

Partial Public Class frmImportarFactura
    Inherits System.Windows.Forms.Form

#Region "Atributos"


#End Region
#Region "Metodos"

    ''' <summary>
    ''' Metodo para validar la informacion del pago
    ''' </summary>
    Private Function ValidateInvoice() As Boolean

        ' Each numeric field is read the same way: FormatoValor parses the box and returns its
        ' value, and the formatted box is written back through the matching Set method before the
        ' value is compared.
        Dim objInformador As TextBox
        Dim objValor As Object
        Dim blnNegativo As Boolean

        ' CalcularIEPS runs before any check, so it runs even when validation fails.
        CalcularIEPS()

        ' Each failing rule shows the screen message with its own number and returns False at
        ' once, so only the first broken rule is reported.
        If GetTaxLabel().Text <> Company.RFC Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        If GetClientTaxLabel().Text <> Client.RFC Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 3, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        ' Payment method index 0 is rejected.
        If GetPaymentMethodControl().IndiceFormaPago = 0 Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        objInformador = GetDescriptionTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetDescriptionTextBox(objInformador)
        ' The sign is taken from the first read and the upper bound from the second. For example,
        ' with a note label of 1000.00, an entry of 1200 or -5 gives message 6.
        blnNegativo = CDec(objValor) < 0
        objInformador = GetDescriptionTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetDescriptionTextBox(objInformador)

        If blnNegativo Or CDec(objValor) > CDec(Val(GetNoteLabel().Text)) Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 6, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        ' Val turns non-numeric text into 0, which is rejected. With TotalParcialidades = 3, only
        ' 1, 2 or 3 pass.
        If CInt(Val(GetReferenceTextBox().Text)) = 0 Or CInt(Val(GetReferenceTextBox().Text)) > GetPaymentMethodControl().TotalParcialidades Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 7, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        objInformador = GetExchangeRateTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(objInformador)
        blnNegativo = CDec(objValor) < 0
        objInformador = GetExchangeRateTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(objInformador)

        ' The exchange-rate box has the same bounds as the description box, zero up to the note
        ' label, but reports message 13.
        If blnNegativo Or CDec(objValor) > CDec(Val(GetNoteLabel().Text)) Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 13, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        objInformador = GetExchangeRateTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(objInformador)

        ' The exchange-rate value must be strictly below 90% of the note label. With a note of
        ' 1000, 900 or more is rejected and 899.99 passes. With a note of 0, even a value of 0 is
        ' rejected, because 0 >= 0.
        If CDec(objValor) >= CDec(Val(GetNoteLabel().Text)) * 0.9 Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 14, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        objInformador = GetExchangeRateTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetExchangeRateTextBox(objInformador)

        ' A nonzero exchange-rate value is allowed only for installment 1. This matches
        ' UpdateInstallmentFields, which zeroes and locks that box when the installment is above
        ' 1.
        If CDec(objValor) > 0 And CInt(Val(GetReferenceTextBox().Text)) > 1 Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 15, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        objInformador = GetDescriptionTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetDescriptionTextBox(objInformador)

        ' Not applies to the whole equality test, so for installment 1 the description amount must
        ' equal the note label exactly. For example, note 500 with an amount of 499.99 gives
        ' message 16.
        If Not CDec(objValor) = CDec(Val(GetNoteLabel().Text)) And CInt(Val(GetReferenceTextBox().Text)) = 1 Then

            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 16, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))

            Return False

        End If

        ' These checks apply only while the footer panel is visible. The save button's text must
        ' be non-empty and must differ from SavedReference.
        If GetFooterPanel().Visible Then

            If GetSaveButton().Text = String.Empty Then

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 19, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return False

            End If

            If Me.SavedReference = GetSaveButton().Text Then

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 18, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return False

            End If

            ' The status label's Tag is parsed with Val. When the check box is ticked and
            ' TipoFormaPago is 1, only a Tag of 16 avoids message 20.
            If GetActiveCheckBox().Checked = True And Not CDec(Val(GetStatusLabel().Tag)) = 16 And GetPaymentMethodControl().TipoFormaPago = 1 Then

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 20, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return False

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Metodo para la accion de aceptar de pago
    ''' </summary>
    Private Sub ConfirmAndSave()

        Dim strMensaje As String

        ' Nothing is logged or saved unless every validation rule passes.
        If Not ValidateInvoice() Then

            Exit Sub

        End If

        strMensaje = AppGlobals.Languages.MensajePantallaReferencia(GetScreenReferenceKey(), StringTable.GetString(-943717423), 12, String.Empty)

        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the save. The
        ' answer is also kept in AppGlobals.LastMsgBoxResult.
        AppGlobals.LastMsgBoxResult = MsgBox(strMensaje, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))

        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then

            Exit Sub

        End If

        ' Marks the start of the save. Exactly one of the two outcome calls below follows it.
        AppGlobals.Connection.Ejecutar("Guardado de factura", False)

        If Not ImportXmlInvoice() Then

            ' On failure the form stays open with its inputs intact.
            AppGlobals.Connection.Ejecutar("Guardado de factura Erroneo", False)
            Exit Sub

        Else

            AppGlobals.Connection.Ejecutar("Guardado de factura OK", False)

            ' Only a positive PendingInvoiceId triggers the XML update; zero or a negative value
            ' skips it.
            If PendingInvoiceId > 0 Then

                Call pActualizarFacturaXML(PendingInvoiceId)

            End If

            ' Trackers named "DetallePago" are disposed before the form closes.
            AppGlobals.DisposeTrackersNamed("DetallePago")

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the description box and limits the amount to zero through the note
    ''' label. For example, with a note of 500, an entry of -3 becomes "0.00" and 650 becomes "500".
    ''' CalcularIEPS then runs on the adjusted amount.
    ''' </summary>
    Private Sub ValidateAmountField(ByVal sender As Object, ByVal e As System.EventArgs) Handles DescriptionTextBox.Leave

        Dim objInformador As TextBox
        Dim objValor As Object

        objInformador = GetDescriptionTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetDescriptionTextBox(objInformador)

        If Not CDec(objValor) >= 0 Then

            GetDescriptionTextBox().Text = "0.00"

        End If

        objInformador = GetDescriptionTextBox()
        objValor = AppGlobals.Functions.FormatoValor(objInformador, tvTipoCampo.cNumerico, Company.DecimalImportesVenta)
        SetDescriptionTextBox(objInformador)

        If CDec(objValor) > CDec(Val(GetNoteLabel().Text)) Then

            GetDescriptionTextBox().Text = GetNoteLabel().Text

        End If

        CalcularIEPS()

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the reference box and limits it to 1 through TotalParcialidades. For
    ''' example, with TotalParcialidades = 4, "0" becomes "01" and "7" becomes "4".
    ''' </summary>
    Private Sub UpdateInstallmentFields(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReferenceTextBox.Leave

        If CInt(Val(GetReferenceTextBox().Text)) = 0 Then

            GetReferenceTextBox().Text = "01"

        End If

        If CInt(Val(GetReferenceTextBox().Text)) > GetPaymentMethodControl().TotalParcialidades Then

            GetReferenceTextBox().Text = CStr(GetPaymentMethodControl().TotalParcialidades)

        End If

        ' For a later installment, the exchange-rate box is zeroed and locked and the amount
        ' becomes editable. For installment 1, the amount is forced to the note label and locked,
        ' which satisfies rules 15 and 16 of ValidateInvoice.
        If CDec(Val(GetReferenceTextBox().Text)) > 1 Then

            GetExchangeRateTextBox().ReadOnly = True
            GetExchangeRateTextBox().Text = "0.00"
            GetDescriptionTextBox().ReadOnly = False

        Else

            GetExchangeRateTextBox().ReadOnly = False
            GetDescriptionTextBox().Text = GetNoteLabel().Text
            GetDescriptionTextBox().ReadOnly = True

        End If

    End Sub

#End Region

End Class
