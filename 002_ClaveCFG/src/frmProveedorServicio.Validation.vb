' Decides whether a flagged action on the provider/service form may go ahead, returning True to
' allow it or showing one message and returning False at the first failed check. Only action 1 has
' rules. A generic field validation runs first. Then checks chosen by ServiceType require a
' customer code, a nonzero button Tag and a nonzero ID on every capture line.
Imports System.Data.SqlClient
Imports DrataLor

Imports DrataLor.Estructuras
Imports objCaptura.Captura

Partial Public Class frmProveedorServicio
    Inherits frmDatos

    ''' <summary>
    ''' e is the action identifier; it is looked up in the record list's flags and then matched in
    ''' the Select.
    ''' </summary>
    Private Function ValidateBeforeAction(ByVal e As Long) As Boolean

        ' Actions the record list does not flag skip every check, so validation applies only to
        ' flagged actions.
        If Not GetRecordList().IsFlaggedById(e) Then
            Return True
        End If

        Select Case e

            Case 1


                Dim validacion As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.Decode(-2072589757), False)

                If Not validacion.Valido Then

                    Dim mostrarMensaje As Byte = 0


                    ' The message is shown for a failing field unless it is the field with that
                    ' particular name and ServiceType is not Proveedor; in that case the failure
                    ' is ignored and the type-specific checks run instead.
                    If Not (validacion.Objeto.Name = StringDecoder.Decode(-2072624876)) _
                            Or ((validacion.Objeto.Name = StringDecoder.Decode(-2072624876)) And ServiceType = srTipoProveedorServicio.Proveedor) Then
                        mostrarMensaje = 1
                    End If

                    If mostrarMensaje = 1 Then
                        ' Selects the record at the failing field's content index before the
                        ' message and focus move, so the user lands on the offending input.
                        GetRecordList().SelectByNumber(validacion.IndiceContenido)
                        MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.Decode(-2072623998), validacion.MensajeError) _
                                , MsgBoxStyle.Information _
                                , StringDecoder.Decode(-2072613549))
                        AppGlobals.Functions.DarFoco(validacion.Objeto, True)
                        Return False

                    End If
                End If

                ' Proveedor has no case here, so it passes once the generic validation succeeds.
                Select Case ServiceType

                    Case srTipoProveedorServicio.Servicio


                        If GetCustomerCode1().IndiceCliente = 0 Then

                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                            Return False

                        End If


                    Case srTipoProveedorServicio.Subcontratista

                        ' The Tag goes through CLng, so it must hold a value convertible to a
                        ' number; zero blocks the action.
                        If CLng(GetButton4().Tag) = 0 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                            Return False
                        End If

                        If GetCustomerCode2().IndiceCliente = 0 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                            Return False
                        End If


                    Case srTipoProveedorServicio.Obra

                        If CLng(GetButton5().Tag) = 0 Then

                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                            Return False
                        End If

                        If GetCustomerCode3().IndiceCliente = 0 Then

                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                            Return False
                        End If

                        ' Lines are checked in both captures; an empty capture passes, and the
                        ' first line with ID 0 stops validation.
                        For Each linea As capLinea In GetCapture1().Lineas
                            If linea.ID = 0 Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 9, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                                Return False
                            End If
                        Next

                        For Each linea As capLinea In GetCapture2().Lineas
                            If linea.ID = 0 Then
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 9, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
                                Return False
                            End If
                        Next

                End Select


        End Select

        ' Reached by flagged actions other than 1 and when all checks pass.
        Return True


    End Function


End Class
