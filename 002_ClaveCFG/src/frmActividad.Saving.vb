' Saves an activity record on a data form. Guardar checks creation rights when the record is new,
' then runs ValidateActivity and ApplyActivityAction on entry 1 before calling the base save.
' ValidateActivity checks only when entry 1 is flagged. It first validates the window's fields as
' a whole, then applies extra checks chosen by _activityType.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frmActividad
    Inherits frmDatos

#Region " --- Variables Privadas --- "
#End Region


#Region " --- Proiedades Publicas --- "

#End Region


#Region " --- Metodos Privados --- "

    ''' <summary>
    ''' Returns False, without calling the base save, when creation is refused or either step on
    ''' entry 1 fails; otherwise returns the base save's result.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        ' Si el sujeto se está creando, comprobar los derechos de creacion
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False

        If Not ValidateActivity(1) Then Return False
        ' Reached only after ValidateActivity(1) has returned True.
        If Not ApplyActivityAction(1) Then Return False

        ' For a new record, the window is cleared and entry 1 is selected, unlocked and reloaded.
        If Nuevo Then
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)
            LoadActivity(1)
        Else
            MostrarGuardar(False)
            ' Clearing the flag makes a later ValidateActivity(1) return True at once, without
            ' checking.
            GetRecordList().SetFlaggedById(1, False)
        End If
        TotalNuevo = False

        Dim resultado As Boolean = MyBase.Guardar()
        ' Only an existing record closes the form after a successful save; a new one keeps the
        ' window open.
        If resultado AndAlso Not Nuevo Then Close()
        Return resultado
    End Function

    Private Function ValidateActivity(ByVal e As Long) As Boolean
        ' Any value of e other than 1 has no checks, so it passes even when flagged.
        If Not GetRecordList().IsFlaggedById(e) Then Return True


        Select Case e

            Case 1
                ' Validar los campos de actividad

                Dim vcampo As ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, StringResolver.Decode(-2072621557), False)
                If Not vcampo.Valido Then
                    ' Selects the failing entry and focuses the failing control, so the user lands
                    ' on the bad field.
                    GetRecordList().SelectByNumber(vcampo.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), vcampo.MensajeError), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                    FormManager.Functions.DarFoco(vcampo.Objeto, True)
                    Return False
                End If

                Select Case _activityType
                    Case acTipoActividad.Comparacion

                        If GetNoteTextBox().Text.Trim.Length = 0 Then
                            ' Fails with no message when the note is empty or only spaces.
                            Return False
                        End If

                    Case acTipoActividad.Crucigrama

                        ' Validar los Datos del crucigrama.->Nombre del Crucigrama
                        ' Debe teneer contenido
                        FormManager.Functions.FormatoTexto(GetFileNameTextBox(), tvTipoCampo.Texto, 30, False)
                        ' The check runs after FormatoTexto has formatted the text. The name is
                        ' needed only when the download box is checked.
                        If GetDownloadCheck().Checked AndAlso GetFileNameTextBox().Text.Length = 0 Then
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 8, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                            Return False
                        End If

                        ' Dato comprimido: Imagen 
                        If GetReportViewer().ContenidoBin(1).Length > 16000000 Then
                            ' Content longer than 16,000,000 is refused; exactly 16,000,000
                            ' passes.
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 10, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                            Return False
                        End If

                    Case acTipoActividad.Enlace_Archivos

                        ' El número de elementos debe ser al menos 1
                        If CLng(GetDurationTextBox().Text) < 1 Then
                            ' A count of 0 or less is refused.
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 9, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                            Return False
                        End If

                    Case acTipoActividad.Opcion_Multiple
                        ' Debe especificar al menos un tipo de expresion
                        If Not GetExpressionERCheck().Checked And Not GetExpressionESCheck().Checked And Not GetExpressionSCheck().Checked And Not GetExpressionSSCheck().Checked And Not GetSummaryCheck().Checked Then
                            ' At least one of the five boxes must be checked.
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, StringResolver.Decode(-2072613175), 11, ""), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                            Return False

                        End If
                End Select

        End Select

        ' Reached when every check for the current type has passed, or when the type has no extra
        ' checks.
        Return True

    End Function

#End Region

End Class
