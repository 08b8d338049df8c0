' Shows or hides the work order's project, lines and summary panels depending on _contractIndex
' and _conditionIndex. When both are non-zero, it loads a date and a support-file value from two
' queries keyed by _conditionIndex and shows them on the status labels.
Imports DrataLor.Estructuras

Partial Public Class frm_atOrdenTrabajo
    Inherits frmDatos

#Region "Variables privadas"
#End Region

    Private Sub RefreshStatus()

        ' A zero _contractIndex hides the whole project panel and skips every query.
        If _contractIndex = 0 Then
            GetProjectPanel().Hide()
        Else
            GetProjectPanel().Show()

            ' A zero _conditionIndex marks the date label Aprobado without querying the database.
            If _conditionIndex = 0 Then
                GetDateLabel().Tag = dcEstadoDocumento.Aprobado
                GetLinesPanel().Hide()
                GetSummaryPanel().Show()
            Else
                GetLinesPanel().Show()
                GetSummaryPanel().Hide()

                Dim vlt_FechaEstadoRequisicion As DateTime
                Using tvl_Requisicion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943641404) & CStr(_conditionIndex), True)
                    ' Rows(0) throws if the query returns no rows, so a record for _conditionIndex
                    ' must exist.
                    vlt_FechaEstadoRequisicion = CDate(tvl_Requisicion.Rows(0)(StringDecoder.GetString(-943714839)))
                End Using

                Dim vlt_textoDocumento As String = String.Empty
                Dim vlt_ColorFondoDocumento As System.Drawing.Color = New Drawing.Color
                Dim vlt_ColorTextoDocumento As System.Drawing.Color = New Drawing.Color

                _documentState = dcEstadoDocumento.Requisitada
                ' The date label's text and colors come from the three locals as they stand after
                ' this call.
                AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, _documentState, vlt_textoDocumento, vlt_ColorFondoDocumento, vlt_ColorTextoDocumento, vlt_FechaEstadoRequisicion, _conditionIndex)
                GetDateLabel().Text = vlt_textoDocumento
                GetDateLabel().BackColor = vlt_ColorFondoDocumento
                GetDateLabel().ForeColor = vlt_ColorTextoDocumento
                GetStatusLabel().Text = AppGlobals.Functions.Formato(vlt_FechaEstadoRequisicion, tvTipoCampo.Fecha, 0, True, False)
                ' Both branches leave a dcEstadoDocumento value in the date label's Tag.
                GetDateLabel().Tag = _documentState
                Using tvl_Soportes As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943641347) & CStr(_conditionIndex), True)
#Region "Archivos Soporte"
                    ' An empty result or a null field clears the label instead of throwing.
                    If tvl_Soportes.Rows.Count > 0 AndAlso Not tvl_Soportes.Rows(0).IsNull(StringDecoder.GetString(-943689727)) Then
                        GetTaxLabel().Text = CStr(tvl_Soportes.Rows(0)(StringDecoder.GetString(-943689727)))
                    Else
                        GetTaxLabel().Text = String.Empty
                    End If
#End Region
                End Using
            End If
        End If
    End Sub

End Class
