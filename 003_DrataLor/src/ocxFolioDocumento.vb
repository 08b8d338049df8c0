' Shows the series and folio number of a document in a fixed-size control, along with its
' document, step, subtype and shipment status labels. Iniciar stores the connection, company and
' document type, and runs ValidarLicencia, which alone sets DatosCargados. The Serie, Folio,
' IndiceFolio and status members act only once DatosCargados is set. CargarNuevo picks an active
' folio from cfgfoliosdocumento and stores its index and type; MostrarFolioAutomatico then uses
' them to ask Conexion.CodigoEntidad for the number. Clicking the series label lists the active
' series in FolioMenu, and choosing one reruns CargarNuevo and raises Modificado.
Imports Microsoft.VisualBasic.ApplicationServices

Public Class ocxFolioDocumento
    ''' <summary>
    ''' Becomes True only at the end of ValidarLicencia, after every check passes; until then the
    ''' guarded getters return empty or zero values and the guarded setters do nothing.
    ''' </summary>
    Private DatosCargados As Boolean = False

    Private mTipoDocumento As Estructuras.dcTipoObjeto
    Private mEmpresa As Long
    ''' <summary>
    ''' Holds the inverse of the value passed to MostrarGuardar; while True, clicking the series
    ''' label opens no menu.
    ''' </summary>
    Private mMostrarGuardar As Boolean = False

    ''' <summary>
    ''' Zero means no folio is selected. It is set by CargarNuevo and by the IndiceFolio setter, and
    ''' passed to CodigoEntidad by MostrarFolioAutomatico.
    ''' </summary>
    Private mIndiceFolio As Long
    Private mTipoFolio As Estructuras.dcTipoFolio
    ''' <summary>
    ''' The series CargarNuevo matches against; it can hold the padded "(Sin Serie)" text as well as
    ''' a real series.
    ''' </summary>
    Private mSerieDefault As String
    Private Conexion As clsConexion

    ''' <summary>
    ''' Raised with AccionTeclado False after a series is chosen from FolioMenu.
    ''' </summary>
    Public Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)

#Region "Inicio"

    Public Sub New()

        ' These styles make the control paint through an off-screen buffer, which avoids flicker
        ' when its labels change.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Must run before the other members. Validation runs before the company and document type are
    ''' stored, so a failed check leaves both unset.
    ''' </summary>
    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoDocumento As Estructuras.dcTipoObjeto)
        Me.Conexion = mConexion
        Me.ValidarLicencia(mAplicacion)
        Me.mEmpresa = mEmpresa
        Me.mTipoDocumento = mTipoDocumento
        UiHelpers.ApplyFormLayout(Me, 2, Nombre, False, True, Nothing, False, Nothing)
    End Sub

    ''' <summary>
    ''' Casts mAplicacion to AssemblyInfo and checks its assembly name against five allowed names,
    ''' then its version, company name and trademark. Each failed check shows its own numbered
    ''' message and exits. Only when all of them pass does it mark the data as loaded, clear the
    ''' status text and fix the size.
    ''' </summary>
    Private Sub ValidarLicencia(ByVal mAplicacion As Object)
        Dim Mensaje As AssemblyInfo
        Mensaje = mAplicacion
        If Not Mensaje.AssemblyName = "objCaptura" And Not Mensaje.AssemblyName = "KOI-Ventas" _
        And Not Mensaje.AssemblyName = "KOI-Compras" And Not Mensaje.AssemblyName = "objFichas" _
        And Not Mensaje.AssemblyName = "KOI-Proveedores" Then
            MsgBoxErrorAplicacion(42)
            Exit Sub
        End If
        If (Not Mensaje.Version.Major = 4 And Not Mensaje.Version.Minor = 0) Then
            MsgBoxErrorAplicacion(43)
            Exit Sub
        End If
        If (Not Mensaje.CompanyName = "EvviVel") Then
            MsgBoxErrorAplicacion(44)
            Exit Sub
        End If
        If (Not Mensaje.Trademark = "KOI") Then
            MsgBoxErrorAplicacion(45)
            Exit Sub
        End If
        Mensaje = Nothing
        Me.DatosCargados = True
        Me.StatusLabel.Text = String.Empty
        ' Setting Size, MaximumSize and MinimumSize to the panel's size locks the control at the
        ' designer layout, so the host form cannot resize it.
        Me.Size = Me.MainPanel.Size
        Me.MaximumSize = Me.MainPanel.Size
        Me.MinimumSize = Me.MainPanel.Size
    End Sub

    Private Sub MsgBoxErrorAplicacion(ByVal mCodigo As Long)
        Dim MsgResultado As MsgBoxResult
        ' The code number itself is the message text.
        MsgResultado = MsgBox(mCodigo, vbOKOnly)
        ' The loop condition never holds, so control never comes back to the caller after the
        ' message.
        Do Until 1 = -1

        Loop
    End Sub

#End Region

#Region "Cargar"

    ''' <summary>
    ''' Picks the active folio series for a new document of the configured type. mUtilizarSerie
    ''' overrides the default series from cfgSeries when it is not empty; the menu's blank-series
    ''' text picks the folio that has no series.
    ''' </summary>
    Public Function CargarNuevo(ByVal MostrarMensaje As Boolean, ByRef Mensaje As String, ByVal mUtilizarSerie As String) As Boolean
        ' Only the no-match path below sets this to False.
        Dim NoError As Boolean = True
        ' Resetting first means a failed lookup leaves blank labels, hidden captions and a folio
        ' index of zero.
        Me.mIndiceFolio = 0
        Me.SerieLabel.Text = String.Empty
        Me.FolioLabel.Text = String.Empty
        Me.SerieCaption.Visible = False
        Me.FolioCaption.Visible = False
        Me.mTipoFolio = Estructuras.dcTipoFolio.ImpresoNRM

        ' Only the seven types in the first case look up a folio. The eleven types in the second
        ' case, and any type not listed, return True with just the reset state.
        Select Case Me.mTipoDocumento
            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.ComprobanteFiscalPago, _
            Estructuras.dcTipoObjeto.AnticipoCliente, Estructuras.dcTipoObjeto.AplicacionAnticipoCliente
                ' mUtilizarSerie must not be Nothing, since its Length is read.
                If mUtilizarSerie.Length = 0 Then
                    Using RsSerie As DataTable = Conexion.Consultar("SELECT IndiceSerie, Serie FROM cfgSeries WHERE IndiceEmpresa = " & Me.mEmpresa & " AND TipoDocumento = " & Me.mTipoDocumento, True)
                        ' With no cfgSeries row for this company and document type, no default
                        ' series is used.
                        If RsSerie.Rows.Count > 0 Then
                            ' Only the first returned row is read.
                            Me.mSerieDefault = CStr(RsSerie.Rows(0).Item("Serie"))
                        Else
                            Me.mSerieDefault = String.Empty
                        End If
                    End Using
                Else
                    mSerieDefault = mUtilizarSerie
                End If

                Dim mCondicion As String = String.Empty

                ' Each type adds a TipoFolio filter. AplicacionAnticipoCliente uses the
                ' AnticipoCliente folio type, so applying an advance draws from the same folios as
                ' the advance itself.
                Select Case Me.mTipoDocumento
                    Case Estructuras.dcTipoObjeto.Factura
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.Factura & ") "
                    Case Estructuras.dcTipoObjeto.ComprobanteFiscalPago
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.ComprobanteFiscalPago, Integer) & ") "
                    Case Estructuras.dcTipoObjeto.NotaCreditoCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.NotaCreditoCliente & ") "
                    Case Estructuras.dcTipoObjeto.NotaCargoCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.NotaCargoCliente & ") "
                    Case Estructuras.dcTipoObjeto.DevolucionCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.DevolucionCliente & ") "
                    Case Estructuras.dcTipoObjeto.AnticipoCliente
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.AnticipoCliente, Integer) & ") "
                    Case Estructuras.dcTipoObjeto.AplicacionAnticipoCliente
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.AnticipoCliente, Integer) & ") "
                End Select

                ' Lists the active (Estatus 1) folios of the company, filtered by folio type and
                ' ordered newest first.
                Using RsFolio As DataTable = Me.Conexion.Consultar("SELECT cfgfoliosdocumento.IndiceFolio, cfgfoliosdocumento.SerieFolio, cfgfoliosdocumento.Folio, cfgfoliosdocumento.TipoFolio " & _
                                                                 " FROM cfgfoliosdocumento" & _
                                                                 " Where (cfgfoliosdocumento.Estatus =  " & 1 & ") AND (cfgfoliosdocumento.IndiceEmpresa =  " & Me.mEmpresa & ")" & mCondicion & _
                                                                 " ORDER BY cfgfoliosdocumento.FechaAlta DESC;", True)

                    Dim mFolioEncontrado As Byte = 0

                    For Each mFilaFolio As DataRow In RsFolio.Rows
                        ' Rows come newest first by FechaAlta, so the newest active folio with a
                        ' matching series wins. An empty mSerieDefault takes the newest folio of
                        ' any series; the blank-series menu text takes the folio with no series.
                        If mSerieDefault = CStr(mFilaFolio.Item("SerieFolio")) Or mSerieDefault = String.Empty Or (CStr(mFilaFolio.Item("SerieFolio")).Length = 0 AndAlso mSerieDefault = DataQueries.PadStringToLength("(Sin Serie)", 10)) Then
                            ' For rows with series B, A and blank, a default of A takes the second
                            ' row, an empty default takes the first, and the padded blank text
                            ' takes the third.
                            Me.mIndiceFolio = mFilaFolio.Item("IndiceFolio")
                            Me.SerieLabel.Text = CStr(mFilaFolio.Item("SerieFolio"))
                            ' The number stays empty until MostrarFolioAutomatico fills it, so
                            ' FolioCaption stays hidden for now.
                            Me.FolioLabel.Text = String.Empty
                            ' Replaces the ImpresoNRM value set during the reset.
                            Me.mTipoFolio = CType(mFilaFolio.Item("TipoFolio"), Estructuras.dcTipoFolio)
                            mFolioEncontrado = 1
                            Me.SerieCaption.Visible = Me.SerieLabel.Text.Length > 0
                            Exit For
                        End If
                    Next

                    ' The message is returned through Mensaje even when it is not shown. Exit
                    ' Function returns False, the function's default value, and leaving the Using
                    ' block disposes RsFolio.
                    If mFolioEncontrado = 0 Then
                        Mensaje = AppUtilities.GetMessage(Me.Nombre, "2", 5, String.Empty)
                        If MostrarMensaje = True Then MsgBox(Mensaje, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                        NoError = False
                        Exit Function
                    End If

                End Using
            ' These types use no folio series, so the labels stay cleared and mIndiceFolio stays
            ' zero.
            Case Estructuras.dcTipoObjeto.DocumentoCargoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoCliente, Estructuras.dcTipoObjeto.OrdenEmbarque, _
                Estructuras.dcTipoObjeto.PresupuestoDocumento, Estructuras.dcTipoObjeto.Contrato, Estructuras.dcTipoObjeto.CartaPresentacion, Estructuras.dcTipoObjeto.Entrega, _
                Estructuras.dcTipoObjeto.UtilidadCambiariaCliente, Estructuras.dcTipoObjeto.PerdidaCambiariaCliente, Estructuras.dcTipoObjeto.ConclusionVentas, Estructuras.dcTipoObjeto.DevolucionProductoIncluido
                Return True
        End Select

        Return NoError
    End Function

    Public ReadOnly Property Nombre() As String
        Get
            Return "Folio Documento"
        End Get
    End Property

    ''' <summary>
    ''' Depends on CargarNuevo having set mIndiceFolio. The series comes from mUtilizarSerie, or
    ''' from the label when that is empty. A result of -1 from CodigoEntidad counts as failure.
    ''' Otherwise the text left in mSerieFolio is shown as the folio and both captions are updated.
    ''' </summary>
    Public Function MostrarFolioAutomatico(ByVal MostrarMensaje As Boolean, ByRef Mensaje As String, ByVal mUtilizarSerie As String) As Boolean
        Dim mSerie As String
        Dim mSerieFolio As String = String.Empty
        Dim mFolio As Long

        mSerie = mUtilizarSerie
        If mSerie.Length = 0 Then
            mSerie = Me.SerieLabel.Text
        End If

        If Not Me.Conexion.CodigoEntidad(Me.mTipoDocumento, Me.mEmpresa, Nothing, mSerieFolio, mSerie, Me.mIndiceFolio, Nothing, mFolio) = -1 Then
            Me.SerieLabel.Text = mSerie
            Me.FolioLabel.Text = mSerieFolio
            Me.SerieCaption.Visible = Me.SerieLabel.Text.Length > 0
            Me.FolioCaption.Visible = True
            Return True
        Else
            ' Uses the same message as CargarNuevo when no folio is found.
            Mensaje = AppUtilities.GetMessage(Me.Nombre, "2", 5, String.Empty)
            If MostrarMensaje = True Then MsgBox(Mensaje, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Setting the series changes only the label and its caption; it does not change mIndiceFolio
    ''' or mTipoFolio.
    ''' </summary>
    Public Property Serie() As String
        Get
            If Not DatosCargados Then Return String.Empty
            Return Me.SerieLabel.Text
        End Get
        Set(ByVal Valor As String)
            If Not DatosCargados Then Exit Property
            Me.SerieLabel.Text = Valor
            Me.SerieCaption.Visible = Me.SerieLabel.Text.Length > 0
        End Set
    End Property

    Public Property Folio() As Long
        Get
            If Not DatosCargados Then Return Nothing
            ' Val reads the leading digits of the label, so "0125" gives 125, while "0000" or an
            ' empty label gives 0.
            Return Val(Me.FolioLabel.Text)
        End Get
        Set(ByVal Valor As Long)
            If Not DatosCargados Then Exit Property
            If Valor = 0 Then
                ' Zero is shown as "0000" so the label is not blank, and the getter still reads it
                ' back as 0.
                Me.FolioLabel.Text = "0000"
            Else
                ' Other values are converted with no padding, so 125 shows as "125".
                Me.FolioLabel.Text = Valor
            End If
            Me.FolioCaption.Visible = True
        End Set
    End Property

    Public ReadOnly Property SerieFolio() As String
        Get
            If Not DatosCargados Then Return String.Empty
            ' Joins the two labels directly, so series "A" and folio "125" give "A125".
            Return Me.SerieLabel.Text & Me.FolioLabel.Text
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the series menu on each click. It opens only while mMostrarGuardar is False and
    ''' only for the same seven types that CargarNuevo looks up.
    ''' </summary>
    Private Sub SerieLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerieLabel.Click
        If Me.mMostrarGuardar = True Then Exit Sub
        Select Case Me.mTipoDocumento
            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente, Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.ComprobanteFiscalPago, _
            Estructuras.dcTipoObjeto.AnticipoCliente, Estructuras.dcTipoObjeto.AplicacionAnticipoCliente
                ' Handlers are detached before Clear so that each rebuild starts with no
                ' FolioMenuItem_Click subscriptions left from the previous list.
                For Each Opcion As ToolStripItem In Me.FolioMenu.Items
                    RemoveHandler Opcion.Click, AddressOf FolioMenuItem_Click
                Next

                Me.FolioMenu.Items.Clear()

                Dim mCondicion As String = String.Empty

                ' Uses the same per-type TipoFolio filter as CargarNuevo, so the menu lists
                ' exactly the folios CargarNuevo can choose from.
                Select Case Me.mTipoDocumento
                    Case Estructuras.dcTipoObjeto.Factura
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.Factura & ") "
                    Case Estructuras.dcTipoObjeto.ComprobanteFiscalPago
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.ComprobanteFiscalPago, Integer) & ") "
                    Case Estructuras.dcTipoObjeto.NotaCreditoCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.NotaCreditoCliente & ") "
                    Case Estructuras.dcTipoObjeto.NotaCargoCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.NotaCargoCliente & ") "
                    Case Estructuras.dcTipoObjeto.DevolucionCliente
                        mCondicion = " AND (TipoFolio = " & Estructuras.dcTipoFolio.DevolucionCliente & ") "
                    Case Estructuras.dcTipoObjeto.AnticipoCliente
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.AnticipoCliente, Integer) & ") "
                    Case Estructuras.dcTipoObjeto.AplicacionAnticipoCliente
                        mCondicion = " AND (TipoFolio = " & CType(Estructuras.dcTipoFolio.AnticipoCliente, Integer) & ") "
                End Select

                ' The query has no DISTINCT, so two active folios with the same series appear as
                ' two menu entries.
                Using RsSerie As DataTable = Conexion.Consultar("SELECT SerieFolio FROM cfgfoliosdocumento WHERE (Estatus = 1) AND (IndiceEmpresa = " & Me.mEmpresa & ")" & mCondicion & " ORDER BY FechaAlta DESC;", True)
                    For Each mFila As DataRow In RsSerie.Rows
                        If CStr(mFila.Item("SerieFolio")).Length = 0 Then
                            ' A blank series is listed as the padded "(Sin Serie)" text.
                            ' FolioMenuItem_Click and CargarNuevo compare against the same padded text to
                            ' map it back to an empty series, so the PadStringToLength calls must
                            ' stay identical.
                            Me.FolioMenu.Items.Add(DataQueries.PadStringToLength("(Sin Serie)", 10))
                        Else
                            Me.FolioMenu.Items.Add(CStr(mFila.Item("SerieFolio")))
                        End If
                        ' The handler goes on the item just added, which is the last in the
                        ' collection.
                        AddHandler Me.FolioMenu.Items.Item(Me.FolioMenu.Items.Count - 1).Click, AddressOf FolioMenuItem_Click
                    Next
                End Using

                ' The menu opens just below the series label. With no active series, the same
                ' not-found message as CargarNuevo is shown.
                If Me.FolioMenu.Items.Count > 0 Then
                    Me.FolioMenu.Show(Me.SerieLabel, 0, Me.SerieLabel.Height)
                Else
                    MsgBox(AppUtilities.GetMessage(Me.Nombre, "2", 5, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Reflects the last CargarNuevo call or IndiceFolio assignment.
    ''' </summary>
    Public ReadOnly Property TipoFolio() As Estructuras.dcTipoFolio
        Get
            Return Me.mTipoFolio
        End Get
    End Property
    Private Sub FolioMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Items added from a string to a ContextMenuStrip are ToolStripMenuItem instances, so this
        ' cast and the one below hold for every entry built in SerieLabel_Click.
        For Each Opcion As ToolStripMenuItem In Me.FolioMenu.Items
            ' Once a choice is made, every entry loses its handler, and the next label click
            ' rebuilds the list.
            RemoveHandler Opcion.Click, AddressOf FolioMenuItem_Click
        Next
        Dim Elemento As ToolStripMenuItem
        Elemento = CType(sender, ToolStripMenuItem)
        ' Maps the padded blank-series text back to an empty series label.
        If Not Elemento.Text = DataQueries.PadStringToLength("(Sin Serie)", 10) Then
            Me.SerieLabel.Text = Elemento.Text
        Else
            Me.SerieLabel.Text = String.Empty
        End If
        ' Reloads the folio for the chosen series and shows a message if none is active. The
        ' blank-series text is passed as it is, since an empty series would take the default. The
        ' string literal passed ByRef means the returned message is discarded.
        Me.CargarNuevo(True, String.Empty, Elemento.Text)
        RaiseEvent Modificado(Me, False)
        Elemento = Nothing
    End Sub
#End Region

#Region "Estado"

    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        ' Passing False blocks the series menu; passing True allows it again.
        Me.mMostrarGuardar = Not Valor
    End Sub

    ''' <summary>
    ''' GetDocumentStatusInfo fills the text and colors. When it returns empty text, the label keeps
    ''' its previous status. The status value is kept in the label's Tag, which FolioSAT later
    ''' reads.
    ''' </summary>
    Public Sub EstadoDocumento(ByVal Valor As Estructuras.dcEstadoDocumento, Optional ByVal FechaFin As Date = Nothing)
        If Not DatosCargados Then Exit Sub
        Dim TextoEstado As String = String.Empty
        Dim ColorFondo As System.Drawing.Color
        Dim ColorTexto As System.Drawing.Color

        DataQueries.GetDocumentStatusInfo(Me.Conexion, Valor, TextoEstado, ColorFondo, ColorTexto, FechaFin, 0)

        If TextoEstado.Length > 0 Then
            With Me.StatusLabel
                .Text = TextoEstado
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = ColorFondo
                .ForeColor = ColorTexto
                .Tag = Valor
                .Show()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as EstadoDocumento, applied to StepStatusLabel with colors from the workflow
    ''' line. No Tag is stored here.
    ''' </summary>
    Public Sub EstadoPaso(ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        If Not DatosCargados Then Exit Sub
        Dim TextoEstado As String = String.Empty
        Dim ColorFondo As System.Drawing.Color
        Dim ColorTexto As System.Drawing.Color

        DataQueries.GetLineStatusColors(mLineaFlujoTrabajo, TextoEstado, ColorFondo, ColorTexto)

        If TextoEstado.Length > 0 Then
            With Me.StepStatusLabel
                .Text = TextoEstado
                .BorderStyle = BorderStyle.FixedSingle
                .BackColor = ColorFondo
                .ForeColor = ColorTexto
                .Show()
            End With
        End If
    End Sub

    Public Sub SubTipoDocumento(ByVal Valor As Estructuras.dcSubTipoObjeto)
        If Not DatosCargados Then
            Exit Sub
        End If
        ' A normal document hides the subtype label; any other subtype shows text formatted from
        ' its numeric value.
        Select Case Valor
            Case Estructuras.dcSubTipoObjeto.DocumentoNormal
                Me.SubTypeLabel.Text = String.Empty
                Me.SubTypeLabel.Hide()
            Case Else
                Me.SubTypeLabel.Text = DataQueries.FormatLongMessageAlt(CLng(Valor))
                Me.SubTypeLabel.Show()
        End Select
    End Sub

    ''' <summary>
    ''' The value is kept in ShipmentStatusLabel.Tag, but the colors and text are written to
    ''' StatusLabel, replacing what EstadoDocumento showed there.
    ''' </summary>
    Public Property EstadoSurtido() As Estructuras.dcEstadoSurtido
        Get
            If Not DatosCargados Then Return Estructuras.dcEstadoSurtido.PartidasPendientes
            Return Me.ShipmentStatusLabel.Tag
        End Get
        Set(ByVal Valor As Estructuras.dcEstadoSurtido)
            If Not DatosCargados Then Exit Property

            Me.ShipmentStatusLabel.Tag = Valor
            ' PendingItems only stores the Tag and leaves StatusLabel unchanged.
            If Valor = Estructuras.dcEstadoSurtido.PartidasPendientes Then Exit Property

            Select Case Valor
                Case Estructuras.dcEstadoSurtido.Cancelado
                    Me.StatusLabel.BackColor = AppUtilities.Colors.ProcesoCancelado(False)
                    Me.StatusLabel.ForeColor = Color.Black
                ' These four finished states share one color, with white text.
                Case Estructuras.dcEstadoSurtido.DocumentoSurtido, Estructuras.dcEstadoSurtido.Despachado, Estructuras.dcEstadoSurtido.Entregado, Estructuras.dcEstadoSurtido.Clave3
                    Me.StatusLabel.BackColor = AppUtilities.Colors.ProcesoTerminado(False)
                    Me.StatusLabel.ForeColor = Color.White
                Case Else
                    Me.StatusLabel.BackColor = AppUtilities.Colors.ProcesoEnRevision(False)
                    Me.StatusLabel.ForeColor = Color.Black
            End Select

            Me.StatusLabel.Text = DataQueries.FormatIncrementedMessage(Valor)

        End Set
    End Property

    ''' <summary>
    ''' Changes only the stored index and folio type, never the labels. Setting it does not require
    ''' the folio to match the document type.
    ''' </summary>
    Public Property IndiceFolio() As Long
        Get
            If Not DatosCargados Then Return Nothing
            Return Me.mIndiceFolio
        End Get
        Set(ByVal Valor As Long)
            If Not DatosCargados Then Exit Property

            Me.mIndiceFolio = Valor

            ' Zero clears the folio type without querying.
            If Valor = 0 Then
                Me.mTipoFolio = Nothing
                Exit Property
            End If

            ' Only an active folio gives a type; an inactive or missing index clears mTipoFolio.
            Using RsFolio As DataTable = Conexion.Consultar("SELECT cfgfoliosdocumento.TipoFolio FROM cfgfoliosdocumento WHERE (Estatus = 1) AND IndiceFolio = " & Valor, True)
                If RsFolio.Rows.Count > 0 Then
                    With RsFolio.Rows(0)
                        Me.mTipoFolio = CType(.Item("TipoFolio"), Estructuras.dcTipoFolio)
                    End With
                Else
                    Me.mTipoFolio = Nothing
                End If
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Runs with no DatosCargados check. It shows the TipoFolio column of the first
    ''' tblobservaciones row for the document, or fixed text when there is none, and shows SatPanel
    ''' in both cases.
    ''' </summary>
    Public Sub FolioSAT(ByVal IndiceDocumento As Long)

        Using TFolio As DataTable = Conexion.Consultar("SELECT TipoFolio, FolioSAT FROM tblobservaciones WHERE IndiceDocumento = " & IndiceDocumento, True)
            If TFolio.Rows.Count > 0 Then
                Me.SatTextBox.Text = CStr(TFolio.Rows(0).Item("TipoFolio"))
                ' The receipt button appears only when the Tag that EstadoDocumento stored equals
                ' 1, so EstadoDocumento must run before this method for the button to show.
                If Me.StatusLabel.Tag IsNot Nothing Then
                    If CByte(Me.StatusLabel.Tag) = 1 Then
                        Me.ReceiptButton.Visible = True
                        Me.ReceiptButton.Tag = IndiceDocumento
                    End If
                End If
            Else
                Me.SatTextBox.Text = "Solicitante"
            End If
        End Using
        Me.SatPanel.Visible = True
    End Sub

    ''' <summary>
    ''' The Tag holds the document index stored by FolioSAT; with no Tag the click does nothing.
    ''' </summary>
    Private Sub ReceiptButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceiptButton.Click
        If ReceiptButton.Tag Is Nothing Then Exit Sub
        Using Frm As New frmAcuseRecibo
            Dim IndiceDocumento As Long = CLng(Me.ReceiptButton.Tag)
            Using TImg As DataTable = Me.Conexion.Consultar("SELECT Acuse FROM tblobservaciones WHERE IndiceDocumento = " & IndiceDocumento, True)
                ' Leaving here disposes both the table and the form before the form is shown.
                If TImg.Rows.Count = 0 Then Exit Sub
                ' The stored Acuse bytes are unscrambled using the document index, decoded as
                ' UTF-8, and every "url=" is removed before the text is shown.
                Frm.txtUrl.Text = System.Text.Encoding.UTF8.GetString(SecurityProbe.UnscrambleBytes(CType(TImg.Rows(0).Item("Acuse"), Byte()), IndiceDocumento)).Replace("url=", String.Empty)
            End Using
            ' The form is centered over the host form and opened as a modal dialog owned by it.
            AppUtilities.CenterFormOver(Me.FindForm, Frm)
            Frm.ShowDialog(Me.FindForm)
        End Using
    End Sub

    Private Sub ReceiptButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceiptButton.MouseLeave
        ' Restores the button's normal colors, undoing the hover colors set by
        ' MostrarControlHabilitado.
        AppUtilities.SetControlColors(sender, False)
    End Sub

    Private Sub MostrarControlHabilitado(ByVal mControl As Object, ByVal e As System.EventArgs) Handles ReceiptButton.MouseEnter
        AppUtilities.SetControlColors(mControl, True)
    End Sub

#End Region

End Class
