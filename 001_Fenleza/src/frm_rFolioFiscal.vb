' Lists one row per calendar month from the company's stored fiscal folio date up to the current
' month, newest first, and opens the period form for the month the user picks. Cargar builds the
' tab, the toolbar and the grid columns through VerificarFicha(0). The grid rows are filled only
' when tab 1 is first shown, through FichaClick and VerificarBoton. The Visualizar button, a
' double-click on a row and the Enter key all lead to ObtenerFolio, which uses the date stored in
' the selected row's Tag.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_rFolioFiscal
    Inherits frmDatos

#Region "Constructor"

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, _
                       ByVal Opcion1 As Long, ByVal Opcion2 As Long, _
                       ByVal Opcion3 As Long, ByVal Opcion4 As Long, _
                       ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, _
                       ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        VerificarFicha(0)

        ' Runs after VerificarFicha(0), so the tab, the toolbar and the grid columns already exist
        ' when the base class finishes loading.
        TerminarCarga(False)

        'Ajustar Altura de los Titulos
        ObtenerPanelCabecera().Height = 65

        OcultarConfig()

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' This value is passed as the owner name to AppGlobals when the toolbar buttons and
            ' grid columns are created.
            Return "frm_rFolioFiscal"
        End Get
    End Property

#End Region

#Region "Sobrecarga de metodos para Controlar Eventos"

    Protected Overloads Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Int64, ByRef Cancelar As Boolean)

        ' Cargando stays True while the tab is prepared and loaded, and is reset before the base
        ' handler runs.
        Cargando = True

        VerificarFicha(IndiceContenido)

        VerificarBoton(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                ' Focus moves to the grid only for tab 1, after VerificarBoton has filled its
                ' rows.
                AppGlobals.Functions.DarFoco(RadDataGridFolios, False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    Private Sub VerificarFicha(ByVal IndiceContenido As Int64)

        Select Case IndiceContenido

            'Principal y Barra de Botones
            Case 0

                With Me
                    Dim mFichas As objFichas.Fichas = .ObtenerFichas()
                    Call AppGlobals.AddToolStripButtonFor(.Nombre, mFichas, CAPTIONPRINCIPAL, 1, CAPTIONPRINCIPAL, String.Empty, 1, Nothing, Nothing, 1)
                    .EstablecerFichas(mFichas)

                    'Configurar Botones
                    If .BarraBotones.Items.Count = 0 Then
                        'Botones
                        Call AppGlobals.AddToolStripSeparator(.BarraBotones, "Separador", String.Empty)
                        Call AppGlobals.AddToolStripButton(String.Empty, .BarraBotones, CMDVISUALIZAR, _
                                                        2, CMDVISUALIZAR, String.Empty, _
                                                        0, AddressOf BarraBotonClick, String.Empty, 1)
                    End If

                    ' The columns are cleared and rebuilt only when the grid has exactly one
                    ' column, so a grid that is already set up keeps its columns.
                    If .RadDataGridFolios.ColumnCount = 1 Then
                        Call .RadDataGridFolios.Columns.Clear()

                        .RadDataGridFolios.SuspendLayout()

                        Call AppGlobals.AddGridColumn(.Nombre, .RadDataGridFolios, "Descripcion", 1, 150, _
                                            DataGridViewContentAlignment.BottomCenter, TipoTexto, _
                                            0, String.Empty)

                        Call AppGlobals.AddGridColumn(.Nombre, .RadDataGridFolios, "Valor", 2, 150, _
                                            DataGridViewContentAlignment.BottomCenter, TipoTexto, _
                                            0, String.Empty)

                        .RadDataGridFolios.ResumeLayout()

                        .RadDataGridFolios.Refresh()
                    End If

                    ' Shows the data of the current Empresa in the _datosEmpresa control each time
                    ' tab 0 is checked.
                    AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, .Empresa, False)

                End With

        End Select

    End Sub

    Private Sub VerificarBoton(ByVal IndiceContenido As Int64)

        'Si el Boton ya se cargo, Salir
        If ObtenerFichas().BotonCargado(IndiceContenido) Then Exit Sub

        Select Case IndiceContenido
            Case 1
                CargarDatagridFolioFiscal()
        End Select

        'Boton modificado
        ObtenerFichas().BotonModificando(IndiceContenido) = False

        ObtenerFichas().BotonCargado(IndiceContenido) = True

    End Sub

    Private Sub CargarDatagridFolioFiscal()
        Dim FechaInicial As Date
        ' FechaInicial is the first day of next month, so stepping back one month per row begins
        ' at the current month.
        FechaInicial = DateAdd(DateInterval.Month, 1, New Date(Now.Year, Now.Month, 1))

        Dim nDRfcEDR As DataRow
        Dim FechaFolioFiscal As Date

        Using nDRfcE As DataTable = AppGlobals.Connection.Consultar( _
            "Select FechaFolioFiscal From Empresas Where Empresa = " & CStr(Empresa), True)

            nDRfcEDR = nDRfcE.Rows(0)

            If nDRfcEDR.IsNull("FechaFolioFiscal") Then
                ' With no stored date the count below is 1, and only the current month is listed.
                FechaFolioFiscal = Now
            Else
                FechaFolioFiscal = CDate(nDRfcEDR("FechaFolioFiscal"))
            End If

            nDRfcEDR = Nothing

        End Using

        Dim i As Integer
        Dim Fecha As Date

        Dim count As Integer

        RadDataGridFolios.SuspendLayout()

        RadDataGridFolios.Rows.Clear()
        ' DateDiff counts month boundaries crossed. A stored date two months before the current
        ' month gives 3, and the rows are the current month, the previous month and the one before
        ' it. A stored date in the next month or later gives 0 or less, and the loop adds no rows.
        count = CInt(DateDiff(DateInterval.Month, FechaFolioFiscal, FechaInicial))

        Fecha = FechaInicial

        For i = count To 1 Step -1

            RadDataGridFolios.RowCount += 1

            Fecha = Fecha.AddMonths(-1)


            With Me.RadDataGridFolios.Rows(Me.RadDataGridFolios.RowCount - 1).Cells
                .Item("Anio").Value = Fecha.Year
                ' Only the row for the current month gets the " (actual)" suffix.
                If Fecha.Month = Now.Month And Fecha.Year = Now.Year Then
                    .Item("Mes").Value = AppGlobals.Variables.MostrarMes(Fecha.Month) & " (actual)"
                Else
                    .Item("Mes").Value = AppGlobals.Variables.MostrarMes(Fecha.Month)
                End If

            End With
            ' The Tag keeps the first day of that row's month, which ObtenerFolio reads later.
            Me.RadDataGridFolios.Rows(Me.RadDataGridFolios.RowCount - 1).Tag = Fecha

        Next

        RadDataGridFolios.ResumeLayout()

    End Sub


#End Region

#Region "Botones"

    Protected Overloads Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Int64)

        If Me.IsDisposed Then Exit Sub

        ' The base handler runs first, and then this form handles its own buttons.
        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case CMDVISUALIZAR
                ObtenerFolio()
        End Select

    End Sub

    Private Sub RadDataGridFolios_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RadDataGridFolios.CellDoubleClick
        With e
            ' A negative RowIndex means the header was clicked, so there is no month to open.
            If .RowIndex < 0 Then Exit Sub
            ObtenerFolio()
        End With
    End Sub

    Private Sub RadDataGridFolios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadDataGridFolios.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter

                ObtenerFolio()
                ' Suppressing the key stops the grid from also moving to the next row on Enter.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub ObtenerFolio()
        If RadDataGridFolios.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim Fecha As Date = CDate(RadDataGridFolios.SelectedRows(0).Tag)
        Dim intFecha As Long
        ' Date removes the time part, so the OLE Automation date is a whole day count and CLng
        ' converts it exactly. That value is passed as the period argument to the
        ' CMDFOLIOFISCALPERIODO form.
        intFecha = CLng(Fecha.Date.ToOADate)
        AppGlobals.OpenFormByName(CMDFOLIOFISCALPERIODO, Empresa, Empresa, intFecha, 0, 0, 0, _
                                  dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' The Cargado check stops a second call from clearing the grid and calling the base again.
        If Not Cargado Then Exit Sub

        Cargado = False

        RadDataGridFolios.Rows.Clear()
        MyBase.BorrarPrincipal()
    End Sub

#End Region

End Class
