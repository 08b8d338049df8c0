Imports DrataLor.Estructuras

''' <summary>
''' Dialog for renaming one serial/lot record, then propagating the new serial to the related
''' records found by the original serial.
''' </summary>
Public Class frm_alModificarSerie

    Private lIndiceProducto, lIndiceSerieLote, lEmpresa As Long
    Private bTipoVentana As Byte = 1
    Private bModo As Byte = 0
    Private bEstado As Byte = 0
    Private sIndicePedimento As String = String.Empty
    Private sIndiceComponente As String = String.Empty

    ''' <summary>
    ''' Public flag that stays True until the form starts closing, so a caller holding the instance
    ''' can check whether it is still open.
    ''' </summary>
    Public Abierto As Boolean = True

    ''' <summary>
    ''' Entry point that must run before the form is used: it stores the company, product and record
    ''' keys, applies window options and language texts, then loads the record. Loading comes last
    ''' because it unlocks the window.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceProducto As Long, ByVal mIndiceSerieLotePedimento As Long)
        lIndiceProducto = mIndiceProducto
        lIndiceSerieLote = mIndiceSerieLotePedimento
        lEmpresa = mEmpresa

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)

        CargarInformacionIdioma()

        CargarInformacionInterna()
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_alModificarSerie"
        End Get
    End Property

    ''' <summary>
    ''' Sets the caption and builds the toolbar; both buttons route to ValidarAccionMenu by their
    ''' names Menu01 and Menu02.
    ''' </summary>
    Private Sub CargarInformacionIdioma()
        Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Mensajes_02", 2, String.Empty)

        AppGlobals.AddToolStripSeparator(ToolBar, StringDecoder.GetString(-943682002), String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Menu01", 6, "Menu01", String.Empty, 0, AddressOf ValidarAccionMenu, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Menu02", 7, "Menu02", String.Empty, 0, AddressOf ValidarAccionMenu, String.Empty, 1)

        SerieTextBox.CharacterCasing = CharacterCasing.Upper
    End Sub

    ''' <summary>
    ''' Menu01 saves the change, which also closes the form on success; Menu02 only closes.
    ''' </summary>
    Private Sub ValidarAccionMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "Menu01"
                ModificarDatosSerieLote()
            Case "Menu02"
                Close()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the record by lIndiceSerieLote and keeps its pedimento and component indexes for the
    ''' later duplicate check and update.
    ''' </summary>
    Private Sub CargarInformacionInterna()
        Using DtSerieLote As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943653392) & lIndiceSerieLote, True)
            ' Expects the query to return at least one row; only the first row is read.
            With DtSerieLote.Rows(0)
                SerieTextBox.Text = .Item("ccSerie")
                ' TitleLabel keeps the original serial while SerieTextBox is edited;
                ' ModificarDatosSerieLote later uses it to find the related rows.
                TitleLabel.Text = .Item("ccSerie")
                sIndicePedimento = .Item("cnIndicepedimento")
                sIndiceComponente = .Item("cnIndiceComponente")
            End With
        End Using

        AppGlobals.Functions.BloquearVentana(Me, False)
    End Sub

    ''' <summary>
    ''' Returns False and shows a message when the text fails field validation or the serial is
    ''' already taken for the same product, pedimento and component.
    ''' </summary>
    Private Function ValidarDatos() As Boolean
        With AppGlobals.Connection.ValidarCampo((SerieTextBox.Text), tvTipoCampo.Cadena)
            If Not .Valido Then
                MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), .MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                AppGlobals.Functions.DarFoco(SerieTextBox, True) : Return False
            End If
        End With

        ' Apostrophes are doubled so the serial can sit inside a quoted SQL literal; the record's
        ' own index is passed along with the condition.
        If AppGlobals.Connection.Duplicado(StringDecoder.GetString(-943653865) & lIndiceProducto & StringDecoder.GetString(-943694984) & SerieTextBox.Text.Replace("'", "''") & StringDecoder.GetString(-943653806) & sIndicePedimento & StringDecoder.GetString(-943653786) & sIndiceComponente & StringDecoder.GetString(-943716401), lIndiceSerieLote) Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Mensajes_09", 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925)) : Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates first, then updates this record and every related row matched by the old serial,
    ''' and finally closes the form.
    ''' </summary>
    Private Function ModificarDatosSerieLote() As Boolean
        If Not ValidarDatos() Then Return False

        Dim ELDETOR_Aduanal As String = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943653750) & SerieTextBox.Text.Replace("'", "''") & StringDecoder.GetString(-943716263) & lIndiceSerieLote & StringDecoder.GetString(-943703518), False)

        ' Matches on TitleLabel.Text, the serial as loaded, because SerieTextBox already holds the
        ' new value.
        Using DtPropiedades As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943653720) & lEmpresa & StringDecoder.GetString(-943653117) & TitleLabel.Text.Replace("'", "''") & StringDecoder.GetString(-943653080) & sIndicePedimento & StringDecoder.GetString(-943653058) & sIndiceComponente & StringDecoder.GetString(-943716401), True)
            AppGlobals.Functions.IniciarProgreso(1, True, DtPropiedades.Rows.Count, FindForm)

            ' Advances the progress bar once per row; for example, 3 matching rows give 3 steps
            ' and 3 updates.
            For Each dr As DataRow In DtPropiedades.Rows
                AppGlobals.Functions.Avanzar()
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943653052) & SerieTextBox.Text.Replace("'", "''") & StringDecoder.GetString(-943716263) & CLng(dr.Item("cnIndicesserieslotes")) & StringDecoder.GetString(-943703518), False)
            Next

            AppGlobals.Functions.TerminarProgreso()
        End Using

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        AppGlobals.SetFormBusy(Me, False, ELDETOR_Aduanal, String.Empty)
        Close()
    End Function

    ''' <summary>
    ''' Clears Abierto whenever the form closes, whether through Menu02, a successful save or the
    ''' window's own close button.
    ''' </summary>
    Private Sub frm_alModificarSerie_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Abierto = False
    End Sub

End Class
