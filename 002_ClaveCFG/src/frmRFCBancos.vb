''' <summary>
''' Edits one bank record that belongs to a company, on top of the shared data form. Cargar prepares
''' section 0 and titles the window from the bank name. Tab clicks enable section 1 and fill it once
''' from a query keyed on Indice. Guardar validates and writes section 1 only when the record list
''' flags it as changed, then refreshes the list entry. Each section's enabled, locked and flagged
''' state lives in the record list and is read or changed by every method here, alongside Nuevo and
''' Indice.
''' </summary>
Public Class frmRFCBancos
    Inherits ClaveCFG.frmDatos

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        CargarVentana(0)

        TerminarCarga()
        TituloVentana(BankNameBox)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the section is prepared and filled, and is cleared before the
        ' base handler runs.
        Cargando = True
        CargarVentana(IndiceContenido)
        CargarDatos(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(BankNameBox, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub CargarVentana(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 0
                BotonGeneral(TitleBar)
                ' The configuration menu entry is added only while the record list has no items
                ' yet.
                If GetRecordList().GetItemCount() = 0 Then
                    AgregarMenuConfig(StringResolver.Decode(-2072621196), 1, 1)
                End If
                MostrarGuardar(False)
                DescriptionBox.CharacterCasing = CharacterCasing.Upper
            Case Else
                ' An already enabled section returns at once, so each section is enabled once.
                If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub

                GetRecordList().SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Private Sub CargarDatos(ByVal IndiceContenido As Long)
        ' Locked marks a section as already loaded, so a repeated tab click neither re-queries nor
        ' overwrites what is shown.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' A new record queries nothing: section 1 is enabled, left unflagged and locked, section 2
        ' is locked too, and saving is offered.
        If Me.Nuevo Then
            CargarVentana(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            GetRecordList().SetLockedById(2, True)
            MostrarGuardar(True)
        Else
            Dim rsCuentas As DataTable

            Select Case IndiceContenido
                Case 1
                    ' The query text is the decoded prefix followed by the current Indice.
                    rsCuentas = FormManager.Connection.Consultar(StringResolver.Decode(-2072591562) & Me.Indice, True)
                    Using rsCuentas
                        FormManager.Connection.CargarCamposVentana(Me, Campos, rsCuentas, StringResolver.Decode(-2072591603), False)
                    End Using
            End Select

            ' After filling, the section counts as unchanged and loaded.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record whose section 1 was never flagged is not saved, and False is returned.
        If Me.Nuevo And Not GetRecordList().IsFlaggedById(1) Then
            Return False
        ElseIf Not ValidarDatos(1) Then
            Return False
        ElseIf Not GuardarDatos(1) Then
            Return False
        Else
            ' After a new record is stored, the form is cleared and section 1 unlocked, so
            ' CargarDatos takes the Nuevo branch again and offers a blank entry.
            If Me.Nuevo Then
                Me.Indice = 0

                FormManager.Functions.LimpiarVentana(Me)

                GetRecordList().SelectByNumber(1)
                GetRecordList().SetLockedById(1, False)
                GetRecordList().SetFlaggedById(1, False)
                Me.CargarDatos(1)
            Else
                MostrarGuardar(False)
                GetRecordList().SetFlaggedById(1, False)
            End If
            Return MyBase.Guardar()
        End If
    End Function

    Private Function ValidarDatos(ByVal IndiceContenido As Long) As Boolean
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ' Field validation runs only when Indice is -1 or greater; otherwise the section
                ' passes.
                If Me.Indice > -1 Then
                    Dim mValidacionCampo As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, StringResolver.Decode(-2072591603), False)

                    If Not mValidacionCampo.Valido Then
                        ' On failure the section named by the result is selected, the message
                        ' shown and the offending control focused before False is returned.
                        GetRecordList().SelectByNumber(mValidacionCampo.IndiceContenido)
                        MsgBox(FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072623998), mValidacionCampo.MensajeError), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        FormManager.Functions.DarFoco(mValidacionCampo.Objeto, True)
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    Private Function GuardarDatos(ByVal IndiceContenido As Long) As Boolean
        Dim rsTabla As DataTable
        Dim rwRegistro As DataRow


        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                rsTabla = FormManager.Connection.Consultar(StringResolver.Decode(-2072591562) & Me.Indice, StringResolver.Decode(-2072623920), True, True)
                Using rsTabla
                    ' A new record gets a fresh row stamped with the form's Empresa; an existing
                    ' one edits the first row the query returned.
                    If Me.Nuevo Then
                        rwRegistro = rsTabla.NewRow
                        rwRegistro![Empresa] = Me.Empresa

                        rsTabla.Rows.Add(rwRegistro)
                    Else
                        rwRegistro = rsTabla.Rows(0)
                    End If

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, rsTabla, StringResolver.Decode(-2072591603), False)

                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)

                    ' Indice is read back from the row after the save, so later queries use the
                    ' stored record's value.
                    Me.Indice = rwRegistro![Indice]

                    ' The list entry is refreshed with the bank name, description and account
                    ' number shown on the form.
                    ActualizarListaDatos(Me.Indice, BankNameBox.Text, DescriptionBox.Text, AccountNumberBox.Text)

                    rwRegistro = Nothing
                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' For section 1 the bank name is focused and fully selected so typing replaces it; saving is
    ''' offered for any section.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(BankNameBox, False)
                BankNameBox.SelectAll()
        End Select

        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Only a flagged section is reloaded: unlocking lets CargarDatos run again and replace the
        ' edits with what it loads.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            CargarDatos(1)
        End If
        MostrarGuardar(False)
    End Sub
End Class
