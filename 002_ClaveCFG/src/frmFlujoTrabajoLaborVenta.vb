' Edits one workflow record through a form that extends frmDatos. TopLeftContent is the primary
' panel: its events (validating, saved, deleted, modified, edit mode) drive TopRightContent,
' TopFarContent and six selectors, which all load with the same company and TipoFlujo. Cargar sets
' up the menu and tab buttons, then selects item 2. Clicking item 1 opens all panels once, then
' locks it. Item id 1 in the record list carries the shared modified flag, which every panel and
' selector updates; the Lock/Unlock and StartEdit/CancelEdit pairs keep the secondary parts in
' step with the primary's edit mode.
Imports DrataLor.Estructuras

Public Class frmFlujoTrabajoLaborVenta
    Inherits frmDatos

    ''' <summary>
    ''' Workflow identifier taken from the mFlujoTrabajo argument of Cargar; CargarFicha reuses it
    ''' when opening every panel and selector.
    ''' </summary>
    Dim TipoFlujo As flFlujoTrabajo

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mFlujoTrabajo As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)

        ' The base load must run first so Empresa and TipoObjetoPropietario are set before
        ' CargarFicha passes them on.
        MyBase.Cargar(mIndice, mEmpresa, mFlujoTrabajo, Opcion2, mTipoObjetoPropietario)

        TipoFlujo = mFlujoTrabajo

        ' Passing 0 builds the menu and tab buttons instead of enabling a single item.
        CargarMenuFichas(0L)

        TerminarCarga()

        GetRecordList().SelectByNumber(2)
        ' The primary panel's toolbar is moved onto the form itself; SendToBack puts it last in
        ' the z-order, so it takes its docked edge before other docked controls.
        BarraPrincipal = TopLeftContent.GetToolBar()
        BarraPrincipal.Parent = Me
        BarraPrincipal.SendToBack()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)

        ' Cargando stays set while the menu item and card load and is cleared before the base
        ' handler runs.
        Cargando = True

        CargarMenuFichas(IndiceContenido)

        CargarFicha(IndiceContenido)

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub

    Private Sub CargarMenuFichas(ByVal Ficha As Long)

        If Ficha = 0 Then

            ' Entries are added only while the list is empty, so repeated calls with 0 do not
            ' duplicate them.
            If GetRecordList().GetItemCount() = 0 Then

                AgregarMenuConfig(StringResolver.Decode(-2072641215), 2, 1)
                AgregarMenuConfig(StringResolver.Decode(-2072641092), 3, 2)
                AgregarMenuConfig(StringResolver.Decode(-2072641112), 4, 3)
                AgregarMenuConfig(StringResolver.Decode(-2072641125), 1, 4)
                AgregarMenuConfig(StringResolver.Decode(-2072641143), 5, 5)

            End If

            ' Tab buttons are created once; the Cargado check keeps a second call from adding them
            ' again.
            If Not TabCards.Cargado Then

                TabCards.Iniciar(My.Application.Info, FormManager.Variables.FuenteSistemaMenuNormal, FormManager.Variables.FuenteSistemaMenuNormalNegrita)
                TabCards.PropiedadesColor(FormManager.Colors.FondoMarco, Color.White, Color.White, Color.Black)

                ' Nombre identifies this form to FormManager. The six buttons are numbered 1 to 6,
                ' the numbers Contenido_Validating uses to select the button of a failing
                ' selector.
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072617754), 1, String.Empty, String.Empty, 1, Nothing, Nothing, 1)
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072641146), 2, String.Empty, String.Empty, 2, Nothing, Nothing, 1)
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072641036), 3, String.Empty, String.Empty, 3, Nothing, Nothing, 1)
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072641215), 4, String.Empty, String.Empty, 4, Nothing, Nothing, 1)
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072641049), 5, String.Empty, String.Empty, 5, Nothing, Nothing, 1)
                FormManager.AddTabButton(Nombre, TabCards, StringResolver.Decode(-2072641074), 6, String.Empty, String.Empty, 6, Nothing, Nothing, 1)

                TabCards.Dibujar = True

                TabCards.BotonSeleccionado(False, False) = 1

            End If

            TopRightContent.GetToolBar().Hide()
            TopFarContent.GetToolBar().Hide()

            ' Panels in CenterPanel are docked to fill it, so the one TabCards_BotonAplicado shows
            ' takes the whole area.
            For Each mControl As Control In CenterPanel.Controls
                If TypeOf mControl Is Panel Then
                    mControl.Dock = DockStyle.Fill
                End If
            Next

        Else

            ' A non-zero id enables that item once; if it is already enabled nothing changes.
            If GetRecordList().IsEnabledById(Ficha) Then Exit Sub

            GetRecordList().SetEnabledById(Ficha, True)

        End If

    End Sub

    Private Sub CargarFicha(ByVal IndiceContenido As Long)

        ' A locked item is treated as already loaded, so its panels are not opened again.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        Dim FichaActual As Integer

        Select Case IndiceContenido

            Case 1
                ' When the primary panel's data version check passes, the panels are not reopened.
                ' Otherwise all three panels open with ordering values 1 to 3 and load record 0.
                If Not TopLeftContent.CheckDataVersion() Then

                    ActivitiesControl.Cargar(False, Empresa, 3, TipoFlujo, 0)

                    TopLeftContent.Open(Empresa, TipoFlujo, 1, 1, TipoObjetoPropietario)
                    TopLeftContent.LoadRecord(0)

                    TopRightContent.Open(Empresa, TipoFlujo, 1, 2, TipoObjetoPropietario)
                    TopRightContent.LoadRecord(0)

                    TopFarContent.Open(Empresa, TipoFlujo, 1, 3, TipoObjetoPropietario)
                    TopFarContent.LoadRecord(0)

                    ' Order here matches the tab buttons: ThirdSelector gets level 1 and button 1,
                    ' then Second, First, Fifth and Fourth with buttons 2 to 5. SixthSelector gets
                    ' level 8 but button 6.
                    ThirdSelector.LoadWorkflow(False, Empresa, TipoFlujo, 1, 0)
                    SecondSelector.LoadWorkflow(False, Empresa, TipoFlujo, 2, 0)
                    FirstSelector.LoadWorkflow(False, Empresa, TipoFlujo, 3, 0)
                    FifthSelector.LoadWorkflow(False, Empresa, TipoFlujo, 4, 0)
                    FourthSelector.LoadWorkflow(False, Empresa, TipoFlujo, 5, 0)
                    SixthSelector.LoadWorkflow(False, Empresa, TipoFlujo, 8, 0)

                End If

                ' Clears item 1's modified flag and locks it. This lock is what the check at the
                ' top of this method tests, so later clicks on item 1 skip the reload.
                For FichaActual = 1 To 5
                    GetRecordList().SetFlaggedById(1, False)
                    GetRecordList().SetLockedById(1, True)
                Next

        End Select

    End Sub

    Private Sub Contenido_ControlSelected(ByVal mControl As Control) Handles TopLeftContent.ControlSelected

        TituloVentana(mControl)

    End Sub

    Private Sub Contenido_Close() Handles TopLeftContent.Close

        Close()

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. They set Cancelado and move the
    ''' user to the failing part: item 2 or 3 for a panel, or item 5 plus the selector's tab button.
    ''' </summary>
    Private Sub Contenido_Validating(ByVal Indice As Long, ByRef Cancelado As Boolean) Handles TopLeftContent.Validating

        If Not TopRightContent.ValidateForm() Then
            GetRecordList().SelectByNumber(2)
            Cancelado = True
            Exit Sub
        End If

        If Not TopFarContent.ValidateForm() Then
            GetRecordList().SelectByNumber(3)
            Cancelado = True
            Exit Sub
        End If

        If Not ThirdSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 1
            Cancelado = True
            Exit Sub
        End If

        If Not SecondSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 2
            Cancelado = True
            Exit Sub
        End If

        If Not FirstSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 3
            Cancelado = True
            Exit Sub
        End If

        If Not FifthSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 4
            Cancelado = True
            Exit Sub
        End If

        If Not FourthSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 5
            Cancelado = True
            Exit Sub
        End If

        If Not SixthSelector.ValidateFields() Then
            GetRecordList().SelectByNumber(5)
            TabCards.BotonSeleccionado(False, False) = 6
            Cancelado = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' After the primary record saves, both secondary panels save and each selector applies step 0;
    ''' then Guardado(0) runs with everything written.
    ''' </summary>
    Private Sub Contenido_Saved(ByVal mIndice As Long) Handles TopLeftContent.Saved

        TopRightContent.SaveRecord(True)
        TopFarContent.SaveRecord(True)

        ThirdSelector.ApplyStep(0)
        SecondSelector.ApplyStep(0)
        FirstSelector.ApplyStep(0)
        FifthSelector.ApplyStep(0)
        FourthSelector.ApplyStep(0)
        SixthSelector.ApplyStep(0)

        Guardado(0)

    End Sub

    ''' <summary>
    ''' Deleting the primary record makes both secondary panels call SaveAllDetails.
    ''' </summary>
    Private Sub Contenido_Delete() Handles TopLeftContent.Delete

        TopRightContent.SaveAllDetails()
        TopFarContent.SaveAllDetails()

    End Sub

    ''' <summary>
    ''' Any of the three panels sets or clears the shared modified flag on item 1.
    ''' </summary>
    Private Sub Contenido_Modified(ByVal Valor As Boolean) Handles TopLeftContent.Modified, TopRightContent.Modified, TopFarContent.Modified

        GetRecordList().SetFlaggedById(1, Valor)

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get

            Return StringResolver.Decode(-2072639586)

        End Get
    End Property

    Protected Overrides Sub BorrarPrincipal()

        TopLeftContent.ResetDetails()

        MyBase.BorrarPrincipal()

    End Sub

    ''' <summary>
    ''' The window title shows a system message while the primary record saves and is restored
    ''' before the base save runs.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        Dim Título As String

        Título = Text

        Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 9)

        TopLeftContent.SaveRecord(False)

        Text = Título

        Return MyBase.Guardar()

    End Function

    ''' <summary>
    ''' True marks the primary panel changed and enters edit mode through Modificar(1), which locks
    ''' the selectors and starts editing in both secondary panels. False unlocks item 1 and the
    ''' selectors and cancels editing in those panels.
    ''' </summary>
    Private Sub Contenido_EditMode(ByVal mCheck As Boolean) Handles TopLeftContent.EditMode

        If mCheck Then

            TopLeftContent._hasChanges = True

            Modificar(1)

        Else

            GetRecordList().SetLockedById(1, False)

            ThirdSelector.Unlock()
            SecondSelector.Unlock()
            FirstSelector.Unlock()
            FifthSelector.Unlock()
            FourthSelector.Unlock()
            SixthSelector.Unlock()

            TopRightContent.CancelEdit()
            TopFarContent.CancelEdit()

        End If

    End Sub

    ''' <summary>
    ''' Every panel in CenterPanel is hidden, then the one named by the decoded prefix plus the
    ''' button index is shown. A panel with that name must exist for each button, 1 to 6.
    ''' </summary>
    Private Sub TabCards_BotonAplicado(ByVal mFichas As objFichas.Fichas, ByVal mBoton As String, ByVal Indice As Long, ByRef Cancelado As Boolean, ByVal Aplicado As Boolean) Handles TabCards.BotonAplicado

        For Each mControl As Control In CenterPanel.Controls
            If TypeOf mControl Is Panel Then
                mControl.Hide()
            End If
        Next

        CenterPanel.Controls(StringResolver.Decode(-2072641495) & Indice).Show()

    End Sub

    ''' <summary>
    ''' A data change in any selector updates the same shared flag as the panels.
    ''' </summary>
    Private Sub Selector_DataChanged(ByVal Valor As Boolean) Handles FirstSelector.DataChanged, SecondSelector.DataChanged, ThirdSelector.DataChanged, FourthSelector.DataChanged, FifthSelector.DataChanged, SixthSelector.DataChanged

        GetRecordList().SetFlaggedById(1, Valor)

    End Sub

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        MostrarGuardar(True)

        MyBase.Modificar(IndiceContenido)

    End Sub

    ''' <summary>
    ''' Selectors are locked and the secondary panels start editing whatever Valor is; only the base
    ''' call receives Valor.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)

        ThirdSelector.Lock()
        SecondSelector.Lock()
        FirstSelector.Lock()
        FifthSelector.Lock()
        FourthSelector.Lock()
        SixthSelector.Lock()

        TopRightContent.StartEdit()
        TopFarContent.StartEdit()

        MyBase.MostrarGuardar(Valor)

    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        Dim Ficha As String

        Ficha = GetRecordList().GetSelectedName()

        ' The compared name comes from the same decoded key as the fifth menu entry. Only while
        ' that item is selected do Ctrl+Tab and Ctrl+Shift+Tab move between tab buttons.
        If Ficha = StringResolver.Decode(-2072641143) Then

            Select Case keydata

                Case Keys.Control Or Keys.Tab

                    ' Returning True consumes the key. If there is no next or previous button, the
                    ' key falls through to the base handler.
                    If TabCards.FichaSiguiente(True) Then Return True

                Case Keys.Control Or Keys.Shift Or Keys.Tab

                    If TabCards.FichaAnterior(True) Then Return True

            End Select

        End If

        Return MyBase.AplicacionTecla(mControl, keydata)

    End Function

    ''' <summary>
    ''' A change in any selector's enabled state goes to GeneralHabilitado with the new value.
    ''' </summary>
    Private Sub Selector_EnabledChanged(ByVal Valor As Boolean) Handles FirstSelector.EnabledChanged, SecondSelector.EnabledChanged, ThirdSelector.EnabledChanged, FourthSelector.EnabledChanged, FifthSelector.EnabledChanged, SixthSelector.EnabledChanged

        GeneralHabilitado(Valor)

    End Sub

End Class
