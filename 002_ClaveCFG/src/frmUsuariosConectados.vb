''' <summary>
''' Lists the users whose Last_Update lies within 30 seconds of the server clock, refreshing the
''' list on every timer tick. Cargar sets up the window, starts the timer and fills the list at
''' once. Each refresh marks every item's Tag as 0, gives a nonzero ID back to each user still
''' recent, then removes any item still at 0.
''' </summary>
Public Class frmUsuariosConectados

    Inherits System.Windows.Forms.Form

    Public Sub Cargar()

        FormManager.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        objTimer.Start()
        RefrescarUsuarios()

    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "Usuarios Conectados"
        End Get
    End Property


    Private Sub MeFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Marks the form as no longer open once it starts closing.
        Abierto = False

    End Sub


    Public Abierto As Boolean = False

    Private Sub objTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles objTimer.Tick

        ' Skips the refresh while the application is stopped; the timer keeps running.
        If FormManager.Connection.GeneralAplicacionDetenida Then Exit Sub

        RefrescarUsuarios()

    End Sub

    Private Sub RefrescarUsuarios()

        Dim objRow As DataRow
        Dim objItem As ListViewItem
        Dim dttUsuarios As DataTable
        Dim intCont As Integer
        Dim dtmAhora As Date = FormManager.Connection.HoraServidor

        'Marcamos los elementos de la lista como no activos
        For Each objItem In lvUsuarios.Items
            ' Tag 0 means inactive until a current row proves otherwise.
            objItem.Tag = 0
        Next

        dttUsuarios = FormManager.Connection.Consultar("SELECT * FROM ade_usuarios WHERE VISIBLE = 1 ", True)

        Try

            For Each objRow In dttUsuarios.Rows

                Dim dtmModif As Date = CDate(objRow("Last_Update"))

                ' The window is symmetric, so server clock drift either way is tolerated: 10:00:00
                ' against a server time of 10:00:25 gives 25 and stays, while 10:00:40 gives 40
                ' and drops.
                If DateDiff(DateInterval.Second, dtmModif, dtmAhora) < 30 And _
                DateDiff(DateInterval.Second, dtmModif, dtmAhora) > -30 Then

                    If Not lvUsuarios.Items.ContainsKey("L" & CLng(objRow("ADE_Usuarios_ID"))) Then

                        objItem = New ListViewItem
                        objItem.Text = objRow("Nombre_Usuario")
                        objItem.SubItems.Add(CType(objRow("Direccion_IP"), String))
                        ' A user ID of 0 would look inactive and be removed in the sweep below.
                        objItem.Tag = CLng(objRow("ADE_Usuarios_ID"))
                        lvUsuarios.Items.Add(objItem)

                    Else
                        objItem = lvUsuarios.Items("L" & CLng(objRow("ADE_Usuarios_ID")))
                        objItem.Tag = CLng(objRow("ADE_Usuarios_ID"))

                    End If

                End If

            Next

        Finally

            ' Disposes the table even if a row conversion throws.
            If dttUsuarios IsNot Nothing Then dttUsuarios.Dispose()

        End Try

        intCont = 0
        Do While intCont < lvUsuarios.Items.Count

            objItem = lvUsuarios.Items.Item(intCont)

            If CType(objItem.Tag, Long) = 0 Then

                lvUsuarios.Items.Remove(objItem)
                ' Removal shifts later items down one, so this step back stops the next item being
                ' skipped.
                intCont = intCont - 1

            End If

            intCont = intCont + 1
        Loop

    End Sub

End Class
