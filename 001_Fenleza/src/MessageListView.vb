Imports DrataLor.Estructuras
Imports DrataLor.mdlAplicacion

Public NotInheritable Class MessageListView

#Region "Variables Privadas"
    Private _notebookTable As String = "#Libretas" & CStr(LicenseManager.CurrentUser.ID)
    Private _serviceTable As String = "#Servicios" & CStr(LicenseManager.CurrentUser.ID)
    Private _optionFlag As Boolean = False
    Private _showSender As Boolean = False
    Private _dragState As Byte = 0
#End Region

#Region "Variables Publicas"
    Public _isLoaded As Boolean = False
    Public _folderId As Long
    Public _folderTag As String = "#Carpetas" & CStr(LicenseManager.CurrentUser.ID)
#End Region

    Sub New()
        MyBase.New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Call UpdateStyles()
        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()
    End Sub

    Public Sub LoadFolder(ByVal xCarpeta As Long, ByVal xMostrarEmisor As Boolean)
        _folderId = xCarpeta
        If Not (_isLoaded) Then
            _showSender = xMostrarEmisor
            Using objData As DataTable = AppGlobals.Connection.Consultar("select * from [" & _folderTag & "] limit 0,1", True)
                If (objData.Rows.Count = 0) Then
                    CrearTablaCarpetas()
                End If
            End Using
            Using objData As DataTable = AppGlobals.Connection.Consultar("select * from [" & _notebookTable & "] limit 0,1", True)
                If (objData.Rows.Count = 0) Then
                    CrearTablaLibretas()
                End If
            End Using
            Using objData As DataTable = AppGlobals.Connection.Consultar("select * from [" & _serviceTable & "] limit 0,1", True)
                If (objData.Rows.Count = 0) Then
                    CrearTablaServicios()
                End If
            End Using
            If xCarpeta = -1 Then
                DepurarLibretas()
            End If
            ConfigurarListaMensajes()
            AppGlobals.RegisterControlTracker(Me, NombreConsulta)
            _isLoaded = True
        End If
        CargarMensajes(False)
    End Sub

    Private Sub ConfigurarListaMensajes()
        MessageGrid.Columns.Clear()
        MessageGrid.SuspendLayout()

        Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, "ID", 0, 16, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.CampoIdentificador, 0, String.Empty)
        Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, TABLA_CONTENIDO_ICONO, 4, 100, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.CampoCadena, 0, String.Empty)
        Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, TABLA_CONTENIDO_TIPO, 1, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.CampoTipo, 0, String.Empty)

        If (_showSender) Then
            Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, TABLA_CONTENIDO_EMISOR, 5, 350, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.CampoCadena, 0, String.Empty)
        Else
            Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, TABLA_CONTENIDO_SISTEMA, 2, 350, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.CampoCadena, 0, String.Empty)
        End If
        Call AppGlobals.AddGridColumn(Me.Nombre, MessageGrid, TABLA_CONTENIDO_ASUNTO, 3, 350, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.CampoCadena, 0, String.Empty)
        MessageGrid.ResumeLayout()
        MessageGrid.Refresh()

        Call AppGlobals.AddToolStripSeparator(ToolBar, Me.Nombre, String.Empty)
        Call AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Leido", 1, "Leido", String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)
        Call AppGlobals.AddToolStripButton(String.Empty, ToolBar, "NoLeido", 2, "NoLeido", String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)

        Call AppGlobals.AddToolStripSeparator(ToolBar, TAG_IDIOMA_ACCION_MOVER, String.Empty)

        Call AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Eliminar", 3, "Eliminar", String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)

        Call AppGlobals.AddToolStripSeparator(ToolBar, TAG_IDIOMA_ACCION_OPCIONAMENSAJE, String.Empty)

        Call AppGlobals.AddToolStripButton(Nombre, ToolBar, COL_ITEMID, 1, COL_ITEMID, String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)
        If Not (_folderId = -2) And Not (_folderId = -3) Then

            Call AppGlobals.AddToolStripButton(Nombre, ToolBar, String.Empty, 3, String.Empty, String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(Nombre, ToolBar, String.Empty, 4, String.Empty, String.Empty, 0, AddressOf AccionesMenu_Click, String.Empty, 1)

        End If

        If _folderId = -2 Then

            Call SearchBox.Hide()

        End If

        Call SearchBox.Cargar(False)

        FooterPanel.BackColor = AppGlobals.ColorPalette.FondoEstado

        MessageGrid.Columns(TABLA_CONTENIDO_ICONO).Visible = False

    End Sub

    Private Sub CrearTablaCarpetas()
        Dim xs2 As String = "CREATE TABLE if not exists [" & _folderTag & "](" & _
                            "`ID` BIGINT NOT NULL AUTO_INCREMENT," & _
                            "`Orden` BIGINT default '0'," & _
                            "`TipoMensaje` TINYINT default '0'," & _
                            "`FechaCreacion` BIGINT default '0'," & _
                            "`Asunto` VARCHAR(255) default ''," & _
                            "`Mensaje` Longtext default NULL," & _
                            "`Lectura` TINYINT default '0'," & _
                            "`Importante` TINYINT default '0'," & _
                            "`Carpeta` BIGINT default '0'," & _
                            "`MensajeTipo` INT default 0," & _
                            "`Acuse` TINYINT default '0'," & _
                            "`UsaCorreoSMime` TINYINT default '0'," & _
                            "`Revision` BIGINT default '0'," & _
                            "PRIMARY KEY(`id`))"

        AppGlobals.Connection.EjecutarSilencioso(xs2)
        AppGlobals.Connection.EjecutarSilencioso("CREATE INDEX `ind_Leer` ON [" & _folderTag & "](Leer)")

    End Sub

    Private Sub CrearTablaLibretas()
        Dim xs2 As String = String.Empty
        xs2 = "CREATE TABLE if not exists [" & _notebookTable & "](" & _
               "`ID` BIGINT NOT NULL AUTO_INCREMENT," & _
               "`ContenidoID` BIGINT default '0'," & _
               "`Leer` TINYINT default '0'," & _
               "PRIMARY KEY(`id`))"
        AppGlobals.Connection.EjecutarSilencioso(xs2)

        AppGlobals.Connection.EjecutarSilencioso("CREATE INDEX `ind_Leer` ON [" & _notebookTable & "](Leer)")

    End Sub

    Private Sub CrearTablaServicios()
        Dim xs2 As String = String.Empty
        xs2 = "CREATE TABLE if not exists [" & _serviceTable & "](" & _
               "`ID` BIGINT NOT NULL AUTO_INCREMENT," & _
               "`TipoServicio` BIGINT default '0'," & _
               "`ContenidoID` BIGINT default '0'," & _
               "`Alterno` varchar(255) default ''," & _
               "`Leer` TINYINT default '0'," & _
               "PRIMARY KEY(`id`))"
        AppGlobals.Connection.EjecutarSilencioso(xs2)

        AppGlobals.Connection.EjecutarSilencioso("CREATE INDEX `ind_Leer` ON [" & _serviceTable & "](Leer)")

    End Sub

#Region "Menu"

    Private Sub AccionesMenu_Click(ByVal xs1 As Object, ByVal xe As EventArgs)
        Dim xtsb As String = CType(xs1, ToolStripItem).Name

        If xtsb = "Leido" Then
            Call AccionesGuardarRevision(True, 0, 0)
        ElseIf xtsb = "NoLeido" Then
            Call AccionesGuardarRevision(True, 0, 0, False)
        ElseIf xtsb = COL_ITEMID Then
            Call AppGlobals.MainForm.EventoProcesarCorreoServidor(3, True, True)
        ElseIf xtsb = "Eliminar" Then
            Call AccionesEliminarMensajes()
        ElseIf xtsb = String.Empty Then
            Call AccionesMarcarContenido(True)
        ElseIf xtsb = String.Empty Then
            Call AccionesMarcarContenido(False)
        End If

    End Sub

    Private Sub MessageGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
     Handles MessageGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        AccionesGuardarRevision(False, 0, 0)
    End Sub

#End Region

#Region "Menu y Eventos de Controles"
    Private Sub MessageGrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles MessageGrid.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                AccionesGuardarRevision(False, 0, 0)
                e.SuppressKeyPress = True

            Case Keys.Delete
                AccionesEliminarMensajes()

        End Select
    End Sub

    Private Sub SeleccionItem(ByVal xDireccion As Byte, ByRef xCancelar As Boolean)
        Dim xfilaIndice As Integer
        xCancelar = True
        If MessageGrid.SelectedRows.Count = 0 Then Exit Sub
        xfilaIndice = MessageGrid.SelectedRows(0).Index

        Select Case xDireccion
            Case 1
                If xfilaIndice - 1 < 0 Then Exit Sub
                xfilaIndice -= 1
            Case 2
                If xfilaIndice + 1 > MessageGrid.RowCount - 1 Then Exit Sub
                xfilaIndice += 1
        End Select

        MessageGrid.SelectedRows(0).Selected = False
        MessageGrid.Rows(xfilaIndice).Selected = True

        For Each refObjfcell As DataGridViewCell In MessageGrid.Rows(xfilaIndice).Cells
            If refObjfcell.Visible = True Then
                Try
                    MessageGrid.FirstDisplayedCell = MessageGrid.Rows(xfilaIndice).Cells(refObjfcell.ColumnIndex)
                Catch
                End Try
                Exit For
            End If
        Next

        Call AccionesGuardarRevision(False, 0, 0)

        xCancelar = False

    End Sub
#End Region

#Region "Opciones"
    Public Sub ClearRows()
        If _isLoaded Then
            _isLoaded = False
            MessageGrid.Rows.Clear()
        End If
    End Sub

    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            If Not (_isLoaded) Then
                Return 0
            End If
            Return AppGlobals.Functions.ItemID(Me.MessageGrid)
        End Get
    End Property

    Private Sub CargarMensajes(ByVal xNuevo As Boolean)

        MessageGrid.Rows.Clear()

        Dim xObjDatosOrden As String = String.Empty

        If xNuevo Then
            xObjDatosOrden = BuildSearchQuery(SearchBox.CadenaOriginal)
        End If

        Dim objData As DataTable
        Dim xFilaObjeto As Integer

        AppGlobals.SetFormCursor(FindForm(), True)

        Dim objIconoLeido As Image = AppGlobals.Functions.IconosEstado.Images(IMAGEN_CORREOLEIDO)

        Try
            objData = AppGlobals.Connection.Consultar("SELECT * FROM [" & _folderTag & "] WHERE Carpeta = " & CStr(_folderId) & String.Empty & xObjDatosOrden & " order by FechaCreacion DESC", True)

            MessageGrid.RowCount = objData.Rows.Count

            CountLabel.Text = AppGlobals.Functions.Formato(objData.Rows.Count, tvTipoCampo.CampoNumerico, 0, True, False)

            xFilaObjeto = objData.Rows.Count - 1

            For Each xfila As DataRow In objData.Rows

                MessageGrid.Rows(xFilaObjeto).Cells(TABLA_CONTENIDO_ICONO).Value = objIconoLeido
                MessageGrid.Rows(xFilaObjeto).Cells(0).Tag = CLng(xfila("ID"))

                xFilaObjeto -= 1

            Next

        Finally

            If Not (objData Is Nothing) Then objData.Dispose()
            AppGlobals.SetFormCursor(FindForm(), False)

        End Try

        RefreshTimer.Start()

        MessageGrid.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    Private Sub RefreshTimer_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        If (AppGlobals.Connection.GeneralAplicacionDetenida) Then Exit Sub
        RefreshTimer.Stop()
        Call CargarMensajesDisplay()
    End Sub

    Private Sub MessageGrid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) _
     Handles MessageGrid.Scroll
        RefreshTimer.Stop()
        RefreshTimer.Start()
    End Sub

    Private Sub CargarMensajesDisplay()
        Dim xvOrigen As String
        Dim objData As DataTable
        Dim xitemID As String = String.Empty
        Dim primero As Integer
        Dim ultimo As Integer
        Dim xi As Integer

        If MessageGrid.RowCount = 0 Then
            Exit Sub
        End If

        Dim celdas As DataGridViewCellCollection

        xitemID = "0"

        primero = MessageGrid.FirstDisplayedScrollingRowIndex
        ultimo = MessageGrid.FirstDisplayedScrollingRowIndex + MessageGrid.DisplayedRowCount(True) - 1


        For xi = primero To ultimo
            If CLng(MessageGrid.Rows(xi).Cells(0).Tag) > 0 Then
                xitemID = xitemID & "," & CStr(CLng(MessageGrid.Rows(xi).Cells(0).Tag))
                MessageGrid.Rows(xi).Tag = CLng(MessageGrid.Rows(xi).Cells(0).Tag)
            End If
        Next

        xitemID = xitemID.Replace("0,", "(") & ")"
        If xitemID = "0)" Then Exit Sub

        Dim objFuente As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim objFuenteLeido As DataGridViewCellStyle = New DataGridViewCellStyle

        objFuente.Font = New Font(MessageGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        objFuenteLeido.Font = New Font(MessageGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Regular)

        Dim objIcono As System.Drawing.Image = AppGlobals.Functions.IconosEstado.Images(IMAGEN_CORREONOLEIDO)

        objData = AppGlobals.Connection.Consultar("SELECT * FROM [" & _notebookTable & "] AS xLibreta INNER JOIN [" & _folderTag & _
                                                  "] AS xCarpetas ON xLibreta.ContenidoID = xCarpetas.ID WHERE xCarpetas.ID IN " & xitemID, True)

        Try
            For Each fila As DataRow In objData.Rows
                For xj As Integer = MessageGrid.FirstDisplayedScrollingRowIndex To MessageGrid.FirstDisplayedScrollingRowIndex + MessageGrid.DisplayedRowCount(True) - 1
                    If CLng(MessageGrid.Rows(xj).Tag) = CLng(fila("ID")) Then
                        celdas = MessageGrid.Rows(xj).Cells
                        If CInt(fila("TipoMensaje")) > 0 Then
                            celdas(TABLA_CONTENIDO_ICONO).Value = objIcono
                        End If
                        celdas(COL_ITEMID).Value = fila(1)
                        If Not (_showSender) Then
                            Dim xvMensaje As String = CStr(fila(4)).Trim.Replace(ControlChars.Quote, " "c)
                            celdas(TABLA_CONTENIDO_SISTEMA).Value = xvMensaje
                        Else
                            Dim xvfrom As String = String.Empty
                            xvOrigen = CStr(fila(17)).Replace(ControlChars.Quote, " "c)
                            Dim xvContenidoHTMLCorreo As Boolean = xvOrigen.IndexOf("<div") > 0
                            Dim xvArreglo() As String = New String() {}
                            If xvOrigen.Contains("[|]") Then
                                xvArreglo = Split(xvOrigen, "[|]")
                            End If
                            If xvOrigen.Contains(",") Then
                                xvArreglo = Split(xvOrigen, ",")
                            End If
                            If xvArreglo.Length = 0 Then
                                xvArreglo = Split(xvOrigen, "[|]")
                            End If

                            For xx As Integer = 0 To xvArreglo.Length - 1
                                Dim xvGarbage As String = xvArreglo(xx).Replace("'", String.Empty)
                                Dim xvrecivedfrom() As String = {}

                                If xvGarbage.Contains("[|]") Then
                                    xvrecivedfrom = Split(xvGarbage, "[|]")
                                End If
                                If xvGarbage.Contains(",") Then
                                    xvrecivedfrom = Split(xvGarbage, ",")
                                End If

                                If xvrecivedfrom.Length = 0 Then
                                    xvrecivedfrom = {xvGarbage}
                                End If

                                For Each xvre As String In xvrecivedfrom
                                    If xvfrom.Length > 0 Then
                                        xvfrom &= ", "
                                    End If
                                    If xvContenidoHTMLCorreo Then
                                        Try
                                            xvfrom &= Split(xvre, "<div")(0)
                                        Catch
                                            xvfrom &= xvre.Trim
                                        End Try
                                    Else
                                        xvfrom &= xvre.Trim
                                    End If
                                Next
                            Next

                            celdas(TABLA_CONTENIDO_EMISOR).Value = xvfrom
                        End If
                        celdas(TABLA_CONTENIDO_ASUNTO).Value = fila(5)
                        celdas(TABLA_CONTENIDO_TIPO).Value = LicenseManager.DecodeCipherText(CStr(fila(18)))

                        celdas(TABLA_CONTENIDO_ASUNTO).Tag = CLng(fila(9))

                        If CByte(fila(16)) = 0 Then
                            celdas(TABLA_CONTENIDO_ASUNTO).Style = objFuente
                            If Not (_showSender) Then
                                celdas(TABLA_CONTENIDO_SISTEMA).Style = objFuente
                            Else
                                celdas(TABLA_CONTENIDO_EMISOR).Style = objFuente
                            End If
                        Else
                            celdas(TABLA_CONTENIDO_ASUNTO).Style = objFuenteLeido
                            If Not (_showSender) Then
                                celdas(TABLA_CONTENIDO_SISTEMA).Style = objFuenteLeido
                            Else
                                celdas(TABLA_CONTENIDO_EMISOR).Style = objFuenteLeido
                            End If
                        End If

                        celdas = Nothing
                        MessageGrid.Rows(xj).Cells(0).Tag = 0

                    End If
                Next
            Next
        Finally
            If Not (objData Is Nothing) Then objData.Dispose()
        End Try

    End Sub

    Public Sub ReindexRowTags()

        Dim dataG As DataGridViewRow

        For Each dataG In MessageGrid.Rows

            If CLng(dataG.Cells(0).Tag) = 0 Then
                dataG.Cells(0).Tag = CLng(dataG.Tag)
                dataG.Tag = 0
            End If
        Next

        CargarMensajesDisplay()

    End Sub

    Public Sub InsertTopRow(ByVal xitemID As Long)

        If xitemID = 0 Then Exit Sub

        If MessageGrid.ColumnCount < 2 Then Exit Sub

        MessageGrid.Rows.Insert(0, 1)
        MessageGrid.Rows(0).Cells(0).Tag = xitemID

        Dim objCells As DataGridViewCell
        For Each objCells In MessageGrid.Rows(0).Cells
            If objCells.Visible = True Then
                Try
                    MessageGrid.FirstDisplayedCell = MessageGrid.Rows(0).Cells(objCells.ColumnIndex)
                Catch
                End Try
                Exit For
            End If
        Next

        Dim objFuente As DataGridViewCellStyle = New DataGridViewCellStyle

        If _folderId = -1 Then
            objFuente.Font = New Font(MessageGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        Else
            objFuente.Font = MessageGrid.ColumnHeadersDefaultCellStyle.Font
        End If

        Dim celdas As DataGridViewCellCollection

        celdas = MessageGrid.Rows(0).Cells

        Using objData As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM [" & _notebookTable & "] WHERE `ContenidoID` = " & CStr(xitemID) & " and leer = 1 LIMIT 0,1", True)

            If CLng(objData.Rows(0)("TipoMensaje")) > 0 Then
                celdas(TABLA_CONTENIDO_ICONO).Value = AppGlobals.Functions.IconosEstado.Images(IMAGEN_CORREONOLEIDO)
            Else
                celdas(TABLA_CONTENIDO_ICONO).Value = AppGlobals.Functions.IconosEstado.Images(IMAGEN_CORREOLEIDO)

            End If
        End Using

        celdas(TABLA_CONTENIDO_ASUNTO).Style = objFuente

        If Not (_showSender) Then
            celdas(TABLA_CONTENIDO_SISTEMA).Style = objFuente
        Else
            celdas(TABLA_CONTENIDO_EMISOR).Style = objFuente
        End If

        celdas = Nothing

    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "Contenido"
        End Get
    End Property

    Public Sub HighlightRow(ByVal xitemID As Long)
        Dim xfila As DataGridViewRow
        Dim objFuenteLeido As DataGridViewCellStyle = New DataGridViewCellStyle
        objFuenteLeido.Font = MessageGrid.ColumnHeadersDefaultCellStyle.Font
        For Each xfila In MessageGrid.Rows
            If CLng(xfila.Tag) = xitemID Then
                Dim celdas As DataGridViewCellCollection
                celdas = xfila.Cells
                celdas(TABLA_CONTENIDO_ASUNTO).Style = objFuenteLeido
                If Not (_showSender) Then
                    celdas(TABLA_CONTENIDO_SISTEMA).Style = objFuenteLeido
                Else
                    celdas(TABLA_CONTENIDO_EMISOR).Style = objFuenteLeido
                End If
                celdas = Nothing
                AppGlobals.MainForm.AvisoCorreo()
            End If
        Next
    End Sub

    Private Sub AccionesEliminarMensajes()
        Dim xr As Integer

        Dim xitemt As MsgBoxResult

        If MessageGrid.SelectedRows.Count = 0 Then Exit Sub

        xitemt = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "AccionesEliminar", 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, NombreAplicacion)

        AppGlobals.LastMsgBoxResult = xitemt

        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        Dim xfila As DataGridViewRow

        Dim objRows(MessageGrid.SelectedRows.Count - 1) As Integer

        For xr = 0 To MessageGrid.SelectedRows.Count - 1
            objRows(xr) = MessageGrid.SelectedRows(xr).Index
        Next

        Dim xitemID As Long

        For Each xr In objRows
            xfila = MessageGrid.Rows(xr)

            Dim xEliminar As Byte = 0
            xitemID = CLng(xfila.Tag)
            Using objData As DataTable = AppGlobals.Connection.Consultar("SELECT Revision FROM [Contenidos] WHERE id = " & CStr(CLng(xfila.Cells(TABLA_CONTENIDO_ASUNTO).Tag)), True)

                If objData.Rows.Count > 0 Then
                    xEliminar = CByte(objData.Rows(0)("Revision"))
                End If

            End Using

            Using objData As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM [" & _notebookTable & "] WHERE `ContenidoId` = " & CStr(xitemID), True)

                For Each fila As DataRow In objData.Rows
                    AppGlobals.Connection.Ejecutar("DELETE From " & _serviceTable & " WHERE `ContenidoID` = " & CStr(CLng(fila("ID"))), False)
                Next
            End Using

            AppGlobals.Connection.Ejecutar("DELETE From " & _notebookTable & " WHERE `ContenidoID` = " & CStr(xitemID), False)

            If xEliminar = 1 Then
                AppGlobals.Connection.Ejecutar("DELETE From " & _folderTag & " WHERE id = " & CStr(xitemID) & String.Empty, False)
            Else
                AppGlobals.Connection.Ejecutar("UPDATE [" & _folderTag & "] SET `Carpeta` = -3 WHERE id = " & CStr(xitemID) & String.Empty, False)
            End If

            xfila.Selected = False
            MessageGrid.Rows.Remove(xfila)

        Next

        AppGlobals.MainForm.AvisoCorreo()

        CargarMensajesDisplay()

    End Sub

    Private Sub AccionesMarcarContenido(ByVal xValor As Boolean)

        If MessageGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim xr As Integer

        Dim objRows(MessageGrid.SelectedRows.Count - 1) As Integer

        For xr = 0 To MessageGrid.SelectedRows.Count - 1
            objRows(xr) = MessageGrid.SelectedRows(xr).Index
        Next

        Dim xxfila As DataGridViewRow

        Dim xitemID As Long

        For Each xr In objRows

            xxfila = MessageGrid.Rows(xr)
            xitemID = CLng(xxfila.Tag)

            AppGlobals.Connection.Ejecutar("UPDATE [" & _folderTag & "] SET `Leer` = " & CStr(CByte(IIf(xValor, 1, 0))) & _
                                           " WHERE id = " & CStr(xitemID) & String.Empty, False)

        Next

        AppGlobals.MainForm.AvisoCorreo()

        ReindexRowTags()

    End Sub

    Public Sub RemoveRowById(ByVal xitemID As Long)

        If Not _isLoaded Then Exit Sub

        Dim xfila As DataGridViewRow

        For Each xfila In MessageGrid.Rows

            If CLng(xfila.Tag) = xitemID Then
                MessageGrid.Rows.Remove(xfila)
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Records the message (xitemID, or the selected row when 0) as read, with xAccion as its reading
    ''' state when one is given, or as unread when xLeido is False (the "NoLeido" item). Unless
    ''' xSoloMarcar, the message then opens in the message window, whose previous and next buttons
    ''' move the selection of this list (SeleccionItem).
    ''' </summary>
    Private Sub AccionesGuardarRevision(ByVal xSoloMarcar As Boolean, ByVal xAccion As Byte, ByVal xitemID As Long, Optional ByVal xLeido As Boolean = True)
        If xitemID = 0 Then xitemID = ElementoSeleccionado
        If xitemID = 0 Then Exit Sub

        AppGlobals.Connection.Ejecutar("UPDATE [" & _folderTag & "] SET `Lectura` = " & CStr(If(Not xLeido, 0, If(xAccion > 0, xAccion, 1))) & " WHERE id = " & CStr(xitemID), False)
        If xLeido Then
            HighlightRow(xitemID)
        Else
            AppGlobals.MainForm.AvisoCorreo()
            ReindexRowTags()
        End If

        If xSoloMarcar Then Exit Sub

        AppGlobals.OpenFormInstance(0, "frmCrMensaje", 0, xitemID, _folderId, 0, 0, 0, dcTipoObjeto.NoDefinido, Nothing, Nothing, Nothing, AddressOf SeleccionItem, True, LicenseManager.CurrentUser.ID, 0, 0)
    End Sub

    Public Sub NavigateSelection(ByVal xAccion As Byte, ByVal xitemID As Long)
        AccionesGuardarRevision(True, xAccion, xitemID)
    End Sub

    Public Sub OpenFolderDialog(ByVal xCargaInicial As Boolean, ByVal xitemID As Long, ByVal xAccion As Long)

        If xitemID < 1 And Not xCargaInicial Then Exit Sub

        If Me.FindForm.WindowState = FormWindowState.Minimized Then
            Me.FindForm.WindowState = FormWindowState.Maximized
            Me.FindForm.Activate()
        End If
        Using objFormCrCarpeta As New Fenleza.frm_crCarpeta
            objFormCrCarpeta.Cargar(xitemID, xAccion)
            objFormCrCarpeta.ShowDialog(Me)
        End Using

    End Sub

    Public Function DeleteFolder(ByVal xitemID As Long) As Boolean

        Dim xEliminar As Boolean = True

        Using objdata As DataTable = AppGlobals.Connection.Consultar("SELECT count(*) from [Carpetas] WHERE Carpeta = " & CStr(xitemID) & " OR Carpeta = " & CStr(LicenseManager.CurrentUser.ID), True)
            If CLng(objdata.Rows(0)(NOMBRE_CONTENIDOCAMPOIDENTIFICADOR)) > 0 Then
                Dim xrespuesta As Boolean = False
                xEliminar = xrespuesta
            End If
        End Using

        Using objdata As DataTable = AppGlobals.Connection.Consultar("SELECT count(*) from [" & _folderTag & "] WHERE Carpeta = " & CStr(xitemID), True)
            If CLng(objdata.Rows(0)(NOMBRE_CONTENIDOCAMPOIDENTIFICADOR)) > 0 Then
                xEliminar = False
            End If
        End Using

        If Not xEliminar Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "AccionesEliminar", 3, String.Empty), MsgBoxStyle.Information, NombreAplicacion)
            Return False
        End If

        AppGlobals.Connection.Ejecutar("DELETE From [Carpetas] WHERE id = " & CStr(xitemID) & String.Empty, False)

        AppGlobals.MainForm.EliminarCarpeta()

        Return True

    End Function

