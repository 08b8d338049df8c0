' Handles the input events of a service form: which control gets focus when a tab is edited, which
' tabs reload on cancel, syncing the unit-name cells with the basic-unit text, checking and
' accepting grid rows, and a shared action button for catalog selection. Handlers record pending
' edits by setting ObtenerFichas().BotonModificando(n) for the affected tab, and Cancelar reads
' those flags to decide which tabs to reload. The text handlers do nothing unless Cargado and
' Activado are set and Cargando is clear. accBoton is moved next to the focused text box, and its
' Tag holds that box's name, so a click opens the same ProcesarSeleccion path as Enter or F3.
Imports DrataLor.Estructuras
Imports objCaptura
Imports objCaptura.Captura

Partial Public Class frm_alServicio
    Inherits frm_bsProductoServicio

    ''' <summary>
    ''' Maps a content index of 1 to 4 to the control that gets focus for editing. Any other index
    ''' moves no focus, but the save controls are still shown.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(GetTextBox3(), False)
                ' For the first tab the existing text is also selected, so typing replaces it
                ' instead of appending to it.
                GetTextBox3().SelectAll()
            Case 2
                AppGlobals.Functions.DarFoco(GetTextBox5(), False)
            Case 3
                AppGlobals.Functions.DarFoco(GetTextBox7(), False)
            Case 4
                AppGlobals.Functions.DarFoco(GetCheckBox2(), False)
        End Select
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' Only tabs 1, 2 and 4 are checked. Each flagged tab is marked as not loaded before LoadStep
    ''' runs for it, and then the save controls are hidden.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            LoadStep(1)
        End If

        If ObtenerFichas().BotonModificando(2) Then
            ObtenerFichas().BotonCargado(2) = False
            LoadStep(2)
        End If
        If ObtenerFichas().BotonModificando(4) Then
            ObtenerFichas().BotonCargado(4) = False
            LoadStep(4)
        End If
        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        ' The base handler always runs first. The rest is skipped while the form is not loaded,
        ' not active or still loading, so values filled in by code do not copy into the grid.
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub

        Dim mTxt As TextBox = sender
        Dim bLnk As capLinea

        CambiarTitulo(mTxt)

        Select Case mTxt.Name

            ' Every row of Captura3 whose factor extra equals IndiceFactorUnidadBasica gets its
            ' unit-name cell overwritten with the new text. For example, if rows 2 and 5 carry
            ' that index and the text becomes "KG", both cells become "KG". Nothing happens if the
            ' grid is not loaded or has no lines.
            Case capUnidadBasica.Name
                With GetCaptura3()
                    If .Cargado Then
                        If .TotalLineas > 0 Then
                            For Each bLnk In .Lineas
                                If bLnk.Adicional(capFactorUnidadBasica.Name) = IndiceFactorUnidadBasica Then
                                    GetCaptura3().Valor(capNombreUnidadBasica.Name, bLnk.Index) = mTxt.Text
                                End If
                            Next
                        End If
                    End If
                End With

        End Select

    End Sub

    Private Sub UpdateModifyButtonState(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Cargado Or Not Activado Or Cargando Then Exit Sub
        ' Nothing is marked while the save controls are hidden. Otherwise tab 1 is flagged
        ' whichever control raised the event.
        If Not GuardarVisible Then Exit Sub

        ObtenerFichas().BotonModificando(1) = True

        Select Case CType(sender, Control).Name
            Case GetCaptura1().Name
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens the catalog for a grid cell. The identifier column of Captura1 uses the
    ''' tsgCuentaCatastral list, and the factor column of Captura3 uses tsgPresentacionTipo,
    ''' filtered by codInicioCASE joined to GetTextBox5's Tag. Cancelando is passed by reference to
    ''' SeleccionGeneral and read after it returns.
    ''' </summary>
    Private Sub SelectGeneralOption(ByVal cn As Captura, ByVal Campo As String, ByVal NumeroLinea As Integer, ByVal Valor As Object, ByRef Cancelando As Boolean, ByRef txtCambia As Boolean, ByVal Agregando As Boolean)

        Dim tDatos As DataTable

        Select Case CType(cn, Control).Name
            Case GetCaptura1().Name
                Select Case Campo
                    Case capIdentificador.Name
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgCuentaCatastral, Empresa, NumeroLinea, cn.Adicional(capIdentificador.Name, NumeroLinea), AddressOf AplicarSeleccionado, True, 1, String.Empty, Nothing, 0, Cancelando, CStr(Valor), String.Empty, Me, Nothing, False)
                End Select
            Case GetCaptura3().Name
                Select Case Campo
                    Case capFactorUnidadBasica.Name
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.tsgPresentacionTipo, Empresa, NumeroLinea, cn.Adicional(capFactorUnidadBasica.Name, NumeroLinea), AddressOf AplicarSeleccionado, True, 5, DrataLor.Enumeraciones.sysVariables.codInicioCASE & CStr(GetTextBox5().Tag), Nothing, 0, Cancelando, CStr(Valor), String.Empty, Me, Nothing, False)
                        If Not Cancelando Then
                            With cn
                                ' With a fixed unit, the name cell is locked and filled from the
                                ' first row of a description lookup keyed by the factor extra just
                                ' chosen. Rows(0) needs that lookup to return at least one row.
                                If UnidadFija = 1 Then
                                    tDatos = AppGlobals.Connection.Consultar(DrataLor.Enumeraciones.sysVariables.codGeneralDescripcionPresentacionTipo & CStr(cn.Adicional(capFactorUnidadBasica.Name, NumeroLinea)), True)
                                    Using tDatos
                                        .CeldaEditable(capNombreUnidadBasica.Name, NumeroLinea) = celEditable.Falso
                                        .Valor(capNombreUnidadBasica.Name, NumeroLinea) = tDatos.Rows(0).Item(campoTexto)
                                    End Using
                                End If
                            End With
                        End If
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Compares the identifier, ignoring case, against both grids, so "abc" and "ABC" count as the
    ''' same. Each matching row shows its own warning and sets Cancelar.
    ''' </summary>
    Private Sub ValidateLineDuplicates(ByVal cn As Captura, ByVal Campo As String, ByVal NumeroLinea As Integer, ByRef Valor As Object, ByRef Cancelar As Boolean)
        Dim tLinea As capLinea

        Select Case CType(cn, Control).Name
            Case GetCaptura1().Name, GetCaptura3().Name
                Select Case Campo
                    Case capIdentificador.Name
                        For Each tLinea In GetCaptura1().Lineas
                            If tLinea.Valor(Campo) IsNot Nothing Then
                                If CStr(tLinea.Valor(Campo)).ToUpper = CStr(Valor).ToUpper Then
                                    ' And binds tighter than Or here. A row of the grid being
                                    ' edited is skipped only when it is the edited line itself. In
                                    ' the first loop, an edit coming from Captura3 warns on any
                                    ' match found in Captura1.
                                    If NumeroLinea <> tLinea.Index _
                                    And CType(cn, Control).Name = GetCaptura1().Name Or CType(cn, Control).Name = GetCaptura3().Name Then
                                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, cwCISIP, 5, String.Empty), MsgBoxStyle.Information, AppGlobals.Variables.MostrarSistema(codAdvertencia))
                                        Cancelar = True
                                    End If
                                End If
                            End If
                        Next
                        ' An empty value entered in Captura3 skips the scan of Captura3, so
                        ' several blank identifiers can exist there.
                        If CType(cn, Control).Name = GetCaptura3().Name And CStr(Valor).Length = 0 Then Exit Sub
                        For Each tLinea In GetCaptura3().Lineas
                            If tLinea.Valor(Campo) IsNot Nothing Then
                                If CStr(tLinea.Valor(Campo)).ToUpper = CStr(Valor).ToUpper Then
                                    If NumeroLinea <> tLinea.Index _
                                    And CType(cn, Control).Name = GetCaptura3().Name Or CType(cn, Control).Name = GetCaptura1().Name Then
                                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, cwCISIP, 5, String.Empty), MsgBoxStyle.Information, AppGlobals.Variables.MostrarSistema(codAdvertencia))
                                        Cancelar = True
                                    End If
                                End If
                            End If
                        Next
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Maps the control that changed to the tab whose modifying flag it sets. Captura1, Captura3
    ''' and Captura2 all map to tab 1.
    ''' </summary>
    Private Sub MarkModifiedByControl(ByVal cn As Captura, ByVal TipoTabla As String, ByVal NumeroLinea As Integer)
        Select Case CType(cn, Control).Name
            Case GetCaptura1().Name, GetCaptura3().Name
                ObtenerFichas().BotonModificando(1) = True
            Case capUnidadBasica.Name
                ObtenerFichas().BotonModificando(3) = True
            Case capLineaUnidades.Name
                ObtenerFichas().BotonModificando(4) = True
            Case GetCaptura2().Name
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    Private Sub ShowSystemMessage(ByVal cn As Captura, ByVal Campo As String, ByVal NumeroLinea As Integer, ByRef Valor As Object, ByVal TipoError As objCaptura.Captura.celError)
        ' Shows one fixed invalid-identifier message, with only TipoError varying. The cell, field
        ' and value are not used.
        MsgBox(AppGlobals.Variables.MostrarSistema(codIdentificadorInvalido, TipoError), vbInformation, AppGlobals.Variables.MostrarSistema(codAdvertencia))
    End Sub

    Private Sub ValidateCurrentLine(ByVal cn As Captura, ByVal NumeroLinea As Integer, ByRef Cancelar As Boolean)
        Select Case CType(cn, Control).Name
            Case GetCaptura1().Name, GetCaptura3().Name
                With cn
                    ' A valid row that is also the last one adds a new blank line, so entry can go
                    ' on. An invalid row cancels the move.
                    If .ValidarLinea(NumeroLinea, True) = celEstadoLinea.Valida Then
                        If NumeroLinea = .TotalLineas Then
                            .AgregarLinea(0, True, Nothing, False, 0)
                        End If
                    Else
                        Cancelar = True
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Decides whether a row change may proceed. Confirmed changes flag their tab, and
    ''' capLineaUnidades and Captura2 always cancel but still flag theirs.
    ''' </summary>
    Private Sub HandleLineChanged(ByVal cn As Captura, ByVal NumeroLinea As Integer, ByRef Cancelar As Boolean, ByRef Confirmado As Boolean, ByRef Valor As Object)
        Dim tDatos As DataTable

        Select Case CType(cn, Control).Name
            Case GetCaptura1().Name
                Confirmado = True
                ObtenerFichas().BotonModificando(1) = True
            Case GetCaptura3().Name
                ' The row carrying the basic-unit factor can never be changed.
                If cn.Adicional(capFactorUnidadBasica.Name, NumeroLinea) = IndiceFactorUnidadBasica Then
                    Cancelar = True
                    Exit Sub
                End If
                ' Only rows with a stored ID are checked. If the first matching reading-key record
                ' for this service and presentation has a quantity above zero, the change is
                ' refused with message 13. No rows, or a quantity of 0, allows it.
                If cn.LineaID(NumeroLinea) > 0 Then
                    tDatos = AppGlobals.Connection.Consultar("SELECT TOP 1 " & campoCantidad32 & " FROM " & tablaClavesTomaLectura & " WHERE " & campoServicio & "=" & CStr(Indice) & " AND " & campoPresentacion & "=" & CStr(cn.LineaID(NumeroLinea)), True)
                    Using tDatos
                        If tDatos.Rows.Count > 0 AndAlso CLng(tDatos.Rows(0).Item(campoCantidad32)) > 0 Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, cwCISIP, 13, String.Empty), MsgBoxStyle.Information, AppGlobals.Variables.MostrarSistema(codAdvertencia))
                            Cancelar = True
                            Exit Sub
                        End If
                    End Using
                End If
                Confirmado = True
                ObtenerFichas().BotonModificando(1) = True
            Case capUnidadBasica.Name
                Confirmado = True
                ObtenerFichas().BotonModificando(3) = True
            Case capLineaUnidades.Name
                Cancelar = True
                ObtenerFichas().BotonModificando(4) = True
            Case GetCaptura2().Name
                Cancelar = True
                ObtenerFichas().BotonModificando(1) = True
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()

        ' Disposes from the last index down. Disposing a control removes it from its parent's
        ' collection, so Count drops each time until the panel is empty.
        Do While GetFilterPanel().Controls.Count > 0
            GetFilterPanel().Controls(GetFilterPanel().Controls.Count - 1).Dispose()
        Loop

        GetCaptura1().BorrarTodo(True)
        GetCaptura3().BorrarTodo(True)
        GetCaptura2().BorrarTodo(True)
        GetTracker().ClearButtons()

        ' The grids and tracker buttons are cleared before the base cleanup runs.
        MyBase.BorrarPrincipal()

    End Sub

    Private Sub HideActionButton(ByVal sender As Object, ByVal e As System.EventArgs)
        accBoton.Hide()
    End Sub

    Private Sub SetGeneralEnabled(ByVal Habilitado As Boolean)
        Me.GeneralHabilitado(Habilitado)
    End Sub

    Private Sub FocusAfterModify(ByVal sender As Object, ByVal Valor As Boolean)
        ObtenerFichas().BotonModificando(1) = True
        AppGlobals.Functions.DarFoco(txtIdentificadorCuentaPredial, False)
    End Sub

    Private Sub AttachActionButton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button is moved back to panel 6 only while saving is possible.
        If GuardarVisible Then accBoton.Parent = GetPanel6()
    End Sub

    Private Sub HideActionButtonOnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        accBoton.Hide()
    End Sub

    ''' <summary>
    ''' Places accBoton 6 pixels to the right of the focused box, in the same parent and on the same
    ''' top. For example, a box at Left 100 with Width 200 puts the button at x 306. Its Tag records
    ''' the box name for the click handler.
    ''' </summary>
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim mTxt As TextBox

        mTxt = sender
        Select Case mTxt.Name
            Case GetTextBox3().Name, txtUnidadBasica.Name, txtAlias.Name, txtAliasComercial.Name, _
                 txtCantPresentacion.Name, GetTextBox5().Name, txtNombreUnidadBasica.Name, txtPresentacion.Name

                ' When BloqueoPorUso is set, the first text box gets no button, since it is
                ' blocked by use.
                If mTxt.Name = GetTextBox3().Name And BloqueoPorUso Then
                    accBoton.Hide()
                    Exit Sub
                End If
                With mTxt
                    accBoton.Visible = GuardarVisible
                    accBoton.Tag = .Name
                    accBoton.Parent = .Parent
                    accBoton.Location = New Point(.Left + .Width + 6, .Top)
                End With
            Case Else
                accBoton.Hide()

        End Select

    End Sub

    ''' <summary>
    ''' Enter opens the selection with the typed text, and F3 opens it with an empty search. Tab
    ''' opens it only when the active control's Tag is 0. Backspace clears both the Tag and the text
    ''' and flags tab 1. Tab with a nonzero Tag, Backspace and all other keys continue to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case mControl.Name
            Case GetTextBox3().Name, txtAlias.Name, txtAliasComercial.Name, _
                 txtCantPresentacion.Name, GetTextBox5().Name, txtNombreUnidadBasica.Name

                Select Case keydata
                    Case Keys.Enter
                        ProcesarSeleccion(mControl.Name, mControl.Text)
                        Return True
                    Case Keys.Tab
                        Select Case mControl.Name
                            Case GetTextBox3().Name, txtUnidadBasica.Name, txtAlias.Name, txtAliasComercial.Name
                                If CLng(ActiveControl.Tag) = 0 Then
                                    ProcesarSeleccion(mControl.Name, mControl.Text)
                                    Return True
                                End If
                        End Select
                    Case Keys.F3 'Al presionar F3 entra al catalogo
                        ProcesarSeleccion(mControl.Name, String.Empty)
                        Return True
                    Case Keys.Back
                        mControl.Tag = 0
                        mControl.Text = String.Empty
                        ObtenerFichas().BotonModificando(1) = True
                End Select
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Uses the box name stored in Tag by Texto_GotFocus and opens the catalog with an empty
    ''' search, just as F3 does.
    ''' </summary>
    Private Sub OnActionButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles accBoton.Click
        Select Case CStr(accBoton.Tag)
            Case GetTextBox3().Name, txtAlias.Name, txtAliasComercial.Name, _
                 txtCantPresentacion.Name, GetTextBox5().Name, txtNombreUnidadBasica.Name, txtPresentacion.Name
                ProcesarSeleccion(CStr(accBoton.Tag), String.Empty)
        End Select
    End Sub


End Class
