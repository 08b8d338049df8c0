' Sets up a Windows Forms user control for one session. InitializeSession derives three table
' names from the menu bar identifier, stores the passed identifiers in the control's state, loads
' window options, builds the toolbar and then calls LoadEditor. LoadToolbarButtons sets toolbar
' images and panel docking on every call, but adds its buttons and a user-filtered drop-down only
' once, and routes them all to OnToolbarClick. OnCompanyChanged reloads the company-bound child
' controls from the company panel's Tag, resets the client state, raises CompanyChanged and
' refreshes visibility and the displayed name.
Imports DrataLor

Imports objContenidos

Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ColumnHeaderFour As System.Windows.Forms.ColumnHeader
    Friend WithEvents MiddlePanel As System.Windows.Forms.Panel
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdRadio As System.Windows.Forms.RadioButton
    Friend WithEvents StatePanel As System.Windows.Forms.Panel
    Friend WithEvents ModePanel As System.Windows.Forms.Panel
    Friend WithEvents LayoutPanel As System.Windows.Forms.Panel
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents AutoTimer As System.Windows.Forms.Timer

    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event CompanyLoaded As CompanyLoadedEventHandler
    Public Event ItemSaved As ConfirmHandler
    ''' <summary>
    ''' OnCompanyChanged raises this with the ParentId it has just read from the company panel.
    ''' </summary>
    Public Event CompanyChanged As ClientChangedHandler
    Public Event Cancelled As ActionCallback
    Public Event ErrorOccurred As DocumentSavedHandler
    Public Event Closed As ByteIdCallback
    Public Event ProgressChanged As CompletedCallback
    Public Event ValueChanged As EnabledChangedHandler

    Public Sub InitializeSession(ByVal pIdentificador As Long, ByVal pTiempo As Long, ByVal pTiempoAuxiliar As Long, ByVal pTiempoAuxiliar2 As Long, ByVal pIdentificadorCaptura As Byte, ByVal pIdentificadorCapturaAuxiliar As Long, ByVal pLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal pObjAutorizar As DrataLor.Estructuras.dcTipoObjeto, ByVal pIdentificadorBarraMenu As Long)
        ' Each table name is a fixed prefix followed by the menu bar identifier, formatted with
        ' the same format string each time, so the three names differ only in their prefix and
        ' always refer to the same identifier.
        ItemTableName = StringDecoder.GetString(-943700845) & Format(pIdentificadorBarraMenu, StringDecoder.GetString(-943716692))
        AttachmentTableName = StringDecoder.GetString(-943700819) & Format(pIdentificadorBarraMenu, StringDecoder.GetString(-943716692))
        ContentTableName = StringDecoder.GetString(-943700825) & Format(pIdentificadorBarraMenu, StringDecoder.GetString(-943716692))

        uxpnlDireccionesFiscales.Tag = 0

        ' The capture identifier is a Byte stored in ActionKind, while the auxiliary capture
        ' identifier, a Long, goes into DocumentId.
        ActionKind = pIdentificadorCaptura
        ContainerType = pObjAutorizar
        _workflowLine = pLineaFlujoTrabajo
        DocumentId = pIdentificadorCapturaAuxiliar

        _recordId = pIdentificador

        ' Parameter and field names do not match: pTiempo becomes ParentId, pTiempoAuxiliar
        ' becomes ClientIndex and pTiempoAuxiliar2 becomes ItemStatus.
        ParentId = pTiempo
        ClientIndex = pTiempoAuxiliar
        ItemStatus = pTiempoAuxiliar2

        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)

        ' The toolbar is built before client selection is enabled and before LoadEditor runs, so
        ' the editor starts with SelectedFolderId already set if a flagged folder row exists.
        LoadToolbarButtons()
        _clientSelectionEnabled = True

        LoadEditor()
    End Sub

    Private Sub LoadToolbarButtons()
        Me.uxctrlBarraMenuGeneral.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943681577))
        Me.uxctrlBarraMenu.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943684619))
        Me.uxctrlBarraMenuFirmas.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943620780))
        Me.uxctrlBarraMenuDirecciones.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943682526))
        Me.uxctrlBarraMenuContactos.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943684619))
        Me.uxctrlBarraMenuMaestroProveedor.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.GetString(-943620780))
        Me.uxpnlPrincipal.Dock = DockStyle.Fill
        Me.TopPanel.Dock = DockStyle.Fill
        Me.uxpnlEntrada.Dock = DockStyle.Fill
        ' Guarding on the first button's key makes this block run only once per toolbar, so a
        ' repeated InitializeSession adds no duplicate buttons and does not query again. The
        ' images and docking above are still reapplied on each call.
        If Not Me.uxctrlBarraMenuRepresentantes.Items.ContainsKey(StringDecoder.GetString(-943608902)) Then
            AppGlobals.AddToolStripSeparator(Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943682002), String.Empty)
            ' Every button and menu item built here shares the OnToolbarClick handler.
            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943608902), 1, StringDecoder.GetString(-943663356), String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943608887), 2, String.Empty, String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943608890), 3, String.Empty, String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943608874), 8, String.Empty, String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)

            Dim tsc As New ToolStripDropDownButton
            With tsc
                .Name = StringDecoder.GetString(-943468483)
                .Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943463574), 4, String.Empty)
                .AutoSize = True
                .Tag = 0
                ' The query string is built by concatenating the constant 12 and the current
                ' user's ID. The Using block disposes the table after the loop. Each row becomes a
                ' menu item whose text is deciphered with LicenseManager.DecodeCipherText and
                ' whose Tag holds the row id as a Long.
                Using dtCrt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943436176) & CStr(12) & StringDecoder.GetString(-943717957) & CStr(LicenseManager.CurrentUser.ID), True)
                    For Each dr As DataRow In dtCrt.Rows
                        Dim elemento As New ToolStripMenuItem
                        With elemento
                            .Text = LicenseManager.DecodeCipherText(CStr(dr(StringDecoder.GetString(-943717029))))
                            .Tag = CLng(dr(StringDecoder.GetString(-943717056)))
                            AddHandler .Click, AddressOf OnToolbarClick
                        End With
                        tsc.DropDownItems.Add(elemento)
                        ' This .Text belongs to the outer With target tsc, not to the menu item.
                        ' For a row whose flag column is 1, the drop-down caption becomes the base
                        ' caption, a separator and that item's name, and SelectedFolderId takes
                        ' that row's id. If several rows are flagged, the last one wins. If none
                        ' is flagged, both keep their earlier values.
                        If CByte(dr(StringDecoder.GetString(-943714825))) = 1 Then
                            .Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943463574), 4, String.Empty) & StringDecoder.GetString(-943680817) & LicenseManager.DecodeCipherText(CStr(dr(StringDecoder.GetString(-943717029))))
                            SelectedFolderId = CLng(dr(StringDecoder.GetString(-943717056)))
                        End If
                    Next
                End Using
            End With
            ' The separator is added before the drop-down, so it sits between the four earlier
            ' buttons and the drop-down.
            AppGlobals.AddToolStripSeparator(Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943436078), String.Empty)
            Me.uxctrlBarraMenuRepresentantes.Items.Add(tsc)

            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943685496), 5, StringDecoder.GetString(-943685496), String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943492957), String.Empty)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.uxctrlBarraMenuRepresentantes, StringDecoder.GetString(-943657894), 7, StringDecoder.GetString(-943657894), String.Empty, 0, AddressOf OnToolbarClick, String.Empty, 1)
        End If
    End Sub

    ''' <summary>
    ''' Returns a fixed key that is passed as the window name to the language lookups and the button
    ''' registration above.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943717132)
        End Get
    End Property

    Public Sub ResetView()
    End Sub

    ''' <summary>
    ''' The company id is read from uxpnlEmpresa.Tag, not taken from the parameter. The parameter
    ''' only decides whether uxpnlMovimientos is shown: it is visible when the value is above zero
    ''' and hidden for 0 or a negative value.
    ''' </summary>
    Private Sub OnCompanyChanged(ByVal pTiempoAuxiliar As Long)

        ParentId = CLng(uxpnlEmpresa.Tag)

        'Cargamos el Control:
        uxcotLicite.Iniciar(AppGlobals.Connection, My.Application.Info, ParentId, DrataLor.Estructuras.dcTipoObjeto.IdEmpresa, False, False)
        ' The photo is loaded for the same company id, as a company object type.
        uxcFotoEmpresa.Iniciar(AppGlobals.Connection, My.Application.Info, ParentId, DrataLor.Estructuras.dcTipoObjeto.IdEmpresa, False, False)

        ' ClientIndex is reset and the company-type list is emptied before the event is raised, so
        ' handlers see no leftover client selection from the previous company.
        Me.ClientIndex = 0
        uxcbxTipoEmpresa.Items.Clear()

        RaiseEvent CompanyChanged(ParentId)

        ' Visibility is refreshed after the event handlers have run, so it reflects any state they
        ' changed.
        UpdateControlVisibility()

        ' The panel caption is the company's trade name, looked up for the new ParentId.
        uxpnlEmpresa.Text = AppGlobals.Variables.MostrarNombreComercialEmpresa(AppGlobals.Connection, ParentId)
        uxpnlMovimientos.Visible = pTiempoAuxiliar > 0
    End Sub

End Class
