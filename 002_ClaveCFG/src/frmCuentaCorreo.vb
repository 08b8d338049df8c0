Imports DrataLor.Estructuras

Public Class frmCuentaCorreo

#Region "Variables"
    ''' <summary>
    ''' Parent object type taken from the entity type passed to Cargar. It decides which panels and
    ''' checkboxes ContenidoFicha shows, whether the test button runs the SMTP handshake, and it is
    ''' part of the key for sibling accounts in vgsysCorreoCuenta.
    ''' </summary>
    Private mTipoDisponible As dcTipoObjeto
    ''' <summary>
    ''' Parent index taken from mIndiceEntidad in Cargar. Together with Empresa and mTipoDisponible
    ''' it selects the sibling accounts that are counted when a record is new and cleared of
    ''' UsarEnviar on save. It is also written into the row of a newly created account.
    ''' </summary>
    Private mIndicePadre As Long
#End Region

#Region "Métodos Generales"
    ''' <summary>
    ''' Stores the parent key before ContenidoFicha(0) runs, because the visibility switch there
    ''' reads mTipoDisponible. The toolbar and panels are set up before TerminarCarga, and the
    ''' record list is hidden afterwards.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, mIndiceEntidad As Long, mTipoObjetoEntidad As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mIndiceEntidad, mTipoObjetoEntidad, mTipoObjetoPropietario)

        mIndicePadre = mIndiceEntidad
        mTipoDisponible = mTipoObjetoEntidad
        ContenidoFicha(0)

        TerminarCarga()
        RecordList.Hide()

        TituloVentana(NameTextBox)
    End Sub

    ''' <summary>
    ''' Cargando is true while page content is built and loaded, and it is reset before the base
    ''' class handles the click. Only page 1 gets focus moved to the name box.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True

        ContenidoFicha(IndiceContenido)
        ModificarContenido(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(NameTextBox, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Page 0 builds the toolbar and adds the "Args" config menu only when the record list is
    ''' empty. It hides save and shows controls by parent type. For example, ear_definicion shows
    ''' SslCheckBox but hides OptionsPanel. Any other page is only enabled, and only the first time
    ''' it is reached.
    ''' </summary>
    Private Sub ContenidoFicha(ByVal IndiceContenido As Long)
        If IndiceContenido = 0 Then
            BotonGeneral(ToolBar)

            If (RecordList.GetItemCount() = 0) Then
                AgregarMenuConfig("Args", 1, 1)
            End If

            MostrarGuardar(False)

            Select Case mTipoDisponible
                Case dcTipoObjeto.ear_definicion
                    SslCheckBox.Show()

                    OptionsPanel.Hide()
                Case dcTipoObjeto.objCorreoFicha
                    SslCheckBox.Show()

                    AdvancedPanel.Show()
                    OptionsPanel.Show()
                Case Else
                    SslCheckBox.Hide()

                    OptionsPanel.Show()
            End Select

            Exit Sub
        End If

        If RecordList.IsEnabledById(IndiceContenido) Then
            Exit Sub
        End If

        RecordList.SetEnabledById(IndiceContenido, True)
    End Sub

    ''' <summary>
    ''' A locked page returns at once, so its content loads once and is reloaded only after Guardar
    ''' or Cancelar unlock it. On success the page is left unflagged and locked.
    ''' </summary>
    Private Sub ModificarContenido(ByVal IndiceContenido As Long)
        If RecordList.IsLockedById(IndiceContenido) Then
            Exit Sub
        End If

        ' A new record gets defaults instead of a database row. SslCheckBox starts checked only if
        ' the same company and parent have no account yet. For example, a count of 2 leaves it
        ' unchecked. Save stays visible because nothing is stored yet.
        If Nuevo Then
            ContenidoFicha(1)

            SslCheckBox.Checked = True

            Using mDtCantidad As DataTable = FormManager.Connection.Consultar("SELECT COUNT(*) AS Cantidad FROM vgsysCorreoCuenta WHERE Empresa=" & Empresa & " AND TipoObjetoPadre=" & mTipoDisponible & " AND IndicePadre=" & mIndicePadre, True)
                If mDtCantidad.Rows.Count > 0 AndAlso CLng(mDtCantidad.Rows(0).Item("Cantidad")) > 0 Then
                    SslCheckBox.Checked = False
                End If
            End Using

            AuthCheckBox.Checked = True

            RecordList.SetFlaggedById(1, False)
            RecordList.SetLockedById(1, True)

            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    ' The row's Cargado value is raised by one in the fetched table before the
                    ' fields are filled from it. Rows(0) assumes the Indice exists.
                    Using mDt As DataTable = FormManager.Connection.Consultar("SELECT * FROM vgsysCorreoCuenta WHERE Indice = " & Indice, True)
                        With mDt.Rows(0)
                            .Item("Cargado") = CByte(.Item("Cargado")) + 1
                        End With

                        FormManager.Connection.CargarCamposVentana(Me, Campos, mDt, "vgsysCorreoCuenta", True)
                    End Using
            End Select

            RecordList.SetFlaggedById(IndiceContenido, False)
            RecordList.SetLockedById(IndiceContenido, True)
        End If

    End Sub

    ''' <summary>
    ''' A new record can only be saved after page 1 has been flagged by an edit. Validation runs
    ''' before writing, and either failing returns False without calling the base Guardar.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If (Nuevo And Not RecordList.IsFlaggedById(1)) Then
            Return False
        End If

        If Not ValidarDatos(1) Then
            Return False
        End If

        If Not GuardarDatos(1) Then
            Return False
        End If

        ' After the first save, Indice holds the key the database assigned. The form is rekeyed
        ' with that key, page 1 is unlocked and reloaded from the stored row, and save is hidden
        ' again.
        If Nuevo Then
            Nuevo = False

            RecordList.SetLockedById(1, False)

            FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)

            ModificarContenido(1)

            MostrarGuardar(False)

            RecordList.SetFlaggedById(1, False)
        Else
            MostrarGuardar(False)

            RecordList.SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar
    End Function

    ''' <summary>
    ''' Unflagged pages count as valid. On failure, the offending page is selected, system message
    ''' 249 is shown with the returned error code, and focus moves to the failing control.
    ''' </summary>
    Private Function ValidarDatos(ByVal IndiceContenido As Long) As Boolean
        If Not RecordList.IsFlaggedById(IndiceContenido) Then
            Return True
        End If

        Select Case IndiceContenido
            Case 1
                With FormManager.Connection.ValidarCamposVentana(Me, Campos, "vgsysCorreoCuenta", False)
                    If Not .Valido Then
                        RecordList.SelectByNumber(.IndiceContenido)

                        MsgBox(FormManager.Variables.MostrarSistema("249", CInt(.MensajeError)), MsgBoxStyle.Information, "Clave Cuenta")

                        FormManager.Functions.DarFoco(.Objeto, True)

                        Return False
                    End If
                End With
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Unflagged pages are skipped and count as saved. When SslCheckBox is checked, every account
    ''' of the same company and parent first gets UsarEnviar=0. A new row then gets UsarEnviar=1,
    ''' and an existing row keeps its stored value.
    ''' </summary>
    Private Function GuardarDatos(ByVal IndiceContenido As Long) As Boolean
        If Not RecordList.IsFlaggedById(IndiceContenido) Then
            Return True
        End If

        Dim mFila As DataRow

        Select Case IndiceContenido
            Case 1
                If SslCheckBox.Checked Then
                    FormManager.Connection.Ejecutar("UPDATE vgsysCorreoCuenta SET UsarEnviar=0 WHERE Empresa=" & Empresa & " AND TipoObjetoPadre=" & mTipoDisponible & " AND IndicePadre=" & mIndicePadre, False)
                End If

                Using mDt As DataTable = FormManager.Connection.Consultar("SELECT * FROM vgsysCorreoCuenta WHERE Indice = " & Indice, "vgsysCorreoCuenta", True, True)

                    If Nuevo Then
                        mFila = mDt.NewRow()
                        mFila.Item("Empresa") = Empresa
                        mFila.Item("TipoObjetoPadre") = mTipoDisponible
                        mFila.Item("IndicePadre") = mIndicePadre
                        mFila.Item("UsarEnviar") = 1

                        mDt.Rows.Add(mFila)
                    Else
                        mFila = mDt.Rows(0)
                    End If

                    ' Cargado is set to 1 while the window fields are copied into the row, then
                    ' lowered by one before the table is saved. The stored value therefore ends at
                    ' 0 unless the copy changes it.
                    mFila.Item("Cargado") = 1

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, mDt, "vgsysCorreoCuenta", True)

                    mFila.Item("Cargado") = CByte(mFila.Item("Cargado")) - 1

                    FormManager.Connection.Guardar("vgsysCorreoCuenta", True)

                    ' The key is read back after Guardar, so a newly added row supplies its
                    ' generated Indice here. That value is used for the list entry and later for
                    ' RekeyForm.
                    Indice = CLng(mFila.Item("Indice"))

                    ActualizarListaDatos(Indice, NameTextBox.Text, EmailTextBox.Text, String.Empty, String.Empty, String.Empty, String.Empty)

                    mFila = Nothing
                End Using
        End Select

        Return True
    End Function
#End Region

#Region "Métodos que Sobre-escriben Formulario Base"
    ''' <summary>
    ''' Page 1 focuses and selects the name so it can be typed over, then switches the toolbar to
    ''' save mode.
    ''' </summary>
    Public Overrides Sub Modificar(IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(NameTextBox, False)

                NameTextBox.SelectAll()
        End Select

        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' The test button is visible only when save is hidden, so a test always uses the stored
    ''' settings rather than unsaved edits.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        TestButton.Visible = Not Valor

        MyBase.MostrarGuardar(Valor)
    End Sub

    ''' <summary>
    ''' If page 1 has pending edits, it is unlocked so ModificarContenido reloads it. An existing
    ''' record re-reads its row, and a new one gets its defaults again.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If RecordList.IsFlaggedById(1) Then
            RecordList.SetLockedById(1, False)

            ModificarContenido(1)
        End If

        MostrarGuardar(False)
    End Sub
#End Region

#Region "Eventos de Controles"

    ''' <summary>
    ''' The progress bar has two steps for objCorreoFicha (handshake and send) and one otherwise,
    ''' matching the number of Avanzar calls below. The button stays disabled until every exit path
    ''' re-enables it.
    ''' </summary>
    Private Sub mBtnEnviarPrueba_Click(sender As System.Object, e As System.EventArgs) Handles TestButton.Click
        TestButton.Enabled = False

        If mTipoDisponible = dcTipoObjeto.objCorreoFicha Then
            FormManager.Functions.IniciarProgreso(1, True, 2, Me)
        Else
            FormManager.Functions.IniciarProgreso(1, True, 1, Me)
        End If

        Dim mStream As Net.Sockets.NetworkStream
        Dim mTcpClient As Net.Sockets.TcpClient
        Dim mStreamSR As IO.StreamReader
        Dim write As Byte()
        Dim Response As String

        If mTipoDisponible = dcTipoObjeto.objCorreoFicha Then
            FormManager.Functions.Avanzar()
            FormManager.Functions.MostrarMensajeAvance("Validating (AUTH LOGIN) ")

            Try
                ' A bad host or a non-numeric port text fails here, before any stream exists. Only
                ' the progress bar and button need resetting.
                mTcpClient = New Net.Sockets.TcpClient(ServerTextBox.Text, CInt(PortTextBox.Text))
                mStream = mTcpClient.GetStream()
                mStreamSR = New IO.StreamReader(mTcpClient.GetStream())
            Catch ex As Exception
                FormManager.Functions.TerminarProgreso()

                MsgBox(ex.Message, MsgBoxStyle.Information, "Clave Cuenta")

                TestButton.Enabled = True

                Exit Sub
            End Try

            Try
            ' Reads the server greeting first. Each command is followed by a 500 ms pause before
            ' its reply is read.
            Response = LeerRespuesta(mStreamSR)

            write = ConvertToByte("EHLO " & UserTextBox.Text & "")

            mStream.Write(write, 0, write.Length)
            Threading.Thread.Sleep(500)

            Response = LeerRespuesta(mStreamSR)

            ' A missing reply, or a 4xx or 5xx reply to EHLO, closes the connection and stops the
            ' test before any authentication.
            If Response Is Nothing OrElse Response.StartsWith("4") OrElse Response.StartsWith("5") Then
                mStream.Close()
                mStreamSR.Close()
                mTcpClient.Close()

                FormManager.Functions.TerminarProgreso()

                MsgBox("No fue posible crear objeto de comunicación con el servidor de correo.", MsgBoxStyle.Information, "Clave Cuenta")

                TestButton.Enabled = True

                Exit Sub
            End If

            ' AUTH LOGIN: the command alone, then the user and the password in base64, each after the server's 334.
            write = ConvertToByte("AUTH LOGIN")

            mStream.Write(write, 0, write.Length)
            Threading.Thread.Sleep(500)

            Response = LeerRespuesta(mStreamSR)

            ' Each credential is sent only while the last reply is a 334 prompt. For example, "334
            ' VXNlcm5hbWU6" lets the user name go out. Any other reply ends the loop early and
            ' leaves that reply to be checked below.
            For Each mCredencial As String In {UserTextBox.Text, PasswordTextBox.Text}
                If Response Is Nothing OrElse Not Response.StartsWith("334") Then Exit For

                write = ConvertToByte(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(mCredencial)))
                mStream.Write(write, 0, write.Length)

                Response = LeerRespuesta(mStreamSR)
            Next

            If Response Is Nothing OrElse Response.StartsWith("4") OrElse Response.StartsWith("5") Then
                mStream.Close()
                mStreamSR.Close()
                mTcpClient.Close()

                FormManager.Functions.TerminarProgreso()

                MsgBox("No fue posible crear objeto de comunicación con el servidor de correo.", MsgBoxStyle.Information, "Clave Cuenta")

                TestButton.Enabled = True

                Exit Sub
            End If

            ' A MAIL FROM rejection is the last check the handshake makes. No recipient or message
            ' data is sent, and the session ends with quit.
            write = ConvertToByte("MAIL FROM:<" & EmailTextBox.Text & ">")

            mStream.Write(write, 0, write.Length)
            Threading.Thread.Sleep(500)

            Response = LeerRespuesta(mStreamSR)

            If Response Is Nothing OrElse Response.StartsWith("4") OrElse Response.StartsWith("5") Then
                TestButton.Enabled = True

                write = ConvertToByte("quit")
                mStream.Write(write, 0, write.Length)

                Response = mStreamSR.ReadLine()

                mStream.Close()
                mStreamSR.Close()
                mTcpClient.Close()

                FormManager.Functions.TerminarProgreso()

                MsgBox("No fue posible enviar el correo de prueba.", MsgBoxStyle.Information, "Clave Cuenta")

                Exit Sub
            End If

            write = ConvertToByte("quit")
            mStream.Write(write, 0, write.Length)

            Response = mStreamSR.ReadLine()

            mStream.Close()
            mStreamSR.Close()
            mTcpClient.Close()
            Catch ex As Exception
                mStream.Close()
                mStreamSR.Close()
                mTcpClient.Close()

                FormManager.Functions.TerminarProgreso()

                MsgBox(ex.Message, MsgBoxStyle.Information, "Clave Cuenta")

                TestButton.Enabled = True

                Exit Sub
            End Try
        End If

        ' Sending goes through EnviarCorreoUnico using the stored account Indice, addressed to the
        ' account's own email and name. Only the exact result "InnerException" produces the
        ' failure message.
        FormManager.Functions.Avanzar()
        FormManager.Functions.MostrarMensajeAvance("Enviando el correo de prueba ")

        Dim mEmDest As String() = {EmailTextBox.Text}
        Dim mNoDest As String() = {NameTextBox.Text}

        If FormManager.Functions.EnviarCorreoUnico(Empresa, Indice, mEmDest, mNoDest, "Prueba Correo de " & NameTextBox.Text, "Correo de Muestra del Sistema", FormManager.Variables.MensajePruebaCorreo(), FormManager.Connection, True, True, True, Nothing, False, String.Empty) = "InnerException" Then
            FormManager.Functions.TerminarProgreso()

            MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "IntentoEnvioCorreoDeMuestra", 1, String.Empty), MsgBoxStyle.Information, "Clave Cuenta")
        Else
            FormManager.Functions.TerminarProgreso()
        End If

        TestButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Convert a string to a byte array.  NOTE: SMTP protocol is inherently ASCII, not Unicode.
    ''' </summary>
    Private Function ConvertToByte(ByVal thisString As String) As Byte()
        ' Appends CRLF, the SMTP line terminator. ASCII encoding replaces characters outside ASCII
        ' with '?', which is why credentials are base64-encoded before they reach this function.
        Return System.Text.Encoding.ASCII.GetBytes((thisString & vbCrLf).ToCharArray())
    End Function

    ''' <summary>
    ''' SMTP multiline replies mark every line but the last with '-' after the three-digit code. For
    ''' example, "250-SIZE" followed by "250 HELP" returns "250 HELP". It returns Nothing when the
    ''' stream ends.
    ''' </summary>
    Private Function LeerRespuesta(ByVal mLector As IO.StreamReader) As String
        Dim mLinea As String = mLector.ReadLine()
        Do While mLinea IsNot Nothing AndAlso mLinea.Length > 3 AndAlso mLinea.Chars(3) = "-"c
            mLinea = mLector.ReadLine()
        Loop
        Return mLinea
    End Function

    ''' <summary>
    ''' Any of these option changes marks page 1 as edited, which enables validation and saving.
    ''' Changes are ignored while the form is not loaded or activated, or while a field is being set
    ''' by code.
    ''' </summary>
    Private Sub mChkUtilizarParaEnviar_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SslCheckBox.CheckedChanged, AuthCheckBox.CheckedChanged, TlsCheckBox.CheckedChanged, PlainRadioButton.CheckedChanged, HiddenRadioButton.CheckedChanged, SecureRadioButton.CheckedChanged, HiddenCheckBox.CheckedChanged
        If Not Cargado Or ModificandoCampo Or Not Activado Then
            Exit Sub
        End If

        RecordList.SetFlaggedById(1, True)
    End Sub
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' This literal is the screen name passed as Nombre to the message lookup after a failed test
    ''' send.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frmCuentaCorreo"
        End Get
    End Property
#End Region

End Class
