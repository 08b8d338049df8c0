' Shows, captures and saves one document for a parent documentation control: a PDF, a PNG image or
' a set of scanned pages. Cargar takes the document, builds the toolbar through
' CrearBarraDocumento and shows one panel according to the stored content type. The capture and
' delete actions replace that content and mark the form as modified. _tipoContenido and
' _modificado are shared by every action and are written back into the document by
' ColocarAdvertencia, which raises Guardar. Scanned pages arrive through MostrarImagen as a DIB
' handle and become thumbnails keyed "Pag_n" in a collection, an image list and a list view
' together.
Imports System.Drawing.Imaging
Imports DrataLor.Estructuras
Imports System.Runtime.InteropServices
Imports System.IO

Public Class frmDocumentacion

    Public Sub New()
        ' Double buffering and owner painting are switched on before the designer controls are
        ' created, so the first paint already uses them and the large page images redraw without
        ' flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        ' Inicializa el componente del Diseñador.
        Me.InitializeComponent()
        AddHandler Me.FormClosing, AddressOf frmDocumentacion_FormClosing
        AddHandler lvSecundario.Click, AddressOf lvSecundario_Click
    End Sub

    ''' <summary>
    ''' Declared for the parent control; the form only passes the document it was given, with its
    ''' pages rebuilt by ColocarAdvertencia.
    ''' </summary>
    Public Event Cancelar(ByVal mDocumento As ocxDocumentacion.celDocumento)
    ''' <summary>
    ''' Every raise in this form passes Forzar as False, after the document's pages, name and
    ''' content type have been updated.
    ''' </summary>
    Public Event Guardar(ByVal mDocumento As ocxDocumentacion.celDocumento, ByVal Forzar As Boolean)

    Private Sub Tooltips_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Toolbar items are told apart by the Name they were created with in CrearBarraDocumento,
        ' so renaming an item there requires the same change here.
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "cmSeleccionarDocumento" : CaptarImagenPDF()
            Case "cmEscanerDocumento" : CaptarImagenPNG()
            ' The form closes only when ColocarAdvertencia returns True; for other owner types it
            ' returns False when nothing changed or the name is empty, and the form stays open.
            Case "btnSalir" : If ColocarAdvertencia() Then Me.Close()
            Case "cmEliminarDocumento" : EliminarDocumento()
            Case "cmGuardar"
                If MsgBox(AppUtilities.GetMessage(Me.Nombre, ResourceStringDecoder.GetString(1884982306), 6, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Exit Sub
                ' The user is asked to confirm, and No leaves the form untouched. The document is
                ' raised as it stands, without the page rebuild done in ColocarAdvertencia.
                RaiseEvent Guardar(_documento, False) : Me.Close()
            Case "cmGuardarDocumento" : GuardarPagina()
            Case "cmPreview" : MostrarPreview()
        End Select
    End Sub

    Private Sub EliminarDocumento()
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete the
        ' content.
        If MsgBox(AppUtilities.GetMessage(Me.Nombre, ResourceStringDecoder.GetString(1884982306), 5, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Exit Sub

        ' The visible viewer is hidden, the PDF viewer is disposed, the PNG image is released and
        ' the scanned thumbnails are dropped, leaving no content in memory.
        Me.ControlesPagina()
        Me.CleanPreview()

        If pctPagina.Image IsNot Nothing Then pctPagina.Image.Dispose()
        pctPagina.Image = Nothing
        Me.BorrarMiniaturas()

        ' The toolbar returns to its empty-document state, where only the two capture actions and
        ' exit are offered.
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", True, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", True, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", True, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardar", False, False)

        ' With the type set to Ninguno and _modificado set to True, the next ColocarAdvertencia
        ' clears all pages from the document.
        _tipoContenido = grTipoContenido.Ninguno
        txtNombreDocumento.ReadOnly = False
        txtNombreDocumento.BorderStyle = BorderStyle.FixedSingle
        _modificado = True

    End Sub

#Region " Métodos Privados "

    Private Sub CaptarImagenPDF()
        ' An empty result means the dialog was cancelled; the size test then rejects files above
        ' 30 MB. A file of 31,457,280 bytes is exactly 30.0 and is accepted, while one byte more
        ' is refused.
        Dim result = AppUtilities.ShowOpenFileDialog(ResourceStringDecoder.GetString(1884982286), "Imagenes PDF|*.pdf", ResourceStringDecoder.GetString(1884982720), String.Empty)
        If result = String.Empty Then Exit Sub
        If ((FileLen(result) / 1024) / 1024) > 30 Then
            MsgBox(AppUtilities.GetMessage(Me.Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty).Replace("_04_", "30"), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Exit Sub
        End If
        ' The document name comes from the file name with its extension removed, so "report.pdf"
        ' gives "report". This only happens when the name panel is shown.
        If Me.pnlDetalle.Visible Then Me.txtNombreDocumento.Text = New FileInfo(result).Name.Replace(New FileInfo(result).Extension, String.Empty)
        Me.ControlesPagina()
        ' The viewer reads a private copy in a temp file, and ColocarAdvertencia later reads the
        ' stored bytes from that same copy, so the chosen original can be moved or changed after
        ' this point.
        _archivoTemporal = My.Computer.FileSystem.GetTempFileName()
        My.Computer.FileSystem.CopyFile(result, _archivoTemporal, True)
        ' If the viewer cannot be created, the content type and the toolbar stay as they were,
        ' although the earlier panels are already hidden.
        If Not CargarVisorPDF() Then Exit Sub
        _tipoContenido = grTipoContenido.PDF
        _modificado = True
        AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", True, False)
    End Sub

    Private Sub CaptarImagenPNG()
        Dim result As String = AppUtilities.ShowOpenFileDialog(ResourceStringDecoder.GetString(1884982286), "Imagenes PNG|*.png", String.Empty, String.Empty)
        If result = String.Empty Then Exit Sub
        ' PNG images have a limit of 4 MB, checked the same way as the 30 MB limit for PDFs.
        If ((FileLen(result) / 1024) / 1024) > 4 Then
            MsgBox(AppUtilities.GetMessage(Me.Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty).Replace("_04_", "4"), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Exit Sub
        End If
        Me.ControlesPagina()
        Dim src As Drawing.Image = System.Drawing.Bitmap.FromFile(result)
        ' FromFile keeps the file locked until the image is disposed, so the pixels are copied
        ' into a new Bitmap and the source is released right away.
        Dim img As Bitmap = New Bitmap(src) : src.Dispose()
        Dim w As Integer
        ' The width is capped at 800 and the height keeps the aspect ratio: 1600x1200 becomes
        ' 800x600, while 640x480 is kept as it is.
        If img.Size.Width > 800 Then w = 800 Else w = img.Size.Width
        Dim h As Integer = ((w * img.Size.Height) / img.Size.Width)
        ' The full-size copy is disposed once the scaled bitmap exists, so only the scaled image
        ' stays in the picture box and is saved later by PictureBoxToBytes.
        Dim orig As Bitmap = img : img = New Bitmap(orig, w, h) : orig.Dispose() : Me.pctPagina.Image = img
        Me.pnlDocumento.Size = New Drawing.Size(img.Width, img.Height)
        Me.pnlDocumento.Location = New Drawing.Point(0, 0)
        Me.pnlDocumento.Visible = True
        _tipoContenido = grTipoContenido.PNG
        _modificado = True
        AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", True, False)
    End Sub

    Private Function ColocarAdvertencia() As Boolean
        ' Decides whether the form may close and, when content changed, writes it into the
        ' document and raises Guardar. For Empresa, Personal, Actividad and ConfigurarActividad an
        ' unchanged document closes at once. Other owners need a non-empty name and a change
        ' before they continue.
        AppUtilities.FormatTextBoxInput(txtNombreDocumento, tvTipoCampo.Texto, 50, False)
        Select Case _tipoObjeto
            Case dcTipoObjeto.Empresa, _
            dcTipoObjeto.Personal, dcTipoObjeto.Actividad, dcTipoObjeto.ConfigurarActividad
                If _modificado = False Then Return True
            Case Else
                If txtNombreDocumento.Text.Length = 0 Then Return False
                If _modificado = False Then Return False
        End Select

        ' Guardar los datos del documento ----------------------------------------------------'
        ' ------------------------------------------------------------------------------------'
        Me.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 9)

        ' Asignar páginas al documento
        Select Case _tipoContenido
            ' PDF and PNG documents always end up with at most one page: existing pages are
            ' cleared, then the temp-file bytes or the picture box bytes are added.
            Case grTipoContenido.Ninguno : _documento.BorrarPaginas()
            Case grTipoContenido.PDF : _documento.BorrarPaginas() : _documento.AgregarPagina(File.ReadAllBytes(_archivoTemporal), 1)
            Case grTipoContenido.PNG : _documento.BorrarPaginas() : _documento.AgregarPagina(AppUtilities.PictureBoxToBytes(Me.pctPagina), 1)
            Case grTipoContenido.Escaneo
                ' Quitar las páginas que ya no se ocupan.
                For Each p As ocxDocumentacion.celPaginaDocumento In _documento.Paginas : p.Modificado = 2 : Next
                Dim T As ScannedPage
                For Each T In _miniaturas
                    If Not _documento.Paginas.Contains(T._pageKey) Then
                        _documento.AgregarPagina(AppUtilities.ImageToPngBytes(T._image), 1)
                    Else
                        DirectCast(_documento.Paginas(T._pageKey), ocxDocumentacion.celPaginaDocumento).Modificado = 0
                    End If
                Next
        End Select
        Select Case _tipoObjeto
            Case dcTipoObjeto.Empresa, _
            dcTipoObjeto.Personal, dcTipoObjeto.Actividad, dcTipoObjeto.ConfigurarActividad
            ' Only owners outside the four listed types take the file and document name from the
            ' text box; for those four the name panel is hidden.
            Case Else : _documento.NombreArchivo = txtNombreDocumento.Text : _documento.NombreDocumento = txtNombreDocumento.Text
        End Select
        _documento.TipoContenido = _tipoContenido
        RaiseEvent Guardar(_documento, False)
        ' Actualizar Indicadores
        _modificado = False
        Return True
    End Function

    Private Function CargarVisorPDF() As Boolean
        Try
            ' The control is named "pdfVisor" because CleanPreview finds it by that name to
            ' dispose it.
            Dim v As New objVisor.VisorPDF() With {.Name = "pdfVisor", .Dock = DockStyle.Fill}
            v.Iniciar(My.Application.Info, AppUtilities.CurrentUserName)
            v.FileName = _archivoTemporal
            Me.pnlVisorDocumento.Controls.Add(v)
            Me.pnlVisorDocumento.Dock = DockStyle.Fill
            Me.pnlVisorDocumento.Visible = True
            ' Only the local reference is cleared; the panel's Controls collection still holds the
            ' viewer.
            v = Nothing
            _tipoContenido = grTipoContenido.PDF
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return False
        End Try
        Return True
    End Function

    Private Sub CleanPreview()
        Dim mVisor As Control = Me.pnlVisorDocumento.Controls("pdfVisor")
        If mVisor Is Nothing Then Return
        ' Disposing the viewer detaches it from the panel, and any failure during disposal is
        ' ignored so that deleting a document still goes on.
        Try : mVisor.Dispose() : Catch : End Try
        mVisor = Nothing
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            ' This key is passed to message lookup, toolbar creation and layout, so it must match
            ' the entries those helpers expect for this form.
            Return "frmDocumentacion;DrataLor"
        End Get
    End Property

    Private Sub ControlesPagina()
        Dim ctrl As Control
        ' Every child of pnlContenedor is hidden, so only the panel the caller shows next is
        ' visible.
        For Each ctrl In pnlContenedor.Controls
            ctrl.Visible = False
        Next
    End Sub

#End Region

#Region " Eventos Formulario "

    Private Sub frmDocumentacion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Public flag that owners can read to learn that this form has closed.
        Me.Abierto = False
    End Sub

    Private Sub BorrarMiniaturas()
        Try
            If _miniaturas IsNot Nothing Then
                ' Collection indexes start at 1, so Item(Count) is the last thumbnail; each page
                ' image is disposed before it is removed, working from the end.
                While _miniaturas.Count > 0
                    If _miniaturas.Item(_miniaturas.Count) IsNot Nothing Then DirectCast(_miniaturas.Item(_miniaturas.Count), ScannedPage).Dispose()
                    _miniaturas.Remove(_miniaturas.Count)
                End While
                _miniaturas.Clear()
            End If

            Me.lvSecundario.Items.Clear()
            If Me.pbxImagen.Image IsNot Nothing Then Me.pbxImagen.Image.Dispose()

            ' Image list entries are disposed from the last one back, so no index shifts during
            ' removal. Any exception in the whole cleanup is swallowed.
            While Me.ilColeccion.Images.Count > 0
                Me.ilColeccion.Images(Me.ilColeccion.Images.Count - 1).Dispose()
                Me.ilColeccion.Images.RemoveAt(Me.ilColeccion.Images.Count - 1)
            End While
            ' A full collection is forced after many large bitmaps have been released.
            GC.Collect()
            GC.WaitForFullGCComplete()
        Catch
        End Try
    End Sub

    Private Sub CopiarPag()
        ' Passes the locked DIB pointer and the pixel pointer kept by MostrarImagen, so it depends
        ' on MostrarImagen having run first.
        ImageExporter.SaveImageWithDialog(Me.Text, Me._dibPuntero, Me._pixeles)
    End Sub

    Private Shared Function CopiarVariables(Of tT)(ByRef Actual As tT, ByVal Nuevo As tT) As tT

        ' Both the ByRef target and the return value get the new value, so a caller can assign and
        ' test in one expression.
        CopiarVariables = Nuevo
        Actual = Nuevo

    End Function

    Private Sub KeyTrap(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyData
            ' Escape goes through the normal Close path, and no ColocarAdvertencia check is made.
            Case Keys.Escape : Me.Close()
        End Select
    End Sub

#End Region

#Region " Métodos Públicos "

    Public Sub Cargar(ByVal mEmpresa As Long, ByRef mDocumento As ocxDocumentacion.celDocumento, _
                                                                    ByVal mGuardarVisible As Boolean, _
                                                                    ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, _
                                                                    ByVal mPadre As ocxDocumentacion, _
                                                                    ByVal mPermitirDescarga As Boolean)

        ' Must be called before the form is shown. It stores the arguments, builds the toolbar,
        ' shows the content for the document's stored type and ends in an unmodified state.
        UiHelpers.ApplyFormLayout(Me, 1, Me.Nombre, False, True, Nothing, False, Nothing)
        _permitirDescarga = mPermitirDescarga
        _padre = mPadre
        ' A new keyed collection holds the thumbnails of this load; ColocarMiniatura adds to it.
        _miniaturas = New Collection
        _empresa = mEmpresa
        _documento = mDocumento
        _guardarVisible = mGuardarVisible
        _tipoObjeto = mTipoObjetoPropietario

        ' Crear la Barra de Herramientas del Formulario
        CrearBarraDocumento()

        ' Limpiar controles a ser asignados.
        Me.ControlesPagina()

        ' Coloca los tooltip correctos de acuerdo el contenido.
        If _documento.TotalPaginas > 0 Then
            ' A document with pages can be deleted but not exited through btnSalir. Download and
            ' preview only appear when downloads are allowed.
            AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", True, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardarDocumento", _permitirDescarga, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmPreview", _permitirDescarga, False)
            txtNombreDocumento.ReadOnly = True
            ' The toolbar stays visible when the download button exists and downloads are allowed;
            ' otherwise it is hidden when the parent does not allow deleting.
            If tsbDoc.Items.ContainsKey("cmGuardarDocumento") AndAlso _permitirDescarga Then
                tsbDoc.Visible = True
            ElseIf Not _padre.BotonEliminar Then
                tsbDoc.Visible = False
            End If
        Else
            AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardarDocumento", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmPreview", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", True, False)
            txtNombreDocumento.ReadOnly = False
        End If

        Select Case _documento.TipoContenido
            Case grTipoContenido.Ninguno
                AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", True, False)
                AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", True, False)
            Case grTipoContenido.PDF
                _archivoTemporal = My.Computer.FileSystem.GetTempFileName()
                ' The stored first page is written to a new temp file so the PDF viewer can open
                ' it from disk.
                If _documento.TotalPaginas > 0 Then File.WriteAllBytes(_archivoTemporal, _documento.ObtenerPagina(1)) : CargarVisorPDF()
            Case grTipoContenido.PNG
                If _documento.TotalPaginas > 0 Then
                    ' Stored PNG pages are always scaled to a width of 800, even small ones:
                    ' 400x300 becomes 800x600.
                    Dim img As Bitmap = New Bitmap(AppUtilities.BytesToImage(_documento.ObtenerPagina(1)))
                    Dim w As Integer = 800
                    Dim h As Integer = ((w * img.Size.Height) / img.Size.Width)
                    img = New Bitmap(img, w, h) : Me.pctPagina.Image = img
                    Me.pnlDocumento.Location = New Drawing.Point(0, 0)
                    Me.pnlDocumento.Size = New Drawing.Size(img.Width, img.Height)
                End If
                Me.pnlDocumento.Show()
            Case grTipoContenido.Escaneo
                ' Each stored page becomes a thumbnail keyed by the page's Nombre, which
                ' ColocarAdvertencia later matches against Paginas. Only page 1 fills the large
                ' preview because prim is i = 1.
                For i As Integer = 1 To _documento.TotalPaginas : ColocarMiniatura(AppUtilities.BytesToImage(_documento.ObtenerPagina(i)), i = 1, DirectCast(_documento.Paginas(i), ocxDocumentacion.celPaginaDocumento).Nombre) : Next
                If Me.lvSecundario.Items.Count > 0 Then
                    Me.lvSecundario.Items(0).Selected = True
                    Me.lvSecundario.Items(0).EnsureVisible()
                End If
                Me.pnlMultipagina.Dock = DockStyle.Fill
                Me.pnlMultipagina.Show()
        End Select

        Select Case _documento.TipoContenido
            Case grTipoContenido.Ninguno
            Case Else
                ' For Actividad owners with content, the save button replaces exit.
                If _tipoObjeto = dcTipoObjeto.Actividad Then
                    AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardar", True, False)
                    AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", False, False)
                End If
        End Select

        ' Determinar si se habilitará el campo nombre.
        Select Case _tipoObjeto
            Case dcTipoObjeto.Empresa, _
            dcTipoObjeto.Personal, dcTipoObjeto.Actividad, dcTipoObjeto.ConfigurarActividad
            Case Else : Me.txtNombreDocumento.Text = _documento.NombreDocumento
        End Select

        ' Quedan con los mismos datos
        _tipoContenido = _documento.TipoContenido
        _modificado = False

    End Sub

    Private Sub CrearBarraDocumento()
        Dim frm As String
        Dim ctl As Control

        ' Items are only created when the strip is empty, so a second Cargar on the same form does
        ' not duplicate buttons.
        If Me.tsbDoc.Items.Count = 0 Then
            Dim tsb As ToolStrip = Me.tsbDoc
            AppUtilities.AddToolStripSeparator(tsb, "cmSalir", String.Empty)
            tsbDoc = tsb
            If _guardarVisible Then
                ' Creando botones
                Select Case _tipoObjeto
                    ' Actividad and Autorizacion owners get the btnSalir item built with the 8 and
                    ' "cmGuardar" arguments also used for the save button; other owners get it
                    ' with 5 and "btnSalir".
                    Case dcTipoObjeto.Actividad, dcTipoObjeto.Autorizacion
                        frm = Me.Nombre : ctl = Me.tsbDoc
                        UiHelpers.AddToolStripItem(frm, ctl, "btnSalir", 8, "cmGuardar", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                    Case Else
                        frm = Me.Nombre : ctl = Me.tsbDoc
                        UiHelpers.AddToolStripItem(frm, ctl, "btnSalir", 5, "btnSalir", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                End Select
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmGuardar", 8, "cmGuardar", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmSeleccionarDocumento", 11, "cmSeleccionarDocumento", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmEscanerDocumento", 13, "cmEscanerDocumento", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmGuardarDocumento", 15, "cmGuardarDocumento", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmPreview", 0, "cmPreview", "cmPreview", 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                ' The delete button is only created when the parent allows deleting, so
                ' SetToolItemVisible calls for it may refer to an item that does not exist.
                If Me._padre.BotonEliminar Then
                    frm = Me.Nombre : ctl = Me.tsbDoc
                    UiHelpers.AddToolStripItem(frm, ctl, "cmEliminarDocumento", 12, "cmEliminarDocumento", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                End If
            Else
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmGuardarDocumento", 15, "cmGuardarDocumento", String.Empty, 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                frm = Me.Nombre : ctl = Me.tsbDoc
                UiHelpers.AddToolStripItem(frm, ctl, "cmPreview", 0, "cmPreview", "cmPreview", 0, AddressOf Tooltips_Click, Nothing, 1, Nothing)
                ' Without save rights only download and preview are created, and the whole strip
                ' starts hidden.
                Me.tsbDoc.Visible = False
            End If
            ' Estado incial de los botones de la barra
            AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardar", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmGuardarDocumento", False, False)
            AppUtilities.SetToolItemVisible(tsbDoc, "cmPreview", False, False)
        End If

        Select Case _tipoObjeto
            ' These four owner types hide the name panel, the same set that skips the name in
            ' ColocarAdvertencia and Cargar.
            Case dcTipoObjeto.Empresa, _
            dcTipoObjeto.Personal, dcTipoObjeto.Actividad, dcTipoObjeto.ConfigurarActividad : Me.pnlDetalle.Hide()
            Case Else : Me.pnlDetalle.Show()
        End Select

    End Sub

    Public Sub MostrarImagen(ByVal dibhandp As IntPtr)
        _dibHandle = dibhandp
        ' GlobalLock returns a pointer to the start of the DIB block, which SetDIBitsToDevice
        ' reads as the header. GetPixelInfo supplies the pointer to the pixel bits.
        _dibPuntero = GlobalLock(_dibHandle)
        _pixeles = GetPixelInfo(_dibPuntero)

        Dim bmp As Bitmap = New Bitmap(_areaImagen.Width, _areaImagen.Height)
        Dim g As Graphics = Graphics.FromImage(bmp), hdc As IntPtr = g.GetHdc()

        ' The DIB scan lines are drawn into a new bitmap of _areaImagen's size through its device
        ' context; ColorUse 0 means the colour table holds RGB values.
        SetDIBitsToDevice(hdc, 0, 0, bmp.Width, bmp.Height, 0, 0, 0, _areaImagen.Height, _pixeles, _dibPuntero, 0)
        g.ReleaseHdc(hdc)
        g.Dispose()

        ' Each scan is added as a new thumbnail with an empty key, so ColocarAdvertencia adds it
        ' as a new page. The new last item is then selected and scrolled into view.
        ColocarMiniatura(bmp, True, String.Empty)
        Me.lvSecundario.Items(Me.lvSecundario.Items.Count - 1).Selected = True
        Me.lvSecundario.Items(Me.lvSecundario.Items.Count - 1).EnsureVisible()

        bmp = Nothing

        Me.pnlMultipagina.Dock = DockStyle.Fill
        Me.pnlMultipagina.Show()

        _modificado = True
        ' Scanning switches the working type to Escaneo, and that drives the page rebuild on save.
        _tipoContenido = grTipoContenido.Escaneo

        AppUtilities.SetToolItemVisible(tsbDoc, "cmSeleccionarDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEscanerDocumento", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "cmScan", False, False)
        AppUtilities.SetToolItemVisible(tsbDoc, "btnSalir", True, False)
        ' The thumbnail list is only shown for multipage or double-page documents.
        Me.lvSecundario.Visible = _documento.Multipagina Or _documento.DoblePagina
        AppUtilities.SetToolItemVisible(tsbDoc, "cmEliminarDocumento", True, False)
    End Sub

    Private Sub ColocarMiniatura(ByVal img As Drawing.Image, ByVal prim As Boolean, ByVal Nombre_ As String)
        ' The counter is never reset, not even by BorrarMiniaturas, so each "Pag_n" key stays
        ' unique across deletions; Collection.Add would fail on a repeated key.
        _numeroMiniatura += 1
        Dim sz As Integer = 200
        ' The page is fitted inside 200x200 with its aspect ratio kept. 1000x500 gives 200x100,
        ' drawn at (0,50). 500x1000 first gives a height of 400, which is capped to 200 with a
        ' width of 100, drawn at (50,0).
        Dim hh As Integer = ((sz * img.Size.Height) / img.Size.Width)
        If hh > 200 Then
            hh = 200
            sz = ((hh * img.Size.Width) / img.Size.Height)
        End If
        Dim Imag As Drawing.Image = New Drawing.Bitmap(img, sz, hh)
        Dim bmp As Drawing.Bitmap = New Drawing.Bitmap(200, 200, PixelFormat.Format24bppRgb)
        Dim gr As Graphics = Graphics.FromImage(bmp)
        Dim g As Graphics = gr

        With g
            ' The 200x200 tile is filled with white so the space around narrower or shorter pages
            ' is blank.
            .FillRegion(Brushes.White, New Region(New Rectangle(0, 0, 200, 200)))
            .DrawImage(Imag, CInt(bmp.Width / 2 - Imag.Width / 2), CInt(bmp.Height / 2 - Imag.Height / 2), Imag.Width, Imag.Height)
        End With
        g = Nothing

        If prim Then
            If Me.pbxImagen.Image IsNot Nothing Then Me.pbxImagen.Image.Dispose()
            ' Only the first page shown fills the large preview box, with a full-size copy; the
            ' previous preview image is disposed first.
            Me.pbxImagen.Image = New Drawing.Bitmap(img, CInt(img.Width / 1), CInt(img.Height / 1))
        End If
        ' The same "Pag_n" key ties the image list entry, the list view item and the collection
        ' entry together.
        Me.ilColeccion.Images.Add("Pag_" & _numeroMiniatura, bmp)
        Me.lvSecundario.Items.Add("Pag_" & _numeroMiniatura, String.Empty, "Pag_" & _numeroMiniatura)
        Dim pagina As New ScannedPage
        ' The original image, not the thumbnail, is kept, so ColocarAdvertencia saves pages at
        ' full resolution; the tile's graphics and scaled copy are disposed below.
        pagina._image = img
        pagina._pageKey = Nombre_
        Me._miniaturas.Add(pagina, "Pag_" & _numeroMiniatura)
        pagina = Nothing

        Imag.Dispose() : gr.Dispose()

    End Sub

    Private Sub GuardarPagina()
        Dim strExtension As String = String.Empty
        Select Case _tipoContenido
            ' Only PDF and PNG get an extension; other types give an empty extension in the dialog
            ' filter.
            Case grTipoContenido.PDF : strExtension = ResourceStringDecoder.GetString(1884982720)
            Case grTipoContenido.PNG : strExtension = ResourceStringDecoder.GetString(1884950207)
            Case grTipoContenido.Adjunto
        End Select

        Dim mFileGuardar As String = AppUtilities.ShowSaveFileDialog(ResourceStringDecoder.GetString(1884982558), ResourceStringDecoder.GetString(1884982002) & strExtension & ResourceStringDecoder.GetString(1884981954) & strExtension, strExtension, txtNombreDocumento.Text)
        If mFileGuardar.Length = 0 Then Exit Sub

        Try
            Select Case _tipoContenido
                Case grTipoContenido.PDF
                    File.WriteAllBytes(mFileGuardar, _documento.ObtenerPagina(1))
                Case grTipoContenido.PNG
                    If _documento.TotalPaginas = 1 Then
                        File.WriteAllBytes(mFileGuardar, _documento.ObtenerPagina(1))
                    Else
                        ' Several PNG pages are written next to each other: "scan.png" with three
                        ' pages gives scan_1.png, scan_2.png and scan_3.png.
                        mFileGuardar = mFileGuardar.Replace(".png", String.Empty).Replace(".PNG", String.Empty)
                        For i As Integer = 1 To _documento.TotalPaginas : File.WriteAllBytes(mFileGuardar & "_" & i & ".png", _documento.ObtenerPagina(i)) : Next
                    End If
                ' Only PDF and PNG content is written; any other type closes the dialog without
                ' writing a file.
                Case grTipoContenido.Adjunto
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
        End Try
    End Sub

    Private Sub MostrarPreview()

        ' The temp name's ".tmp" is replaced so the shell opens the file with the program
        ' registered for PDF or PNG. Only page 1 is previewed.
        Dim cmFileName As String = My.Computer.FileSystem.GetTempFileName()
        Select Case _documento.TipoContenido
            Case grTipoContenido.Ninguno : Exit Sub
            Case grTipoContenido.PDF : cmFileName = cmFileName.Replace(".tmp", ResourceStringDecoder.GetString(1884982720))
            Case grTipoContenido.PNG, grTipoContenido.Escaneo : cmFileName = cmFileName.Replace(".tmp", ResourceStringDecoder.GetString(1884950207))
            Case grTipoContenido.Adjunto
        End Select

        Try
            File.WriteAllBytes(cmFileName, _documento.ObtenerPagina(1))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Exit Sub
        End Try

        ' The form stays disabled while the external viewer is launched and the temp file is
        ' waited on.
        Me.FindForm.Enabled = False

        Dim objInfo As New ProcessStartInfo()
        objInfo.FileName = cmFileName
        objInfo.WorkingDirectory = New IO.FileInfo(cmFileName).Directory.FullName
        objInfo.WindowStyle = ProcessWindowStyle.Normal
        objInfo.UseShellExecute = True
        objInfo.CreateNoWindow = False

        Process.Start(objInfo)
        ' After a first wait of three seconds, deletion is retried every 100 ms while messages are
        ' pumped. The loop keeps going until a delete succeeds, which happens once the viewer
        ' releases the file.
        System.Threading.Thread.Sleep(3000)
        Do
            System.Threading.Thread.Sleep(100)
            Try
                File.Delete(cmFileName)
                Exit Do
            Catch
            End Try
            Application.DoEvents()
        Loop

        Me.FindForm.Enabled = True

    End Sub

#End Region

#Region " Clases Asociadas "

    ''' <summary>
    ''' Holds one thumbnail's full image and the key of the existing document page it came from; new
    ''' scans have an empty key.
    ''' </summary>
    Private NotInheritable Class ScannedPage
        Implements IDisposable

        Public _image As Drawing.Image
        Public _pageKey As String
        Private _disposed As Boolean = False

        ''' <summary>
        ''' The _disposed flag makes a second Dispose harmless. The image is only disposed the first
        ''' time.
        ''' </summary>
        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me._disposed Then
                ' Dispose managed resources.
                If Me._image IsNot Nothing Then Me._image.Dispose()
                Me._image = Nothing
            End If
            Me._disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Sequential layout with 2-byte packing matches the 40-byte BITMAPINFOHEADER at the start of a
    ''' DIB.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Friend NotInheritable Class DibHeader
        Public _headerSize As Integer
        Public _width As Integer
        Public _height As Integer
        Public _planes As Short
        Public _bitCount As Short
        Public _compression As Integer
        Public _imageSize As Integer
        Public _xPixelsPerMeter As Integer
        Public _yPixelsPerMeter As Integer
        Public _colorsUsed As Integer
        Public _importantColors As Integer
    End Class

#End Region

#Region " Declarations "

    ' Referencias a las imágenes traidas del dispositivo
    Private _imagenDispositivo As Boolean

    ' Referencias de estado del formulario
    Private _cabeceraDib As DibHeader
    ''' <summary>
    ''' Gives the size of the bitmap MostrarImagen draws the DIB into.
    ''' </summary>
    Private _areaImagen As Drawing.Rectangle
    ''' <summary>
    ''' The DIB handle, its locked pointer and the pixel pointer are kept after MostrarImagen so
    ''' that CopiarPag can export the same image.
    ''' </summary>
    Private _dibHandle, _dibPuntero, _pixeles As IntPtr

    ' Atributos Miembro de la clase
    Private _empresa As Long
    Private _procesando As Boolean = False
    ''' <summary>
    ''' Path of the temp PDF copy; CaptarImagenPDF and Cargar set it, and CargarVisorPDF and
    ''' ColocarAdvertencia read it.
    ''' </summary>
    Private _archivoTemporal As String
    ''' <summary>
    ''' Working content type, which can differ from _documento.TipoContenido until
    ''' ColocarAdvertencia copies it across.
    ''' </summary>
    Private _tipoContenido As grTipoContenido
    Private _documento As ocxDocumentacion.celDocumento
    ''' <summary>
    ''' Set by every capture or delete action and cleared by Cargar and by a completed save, it
    ''' decides whether ColocarAdvertencia writes the document.
    ''' </summary>
    Private _modificado As Boolean = False
    Private _numeroMiniatura As Integer = 0
    ''' <summary>
    ''' Keyed by "Pag_n" with ScannedPage values, in the same order as the list view items.
    ''' </summary>
    Private _miniaturas As Collection
    Private _guardarVisible As Boolean
    Private _tipoObjeto As dcTipoObjeto
    Private _padre As ocxDocumentacion
    Private _permitirDescarga As Boolean
    Public Abierto As Boolean = True
    Public Declare Auto Sub OutputDebugString Lib "kernel32.dll" (ByVal outstr As String)

    <DllImport("gdi32.dll", ExactSpelling:=True)> _
    Friend Shared Function SetDIBitsToDevice(ByVal hdc As IntPtr, ByVal xDst As Integer, ByVal yDst As Integer, ByVal w As Integer, ByVal h As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal StartScan As Integer, ByVal ScanLines As Integer, ByVal bits As IntPtr, ByVal bmi As IntPtr, ByVal ColorUse As Integer) As Integer
    End Function

    ''' <summary>
    ''' Locks the global memory block behind a handle and returns a pointer to its first byte.
    ''' </summary>
    <DllImport("kernel32.dll", ExactSpelling:=True)> _
    Friend Shared Function GlobalLock(ByVal handle As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True)> _
    Friend Shared Function GlobalFree(ByVal handle As IntPtr) As IntPtr
    End Function

#End Region

End Class
