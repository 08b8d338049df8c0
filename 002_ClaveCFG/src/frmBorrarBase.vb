' Fills lstFuentes from a query when the form loads, and keeps a set of deletion checkboxes
' consistent so that choosing a broader deletion also selects and locks the narrower ones.
Imports DrataLor.Estructuras

Public Class frmBorrarBase

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MostrarFuentes()

    End Sub

    Private Sub MostrarFuentes()

        Using Tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072619063), True)

            lstFuentes.Items.Clear()

            For Each Fila As DataRow In Tabla.Rows

                ' Each row becomes one CelValores holding one column converted to Long and another
                ' column's decoded text, with the six remaining fields empty. CLng throws on a
                ' null column value.
                lstFuentes.Items.Add(New CelValores(CLng(Fila.Item(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(Fila.Item(StringResolver.Decode(-2072614519)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

            Next

        End Using

    End Sub

    Private Sub chkEliminarCampos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEliminarCampos.CheckedChanged

        chkEliminarTPrecat.Enabled = Not chkEliminarCampos.Checked
        chkEliminarCategorias.Enabled = Not chkEliminarCampos.Checked
        chkEliminarFichas.Enabled = Not chkEliminarCampos.Checked

        ' Each assignment below raises that box's own CheckedChanged handler, so TPrecat also gets
        ' locked through them. Unchecking only re-enables the boxes and leaves them checked.
        If chkEliminarCampos.Checked = True Then

            chkEliminarTPrecat.Checked = True
            chkEliminarCategorias.Checked = True
            chkEliminarFichas.Checked = True

        End If

    End Sub

    Private Sub chkEliminarCategorias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEliminarCategorias.CheckedChanged

        chkEliminarTPrecat.Enabled = Not chkEliminarCategorias.Checked

        ' Unchecking leaves TPrecat checked and only re-enables it.
        If chkEliminarCategorias.Checked = True Then

            chkEliminarTPrecat.Checked = True

        End If

    End Sub

    Private Sub chkEliminarFichas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEliminarFichas.CheckedChanged

        chkEliminarTPrecat.Enabled = Not chkEliminarFichas.Checked

        If chkEliminarFichas.Checked = True Then

            chkEliminarTPrecat.Checked = True

        End If

    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        FormManager.Connection.Desconectar()
        End

    End Sub

    Private Sub cmdDeseleccionarFuentes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeseleccionarFuentes.Click

    End Sub

End Class
