' Checks a movement document before button 1 saves it, and returns False on the first check that
' fails. The checks run in this order: the window fields, the document concept, the linked client,
' the capture grid cells, duplicate lines for sales and returns, an empty grid, and the stock
' result per line. Each failure shows a message where this code raises one, sets BotonSeleccionado
' on ObtenerFichas(), and often moves focus to the offending input. Any other button, or a button
' not in modify mode, returns True at once.
Imports DrataLor.Estructuras
Imports objCaptura.Captura
Partial Public Class frm_alMovimiento
    Inherits frmDatos

    ''' <summary>
    ''' Returns True to let the action proceed and False to stop it.
    ''' </summary>
    Private Function ValidateAction(ByVal BotonIdBotonion As Long) As Boolean
        Dim strMensajeError As String
        ' When BotonModificando is False for this button, nothing is validated and the action is
        ' allowed.
        If ObtenerFichas().BotonModificando(BotonIdBotonion) = False Then
            Return True
        End If
        Select Case BotonIdBotonion
            ' Only button id 1 runs checks; every other id falls through to Return True.
            Case 1
                Dim vlsValidarCampos As ValidacionCampo
                vlsValidarCampos = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "Grabando", False)

                ' On a field failure the selection goes to the failing field's IndiceContenido
                ' rather than 1, and MensajeError is converted with CInt as the message argument.
                If vlsValidarCampos.Valido = False Then
                    ObtenerFichas().BotonSeleccionado(False, False) = vlsValidarCampos.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), CInt(vlsValidarCampos.MensajeError)), MsgBoxStyle.Information, "Atencion!")
                    AppGlobals.Functions.DarFoco(vlsValidarCampos.Objeto, True)
                    Return False

                End If

                ' An IndiceConceptoDocumento of 0 means no concept is chosen. Returns
                ' (Devoluciones) may save without one. Because this is And rather than AndAlso,
                ' both sides are always evaluated.
                If GetDocumentConceptInput().IndiceConceptoDocumento = 0 And _objectType <> dcTipoObjeto.Devoluciones Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 8, String.Empty), MsgBoxStyle.Information, "Atencion!")
                    AppGlobals.Functions.DarFoco(GetDocumentConceptInput(), True)
                    Return False
                End If

                ' RelacionarCliente 1 requires the first client input and 2 requires the second;
                ' any other value skips the client check.
                Select Case GetDocumentConceptInput().RelacionarCliente
                    Case 1
                        If GetClientCodeInput().IndiceCliente = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            GetClientCodeInput().DarFoco()
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 2, String.Empty), MsgBoxStyle.Information, "Atencion!")
                            Return False
                        End If
                    Case 2
                        If GetSecondClientCodeInput().IndiceCliente = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            GetSecondClientCodeInput().DarFoco()
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 9, String.Empty), MsgBoxStyle.Information, "Atencion!")
                            Return False
                        End If
                End Select
                ' On a cell validation failure this code shows no message of its own; it only sets
                ' the selection to 1 and stops.
                If ValidarCeldasCaptura(GetCaptureInput(), BotonIdBotonion, True) = False Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If
                Select Case _objectType
                    Case dcTipoObjeto.Ventas, dcTipoObjeto.Devoluciones
                        For Each lineaDetalle As capLinea In GetCaptureInput().Lineas
                            Dim iddcPartida, iddcMismaPartida As celPartida
                            Dim idfRepetido As Byte
                            iddcPartida = lineaDetalle.Objeto
                            For Each lineatmp As capLinea In GetCaptureInput().Lineas
                                ' Index equality marks the same line, which must not be compared
                                ' with itself.
                                If lineaDetalle.Index <> lineatmp.Index Then
                                    iddcMismaPartida = lineatmp.Objeto
                                    If iddcPartida.IndiceAlmacen = iddcMismaPartida.IndiceAlmacen And iddcPartida.IndiceProducto = iddcMismaPartida.IndiceProducto Then
                                        ' Reset for each matching pair so an earlier pair's result
                                        ' does not carry over.
                                        idfRepetido = 0
                                        If _objectType = dcTipoObjeto.Devoluciones Then
                                            If lineaDetalle.Adicional("PO") = lineatmp.Adicional("PO") Then
                                                idfRepetido = 1
                                            End If
                                        Else
                                            If lineaDetalle.Adicional("ND") = lineatmp.Adicional("ND") Then
                                                idfRepetido = 1
                                            End If
                                        End If
                                        If idfRepetido = 1 Then
                                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 28, String.Empty), MsgBoxStyle.Information, "Atencion!")
                                            GetCaptureInput().LineaSeleccionada = lineatmp.Index
                                            GetCaptureInput().ColorFondoCelda("DF", lineatmp.Index) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                            GetCaptureInput().Bloqueado(Not Bloqueado) = False
                                            Return False

                                        End If
                                    End If
                                End If
                            Next

                            ' A line that passes has any earlier DF highlight cleared. Since the
                            ' loop returns on the first clash, only lines checked before it are
                            ' cleared.
                            If GetCaptureInput().ColorFondoCelda("DF", lineaDetalle.Index) <> Color.Transparent Then
                                GetCaptureInput().ColorFondoCelda("DF", lineaDetalle.Index) = Color.Transparent
                            End If
                        Next
                End Select

                ' This runs after the duplicate loop, which does nothing when there are no lines,
                ' so an empty grid is caught here.
                If GetCaptureInput().TotalLineas() = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 4, String.Empty), MsgBoxStyle.Information, "Atencion!")
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    Return False
                End If

                ' Starts empty. Whatever text it holds after the stock call replaces the "[]"
                ' marker in the chosen message.
                strMensajeError = String.Empty
                ' The result code picks the message. Code 1 uses Grabando entry 17, code 3 uses
                ' 18, code 4 uses 16, code 5 uses 19 and code 6 uses 27. Any code not listed lets
                ' the save pass. The company's negative-stock setting and the server time are part
                ' of the check.
                Select Case DocumentOperations.ValidateLineStock(GetCaptureInput(), _datosEmpresa.ImpedirExistenciaNegativa, _objectType, dcTipoObjeto.AlmacenGeneral, Empresa, AppGlobals.Connection.HoraServidor(), strMensajeError)
                    Case 1
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 17, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    ' This code takes its text from the Eliminando section, entry 3, rather than
                    ' from Grabando.
                    Case 2
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Eliminando", 3, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    Case 3
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 18, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    Case 4
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 16, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    Case 5
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 19, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    Case 6
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Grabando", 27, String.Empty).Replace("[]", strMensajeError), MsgBoxStyle.Information, "Atencion!")
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                End Select
                ' Leaves the outer Select, so a document that passed every check reaches Return
                ' True.
                Exit Select
        End Select
        Return True
    End Function
End Class
