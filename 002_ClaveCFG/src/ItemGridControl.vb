Imports DrataLor

Public NotInheritable Class ItemGridControl
    Inherits System.Windows.Forms.UserControl

    ' eventos
    Public Delegate Sub RowSelectedHandler(ByVal lIDObjeto As Long)
    Public Delegate Sub CancelHandler()

    Public Event RowSelected As RowSelectedHandler
    Public Event CancelRequested As CancelHandler

    Public Sub LoadRows()

        lstvResultado.RowTemplate.DefaultCellStyle.SelectionBackColor = FormManager.Colors.FondoSeleccionPrincipal
        lstvResultado.RowTemplate.DefaultCellStyle.Font = FormManager.Variables.FuenteSistemaMenuEmpresa

        lstvResultado.RowCount = 0

        Dim drFila As DataRow
        Dim intAltura As Integer

        Using dtDatos As DataTable = FormManager.Connection.Consultar("SELECT * FROM TFI_Objetos ORDER BY NOMBRE", True)
            lstvResultado.RowCount = 0
            Dim i As Integer = 0
            For Each drFila In dtDatos.Rows

                If SessionManager.HasPermission(CLAVE_DICCIONARIO_DATOS_TIPOOBJETO, CLng(drFila.Item("ID"))) = True _
                Or SessionManager.CurrentUser.Administrador = 1 Then

                    ' añado el elemento
                    lstvResultado.RowCount += 1
                    lstvResultado.Rows(i).Cells(0).Value = SessionManager.DecodeText(CStr(drFila.Item("NOMBRE")))
                    lstvResultado.Rows(i).Tag = CLng(drFila.Item("ID"))

                    i = i + 1
                End If
            Next
        End Using

        ' autoajusto el grid
        If lstvResultado.RowCount = 0 Then lstvResultado.RowCount = 1
        Dim intAjuste As Integer
        Dim drCorreos As DataGridViewRow

        ' 10 de bordes para evitar el scroll
        intAjuste = Me.Parent.Height - Me.Parent.ClientRectangle.Height
        intAltura = lstvResultado.RowCount * lstvResultado.Rows(0).Height + intAjuste + 10 + 2

        If intAltura < 200 Then intAltura = lstvResultado.Rows(0).Height * 8 + intAjuste + 10 + 2
        Me.Parent.Height = intAltura - 2

        ' recorro las filas para ponerlas en blanco y negro
        For Each drCorreos In lstvResultado.Rows
            ' deselecciono
            drCorreos.Selected = False
            drCorreos.DefaultCellStyle.BackColor = Color.White
            drCorreos.DefaultCellStyle.ForeColor = Color.Black
        Next
        If lstvResultado.RowCount > 0 Then lstvResultado.Rows(0).Selected = True

        ' doy el foco al objeto
        FormManager.Functions.DarFoco(lstvResultado, False)

    End Sub


    Private Sub lstvResultado_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles lstvResultado.CellMouseClick

        If e.RowIndex < 0 Then Exit Sub
        RaiseEvent RowSelected(CLng(lstvResultado.Rows(e.RowIndex).Tag))

    End Sub

    Private Sub lstvResultado_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lstvResultado.CellMouseEnter

        If e.RowIndex < 0 Then Exit Sub
        lstvResultado.Rows(e.RowIndex).Selected = True
    End Sub

    Private Sub lstvResultado_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lstvResultado.CellMouseLeave
        If e.RowIndex < 0 Then Exit Sub
        lstvResultado.Rows(e.RowIndex).Selected = False
    End Sub

    Private Sub lstvResultado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstvResultado.KeyDown

        Dim iKey As Keys = e.KeyData

        ' retorno -> aceptar
        If iKey = Keys.Enter Then
            ' comprueba que haya uno
            If lstvResultado.SelectedRows.Count = 0 AndAlso lstvResultado.Rows.Count > 0 Then
                lstvResultado.Rows(0).Selected = True
                Exit Sub
            End If

            ' aceptar
            RaiseEvent RowSelected(CLng(lstvResultado.SelectedRows(0).Tag))
            e.SuppressKeyPress = True

            ' escape -> cancelar
        ElseIf iKey = Keys.Escape Then
            RaiseEvent CancelRequested()
        End If
    End Sub

    Private Sub lstvResultado_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstvResultado.MouseLeave
        RaiseEvent CancelRequested()
    End Sub

    Private Sub lstvResultado_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstvResultado.Leave
        RaiseEvent CancelRequested()
    End Sub

    Public Sub FocusGrid()

        ' me pongo el foco en el listview
        FormManager.Functions.DarFoco(lstvResultado, False)

    End Sub

End Class
