' Loads the user's language and that language's screen messages from the database into the shared
' AppUtilities.Messages collection, then serves those messages, cached fiscal catalogs and window
' and grid layout helpers to the rest of the program. CargarConfiguracionGeneral must run first,
' because it sets AppUtilities.LastCapturedId. That value picks the per-language columns read both
' here and in ObtenerCatalogoFiscal. Catalogs are cached per table name in a shared dictionary,
' while messages live until BorrarTodo or Dispose clears them. Most UI members pass their
' arguments straight to UiHelpers.
Imports System.Windows.Forms

Public Class clsIdiomas
    Implements IDisposable

    ''' <summary>
    ''' Set after the first Dispose so that BorrarTodo does not run again on a collection already
    ''' set to Nothing.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' One fiscal catalog, with its entries keyed by reference code; Tabla keeps the name it was
    ''' loaded under.
    ''' </summary>
    Public Class Catalogo
        Public Coleccion As New Dictionary(Of String, DrataLor.Estructuras.celValores)
        Public Tabla As String = String.Empty
    End Class
    ''' <summary>
    ''' Shared by every instance, so a table is read from the database once per process; nothing
    ''' shown removes entries, so a later language change does not refresh a catalog already loaded.
    ''' </summary>
    Private Shared listaCatalogos As New Dictionary(Of String, Catalogo)

    ''' <summary>
    ''' Replaces the shared collection, so creating a second instance discards the messages loaded
    ''' through the first.
    ''' </summary>
    Public Sub New()
        AppUtilities.Messages = New Collection
    End Sub

    Public Sub CargarConfiguracionGeneral()
        'Obtener el idioma
        CargarIdiomasSistema()
    End Sub

    ''' <summary>
    ''' Valid only after CargarIdiomasSistema has run; before that it returns whatever AppUtilities
    ''' held.
    ''' </summary>
    Public ReadOnly Property IdiomaSistema() As Long
        Get
            Return AppUtilities.LastCapturedId
        End Get
    End Property
    Private Sub CargarIdiomasSistema()
        ' The connection is checked before either query runs.
        AppUtilities.Connection.ConexionValida()

        Using tblIdiomaSistema As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884969119), True)
            ' With no row, the value returned by Ejecutar becomes the language id; otherwise the
            ' first row's column is read as a Long.
            If tblIdiomaSistema.Rows.Count = 0 Then
                AppUtilities.LastCapturedId = AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884969082), True)
            Else
                AppUtilities.LastCapturedId = CType(tblIdiomaSistema.Rows(0).Item(ResourceStringDecoder.GetString(1884964624)), Long)
            End If
        End Using

        ' The id is concatenated twice into the query text; being a Long, it adds only digits.
        Using tblIdiomas As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884968993) & CStr(AppUtilities.LastCapturedId) & ResourceStringDecoder.GetString(1884969442) & CStr(AppUtilities.LastCapturedId) & ResourceStringDecoder.GetString(1884969453), True)

            For Each drRegistro As DataRow In tblIdiomas.Rows
                Dim objMensaje As New DrataLor.Estructuras.celMensaje
                With objMensaje
                    .NombreContenedor = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884949251)), String)
                    .NombreObjeto = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884948583)), String)
                    .IndiceObjeto = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884949261)), Integer)
                    .Tabla = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884952096)), String)
                    .Campo = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884949425)), String)
                    .TipoCampo = DirectCast(drRegistro.Item(ResourceStringDecoder.GetString(1884948593)), Estructuras.tvTipoCampo)
                    .Longitud = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884950365)), Integer)
                    .IndiceContenedor = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884952821)), Integer)
                    .Requerido = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884950311)), Byte)
                    .ID = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884969369)), Long)
                    ' The column name ends with the language id, so id 2 reads the prefix column
                    ' followed by "2"; the tooltip below follows the same scheme.
                    .Mensaje = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884969314) & CStr(AppUtilities.LastCapturedId)), String)
                    ' One substring in the tooltip text is replaced by another before it is
                    ' stored.
                    .tltMensaje = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884969323) & CStr(AppUtilities.LastCapturedId)), String).Replace(ResourceStringDecoder.GetString(1884969332), ResourceStringDecoder.GetString(1884953930))
                    .Referencia = CType(drRegistro.Item(ResourceStringDecoder.GetString(1884948637)), String)
                    ' The key joins container, object and index with a separator; a duplicate key
                    ' makes Collection.Add throw, which stops the load with the earlier rows
                    ' already kept.
                    AppUtilities.Messages.Add(objMensaje, CStr(drRegistro.Item(ResourceStringDecoder.GetString(1884949251))) & ResourceStringDecoder.GetString(1884948887) & CStr(drRegistro.Item(ResourceStringDecoder.GetString(1884948583))) & ResourceStringDecoder.GetString(1884948887) & CStr(drRegistro.Item(ResourceStringDecoder.GetString(1884949261))))
                End With
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Passes the lookup to AppUtilities.GetMessage; mObjeto and mToolTip are ByRef, so the callee
    ''' can write back into them.
    ''' </summary>
    Public Function MensajePantallaReferencia(ByVal mNombreContenedor As String, ByRef mObjeto As String, ByVal mIndice As Integer, Optional ByRef mToolTip As String = "") As String
        Return AppUtilities.GetMessage(mNombreContenedor, mObjeto, mIndice, mToolTip)
    End Function


    ''' <summary>
    ''' Loads a catalog on first request and returns the cached instance on every later call.
    ''' </summary>
    Public Shared Function ObtenerCatalogoFiscal(ByVal intConexion As clsConexion, ByVal mTabla As String) As Catalogo

        If listaCatalogos.ContainsKey(mTabla) = False Then
            ' The name is concatenated into the query, so only letters, digits and underscores
            ' pass; the * quantifier also lets an empty name through.
            If Not System.Text.RegularExpressions.Regex.IsMatch(mTabla, "^[A-Za-z0-9_]*$") Then
                Throw New ArgumentException("Nombre de catálogo no válido.", "mTabla")
            End If
            Dim objCat As New Catalogo
            Using tblMarca As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884969342) & CStr(AppUtilities.LastCapturedId) & ResourceStringDecoder.GetString(1884969442) & CStr(AppUtilities.LastCapturedId) & ResourceStringDecoder.GetString(1884969298) & mTabla & ResourceStringDecoder.GetString(1884968672), True)
                With objCat
                    .Tabla = mTabla
                    For Each reg As DataRow In tblMarca.Rows
                        ' Each row is keyed by its reference code. A duplicate code makes
                        ' Dictionary.Add throw before the catalog is cached, so the next call
                        ' reads the table again.
                        .Coleccion.Add(CStr(reg.Item(ResourceStringDecoder.GetString(1884948637))), New DrataLor.Estructuras.celValores(0, CStr(reg.Item(ResourceStringDecoder.GetString(1884948637))), CStr(reg.Item(ResourceStringDecoder.GetString(1884969314) & CStr(AppUtilities.LastCapturedId))), CStr(reg.Item(ResourceStringDecoder.GetString(1884969323) & CStr(AppUtilities.LastCapturedId))), String.Empty, String.Empty, String.Empty, String.Empty))
                    Next
                End With
            End Using
            ' Cached only after every row has been read, so a failed read leaves no partial
            ' catalog behind.
            listaCatalogos.Add(mTabla, objCat)
        End If

        Return listaCatalogos.Item(mTabla)
    End Function

    ''' <summary>
    ''' Returns an empty string when the list is empty or nothing is selected; a selected item that
    ''' is not a celValores makes the cast throw.
    ''' </summary>
    Public Shared Function CodigoFiscalSeleccionado(ByVal Objeto As System.Windows.Forms.ComboBox) As String
        If Objeto.Items.Count <> 0 AndAlso Objeto.SelectedIndex <> -1 AndAlso Objeto.SelectedItem IsNot Nothing Then
            Return CType(Objeto.SelectedItem, DrataLor.Estructuras.celValores).Codigo
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Loads the catalog if needed, then looks up mCodigo. With Item(1) "01" and Item(2)
    ''' "Efectivo", it returns "01.- Efectivo", or just "Efectivo" when SoloCadena is set. Contenido
    ''' receives Item(3).
    ''' </summary>
    Public Shared Function MostrarCatalogoFiscal(ByVal intConexion As clsConexion, ByVal mTabla As String, ByVal mCodigo As String, Optional ByRef Contenido As String = "", Optional ByVal SoloCadena As Boolean = False) As String
        Dim objCat As Catalogo = ObtenerCatalogoFiscal(intConexion, mTabla)

        ' The catalog is loaded even when mCodigo is Nothing; on this path and on an unknown code,
        ' Contenido keeps the caller's value.
        If mCodigo Is Nothing Then Return String.Empty
        If listaCatalogos.Item(mTabla).Coleccion.ContainsKey(mCodigo) = False Then Return String.Empty

        Contenido = listaCatalogos.Item(mTabla).Coleccion.Item(mCodigo).Item(3)
        If SoloCadena Then
            Return listaCatalogos.Item(mTabla).Coleccion.Item(mCodigo).Item(2)
        Else

            Return String.Format("{0}.- {1}", listaCatalogos.Item(mTabla).Coleccion.Item(mCodigo).Item(1), listaCatalogos.Item(mTabla).Coleccion.Item(mCodigo).Item(2))
        End If
    End Function

    ''' <summary>
    ''' The key can be a string or a 1-based index. Any failure returns Nothing, including a missing
    ''' key or a Messages collection set to Nothing by BorrarTodo(False).
    ''' </summary>
    Public Function Mensaje(ByVal mNombre As Object) As Estructuras.celMensaje
        Try
            Return CType(AppUtilities.Messages.Item(mNombre), Estructuras.celMensaje)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the shared collection itself, so changes made by callers reach every instance.
    ''' </summary>
    Function ColeccionMensajes() As Collection
        Return AppUtilities.Messages
    End Function

    ''' <summary>The kind CargarOpcionesVentana lays out: 1 a form, 2 a user control.</summary>
    Public Enum tvTipoVentana As Byte
        enForma = 1
        enUserControl = 2
    End Enum

    ''' <summary>tvTipoVentana under the name 001's service-monitor form uses.</summary>
    Public Enum TIPOVENTANA As Byte
        Venta_mantenedor = tvTipoVentana.enForma
    End Enum

    ''' <summary>The caption of the program's message boxes, as clsFunciones.AppName.</summary>
    Public ReadOnly Property MensajeTitulo As String
        Get
            Return clsFunciones.AppName
        End Get
    End Property

    ''' <summary>MensajeTitulo under the names 002's message boxes use.</summary>
    Public ReadOnly Property sSoftw As String
        Get
            Return MensajeTitulo
        End Get
    End Property

    ''' <summary>
    ''' Returns the same caption as MensajeTitulo.
    ''' </summary>
    Public ReadOnly Property mstrIdiomaInicializado As String
        Get
            Return MensajeTitulo
        End Get
    End Property

    ''' <summary>
    ''' mTipo takes the tvTipoVentana values; the call passes every option straight through to
    ''' UiHelpers.ApplyFormLayout.
    ''' </summary>
    Public Sub CargarOpcionesVentana(ByRef mForma As System.Windows.Forms.Control, ByVal mTipo As Byte, ByVal mNombreContenedor As String, Optional ByVal mMaximizado As Boolean = False, Optional ByVal mBorrarTodo As Boolean = True, Optional ByRef mCampos As Collection = Nothing, Optional ByVal mTituloGuion As Boolean = True, Optional ByVal intAyuda As objContenidos.clsMensajeAyuda = Nothing)
        UiHelpers.ApplyFormLayout(mForma, mTipo, mNombreContenedor, mMaximizado, mBorrarTodo, mCampos, mTituloGuion, intAyuda)
    End Sub

    ''' <summary>
    ''' Counterpart of CargarOpcionesVentana, passing the window and its kind to
    ''' UiHelpers.SaveFormPlacement.
    ''' </summary>
    Public Sub GuardarOpcionesVentana(ByRef mForma As System.Windows.Forms.Control, ByVal mTipo As Byte)
        UiHelpers.SaveFormPlacement(mForma, mTipo)
    End Sub


    ''' <summary>
    ''' Disposes and removes messages from the last to the first, so each 1-based index stays valid.
    ''' With CrearNuevo False, Messages is left as Nothing until something assigns it again.
    ''' </summary>
    Public Sub BorrarTodo(ByVal CrearNuevo As Boolean)
        If Not AppUtilities.Messages Is Nothing Then
            Do While AppUtilities.Messages.Count > 0
                ' Each message is disposed before its removal, while the collection still holds
                ' it.
                CType(AppUtilities.Messages.Item(AppUtilities.Messages.Count), Estructuras.celMensaje).Dispose()
                AppUtilities.Messages.Remove(AppUtilities.Messages.Count)
            Loop
            AppUtilities.Messages.Clear()
            AppUtilities.Messages = Nothing
        End If

        If CrearNuevo Then AppUtilities.Messages = New Collection
    End Sub
    ''' <summary>
    ''' Borra todos los mensajes, tooltips y demás textos internos.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' Only the first call clears the messages; the flag is set either way.
        If Not Me._disposed Then
            BorrarTodo(False)
        End If

        Me._disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub

#Region "Interfaz idioma"
    ''' <summary>
    ''' Passes the arguments to UiHelpers.AddToolStripItem, adding Nothing as the final argument.
    ''' </summary>
    Public Sub AgregarBoton(ByRef mContenedor As String, ByRef mObjeto As Control, ByVal mNombre As String, ByVal mIndice As Integer, Optional ByVal mImagen As String = "", Optional ByVal mMensaje As String = "", Optional ByVal mIndiceContenido As Object = 0, Optional ByRef mEvento As EventHandler = Nothing, Optional ByVal Lugar As Object = Nothing, Optional ByVal Tipo As Byte = 1)
        UiHelpers.AddToolStripItem(mContenedor, mObjeto, mNombre, mIndice, mImagen, mMensaje, mIndiceContenido, mEvento, Lugar, Tipo, Nothing)
    End Sub

    ''' <summary>
    ''' ListView overload; the text comes from UiHelpers.AddListViewColumn.
    ''' </summary>
    Public Sub AgregarColumna(ByRef mContenedor As String, ByRef mObjeto As ListView, ByVal mNombre As String, ByVal mIndice As Integer, ByVal mAncho As Integer, Optional ByVal mAlineacion As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal mMensaje As String = "")
        UiHelpers.AddListViewColumn(mContenedor, mObjeto, mNombre, mIndice, mAncho, mAlineacion, mMensaje)
    End Sub

    ''' <summary>
    ''' DataGridView overload, which also passes the field type and decimal places used to format
    ''' the column.
    ''' </summary>
    Public Sub AgregarColumna(ByRef mContenedor As String, ByRef mObjeto As DataGridView, ByVal mNombre As String, ByVal mIndice As Integer, ByVal mAncho As Integer, Optional ByVal mAlineacion As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, Optional ByVal mTipoCampo As Estructuras.tvTipoCampo = Estructuras.tvTipoCampo.Texto, Optional ByVal mDecimales As Integer = 0, Optional ByVal mMensaje As String = "")
        UiHelpers.AddGridColumn(mContenedor, mObjeto, mNombre, mIndice, mAncho, mAlineacion, mTipoCampo, mDecimales, mMensaje)
    End Sub

    ''' <summary>
    ''' Applies the shared grid style through UiHelpers.ApplyGridStyle.
    ''' </summary>
    Public Sub AplicarFormagoGeneralLista(ByVal mObjeto As DataGridView)
        UiHelpers.ApplyGridStyle(mObjeto)
    End Sub

    ''' <summary>
    ''' Passes the control to UiHelpers.ResetControl.
    ''' </summary>
    Public Sub CambiarFuente(ByVal mControl As Control)
        UiHelpers.ResetControl(mControl)
    End Sub
#End Region

End Class
