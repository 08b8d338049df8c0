' Lets the user reset the selected counters of an entity, or mark a counter failure as normalized,
' by entering a new level and a date, then validating and saving the readings. Setup must be
' called first: it stores the record id, entity id and counter type, then builds the translated
' toolbar and grid and loads one line per counter. Pressing Aceptar runs Validar and then
' GuardarReinicio, and both read the shared fields. The chosen date is kept in dtpFechaHora.Tag
' and is used by both validation and saving; MostrarFechaHora and Selecciono update it.
Partial Public Class frm_srReiniciarContador
    Inherits System.Windows.Forms.Form


#Region " Propiedades "


    Private mlID As Long
    Private mlIDAux As Long
    Private mlIDEntidad As Long
    Private mTipoContador As DrataLor.Estructuras.srTipoContadorAplicado

    ''' <summary>
    ''' The fields are assigned before CargarTraduccion and CargarDatos run, because the counter
    ''' query reads mlID and mlIDEntidad.
    ''' </summary>
    Friend Sub Setup(ByVal lID As Long, ByVal tipoContador As DrataLor.Estructuras.srTipoContadorAplicado, ByVal lIDEntidad As Long)
        mlID = lID
        mTipoContador = tipoContador
        mlIDEntidad = lIDEntidad

        CargarTraduccion()
        CargarDatos()
    End Sub

    ''' <summary>
    ''' Nombre que identifica a este formulario
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            ' Serves as the screen key for every translated caption and message looked up by this
            ' form.
            Return "frm_srReiniciarContador"
        End Get
    End Property

#End Region

