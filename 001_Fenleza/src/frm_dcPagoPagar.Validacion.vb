' Checks the payment form before a change is accepted. The checks run only when the given button's
' tab is in modify mode, and only for button 1. They run in a fixed order: general field
' validation, currency, document concept, counterparty concept for some object types, tax code for
' CxP and CxC, amount recalculation, and finally the issuer bank account. The first failing check
' selects a tab, shows a message, moves focus and returns False.
Imports DrataLor.Estructuras

Partial Public Class frm_dcPagoPagar
    Inherits frmDatos

    ''' <summary>
    ''' Any button other than 1, or a button that is not modifying, skips every check and returns
    ''' True.
    ''' </summary>
    Private Function ValidateChange(ByVal boton As Int64) As Boolean

        If Me.ObtenerFichas().BotonModificando(boton) Then

            Select Case boton
                Case 1
                    ' The returned ValidacionCampo carries the first invalid field's tab index,
                    ' error message and control, and each is used below.
                    Dim validacion As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "0a05ff064a47414b4ce322d44683361f6307083a09503015293d67613eb252a7", False)

                    If validacion.Valido = False Then
                        ' Switches to the tab that holds the invalid field, so the control given
                        ' focus afterwards is visible.
                        Me.ObtenerFichas().BotonSeleccionado(False, False) = validacion.IndiceContenido
                        MsgBox(AppGlobals.Variables.MostrarSistema("2b260ad1cae4cb6e7ab5c2cc2e78dac0", validacion.MensajeError), MsgBoxStyle.Information, "Guardar")
                        AppGlobals.Functions.DarFoco(validacion.Objeto, True)
                        Return False
                    Else
                        ' A currency index of zero means no currency has been chosen, so the save
                        ' is blocked on tab 1.
                        If Me.GetLcf().IndiceMoneda(0D) = 0 Then
                            Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Me.GetLcf().DarFoco()
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ec395d01f04a69a59a021bdeb472c239", 3, String.Empty), MsgBoxStyle.Information, "Guardar")
                            Return False
                        ElseIf Me.GetLcd().IndiceConceptoDocumento = 0 Then
                            Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ec395d01f04a69a59a021bdeb472c239", 8, String.Empty), MsgBoxStyle.Information, "Guardar")
                            Me.GetLcd().DarFoco(False)
                            Return False
                        ElseIf (Me._objectType = dcTipoObjeto.cuentacliente Or Me._objectType = dcTipoObjeto.interno Or Me._objectType = dcTipoObjeto.inventario Or Me._objectType = dcTipoObjeto.Factura) AndAlso Me.GetLct().IndiceConceptoDocumento = 0 Then
                            Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ec395d01f04a69a59a021bdeb472c239", 22, String.Empty), MsgBoxStyle.Information, "Guardar")
                            AppGlobals.Functions.DarFoco(Me.GetLct(), False)
                            Return False
                        ElseIf (Me._objectType = dcTipoObjeto.CxP Or Me._objectType = dcTipoObjeto.CxC) AndAlso Me.GetSecondTaxCatalogControl().CodigoFiscal.Length = 0 Then
                            Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ec395d01f04a69a59a021bdeb472c239", 33, String.Empty), MsgBoxStyle.Information, "Guardar")
                            AppGlobals.Functions.DarFoco(Me.GetSecondTaxCatalogControl(), False)
                            Return False
                        Else
                            ' UpdateAmount is reached only after every earlier check has passed. A
                            ' False result blocks the save and moves focus to the GetLck control.
                            If Me.UpdateAmount(False) = False Then
                                Me.ObtenerFichas().BotonSeleccionado(False, False) = 1
                                AppGlobals.Functions.DarFoco(Me.GetLck(), False)
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "ec395d01f04a69a59a021bdeb472c239", 12, String.Empty), MsgBoxStyle.Information, "Guardar")
                                Return False
                            Else
                                ' The bank account check applies only when the confirm button's
                                ' Tag converts to 6, CfdiStatus is 2 and an issuer account of
                                ' non-zero length is present. CByte throws if Tag cannot be
                                ' converted.
                                If CByte(Me.GetConfirmButton().Tag) = 6 And Me.CfdiStatus = 2 AndAlso Me.FiscalComplement IsNot Nothing AndAlso Me.FiscalComplement.CuentaEmisor IsNot Nothing AndAlso Me.FiscalComplement.CuentaEmisor.Length > 0 Then
                                    Try
                                        If clsComplementoFiscal.NumeroCuentaValido(Me.GetLct().Codigo, Me.FiscalComplement.CuentaEmisor) = False Then
                                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia("Pago", "Ingrese una cuenta de banco válida, para el Cliente/Proveedor y Moneda", 68, String.Empty), MsgBoxStyle.Information, "Guardar")
                                            Return False
                                        End If
                                    Catch ex As Exception
                                        ' If account validation throws, the save is blocked only
                                        ' when RequierePagoCliente is true for the counterparty
                                        ' code. Otherwise execution falls through to return True.
                                        If clsComplementoFiscal.RequierePagoCliente(Me.GetLct().Codigo) Then
                                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia("Pago", "Ingrese una cuenta de banco válida, para el Cliente/Proveedor y Moneda", 68, String.Empty), MsgBoxStyle.Information, "Guardar")
                                            Return False
                                        End If
                                    End Try
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        ' Reached when every applicable check passes, or when no check applied to this button.
        Return True

    End Function

End Class
