' Sets up and drives a form's client-linked views. Cargar runs the base load, builds the toolbar,
' title and header sidebar, loads client data when a client index is passed, and then fills the
' header client panel from _clientRecord. FichaClick runs on each tab change. It rebuilds the
' toolbar and view state while Cargando is True, then moves focus or filters one of the object
' panels. UpdateLockState decides from the client index, save visibility and the clickable
' button's Tag whether the capture control is locked.
Imports DrataLor.Estructuras.CamposAdicionales
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frm_atTicketAtencion
   Inherits Fenleza.frmDatos

   Friend WithEvents _lblBalance As System.Windows.Forms.Label
   Friend WithEvents _toolBar As System.Windows.Forms.ToolStrip
   Friend WithEvents _lineGrid As Fenleza.DateDisplay
   Friend WithEvents _pnlStatusBar As System.Windows.Forms.Panel
   Friend WithEvents _lookupOne As Fenleza.ColumnSetupControl
   Friend WithEvents _middlePanel As System.Windows.Forms.Panel
   Friend WithEvents _lookupTwo As Fenleza.ColumnSetupControl
   Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
   Friend WithEvents _bottomObjectPanel As Fenleza.ColumnSetupControl
   Friend WithEvents _leftPanel As System.Windows.Forms.Panel
   Friend WithEvents _pnlHeaderInfo As System.Windows.Forms.Panel
   Friend WithEvents _lblHeaderInfo As System.Windows.Forms.Label
   Friend WithEvents _actionPanel As System.Windows.Forms.Panel
   Friend WithEvents _searchTextBox As System.Windows.Forms.TextBox
   Friend WithEvents _hintLabel As System.Windows.Forms.Label
   Friend WithEvents _lblTimerB As System.Windows.Forms.Label
   Friend WithEvents _noteTextBox As System.Windows.Forms.TextBox
   Friend WithEvents _refreshTimer As System.Windows.Forms.Timer
   Friend WithEvents _footerPanel As System.Windows.Forms.Panel
   Friend WithEvents _clientSelector As Fenleza.RecordListPanel

   Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
      ' The base load runs first, so every step below sees the base class's state after its load.
      MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

      BarraBotones(0)

      TerminarCarga(False)

      TituloVentana()

      Dim mControl As Control
      mControl = ObtenerPanelCabecera()
      AppGlobals.BuildSidebarPanel(mControl, 7)

      ' Client data loads only for a positive index; zero or negative skips straight to the header
      ' fill.
      If mIndiceCliente > 0 Then
         CodeClientControl.IndiceCliente = mIndiceCliente
         CodeClientControl.MostrarGuardar(False, True)

         ' When client data cannot be shown, the form disposes itself and returns, so the header
         ' panel is never filled.
         If Not ShowClientData() Then
            Me.Dispose()
            Exit Sub
         End If

         ' Selects tab 1, the same index that FichaClick's first case handles with focus and lock
         ' logic.
         ObtenerFichas().BotonSeleccionado(False, False) = 1
         AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _clientRecord, CodeClientControl.IndiceCliente, True, Me.Empresa, 0)

         ' The selector list loads only for new records when MaxTerminals is above 4, so with
         ' exactly 4 it stays empty.
         If Me.Nuevo And LicenseManager.MaxTerminals > 4 Then
            _clientSelector.LoadItems(CodeClientControl.IndiceCliente, Nothing, Me.Empresa)
         End If
      End If

      ' Runs whether or not a client index was given, using whatever _clientRecord currently
      ' holds.
      Call AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), Me._clientRecord)
   End Sub

   Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
      ' Cargando is held True during the toolbar and view rebuild and is cleared before the base
      ' handler runs.
      Cargando = True

      BarraBotones(IndiceContenido)

      ApplyViewState(IndiceContenido)

      ' Tabs other than 1, 5, 6 and 7 get only the toolbar and view refresh.
      Select Case IndiceContenido
         Case 1
            UpdateLockState()
            ' Focus moves only when the form is active: to the client control if no client is set,
            ' to the clickable button for new records, otherwise to the items grid.
            If Me.Activado Then
               If CodeClientControl.IndiceCliente = 0 Then
                  CodeClientControl.DarFoco()
               Else
                  If Me.Nuevo Then
                     AppGlobals.Functions.DarFoco(Me.GetClickableButton(), False)
                  Else
                     AppGlobals.Functions.DarFoco(Me.GetItemsGrid(), False)
                  End If
               End If
            End If

         Case 5
            'Infomación de Recepcion
            GetTopObjectPanel().SetObjectFilters(Me.Empresa, PosiblesEstados.Reportado, _workflowLine.IndiceCliente, dcTipoObjeto.Expediente, Me.Indice, dcTipoObjeto.Expediente)
            AppGlobals.Functions.BotonVisible(GetTopObjectPanel().GetToolBar(), StringTable.GetString(-943642693), False, True)
            GetTopObjectPanel().FocusGrid()

         Case 6
            'Infomación de Clasificacion
            _bottomObjectPanel.SetObjectFilters(Me.Empresa, PosiblesEstados.Clasificado, _workflowLine.IndiceCliente, dcTipoObjeto.Expediente, Me.Indice, dcTipoObjeto.Expediente)
            AppGlobals.Functions.BotonVisible(_bottomObjectPanel.GetToolBar(), StringTable.GetString(-943642693), False, True)
            _bottomObjectPanel.FocusGrid()

         Case 7
            'Infomación de Mantenimiento
            GetMiddleObjectPanel().SetObjectFilters(Me.Empresa, PosiblesEstados.Mantenido, _workflowLine.IndiceCliente, dcTipoObjeto.Expediente, Me.Indice, dcTipoObjeto.Expediente)
            GetMiddleObjectPanel().FocusGrid()

      End Select

      Cargando = False

      Call MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
   End Sub

   Private Sub UpdateLockState()
      If CodeClientControl.IndiceCliente = 0 Then
         GetCaptureControl().Bloqueado(True) = True
      Else
         ' The control is locked only if save is hidden and Tag is positive; for example, Tag "3"
         ' with save hidden locks it, and Tag "0" leaves it unlocked.
         GetCaptureControl().Bloqueado(True) = Not Me.GuardarVisible And CLng(GetClickableButton().Tag) > 0

         If Me.GuardarVisible Then
            ' While saving is possible, the selection moves to the line number equal to the total
            ' line count.
            GetCaptureControl().LineaSeleccionada = GetCaptureControl().TotalLineas()
         End If
      End If

      ' The folio save button shows only when saving is possible and Indice is 0.
      GetDocumentFolioControl().MostrarGuardar((Me.GuardarVisible And Me.Indice = 0))

      ' Panel visibility is recomputed only for new records; otherwise it keeps its previous
      ' state.
      If Me.Nuevo Then
         GetPanelNinth().Visible = ((CLng(GetClickableButton().Tag) > 0) And (IsProcessed Or IsFinalized) And Me.CrearMenus)
      End If
   End Sub

End Class
