' Handles notices on the main form: checking whether the current user has a mail account set up,
' finding which other window is in front, opening two stock reports for a company, and shutting
' the application down from a timer. The account check drives the guide panel and the mail
' windows. The two report helpers share one pattern: open the form through AppGlobals, switch on
' page breaks, build the report, show it, then trim its caption. The exit handler disposes the
' shared connection before ending the process, so nothing may use AppGlobals.Connection after it
' fires.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports Fenleza.My
Imports objContenidos
Imports DrataLor
Imports DrataLor.Estructuras
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class PrincipalPRIROLIX
    Inherits System.Windows.Forms.Form
    Sub VerificarCuentaCorreo()
        Dim nTuplas As DataTable

        ' The query is expected to return at least one row, because only the first row's count
        ' column is read to decide the branch.
        nTuplas = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943718077) & 12 & StringDecoder.GetString(-943717957) & LicenseManager.CurrentUser.ID & StringDecoder.GetString(-943717939), True)
        Using nTuplas
            ' Any positive count, for example 1, marks the account as verified. Zero takes the
            ' Else branch, which also closes any open mail form and mail sync.
            If CType(nTuplas.Rows(0)(StringDecoder.GetString(-943711212)), Int64) > 0 Then

                AccountVerified = True
                GuidePanel.Show()
            Else
                AccountVerified = False
                GuidePanel.Hide()
                CloseMailForm()
                CloseMailSync()
            End If
        End Using


    End Sub
    Function VentanaActiva() As Form
        Dim frmAF As Form
        ' When called from a non-UI thread it returns Nothing rather than walking the open-forms
        ' collection.
        If InvokeRequired Then Return Nothing
        Try
            For Each frmAF In System.Windows.Forms.Application.OpenForms
                If frmAF.Name <> Me.Name Then
                    'ya exsite una ventana activa
                    If frmAF.InvokeRequired Then
                        Return Nothing
                    Else
                        Return frmAF
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        ' Reached when no other form is open or enumeration threw, so the main form itself counts
        ' as the active one.
        Return Me

    End Function
    Sub MostrarRequerimientoCompra(ByVal mEmpresa As Long)
        Dim frmRMC As frm_rProductoPendiente

        frmRMC = AppGlobals.OpenFormInstance(0, StringDecoder.GetString(-943718355), mEmpresa, 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        frmRMC.RepoteControlVisor.opcCortesPaginas.Checked = True
        frmRMC.RepoteControlVisor.cmdConstruirReporte(False)
        AppGlobals.MostrarVentana(frmRMC, 110)
        If frmRMC.Text.Contains(StringDecoder.GetString(-943718328)) Then frmRMC.Text = frmRMC.Text.Replace(StringDecoder.GetString(-943718336), "")
    End Sub
    Sub MostrarExistenciaMinima(ByVal mEmpresa As Long)
        Dim frmRMC As frm_rExistenciaMinima

        frmRMC = AppGlobals.OpenFormInstance(0, StringDecoder.GetString(-943718309), mEmpresa, 0, 0, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        frmRMC.GetContentCard.ocpCortesPaginas.Checked = True
        frmRMC.GetContentCard.cmdConstruirReporte(False)
        AppGlobals.MostrarVentana(frmRMC, 118)
        If frmRMC.Text.Contains(StringDecoder.GetString(-943718328)) Then frmRMC.Text = frmRMC.Text.Replace(StringDecoder.GetString(-943718336), "")
    End Sub


    Private Sub DisposeAndExit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _closingTimer.Tick
        ' End stops the process at once, so the shared connection is disposed first.
        AppGlobals.Connection.Dispose()
        End
    End Sub
End Class
