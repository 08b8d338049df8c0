' Releases the shipments report form's event wiring and lists when it closes, and manages the
' floating "mvw" panels inside the results panel. When either command strip applies a group, the
' matching panel is shown at a position the strip computes. Escape hides every such panel and
' clears both strips' UltimoMostrado, while an OcultarTodo signal hides them and leaves
' UltimoMostrado as it was.
Partial Public Class frm_rEmbarques
    Inherits frmDatos

    Protected Overrides Sub BorrarPrincipal()
        ' If the form never finished loading, teardown is skipped entirely, including the base
        ' call.
        If Cargado = False Then Exit Sub

        'Borrar
        Me._reportProfile.QuitarEventos(Me.GetDetailPanel())
        Me._reportProfile.QuitarEventos(Me.GetDatePanel())
        Me._reportProfile.QuitarEventos(Me.GetFooterPanel())

        ' Handlers are detached before the profile is disposed, so the profile no longer holds
        ' references back into this form.
        RemoveHandler Me._reportProfile.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler Me._reportProfile.CambiarReporte, AddressOf HandleReportResult
        RemoveHandler Me._reportProfile.Modificado, AddressOf SetToolbarEnabled

        ' Each footer control is cast to RadioButton, so the footer panel must contain only radio
        ' buttons.
        For Each radio As System.Windows.Forms.RadioButton In Me.GetFooterPanel().Controls
            RemoveHandler radio.CheckedChanged, AddressOf UpdateButtonStates
        Next

        AppGlobals.Functions.DescargarObjetos(Me.GetFooterPanel())

        Me._reportProfile.Dispose()

        ' This handler is removed before RemoveFilterTabs runs and before _commandListF is
        ' disposed.
        RemoveHandler Me._commandListF.UnSeleccionado, AddressOf Me.SetColumnVisibility

        RemoveFilterTabs(True)

        Me._commandListD.Dispose()
        Me._commandListB.Dispose()
        Me._clientList.Dispose()
        Me._commandListE.Dispose()
        Me._commandListG.Dispose()
        Me._commandListH.Dispose()
        Me._commandListF.Dispose()

        Me._commandListD = Nothing
        Me._commandListB = Nothing
        Me._clientList = Nothing
        Me._commandListE = Nothing
        Me._commandListG = Nothing
        Me._commandListH = Nothing
        Me._commandListF = Nothing

        ' The base teardown runs last, after this form's own objects are released.
        MyBase.BorrarPrincipal()

    End Sub

    Private Sub ShowPositionedPanel(Grupo As String) Handles scmdComandos2.BotonAplicado
        Dim mPanel As Control
        Dim mPosicion As Point


        ' The name is "mvw" plus the group, so group X finds "mvwX", searching only direct
        ' children of the results panel.
        mPanel = Me.GetResultsPanel().Controls.Find("mvw" + Grupo, False)(0)
        mPanel.Select()
        ' The strip computes the location from the group and the panel's width.
        mPosicion = Me.GetSecondCommandsControl().Posicion(Grupo, mPanel.Width)

        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    Private Sub ShowAlternatePanel(Grupo As String) Handles scmdComandos1.BotonAplicado
        Dim mPanel As Control
        Dim mPosicion As Point


        mPanel = Me.GetResultsPanel().Controls.Find("mvw" + Grupo, False)(0)
        mPanel.Select()
        ' Same as the other handler, but positioned by the first command strip.
        mPosicion = Me.GetFirstCommandsControl().Posicion(Grupo, mPanel.Width)

        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub


    Protected Overrides Function AplicacionTecla(mControl As Control, keydata As Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                ' Escape is consumed (True), so the base handler never sees it.
                HideControlPanels(True)
                Return True
            Case Else

        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Passing False keeps UltimoMostrado on both strips.
    ''' </summary>
    Private Sub HideControlPanelsQuietly() Handles scmdComandos1.OcultarTodo, scmdComandos2.OcultarTodo
        Me.HideControlPanels(False)
    End Sub

    Private Sub HideControlPanels(StateAfter As Boolean)
        Dim ControlR As Control
        For Each elemento As Control In Me.GetResultsPanel().Controls
            ControlR = elemento
            If TypeOf ControlR Is Panel Then
                ' Only Panel children whose name contains "mvw" are hidden, and other controls
                ' stay visible.
                If ControlR.Name.Contains("mvw") Then
                    ControlR.Hide()
                End If
            End If
        Next

        If StateAfter = True Then
            Me.GetSecondCommandsControl().UltimoMostrado = String.Empty
            Me.GetFirstCommandsControl().UltimoMostrado = String.Empty
        End If

    End Sub

End Class