#End Region

#Region "Menu Mover"

    Private Sub MessageGrid_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MessageGrid.CellMouseDown
        If e.Button = MouseButtons.Left And Not (_folderId = -2) Then
            _dragState = 1
        End If
    End Sub

    Private Sub MessageGrid_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MessageGrid.CellMouseMove
        If e.Button = MouseButtons.Left AndAlso _dragState = 1 Then
            _dragState = 2
            Try
                MessageGrid.DoDragDrop("CONTENIDO" & CStr(CLng(MessageGrid.Rows(e.RowIndex).Tag)), DragDropEffects.Move)
            Catch
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub MessageGrid_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MessageGrid.CellMouseUp
        _dragState = 0
    End Sub

#End Region

#Region "Buscador"

    Private Sub SearchBox_Buscar(ByRef xDataG As System.Windows.Forms.DataGridView, ByRef xts As System.Windows.Forms.ToolStrip) _
     Handles SearchBox.Buscar

        Call CargarMensajes(True)

    End Sub

    Public Sub FocusSearchBox()

        SearchBox.DarFoco(String.Empty, False)
    End Sub

    Private Sub SearchBox_QuitarFoco(xValor As Boolean) Handles SearchBox.QuitarFoco

        MessageGrid.Select()

    End Sub

#End Region