#Region " Procedimientos "
    Private Sub CargarTraduccion()
        Dim vControl As Windows.Forms.Control = Me
        Dim colMenus As Collection = Nothing
        AppGlobals.Languages.CargarOpcionesVentana(vControl, 1, Me.Nombre, False, True, colMenus, False, Nothing)
        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Titulo", 2, String.Empty)


        AppGlobals.AddToolStripSeparator(Me.tsMenu, "sepAceptar", String.Empty)
        ' Both buttons share Menu_Click, which tells them apart by the item name given here
        ' ("Aceptar" or "Cancelar").
        AppGlobals.AddToolStripButton(String.Empty, Me.tsMenu, "Aceptar", 6, "Aceptar", String.Empty, 0, AddressOf Menu_Click, String.Empty, 1)
        AppGlobals.AddToolStripSeparator(Me.tsMenu, "sepCancelar", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, Me.tsMenu, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf Menu_Click, String.Empty, 1)

        ' The grid engine is initialized only once; later calls reuse it.
        If Not Me.CapturaLineas.Cargado Then
            Me.CapturaLineas.Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
        End If
        ' Columns are added only when the grid has none, so running Setup again does not duplicate
        ' them; drawing is off while they are added.
        If Me.CapturaLineas.TotalColumnas() = 0 Then
            Me.CapturaLineas.Dibujar = False
            ' SEL has width 0 and holds the selection flag; Validar and GuardarReinicio treat a
            ' value of 1 as a selected line.
            Me.CapturaLineas.AgregarColumna("SEL", String.Empty, 0, objCaptura.Captura.celTipoCampo.Caracter, objCaptura.Captura.celEditable.Codigo, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Obligatorio, 0)
            Me.CapturaLineas.AgregarColumna("CONTADOR", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CapturaLineas", 3, String.Empty), 200, objCaptura.Captura.celTipoCampo.Caracter, objCaptura.Captura.celEditable.Desactivado, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Obligatorio, 0)
            Me.CapturaLineas.AgregarColumna("NIVELACTUAL", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CapturaLineas", 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.Numero2D, objCaptura.Captura.celEditable.Solo_Escritura, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Solo_Lectura, 0)
            Me.CapturaLineas.AgregarColumna("NIVELNUEVO", AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "CapturaLineas", 2, String.Empty), 150, objCaptura.Captura.celTipoCampo.Numero2D, objCaptura.Captura.celEditable.Solo_Escritura, 0, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.Solo_Lectura, 0)
            Me.CapturaLineas.Dibujar = True
        End If

        ' Tag holds the Date actually used for validation and saving; Text is only its formatted
        ' display. It defaults to today at midnight.
        Me.dtpFechaHora.Tag = Now.Date
        Me.dtpFechaHora.Text = AppGlobals.Functions.Formato(Now.Date, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, True, False)
    End Sub

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispatches on the toolbar item's Name. For Cancelar, setting DialogResult closes the
        ' form when it was opened with ShowDialog.
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "Aceptar"
                Aceptar()
            Case "Cancelar"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

    Private Sub CargarDatos()
        Me.CapturaLineas.Dibujar = False
        ' Existing lines are cleared, so reloading replaces the list instead of appending to it.
        Me.CapturaLineas.BorrarLineas(False)

        ' Only counters whose enumTipo is 1 or 3 are listed. The ids are Long values concatenated
        ' into the SQL text.
        Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT C.* FROM tblSrNivelesAplicados AS N INNER JOIN tblSrContadores AS C ON C.lngID=N.lngIDContador WHERE N.lngID=" & mlIDEntidad & " AND N.lngIDEntidad=" & mlID & " AND C.enumTipo IN (1,3)", True)
            If dt.Rows.Count > 0 Then
                For Each rw As DataRow In dt.Rows
                    ' Each line is keyed by the counter's lngID, which later becomes ln.ID. Both
                    ' levels start at 0, and the counter type is kept in the line's Adicional
                    ' slot.
                    With Me.CapturaLineas.AgregarLinea(CLng(rw("lngID")), False, Nothing, False, 0)
                        .Valor("CONTADOR") = CStr(rw("strDescripcion"))
                        .Valor("NIVELACTUAL") = 0D
                        .Valor("NIVELNUEVO") = 0D
                        .Adicional("CONTADOR") = CLng(rw("enumTipo"))
                    End With
                Next
            End If
        End Using

        Me.CapturaLineas.Dibujar = True
        Me.CapturaLineas.Bloqueado = False
    End Sub

    Private Function Validar() As Boolean
        ' Applies the last edited value to the grid before the lines are read.
        Me.CapturaLineas.AplicarUltimoValor()

        Dim lnBan As Boolean = False
        ' First pass: at least one line must have SEL = 1; otherwise message 6 is shown and
        ' validation fails before any line is checked.
        For Each ln As objCaptura.Captura.capLinea In Me.CapturaLineas.Lineas
            Select Case CByte(ln.Valor("SEL"))
                Case 1
                    lnBan = True
                    Exit For
            End Select
        Next

        If Not lnBan Then
            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 6, String.Empty), MsgBoxStyle.Information, "Clave 40")
            Return False
        End If

        ' Second pass over the selected lines; the first failure shows its message and stops
        ' validation.
        For Each ln As objCaptura.Captura.capLinea In Me.CapturaLineas.Lineas
            Select Case CByte(ln.Valor("SEL"))
                Case 1
                    ' The new level is compared as a Decimal, so only a level of exactly 0 is
                    ' rejected.
                    If CDec(ln.Valor("NIVELNUEVO")) = 0D Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 9, String.Empty), MsgBoxStyle.Information, "Clave 40")
                        Return False
                    End If

                    ' Checks the counter against the current level and the chosen date; on
                    ' failure, message 3 shows with {0} replaced by the counter description.
                    If Not AppGlobals.Connection.VerificarContador(mlID, ln.ID, CDate(dtpFechaHora.Tag), CDec(ln.Valor("NIVELACTUAL")), mTipoContador, 0) Then
                        Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 3, String.Empty).Replace("{0}", CStr(ln.Valor("CONTADOR"))), MsgBoxStyle.Information, "Clave 40")
                        Return False
                    Else
                        ' Loads the counter's existing readings for this record, only rows whose
                        ' lngIDLinea is not 0, to check where the new reading falls among them.
                        Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT lngID,dteFecha,enumTipoRegistro FROM tblSrContadoresTomas WHERE lngIDRegistro=" & mlID & " AND lngIDContador=" & ln.ID & " AND lngIDLinea<>0", True)
                            ' The ListBox is never shown; its sorting orders the readings. Each
                            ' entry stores the reading date as the string form of its OLE
                            ' Automation number.
                            Dim lst As New ListBox
                            For Each rw As DataRow In dt.Rows
                                lst.Items.Add(New DrataLor.Estructuras.celValores(CLng(rw("lngID")), CStr(CDate(rw("dteFecha")).ToOADate), CStr(rw("enumTipoRegistro")), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            Next

                            ' The proposed reading gets index 0 and the same record type
                            ' GuardarReinicio will store: NormalizoFalla for a Falla counter,
                            ' Reinicio otherwise.
                            If mTipoContador = DrataLor.Estructuras.srTipoContadorAplicado.Falla Then
                                lst.Items.Add(New DrataLor.Estructuras.celValores(0, CStr(CDate(dtpFechaHora.Tag).ToOADate), DrataLor.Estructuras.srTipoContadorTomado.NormalizoFalla, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            Else
                                lst.Items.Add(New DrataLor.Estructuras.celValores(0, CStr(CDate(dtpFechaHora.Tag).ToOADate), DrataLor.Estructuras.srTipoContadorTomado.Reinicio, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            End If

                            ' Sorted orders the items by their displayed text.
                            lst.Sorted = True

                            For nI As Integer = 0 To lst.Items.Count - 1
                                ' Only the neighbours of the index-0 entry are compared: for
                                ' example, if the sorted list is [A, new, B] and A or B has the
                                ' same ColN(2) value as the new entry, message 7 is shown and
                                ' validation fails.
                                If CType(lst.Items(nI), DrataLor.Estructuras.celValores).Indice = 0 Then
                                    If nI > 0 Then
                                        If CType(lst.Items(nI - 1), DrataLor.Estructuras.celValores).ColN(2) = CType(lst.Items(nI), DrataLor.Estructuras.celValores).ColN(2) Then
                                            ' The list is disposed on every exit path, including
                                            ' early returns.
                                            lst.Dispose()
                                            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 7, String.Empty).Replace("{0}", CStr(ln.Valor("CONTADOR"))), MsgBoxStyle.Information, "Clave 40")
                                            Return False
                                        End If
                                    End If

                                    If nI < lst.Items.Count - 1 Then
                                        If CType(lst.Items(nI + 1), DrataLor.Estructuras.celValores).ColN(2) = CType(lst.Items(nI), DrataLor.Estructuras.celValores).ColN(2) Then
                                            lst.Dispose()
                                            Call MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 7, String.Empty).Replace("{0}", CStr(ln.Valor("CONTADOR"))), MsgBoxStyle.Information, "Clave 40")
                                            Return False
                                        End If
                                    End If
                                End If
                            Next

                            lst.Dispose()
                        End Using
                    End If
            End Select
        Next

        Return True
    End Function


    Private Sub Aceptar()
        ' Nothing is saved unless every selected line passes validation.
        If Not Me.Validar() Then Exit Sub

        Me.GuardarReinicio()
    End Sub

    Private Sub GuardarReinicio()
        ' Only an explicit No cancels. DefaultButton2 makes No the default button, so Enter does
        ' not confirm by accident.
        If Not MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensajes", 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Clave 40") = MsgBoxResult.No Then
            Dim row As DataRow

            Dim stipoRegistro As DrataLor.Estructuras.srTipoContadorAplicado
            If mTipoContador = DrataLor.Estructuras.srTipoContadorAplicado.Falla Then
                stipoRegistro = DrataLor.Estructuras.srTipoContadorTomado.NormalizoFalla
            Else
                stipoRegistro = DrataLor.Estructuras.srTipoContadorTomado.Reinicio
            End If

            AppGlobals.Connection.Ejecutar("SELECT C.* FROM tblSrContadoresTomas AS C WHERE C.lngIDContador=0 AND C.lngIDLinea=0", False)
            ' The query returns no rows, so dt carries only the table's schema and new rows are
            ' added to it.
            Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM tblSrContadoresTomas WHERE 1=0", "Aceptar", False, True)

                For Each ln As objCaptura.Captura.capLinea In Me.CapturaLineas.Lineas
                    Select Case CByte(ln.Valor("SEL"))
                        Case 1
                            row = dt.NewRow
                            ' The row is added to the table before ValoresPredeterminados fills
                            ' it.
                            dt.Rows.Add(row)
                            AppGlobals.Connection.ValoresPredeterminados(dt, row)

                            row("lngIDRegistro") = mlID
                            row("lngIDContador") = ln.ID
                            row("lngIDLinea") = 0
                            row("lngIDEntidad") = mlIDEntidad
                            ' dteFecha keeps the full chosen value, while dteFechaSistema drops
                            ' its time part.
                            row("dteFecha") = CDate(dtpFechaHora.Tag)
                            row("dteFechaSistema") = CDate(dtpFechaHora.Tag).Date
                            row("dtePeriodoFiscal") = AppGlobals.FormatDateText(CDate(dtpFechaHora.Tag))
                            row("enumTipoRegistro") = stipoRegistro
                            row("dblValorAnterior") = ln.Valor("NIVELACTUAL")
                            row("dblValorNuevo") = ln.Valor("NIVELNUEVO")
                            row("enumTipo") = 1
                            ' Saves after each row so that OrdenarContadores, called next for this
                            ' counter, runs after the new reading is stored.
                            AppGlobals.Connection.Guardar("Aceptar", False)

                            AppGlobals.Connection.OrdenarContadores(mlID, ln.ID, mTipoContador)
                            row = Nothing
                    End Select
                Next
                ' A final save follows the loop, after all selected lines are processed.
                AppGlobals.Connection.Guardar("Aceptar", True)
            End Using

            AppGlobals.Connection.Ejecutar("SELECT N.* FROM tblSrNiveles AS N WHERE N.lngCliente=N.lngCliente", False)

            ' Setting OK is done only after saving; it signals the caller that readings were
            ' written.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnFechaHora_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFechaHora.Click
        Dim bln As Boolean = MostrarFechaHora()
    End Sub

    Private Function MostrarFechaHora() As Boolean
        ' The picker is shown modeless with Show(Me), so this method polls it: DoEvents keeps the
        ' UI and the Seleccionados event running, and Sleep waits PollIntervalMs between checks
        ' until Abierto turns false.
        Using frm As New DrataLor.frmSeleccionarFechaHora
            AddHandler frm.Seleccionados, AddressOf Selecciono
            frm.Fecha = CDate(dtpFechaHora.Tag)
            frm.Cargar(Date.MinValue, Now, False, 0, False)
            AppGlobals.Functions.CentrarForma(Me, frm)
            frm.ShowInTaskbar = False
            frm.Show(Me)
            While frm.Abierto
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
            End While

            ' The handler is detached before the form is disposed at the end of the Using block.
            RemoveHandler frm.Seleccionados, AddressOf Selecciono

            ' Returns False if the picker reports Cancelado, True otherwise; the date itself is
            ' changed only by Selecciono.
            If frm.Cancelado Then
                Return False
            Else
                Return True
            End If
        End Using
    End Function

    Private Sub Selecciono(ByVal fechahora As Date, ByVal escancel As Boolean, ByVal tipomovtoHabitacion As Integer)
        ' A cancelled selection leaves both the stored date and its display unchanged.
        If escancel Then Exit Sub

        With Me.dtpFechaHora
            ' Tag and Text are updated together so the value used by Validar and GuardarReinicio
            ' matches what is displayed.
            .Tag = fechahora
            .Text = AppGlobals.Functions.Formato(fechahora, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, True, False)
        End With
    End Sub

#End Region


End Class
