Imports DrataLor

' The other halves of the agenda's cells, separators and events: the controls each one puts on
' the form and their release.
Partial Class frmAgenda

    Partial Private NotInheritable Class AgendaSlot

        ''' <summary>
        ''' Builds the cell (caption and the strip of object-type marks) at the end of the list of
        ''' its view: hours under the day calendar, weekdays under the week calendar, exact days in
        ''' the day list. A click on it selects the cell.
        ''' </summary>
        Private Sub va_Crear(ByVal bpTexto As String)
            _slotPanel = New Panel With {.Name = _slotKey, .Tag = _slotKey, .Dock = DockStyle.Top, .Height = 36}
            lbCelda = New Label With {.Text = bpTexto, .Tag = _slotKey, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
            pnCelda = New Panel With {.Tag = _slotKey, .Dock = DockStyle.Right, .Width = 72}
            _slotPanel.Controls.Add(lbCelda)
            _slotPanel.Controls.Add(pnCelda)
            Dim brSeleccionar As EventHandler
            Select Case eTipo
                Case 0
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarCeldaHora
                    eAgenda.MonthBottomPanel.Controls.Add(_slotPanel)
                Case 1
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarCeldaSemana
                    eAgenda.WeekSideListPanel.Controls.Add(_slotPanel)
                Case Else
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarCeldaDia
                    eAgenda.MonthListPanel.Controls.Add(_slotPanel)
            End Select
            ' Docked controls stack from the back of the z-order, so each new cell goes below the
            ' ones before it.
            _slotPanel.BringToFront()
            For Each brControl As Control In New Control() {_slotPanel, lbCelda, pnCelda}
                AddHandler brControl.Click, brSeleccionar
            Next
        End Sub

        ''' <summary>
        ''' Marks the cell with the object type of an event: one tagged mark per type, which
        ''' ClearSlotTags untags and RemoveEmptyPanels drops when no event marks it again.
        ''' </summary>
        Public Sub va_AgregarTipoObjeto(ByVal bpTipoObjeto As Estructuras.dcTipoObjeto)
            Dim brClave As String = CStr(CInt(bpTipoObjeto))
            Dim brMarca As Control
            If pnCelda.Controls.ContainsKey(brClave) Then
                brMarca = pnCelda.Controls(brClave)
            Else
                brMarca = New Panel With {.Name = brClave, .Dock = DockStyle.Left, .Width = 36}
                brMarca.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Image = AppGlobals.Functions.ImagenTipoObjeto32(CInt(bpTipoObjeto))})
                pnCelda.Controls.Add(brMarca)
            End If
            brMarca.Tag = brClave
            brMarca.Controls(0).Text = String.Empty
        End Sub

        Private Sub Dispose(ByVal bpDesechando As Boolean)
            If Not eDesechado AndAlso bpDesechando AndAlso _slotPanel IsNot Nothing Then
                _slotPanel.Dispose()
            End If
            eDesechado = True
        End Sub

    End Class

    Partial Private NotInheritable Class CalendarCell

        ''' <summary>
        ''' Builds the separator as a column of its view's time line (minutes in the hour view,
        ''' half hours in the week and day views): a header with its caption, above the events
        ''' placed in it. A click on the header selects the separator.
        ''' </summary>
        Private Sub va_Crear(ByVal bpTexto As String)
            _cellContainer = New Panel With {.Tag = eEtiqueta, .Dock = DockStyle.Left, .Width = If(_cellKind = 0, 330, 40)}
            _cellHeader = New Panel With {.Tag = eEtiqueta, .Dock = DockStyle.Top, .Height = 20}
            lbSeparador = New Label With {.Text = bpTexto, .Tag = eEtiqueta, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
            _cellHeader.Controls.Add(lbSeparador)
            _cellContainer.Controls.Add(_cellHeader)
            Dim brSeleccionar As EventHandler
            Select Case _cellKind
                Case 0
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarSeparadorHora
                    eAgenda.WeekNumberPanel.Controls.Add(_cellContainer)
                Case 1
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarSeparadorSemana
                    eAgenda.WeekScrollPanel.Controls.Add(_cellContainer)
                Case Else
                    brSeleccionar = AddressOf eAgenda.e_SeleccionarSeparadorDia
                    eAgenda.MonthScrollPanel.Controls.Add(_cellContainer)
            End Select
            _cellContainer.BringToFront()
            AddHandler _cellHeader.Click, brSeleccionar
            AddHandler lbSeparador.Click, brSeleccionar
        End Sub

        Private Sub Dispose(ByVal bpDesechando As Boolean)
            If Not eDesechado AndAlso bpDesechando AndAlso _cellContainer IsNot Nothing Then
                _cellContainer.Dispose()
            End If
            eDesechado = True
        End Sub

    End Class

    Partial Private NotInheritable Class Appointment

        Private ttEtiqueta As ToolTip

        ''' <summary>
        ''' Puts the event in the separator of its time (the minute in the hour view, the half
        ''' hour in the others) on first use, and shows the programming description as its
        ''' tooltip. A click selects the event and a double click opens it.
        ''' </summary>
        Private Sub va_AsignarTooltip()
            If Not eCargado Then
                _appointmentPanel = New Panel With {.Tag = _appointmentKey, .Dock = DockStyle.Top, .Height = 36}
                pbIcono = New PictureBox With {.Tag = _appointmentKey, .Dock = DockStyle.Left, .Width = 36, .SizeMode = PictureBoxSizeMode.CenterImage}
                pbIcono.Image = AppGlobals.Functions.ImagenTipoObjeto32(CInt(eTipoTareaProgramada))
                lbEtiqueta = New Label With {.Tag = _appointmentKey, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
                _appointmentPanel.Controls.Add(lbEtiqueta)
                _appointmentPanel.Controls.Add(pbIcono)
                Dim brValor As Double
                If _kind = 0 Then
                    brValor = eMostrarFechaProgramacion.Minute
                Else
                    brValor = eMostrarFechaProgramacion.Hour + If(eMostrarFechaProgramacion.Minute >= 30, 0.5, 0)
                End If
                pnContenedor = eAgenda.fn_PanelSeparador(brValor, _groupKey, _kind)
                pnContenedor.Controls.Add(_appointmentPanel)
                _appointmentPanel.BringToFront()
                Dim brSeleccionar As EventHandler
                Dim brAbrir As EventHandler
                Select Case _kind
                    Case 0
                        brSeleccionar = AddressOf eAgenda.e_SeleccionarEventoHora
                        brAbrir = AddressOf eAgenda.e_AbrirEventoHora
                    Case 1
                        brSeleccionar = AddressOf eAgenda.e_SeleccionarEventoSemana
                        brAbrir = AddressOf eAgenda.e_AbrirEventoSemana
                    Case Else
                        brSeleccionar = AddressOf eAgenda.e_SeleccionarEventoDia
                        brAbrir = AddressOf eAgenda.e_AbrirEventoDia
                End Select
                For Each brControl As Control In New Control() {_appointmentPanel, pbIcono, lbEtiqueta}
                    AddHandler brControl.Click, brSeleccionar
                    AddHandler brControl.DoubleClick, brAbrir
                Next
                ttEtiqueta = New ToolTip()
                eCargado = True
            End If
            ttEtiqueta.SetToolTip(lbEtiqueta, eInformacionProgramacion)
            ttEtiqueta.SetToolTip(pbIcono, eInformacionProgramacion)
        End Sub

        Private Sub Dispose(ByVal bpDesechando As Boolean)
            If eCargado AndAlso bpDesechando Then
                ttEtiqueta.Dispose()
                _appointmentPanel.Dispose()
            End If
            eCargado = False
        End Sub

    End Class

End Class
