' Drives a client, supplier or prospect record form: Cargar loads the record, and FichaClick runs
' each time a content page is selected, using per-company permission checks to make that page's
' panels, capture controls and child entries editable, deletable, visible or locked. Cargar stores
' the object type first, because every later branch tests it to tell suppliers and prospects apart
' from other types. FichaClick sets up the page while Cargando is True, then calls the base
' FichaClick, and only after that calls ApplyLockState, so its locks are applied last. The
' Synchronized setters serialize assignment of the control fields on the instance lock.
Imports System.Runtime.CompilerServices
Imports DrataLor.Estructuras
Imports objContenidos
Imports objCaptura

Partial Public Class frm_clCliente
    Inherits frmDatos

    ''' <summary>
    ''' MethodImplOptions.Synchronized makes this setter lock on the form instance, so concurrent
    ''' assignments are serialized; the matching getters take no lock.
    ''' </summary>
    <MethodImpl(MethodImplOptions.Synchronized)> _
    Friend Overridable Sub SetTitleLabel(ByVal value As System.Windows.Forms.Label)
        _labelCaption44 = value
    End Sub

    Friend Overridable Function GetButtonPanel() As System.Windows.Forms.Panel
        Return _buttonPanel
    End Function

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Friend Overridable Sub SetButtonPanel(ByVal value As System.Windows.Forms.Panel)
        _buttonPanel = value
    End Sub

    Friend Overridable Function GetInfoLabel() As System.Windows.Forms.Label
        Return _infoLabel
    End Function

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Friend Overridable Sub SetInfoLabel(ByVal value As System.Windows.Forms.Label)
        _infoLabel = value
    End Sub

    Friend Overridable Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return _searchTextBox
    End Function

    ''' <summary>
    ''' Unhooks the old text box before the swap, so a replaced box stops raising
    ''' OnTabSelectionChanged and the new box is never subscribed twice. A fresh delegate works for
    ''' RemoveHandler because delegates to the same method on the same instance compare equal.
    ''' Passing Nothing only unhooks the current box.
    ''' </summary>
    <MethodImpl(MethodImplOptions.Synchronized)> _
    Friend Overridable Sub SetSearchTextBox(ByVal value As System.Windows.Forms.TextBox)
        Dim handler As New EventHandler(AddressOf OnTabSelectionChanged)
        If _searchTextBox IsNot Nothing Then
            RemoveHandler _searchTextBox.TextChanged, handler
        End If
        _searchTextBox = value
        If _searchTextBox IsNot Nothing Then
            AddHandler _searchTextBox.TextChanged, handler
        End If
    End Sub

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, _
                                  ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, _
                                  ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' Must be set before the base load, which receives it as the type argument; every
        ' permission branch below reads it.
        _objectType = mTipoCliente
        MyBase.Cargar(mIndice, mEmpresa, _objectType, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        TipoObjetoPropietario = _objectType
        ' The text box snapshots below are taken only after page 0 is prepared and TerminarCarga
        ' has run, so they see the values left by loading.
        PrepararBoton(0)
        TerminarCarga(False)

        ' Upper casing makes the text box convert typed letters to capitals as they are entered.
        GetRfcTextBox().CharacterCasing = CharacterCasing.Upper

        TituloVentana(GetNameTextBox())
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        SaveTextBoxValue(GetNameTextBox())
        SaveTextBoxValue(GetGeneralTextBox())
        SaveTextBoxValue(GetContactTextBox())
    End Sub

    ''' <summary>
    ''' IndiceContenido selects the page. Cargando is True only during the page-specific setup and
    ''' is cleared before the base FichaClick runs, which receives Cancelar by reference.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True

        Dim oControl As ActionButton

        PrepararBoton(IndiceContenido)
        HandleButtonAction(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                ' Suppliers need the permission, or a new record, before the navigator follows
                ' GuardarVisible; other types always follow it.
                If _objectType = dcTipoObjeto.Proveedor Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623314), Empresa) = True Or Nuevo Then
                        GetRecordNavigator().SetDisponible(Me.GuardarVisible)
                    Else
                        GetRecordNavigator().SetDisponible(False)
                    End If
                Else
                    GetRecordNavigator().SetDisponible(Me.GuardarVisible)
                End If

                AppGlobals.Functions.DarFoco(GetRfcTextBox(), False)

            Case 3
                If _objectType = dcTipoObjeto.Proveedor Then
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623294), Empresa) = True Then
                        ' With the permission held, the lock is the inverse of GuardarVisible
                        ' (GuardarVisible True gives unlocked); without it, the control stays
                        ' locked.
                        GetCaptureControl2().Bloqueado(True) = (Not Me.GuardarVisible)
                    Else
                        GetCaptureControl2().Bloqueado(True) = True
                    End If
                Else
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) = True Then
                        GetCaptureControl2().Bloqueado(True) = (Not Me.GuardarVisible)
                    Else
                        GetCaptureControl2().Bloqueado(True) = True
                    End If
                End If

            Case 4
                ' Shown only when GuardarVisible is True and either the permission is held or the
                ' record is a prospect; a prospect with GuardarVisible False still hides it.
                GetGridPanel().Visible = (LicenseManager.HasPermission(StringDecoder.GetString(-943623185), Empresa) Or _objectType = dcTipoObjeto.Prospecto) And Me.GuardarVisible

                For Each oControl In GetContactsContainer().Controls
                    With oControl
                        ' Entries whose Id is below zero bypass the permission checks, so they can
                        ' always be deleted, and their availability follows GuardarVisible alone.
                        .EliminarVisible = LicenseManager.HasPermission(StringDecoder.GetString(-943623679), Empresa) Or _objectType = dcTipoObjeto.Prospecto Or .Id < 0
                        If _objectType = dcTipoObjeto.Proveedor Then
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943623185), Empresa) Or .Id < 0 Then
                                .SetDisponible(Me.GuardarVisible)
                            Else
                                .SetDisponible(False)
                            End If
                        Else
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) Or .Id < 0 Then
                                .SetDisponible(Me.GuardarVisible)
                            Else
                                .SetDisponible(False)
                            End If
                        End If
                    End With
                Next

                Dim oRow As DataGridViewRow
                ' Only the first selected row is re-selected through its Tag, which CLng converts
                ' to the Long key passed on.
                For Each oRow In GetRecordsGrid().Rows
                    If oRow.Selected Then
                        SelectRowByTag(CLng(oRow.Tag))
                        Exit For
                    End If
                Next

            Case 5
                If LicenseManager.HasPermission(StringDecoder.GetString(-943623646), Empresa) = True Then
                    GetSecondaryCapture().Bloqueado = (Not Me.GuardarVisible)
                Else
                    ' Without the permission the secondary capture is locked whatever
                    ' GuardarVisible says.
                    GetSecondaryCapture().Bloqueado = True
                End If

            Case 9
                ' Works like page 4, but for ContactEditor entries: CurrentId replaces Id and
                ' SetEditable replaces SetDisponible.
                GetInfoPanel().Visible = (LicenseManager.HasPermission(StringDecoder.GetString(-943623590), Empresa) Or _objectType = dcTipoObjeto.Prospecto) And Me.GuardarVisible

                Dim oControlBan As ContactEditor

                For Each oControlBan In GetSection29().Controls
                    With oControlBan
                        .EliminarVisible = LicenseManager.HasPermission(StringDecoder.GetString(-943623558), Empresa) Or _objectType = dcTipoObjeto.Prospecto Or .CurrentId < 0
                        If _objectType = dcTipoObjeto.Proveedor Then
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943623523), Empresa) Or .CurrentId < 0 Then
                                .SetEditable(Me.GuardarVisible)
                            Else
                                .SetEditable(False)
                            End If
                        Else
                            If LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) Or .CurrentId < 0 Then
                                .SetEditable(Me.GuardarVisible)
                            Else
                                .SetEditable(False)
                            End If
                        End If
                    End With
                Next

                For Each oRow1 As DataGridViewRow In GetDetailGrid().Rows
                    If oRow1.Selected Then
                        ' Only the first selected detail row is re-selected, keyed by its Tag
                        ' converted with CLng.
                        SelectChildRowByTag(CLng(oRow1.Tag))
                        Exit For
                    End If
                Next

        End Select

        ' Cleared before the base call, so the base FichaClick runs with Cargando False.
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

        ' Runs after the base class has handled the click, so these locks are the last changes
        ' made to the page.
        Me.ApplyLockState(IndiceContenido)

    End Sub

    ''' <summary>
    ''' Returns at once when GuardarVisible is False, so past that check Not Me.GuardarVisible is
    ''' False and any control whose permission is held ends up unlocked. Pages not listed in the
    ''' Select Case are left unchanged.
    ''' </summary>
    Private Sub ApplyLockState(ByVal mIndice As Long)

        If Me.GuardarVisible = False Then Exit Sub

        If _objectType = dcTipoObjeto.Proveedor Then
            Select Case mIndice
                Case 1
                    ' For an existing supplier without this permission the general panel is
                    ' locked; a new record (Nuevo) keeps it editable.
                    If Not LicenseManager.HasPermission(StringDecoder.GetString(-943623294), Empresa) And Not Nuevo Then AppGlobals.Functions.BloquearVentana(GetGeneralPanel(), True)
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623489), Empresa) = False Then GetRecordNavigator().SetDisponible(False)
                    ' BloquearVentana gets True exactly when the permission is missing.
                    AppGlobals.Functions.BloquearVentana(GetSection11(), Not LicenseManager.HasPermission(StringDecoder.GetString(-943623446), Empresa))
                    AppGlobals.Functions.BloquearVentana(GetSearchPanel(), Not LicenseManager.HasPermission(StringDecoder.GetString(-943620861), Empresa))
                    If _objectType = dcTipoObjeto.Proveedor Then
                        If Not LicenseManager.HasPermission(StringDecoder.GetString(-943620805), Empresa) Then
                            GetCaptureSource().Bloqueado = True
                            GetSecondaryCaptureSource().Bloqueado = True
                        Else
                            GetCaptureSource().Bloqueado = (Not Me.GuardarVisible)
                            GetSecondaryCaptureSource().Bloqueado = (Not Me.GuardarVisible)
                        End If
                    Else
                        If LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) = True Then
                            GetCaptureSource().Bloqueado = (Not Me.GuardarVisible)
                            GetSecondaryCaptureSource().Bloqueado = (Not Me.GuardarVisible)
                        Else
                            GetCaptureSource().Bloqueado = True
                            GetSecondaryCaptureSource().Bloqueado = True
                        End If
                    End If
                    ' This permission governs both the search panel lock above and this capture
                    ' control.
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943620861), Empresa) Then
                        GetCaptureControl().Bloqueado(True) = (Not Me.GuardarVisible)
                    Else
                        GetCaptureControl().Bloqueado(True) = True
                    End If

                ' A single missing permission locks the accounts-receivable and frequency panels
                ' together.
                Case 5
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943620805), Empresa) = False Then
                        AppGlobals.Functions.BloquearVentana(GetAccountsReceivablePanel(), True)
                        AppGlobals.Functions.BloquearVentana(GetFrequencyPanel(), True)
                    End If

                Case 6
                    ' Without the permission, the notes panel on page 6 is locked.
                    If Not LicenseManager.HasPermission(StringDecoder.GetString(-943623646), Empresa) Then
                        AppGlobals.Functions.BloquearVentana(GetNotesPanel(), True)
                    End If
            End Select
        Else
            ' For non-suppliers one permission governs pages 1 and 5; on page 1 a new record stays
            ' editable even without it.
            Select Case mIndice
                Case 1
                    If Not LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) And Not Nuevo Then AppGlobals.Functions.BloquearVentana(GetGeneralPanel(), True)

                Case 5
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943623234), Empresa) = False Then
                        AppGlobals.Functions.BloquearVentana(GetAccountsReceivablePanel(), True)
                        AppGlobals.Functions.BloquearVentana(GetFrequencyPanel(), True)
                    End If
            End Select
        End If

    End Sub

End Class
