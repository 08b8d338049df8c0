' Builds the command toolbars and command lists of the print-format control, and manages the logo
' images stored for a format. ConstruirBarraComandos registers toolbar items whose names
' ManejarClickComando later matches to pick an action. Logos are read from disk into memory
' (CargarImagenArchivo), saved as PNG bytes in a database row (GuardarImagenNueva), deleted
' (EliminarLogo) and reloaded (CargarLogos). Each logo appears as a 300x300 thumbnail through
' AgregarMiniatura. FormatId and ObjectType must be set by CargarLogos before a new logo is saved,
' because the saved row takes both values.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports DrataLor.Estructuras

Partial Public Class ocxFormatoImpresion
    Inherits System.
        Windows.Forms.UserControl

    ''' <summary>
    ''' Exposes the footer panel, so callers that ask for properties get that panel.
    ''' </summary>
    Public Function Propiedades() As System.Windows.Forms.Panel
        Return GetFooterPanel()
    End Function

    ''' <summary>
    ''' Exposes the list panel that holds the logo thumbnails.
    ''' </summary>
    Public Function Logos() As System.Windows.Forms.Panel
        Return GetListPanel()
    End Function

    ''' <summary>
    ''' Fills the main and secondary tool strips and creates the seven command lists that the rest
    ''' of the control reads through CommandLists.
    ''' </summary>
    Private Sub ConstruirBarraComandos()
        Dim x As System.Windows.Forms.Control
        Dim mI As Integer
        Dim mBarra As System.Windows.Forms.ToolStrip

        GetPrintPanel().Dock = System.Windows.Forms.DockStyle.Fill
        DataQueries.LoadCompanyInfo(AppUtilities.Connection, _companyData, SelectionKey, True)

        ' Separators are added by reading the strip, changing it and writing it back through the
        ' setter, so the control keeps the updated strip.
        mBarra = GetToolStripMain()
        AppUtilities.AddToolStripSeparator(mBarra, ResourceStringDecoder.GetString(1884981213), String.Empty)
        SetToolStripMain(mBarra)

        x = GetToolStripMain()
        ' The name given to each item here is the key that ManejarClickComando matches, so
        ' renaming one means changing both places.
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015799), 1, ResourceStringDecoder.GetString(1885010985), String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)
        x = GetToolStripMain()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015758), 2, ResourceStringDecoder.GetString(1885015716), String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)

        mBarra = GetToolStripMain()
        AppUtilities.AddToolStripSeparator(mBarra, ResourceStringDecoder.GetString(1885015731), String.Empty)
        SetToolStripMain(mBarra)

        x = GetToolStripMain()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015742), 5, ResourceStringDecoder.GetString(1884981776), String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)

        mBarra = GetToolStripSecondary()
        AppUtilities.AddToolStripSeparator(mBarra, ResourceStringDecoder.GetString(1884982619), String.Empty)
        SetToolStripSecondary(mBarra)

        x = GetToolStripSecondary()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015698), 1, ResourceStringDecoder.GetString(1885011037), String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)
        x = GetToolStripSecondary()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015652), 2, ResourceStringDecoder.GetString(1884982340), String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)

        mBarra = GetToolStripMain()
        AppUtilities.AddToolStripSeparator(mBarra, ResourceStringDecoder.GetString(1885015673), String.Empty)
        SetToolStripMain(mBarra)

        x = GetToolStripMain()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015620), 6, String.Empty, String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)
        x = GetToolStripMain()
        UiHelpers.AddToolStripItem(Nombre, x, ResourceStringDecoder.GetString(1885015642), 7, String.Empty, String.Empty, 0, AddressOf ManejarClickComando, Nothing, 1, Nothing)

        ' Iniciar is called before any AgregarComando, binding the command set to the print panel
        ' that was docked above.
        With GetCommands()
            .Iniciar(ServiceAccessors.Application.Info, SelectionKey, Nombre, GetPrintPanel(), Nothing)
            CommandLists(0) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885015600), 1, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 100, String.Empty, False)
            CommandLists(1) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885015552), 2, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 120, String.Empty, False)
            CommandLists(2) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885015571), 3, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 120, String.Empty, False)
            CommandLists(3) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1884953077), 4, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 120, String.Empty, False)
            CommandLists(4) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885016040), 5, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 120, String.Empty, False)
            ' Index 6 is assigned before index 5; the loop below reads all of 0 to 6, so every
            ' slot must be filled before it runs.
            CommandLists(6) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885016061), 7, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 120, String.Empty, False)
            CommandLists(5) = .AgregarComando(AddressOf RaiseGeneralEnabled, ResourceStringDecoder.GetString(1885016017), 6, tsgTipoSeleccion.Ninguno, String.Empty, False, Nothing, 100, String.Empty, False)
            ' Only list 0 keeps its button visible and gets the add, remove and modify handlers.
            ' Lists 1 to 6 are hidden and get five manual groups each, and list 1 gets a sixth.
            For mI = 0 To 6
                If mI > 0 Then
                    CommandLists(mI).BotonVisible(False)
                End If
                If mI = 0 Then
                    AddHandler CommandLists(mI).Agregar, AddressOf OnEditCommand
                    AddHandler CommandLists(mI).Quitar, AddressOf DeleteSelectedObject
                    AddHandler CommandLists(mI).Modificar, AddressOf OnCommandSelect
                    CommandLists(mI).ModificarVisible(True)
                End If
                ' All seven lists share the same selection and unselection handlers.
                AddHandler CommandLists(mI).UnSeleccionado, AddressOf SetControlVisible
                AddHandler CommandLists(mI).ElementoSeleccionado, AddressOf SelectControl
                If mI > 0 Then
                    CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885016029), ResourceStringDecoder.GetString(1884979332))
                    CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885015988), ResourceStringDecoder.GetString(1885015949))
                    CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885015958), ResourceStringDecoder.GetString(1884979387))
                    CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885015917), ResourceStringDecoder.GetString(1885015879))
                    CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885015888), ResourceStringDecoder.GetString(1885015903))
                    If mI = 1 Then
                        CommandLists(mI).AgregarGrupoManual(ResourceStringDecoder.GetString(1885015848), ResourceStringDecoder.GetString(1884985495))
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks by the clicked item's Name. The sender is cast directly, so only
    ''' ToolStripItem senders may be wired here, and names that don't match do nothing.
    ''' </summary>
    Private Sub ManejarClickComando(ByVal mColeccion As Object, ByVal mArgumentos As System.EventArgs)
        Select Case DirectCast(mColeccion, System.Windows.Forms.ToolStripItem).Name
            Case ResourceStringDecoder.GetString(1885015698) : GuardarImagenNueva()
            Case ResourceStringDecoder.GetString(1885015652) : EliminarLogo()
            Case ResourceStringDecoder.GetString(1885015799) : SetEditMode(False)
            Case ResourceStringDecoder.GetString(1885015758) : SetEditMode(True)
            Case ResourceStringDecoder.GetString(1885015742) : ConfirmSelectGeneral()
            Case ResourceStringDecoder.GetString(1885015620) : ExportFormatToXml()
            Case ResourceStringDecoder.GetString(1885015642) : ImportFormatFromXml()
        End Select
    End Sub

    ''' <summary>
    ''' Lets the user pick an image file and returns it as an in-memory image, or Nothing if the
    ''' dialog returns an empty path.
    ''' </summary>
    Private Function CargarImagenArchivo() As System.Drawing.Image
        Dim mAlto As Integer
        Dim mAncho As Integer

        Dim mRuta As String = AppUtilities.ShowOpenFileDialog(ResourceStringDecoder.GetString(1885015814), ResourceStringDecoder.GetString(1885015834), String.Empty, String.Empty)
        If mRuta = String.Empty Then
            Return Nothing
        End If

        Dim mBmp As New Bitmap(mRuta)
        ' A resized copy replaces the bitmap only when both sides exceed 300; an image with either
        ' side at 300 or less passes through at its own size.
        If mBmp.Width > 300 And mBmp.Height > 300 Then
            If mBmp.Height >= mBmp.Width Then
                mAlto = 300
                mAncho = mAlto * mBmp.Size.Height / mBmp.Size.Width
            End If
            If mBmp.Width > mBmp.Height Then
                mAncho = 300
                mAlto = mAncho * mBmp.Size.Width / mBmp.Size.Height
            End If
            Dim mOriginal As Bitmap = mBmp
            mBmp = New Bitmap(mOriginal, mAlto, mAncho)
            mOriginal.Dispose()
        End If
        ' The bitmap goes through PNG bytes and back, so the returned image is built from those
        ' bytes and the bitmap read from the file can be disposed.
        Dim mResultado As System.Drawing.Image = AppUtilities.BytesToImage(AppUtilities.ImageToPngBytes(mBmp))
        mBmp.Dispose()
        Return mResultado
    End Function

    ''' <summary>
    ''' Saves a newly chosen logo as a new row for the current FormatId and ObjectType, then adds
    ''' its thumbnail. A cancelled dialog leaves everything unchanged.
    ''' </summary>
    Private Sub GuardarImagenNueva()
        Dim mFoto As System.Drawing.Image = CargarImagenArchivo()

        If mFoto Is Nothing Then
            Exit Sub
        End If

        Dim mCad() As Byte = AppUtilities.ImageToPngBytes(mFoto)

        Dim x As DataRow
        ' A row is added to the queried table and written back with Guardar.
        Dim mT As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1884977495), True, True)
        Dim mId As Long
        Try
            x = mT.NewRow
            mT.Rows.Add(x)
            x(ResourceStringDecoder.GetString(1884948637)) = FormatId
            x(ResourceStringDecoder.GetString(1884949251)) = ObjectType
            x(ResourceStringDecoder.GetString(1885015141)) = mCad
            x(ResourceStringDecoder.GetString(1884972686)) = 1
            x(ResourceStringDecoder.GetString(1885015154)) = 0
            x(ResourceStringDecoder.GetString(1884948583)) = 0
            x(ResourceStringDecoder.GetString(1884949261)) = 0
            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
            ' The row id is read only after Guardar, and it becomes the thumbnail key below.
            mId = x(ResourceStringDecoder.GetString(1884948574))
            x = Nothing
        Finally
            If Not mT Is Nothing Then
                mT.Dispose()
            End If
        End Try

        AgregarMiniatura(mId, mFoto)
        mFoto.Dispose()
        ' When a format is already open it is reloaded with its current settings through the
        ' seven-argument CargarFormato.
        If FormatoCargado Then
            CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected logo after a Yes/No confirmation.
    ''' </summary>
    Private Sub EliminarLogo()
        Dim mId As Long = AppUtilities.GetSelectedListViewId(GetItemsListView())
        ' An id of 0 is treated as no selection, so nothing is asked or deleted.
        If mId = 0 Then Exit Sub
        If MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 1, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, AppUtilities.CurrentUserName) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' The id is a Long, so only digits are joined into the command text.
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885015104) & mId & ResourceStringDecoder.GetString(1884949452), False)
        ' The key is the same prefix-plus-id string that AgregarMiniatura gives the item.
        GetItemsListView().Items.RemoveByKey(ResourceStringDecoder.GetString(1884950503) & mId)
        If FormatoCargado Then
            CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)
        End If
    End Sub

    ''' <summary>
    ''' Scales an image to fit inside 300x300, keeping its aspect ratio, and centres it on a white
    ''' 300x300 canvas. Example: a 600x400 image gives a height of 300*400/600 = 200, so it is drawn
    ''' at 300x200 with an offset of (0, 50). A 400x800 image first gives a height of 600, which is
    ''' over 300, so it becomes 150x300 with an offset of (75, 0).
    ''' </summary>
    Private Sub AgregarMiniatura(ByVal mId As Long, ByVal mImagen As System.Drawing.Image)
        Dim mAlto As Integer
        Dim mAncho As Integer = 300

        ' "/" gives a Double here, and the assignment to Integer rounds it.
        mAlto = mAncho * mImagen.Size.Height / mImagen.Size.Width
        If mAlto > 300 Then
            mAlto = 300
            mAncho = mAlto * mImagen.Size.Width / mImagen.Size.Height
        End If

        mImagen = New Bitmap(mImagen, mAncho, mAlto)

        ' A fixed 24-bit canvas gives every thumbnail the same size in the image list.
        Dim mBmp As New Bitmap(300, 300, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim mGr As Graphics = Graphics.FromImage(mBmp)
        With mGr
            .FillRegion(Brushes.White, New Region(New Rectangle(0, 0, 300, 300)))
            Dim x As Integer = (mBmp.Width / 2) - (mImagen.Width / 2)
            Dim y As Integer = (mBmp.Height / 2) - (mImagen.Height / 2)
            .DrawImage(mImagen, x, y, mImagen.Width, mImagen.Height)
        End With

        ' The image list entry and the list view item share one key and carry the id in Tag, which
        ' ties each thumbnail to its database row.
        GetIconList().Images.Add(ResourceStringDecoder.GetString(1884950503) & mId, mBmp)
        GetIconList().Images(ResourceStringDecoder.GetString(1884950503) & mId).Tag = mId
        GetItemsListView().Items.Add(ResourceStringDecoder.GetString(1884950503) & mId, String.Empty, ResourceStringDecoder.GetString(1884950503) & mId)
        GetItemsListView().Items(ResourceStringDecoder.GetString(1884950503) & mId).Tag = mId
        mBmp.Dispose()
        mGr.Dispose()
        mImagen.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces the shown logos with those stored for the given format and object type. It does
    ''' nothing until the control is initialized.
    ''' </summary>
    Public Sub CargarLogos(ByVal mIndiceFormato As Long, ByVal mTipoObjeto As dcTipoObjeto)
        If Not _inicializado Then Exit Sub
        ' These values are kept so that a later GuardarImagenNueva saves new rows under the same
        ' format and type.
        ObjectType = mTipoObjeto
        FormatId = mIndiceFormato
        Using mT As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015075) & FormatId & ResourceStringDecoder.GetString(1884953144) & mTipoObjeto & ResourceStringDecoder.GetString(1884947190), True)
            ' Both lists are cleared before they are refilled, so keys added by AgregarMiniatura
            ' don't repeat.
            GetItemsListView().Items.Clear()
            GetIconList().Images.Clear()
            For Each mRw As DataRow In mT.Rows
                Dim mLogo As System.Drawing.Image = AppUtilities.BytesToImage(mRw(ResourceStringDecoder.GetString(1885015141)))
                AgregarMiniatura(mRw(ResourceStringDecoder.GetString(1884948574)), mLogo)
                mLogo.Dispose()
            Next
        End Using
        ' The flag is set only after every row has been turned into a thumbnail.
        LogosCargado = True
    End Sub

    ''' <summary>
    ''' Stores the page dimensions and sizes pnlPagina from them. It does nothing before
    ''' initialization.
    ''' </summary>
    Public Sub CargarFormato(ByVal mAltoP As Integer, ByVal mAnchoP As Integer)
        If Not _inicializado Then Exit Sub
        PageWidth = mAltoP
        PageHeight = mAnchoP
        ' The panel's width comes from the second argument and its height from the first, through
        ' PageHeight and PageWidth.
        With pnlPagina
            .Width = PageHeight
            .Height = PageWidth
        End With

    End Sub

End Class
