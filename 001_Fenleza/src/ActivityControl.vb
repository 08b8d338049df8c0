' Shows one activity as a row in a list on a frm_flActividadGeneral form, and lets the user select
' or open it. LoadFromRow fills the control's fields, icon, labels and note text from a DataRow
' and one extra query. AddToContainer then docks it in a panel and registers it in the form's
' Actividades collection. LoadFromRow must run first, because ActivityKey, which it sets, is the
' key used for that registration. Clicks select one control in that collection. Double clicks
' either open a document form or ask the parent form to load the activity.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class ActivityControl
    'Variables auxiliares
    Private _auxFlag As Boolean = False

    'Variables
    Private _activityType As acTipoActividad
    Private _objectType As dcTipoObjeto
    Private _objectId As Long
    Private _parentForm As frm_flActividadGeneral

    Private _auxId As Long
    Private _documentType As dcTipoObjeto
    Private _documentId As Long
    ''' <summary>
    ''' Backing value for Seleccionado; true for at most one control of the collection once
    ''' SelectActivity has run.
    ''' </summary>
    Private _selected As Boolean = False

    'Variables públicas
    Public ActivityId As Long
    Public ActivityKey As String
    Public Position As Integer
    Public _activityDate As Date
    Public Status As Byte = 0

    'Eventos
    Public Delegate Sub ActivitySelectedHandler(ByVal activity As ActivityControl)
    Public Delegate Sub ActivityClickHandler(ByVal activity As ActivityControl)

    Public Event ActivitySelected As ActivitySelectedHandler
    Public Event ActivityClicked As ActivityClickHandler

    ''' <summary>
    ''' Double buffering is switched on before the designer controls are created, to limit flicker
    ''' while the list repaints.
    ''' </summary>
    Public Sub New()
        'Dobule Buffer
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.UserPaint Or _
                 ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets _parentForm, which every click handler relies on. The control is added hidden, so the
    ''' caller decides when it appears.
    ''' </summary>
    Public Sub AddToContainer(ByVal pa As Panel)
        _parentForm = pa.FindForm
        Me.Dock = DockStyle.Top
        Me.Visible = False

        _parentForm.Actividades.Add(Me, ActivityKey, Nothing, Nothing)
        pa.Controls.Add(Me)
        ' Position is the collection count right after the add: the third control registered gets
        ' Position 3.
        Position = _parentForm.Actividades.Count

    End Sub

    ''' <summary>
    ''' Sets flags in a two-element array by activity type. For example, Notas gives {1,0},
    ''' Seguimiento gives {0,1} and Mensaje gives {1,1}. Any type not listed leaves both flags at
    ''' zero.
    ''' </summary>
    Private Sub FillResults(ByRef byRes() As Byte)
        Select Case _activityType
            Case acTipoActividad.Notas, acTipoActividad.CancelacionDocumento, acTipoActividad.MensajeCorreoManual, acTipoActividad.PosponerActividad, acTipoActividad.Reprogramacion, acTipoActividad.DespachadoOrdenEmbarque, acTipoActividad.DespachadoOrdenTrabajo, acTipoActividad.DespachadoTicketAtencion
                byRes(0) = 1
            Case acTipoActividad.Seguimiento, acTipoActividad.Aviso, acTipoActividad.Autorizacion, acTipoActividad.AdquirirDocumentos, acTipoActividad.AutorizarPrecio, acTipoActividad.ImpresionDocumento, acTipoActividad.Visita
                byRes(1) = 1

            Case acTipoActividad.Mensaje, acTipoActividad.TipVenta
                byRes(0) = 1
                byRes(1) = 1
        End Select
    End Sub


    ''' <summary>
    ''' Any click on the control or its children selects this activity and deselects all the others.
    ''' It compares ActivityKey with each control in the parent's collection, so keys must be unique
    ''' there.
    ''' </summary>
    Private Sub SelectActivity(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, ImagePanel.Click, _
        FooterLabel.Click, RightPanel.Click, _
        SubtitleLabel.Click, DetailLabel.Click, _
        SummaryLabel.Click, CaptionLabel.Click, _
        NotesBox.Click, TitleLabel.Click, _
        LeftPanel.Click, _
        MainPanel.Click, IconButton.Click
        Dim activity As ActivityControl
        For Each Control As Object In _parentForm.Actividades
            ' CType throws if the collection holds anything other than an ActivityControl.
            activity = CType(Control, ActivityControl)
            If activity.ActivityKey = ActivityKey Then
                activity.Seleccionado = True
            Else
                activity.Seleccionado = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' IconButton.Click is also handled here, so a single click on the icon both selects and opens
    ''' the activity. ActivityClicked is raised before any branching, for every activity type.
    ''' </summary>
    Private Sub OpenActivity(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImagePanel.DoubleClick, _
        FooterLabel.DoubleClick, RightPanel.DoubleClick, _
        SubtitleLabel.DoubleClick, DetailLabel.DoubleClick, _
        SummaryLabel.DoubleClick, CaptionLabel.DoubleClick, _
        NotesBox.DoubleClick, TitleLabel.DoubleClick, _
        LeftPanel.DoubleClick, _
        IconButton.Click, IconButton.DoubleClick, _
        MainPanel.DoubleClick

        Dim lf As clsLineaFlujoTrabajo
        Dim by As Byte
        Dim dt As DataTable

        RaiseEvent ActivityClicked(Me)

        Select Case _activityType
            Case acTipoActividad.Crear
                Dim td As dcTipoObjeto
                ' For Crear, builds a workflow line from the parent's line index plus this
                ' control's document id and type. If it belongs to the same sub-line as the
                ' parent, the parent is closed, and the form is still opened after that.
                lf = New clsLineaFlujoTrabajo(_parentForm.LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, _documentId, _documentType, AppGlobals.Connection)
                If lf.IndiceSubLinea = _parentForm.LineaFlujoTrabajo.IndiceSubLinea Then _parentForm.Close()

                td = lf.TipoDocumentoModelo
                ' Only these two model document types pass their type to the opened form; every
                ' other type passes 0.
                If td = dcTipoObjeto.Anotacion OrElse td = dcTipoObjeto.PropuestaCompraVentaPago Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943682760), _parentForm.EmpresaFlujo, lf.IndiceSubLinea, CInt(lf.TipoDocumentoModelo), _documentId, 0, 0, 0, lf, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943682760), _parentForm.EmpresaFlujo, lf.IndiceSubLinea, 0, _documentId, 0, 0, 0, lf, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If


            Case Else
                ' by = 1 means the activity is loaded into the parent form; 0 skips loading.
                by = 1
                Select Case _activityType

                    Case acTipoActividad.Autorizacion
                        ' An authorization is loaded only if some workflow line of the same
                        ' company follows it, that is, when the count is not zero.
                        dt = AppGlobals.Connection.Consultar("SELECT COUNT(1) FROM tblLineaFlujoTrabajo WHERE IndiceLineaFlujoTrabajoAnterior=" & ActivityId & " AND EmpresaFlujo=" & _parentForm.EmpresaFlujo, True)
                        Try
                            If CLng(dt.Rows(0)(0)) = 0 Then
                                by = 0
                            End If
                        Finally
                            If dt IsNot Nothing Then dt.Dispose()
                        End Try

                    Case acTipoActividad.CancelacionDocumento, acTipoActividad.PosponerActividad, acTipoActividad.DespachadoOrdenEmbarque, acTipoActividad.DespachadoOrdenTrabajo, acTipoActividad.DespachadoTicketAtencion
                        by = 0

                    Case Else
                        by = 1
                End Select

                If by = 1 Then
                    _parentForm.CargarActividad(_parentForm.EmpresaFlujo, _objectType, _objectId, ActivityId, _activityType)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Setting true highlights the control with the palette frame colour and white text, and raises
    ''' ActivitySelected each time, even when it was already selected. Setting false restores white
    ''' background and black text. The colours also reach the icon button's border and hover states
    ''' and every child of LeftPanel.
    ''' </summary>
    Public Property Seleccionado As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value

            Dim ca, co As Color
            If value Then
                ca = AppGlobals.ColorPalette.FondoMarco
                co = Color.White
                RaiseEvent ActivitySelected(Me)
            Else
                ca = Color.White
                co = Color.Black

            End If

            Me.MainPanel.BackColor = ca
            Me.MainPanel.ForeColor = co

            ImagePanel.BackColor = ca
            ImagePanel.ForeColor = co

            Me.IconButton.FlatAppearance.MouseDownBackColor = ca
            Me.IconButton.FlatAppearance.MouseOverBackColor = ca
            Me.IconButton.FlatAppearance.BorderColor = ca

            For Each ch As Control In LeftPanel.Controls
                ch.BackColor = ca
                ch.ForeColor = co
            Next

        End Set
    End Property

    ''' <summary>
    ''' Looks up the LeftPanel child named "lbl" plus key. An empty value hides the label but still
    ''' assigns the text, and BringToFront keeps it above its siblings.
    ''' </summary>
    Private Sub SetLabelText(ByVal key As String, ByVal value As String)
        Dim ch As Control
        ch = Me.LeftPanel.Controls("lbl" & key)

        If value.Length = 0 Then
            ch.Hide()
        Else
            ch.Show()
        End If
        ch.Text = value
        ch.BringToFront()
        ch = Nothing
    End Sub

    ''' <summary>
    ''' Reads id, type, object type and id, and date from the row. These values drive the icon, the
    ''' type caption and the key, which is a fixed prefix followed by ActivityId.
    ''' </summary>
    Public Sub LoadFromRow(ByVal dr As DataRow)
        ActivityId = dr(StringDecoder.GetString(-943717056))
        _activityType = dr(StringDecoder.GetString(-943716328))
        _objectType = dr(StringDecoder.GetString(-943717029))
        _objectId = dr(StringDecoder.GetString(-943717296))
        _activityDate = dr(StringDecoder.GetString(-943704649))
        ActivityKey = StringDecoder.GetString(-943426362) & ActivityId

        Dim iconBtn As Button = Me.IconButton
        iconBtn.BackgroundImage = AppGlobals.Functions.ImagenTipoActividad48(CLng(_activityType))
        Dim dt As DataTable
        Dim da As DataRow
        Dim Texto As String

        Texto = AppGlobals.Variables.MostrarTipoActividad(_activityType)
        SetLabelText("Tipo de Orden", Texto)

        iconBtn = Nothing


        Texto = String.Empty
        ' Only the first row of the text query is used. If there is none, the text stays empty and
        ' ImagePanel is hidden below.
        dt = AppGlobals.Connection.Consultar("SELECT Texto FROM uvObjetoTexto WHERE Indice=" & ActivityId, True)
        Try
            If dt.Rows.Count > 0 Then
                da = dt.Rows(0)
                Texto = da(StringDecoder.GetString(-943716409))
                da = Nothing
            End If
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        ' Declares indices 0 and 1, the two slots FillResults writes.
        Dim byRes(1) As Byte
        FillResults(byRes)
        With Me.NotesBox
            .Text = Texto
        End With

        Me.ImagePanel.Visible = Texto.Length > 0


        SetLabelText("Label2", "Estado " & dr(StringDecoder.GetString(-943715327)))
        SetLabelText("Descripcion", "Etapa " & dr(StringDecoder.GetString(-943715301)))
        ' The same column is formatted twice, with 16 and with 12 as the second Formato argument,
        ' and goes into two separate labels.
        SetLabelText("Label1", AppGlobals.Functions.Formato(dr(StringDecoder.GetString(-943717442)), 16, 0, True, False))
        SetLabelText("Label3", AppGlobals.Functions.Formato(dr(StringDecoder.GetString(-943717442)), 12, 0, True, False))

    End Sub

    Private Sub MainPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MainPanel.Paint


    End Sub
End Class