#Region "Filtros"

    Public Function BuildSearchQuery(ByVal xFiltro As String) As String

        Dim xResultado As String = String.Empty
        xFiltro = xFiltro.Replace("'", String.Empty).Replace("/"c, " "c).Replace(ControlChars.Quote, String.Empty).Trim.ToLower
        Dim xword() As String = {}
        Dim xucadena As String = String.Empty
        xword = Split(xFiltro, " ")

        For Each xpalabra As String In xword
            If xpalabra.Trim.Length > 0 Then
                xucadena = xucadena & " AND `Mensaje` LIKE ""%" & xpalabra.Trim & "%"""
            End If
        Next

        If xucadena.Length > 0 Then
            xucadena = "'" & xucadena
            xucadena = xucadena.Replace("' AND ", String.Empty)
            xucadena = "(" & xucadena & ")"

        End If

        xResultado = xResultado & xucadena


        xucadena = String.Empty
        xword = Split(xFiltro, " ")

        For Each xpalabra As String In xword
            If xpalabra.Trim.Length > 0 Then
                xucadena = xucadena & " AND Asunto LIKE ""%" & xpalabra.Trim & "%"""
            End If
        Next

        If xucadena.Length > 0 Then
            xucadena = "'" & xucadena
            xucadena = xucadena.Replace("' AND ", String.Empty)
            xucadena = "(" & xucadena & ")"
            xResultado = xResultado & " OR " & xucadena
        End If


        xucadena = String.Empty
        xword = Split(xFiltro, " ")

        For Each xpalabra As String In xword
            If xpalabra.Trim.Length > 0 Then
                xucadena = xucadena & " AND " & TABLA_CONTENIDO_SISTEMA & " LIKE ""%" & xpalabra.Trim & "%"""
            End If
        Next

        If xucadena.Length > 0 Then
            xucadena = "'" & xucadena
            xucadena = xucadena.Replace("' AND ", String.Empty)
            xucadena = "(" & xucadena & ")"
            xResultado = xResultado & " OR " & xucadena
        End If

        If xResultado.Length > 0 Then
            Return " AND (" & xResultado & ")"
        Else
            Return String.Empty
        End If

    End Function

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(MessageGrid, False)
    End Sub

#End Region

#Region "Contenidos"

    Private Sub AgregarContenido(ByVal xitemID As Long, ByVal xMostrar As Boolean)

        If Not xMostrar Then Exit Sub

        If Not _isLoaded Then Exit Sub

        InsertTopRow(xitemID)

    End Sub

    Private Sub DepurarLibretas()

        Using objData As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM [" & _notebookTable & "] WHERE `ContenidoID` NOT IN (SELECT ID FROM [" & _folderTag & "])", True)

            For Each fila As DataRow In objData.Rows
                AppGlobals.Connection.Ejecutar("DELETE From " & _notebookTable & " WHERE id = " & CStr(CLng(fila("ID"))), False)
            Next

        End Using

    End Sub

#End Region

End Class
