Imports System.Text.RegularExpressions

''' <summary>
''' The text of a mail or a note. It holds either rich text (ContenidoBin, RTF bytes, shown for
''' editing) or HTML code (CodigoHTMLBin, UTF-8 bytes). MensajeHTML and MensajeTexto give the rich
''' text as HTML and as plain text; CodigoHTML gives the code, as it is or as plain text. Both apply
''' CampoSustituir, whose entries "field=value" put value in the place of each field.
''' </summary>
Public Class ocxHTML
    Inherits UserControl

    Private ReadOnly rtbContenido As New RichTextBox With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
    Private ReadOnly pnlWeb As New Panel With {.Dock = DockStyle.Fill, .Visible = False}
    Private mTipoObjeto As dcTipoObjeto
    Private mCodigoHTML As String = String.Empty

    Public CampoSustituir As String() = {}
    Public TipoMensaje As Byte = 1
    Public ObjetoHTMLWeb As WebBrowser

    ''' <summary>Raised with True when the user changes the rich text.</summary>
    Public Event Modificado(ByVal Activo As Boolean)

    Public Sub New()
        Controls.Add(rtbContenido)
        Controls.Add(pnlWeb)
        AddHandler rtbContenido.TextChanged, Sub() If rtbContenido.Focused Then RaiseEvent Modificado(True)
    End Sub

    Public Sub Cargar(ByVal TipoObjeto As dcTipoObjeto)
        mTipoObjeto = TipoObjeto
        rtbContenido.Clear()
        mCodigoHTML = String.Empty
    End Sub

    Public ReadOnly Property PanelHTMLWeb As Panel
        Get
            Return pnlWeb
        End Get
    End Property

    ''' <summary>The rich text as RTF bytes; Nothing clears it.</summary>
    Default Public Property ContenidoBin(ByVal Index As Integer) As Byte()
        Get
            Return System.Text.Encoding.Default.GetBytes(rtbContenido.Rtf)
        End Get
        Set(ByVal value As Byte())
            If value Is Nothing OrElse value.Length = 0 Then
                rtbContenido.Clear()
            Else
                rtbContenido.Rtf = System.Text.Encoding.Default.GetString(value)
            End If
        End Set
    End Property

    Public Property CodigoHTMLBin As Byte()
        Get
            Return System.Text.Encoding.UTF8.GetBytes(mCodigoHTML)
        End Get
        Set(ByVal value As Byte())
            mCodigoHTML = If(value Is Nothing, String.Empty, System.Text.Encoding.UTF8.GetString(value))
            If ObjetoHTMLWeb IsNot Nothing Then ObjetoHTMLWeb.DocumentText = mCodigoHTML
        End Set
    End Property

    Public Function CodigoHTML(ByVal Sustituir As Boolean, ByVal SoloTexto As Boolean) As String
        Dim mCodigo As String = mCodigoHTML
        If Sustituir Then mCodigo = Sustituciones(mCodigo)
        If SoloTexto Then mCodigo = Net.WebUtility.HtmlDecode(Regex.Replace(mCodigo, "<[^>]*>", String.Empty))
        Return mCodigo
    End Function

    Public ReadOnly Property MensajeTexto As String
        Get
            Return Sustituciones(rtbContenido.Text)
        End Get
    End Property

    Public ReadOnly Property MensajeHTML As String
        Get
            Return "<html><body>" & Net.WebUtility.HtmlEncode(MensajeTexto).Replace(vbLf, "<br>") & "</body></html>"
        End Get
    End Property

    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        rtbContenido.ReadOnly = Not Valor
    End Sub

    ''' <summary>Puts the rich text on the clipboard, as RTF and as plain text.</summary>
    Public Sub CopiarContenido()
        Dim mDatos As New DataObject
        mDatos.SetData(DataFormats.Rtf, rtbContenido.Rtf)
        mDatos.SetData(DataFormats.UnicodeText, rtbContenido.Text)
        Clipboard.SetDataObject(mDatos, True)
    End Sub

    ''' <summary>The rich text box itself, for callers that format its selection.</summary>
    Public ReadOnly Property ObjetoTexto As RichTextBox
        Get
            Return rtbContenido
        End Get
    End Property

    ''' <summary>The rich text as plain text; setting it replaces the content.</summary>
    Public Property ContenidoTexto As String
        Get
            Return rtbContenido.Text
        End Get
        Set(ByVal value As String)
            rtbContenido.Text = value
        End Set
    End Property

    Public Sub DarFoco()
        rtbContenido.Focus()
    End Sub

    ''' <summary>Pastes what the clipboard holds at the caret (Tipo is the content type the caller copied).</summary>
    Public Sub PegarContenido(ByVal Tipo As Integer)
        rtbContenido.Paste()
    End Sub

    Public Sub SeleccionarInicio()
        rtbContenido.Select(0, 0)
        rtbContenido.ScrollToCaret()
    End Sub

    Private Function Sustituciones(ByVal mTexto As String) As String
        If CampoSustituir Is Nothing Then Return mTexto
        For Each mSustitucion As String In CampoSustituir
            Dim mPosicion As Integer = mSustitucion.IndexOf("="c)
            If mPosicion > 0 Then mTexto = mTexto.Replace(mSustitucion.Substring(0, mPosicion), mSustitucion.Substring(mPosicion + 1))
        Next
        Return mTexto
    End Function
End Class
