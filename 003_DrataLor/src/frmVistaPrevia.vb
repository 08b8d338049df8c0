' Shows a print document in a preview control, with a toolbar for printing, closing and jumping to
' pages. AttachDocument must be called first. It builds the fixed buttons, hooks the document's
' page events and hands the document to the preview. Rendering the preview raises PrintPage once
' per page, so a numbered button is added for each page. EndPrint then unhooks both events and
' hides the base page button, and BarraBotonClick dispatches every button by its Name.
Imports System.Drawing.Printing

Partial Public Class frmVistaPrevia

    ''' <summary>
    ''' Set to False in FormClosing and readable by other code in the assembly.
    ''' </summary>
    Friend _formOpen As Boolean = True

    Private _activado As Boolean = False
    Private _numeroPagina As Integer = 0
    Private _documento As PrintDocument

    Friend Sub AttachDocument(ByVal AQ As PrintDocument)
        Me._documento = AQ
        UiHelpers.ApplyFormLayout(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
        Me.CrearBarraBotones()
        ' The handlers are hooked before the document is given to the preview, so no rendered page
        ' is missed.
        AddHandler Me._documento.PrintPage, AddressOf Me.Documento_PrintPage
        AddHandler Me._documento.EndPrint, AddressOf Me.Documento_EndPrint
        Me.Vista.Document = AQ
        Me.Vista.StartPage = 0
    End Sub

    Private Sub Documento_PrintPage(ByVal s As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The counter is 1-based: the first rendered page adds a button named with the prefix
        ' followed by "1".
        Me._numeroPagina += 1
        UiHelpers.AddToolStripItem(Me.Nombre, CType(Me.BarraBotones, Control), ResourceStringDecoder.GetString(1884988151) + Me._numeroPagina.ToString, 0, String.Empty, "Página " + Me._numeroPagina.ToString, 1, AddressOf Me.BarraBotonClick, Nothing, 1, Nothing)
    End Sub

    Private Sub Documento_EndPrint(ByVal s As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Unhooking here means later runs of the document, such as the Print call in
        ' BarraBotonClick, add no further page buttons.
        RemoveHandler Me._documento.PrintPage, AddressOf Me.Documento_PrintPage
        RemoveHandler Me._documento.EndPrint, AddressOf Me.Documento_EndPrint
        AppUtilities.SetToolItemVisible(Me.BarraBotones, ResourceStringDecoder.GetString(1884988151), False, False)
    End Sub

    Private Sub CrearBarraBotones()
        AppUtilities.AddToolStripSeparator(Me.BarraBotones, My.Resources.Impresion_001.ip_03, String.Empty)
        UiHelpers.AddToolStripItem(String.Empty, CType(Me.BarraBotones, Control), My.Resources.Impresion_001.ip_05, 31, My.Resources.Impresion_001.ip_05, String.Empty, 1, AddressOf Me.BarraBotonClick, Nothing, 1, Nothing)
        ' This item's Name is the prefix that every page button's Name starts with. It is hidden
        ' once rendering ends, and clicking it does nothing.
        UiHelpers.AddToolStripItem(Me.Nombre, CType(Me.BarraBotones, Control), ResourceStringDecoder.GetString(1884988151), 1, String.Empty, String.Empty, 1, AddressOf Me.BarraBotonClick, Nothing, 2, Nothing)
        AppUtilities.AddToolStripSeparator(Me.BarraBotones, My.Resources.Impresion_001.ip_04, String.Empty)

        UiHelpers.AddToolStripItem(String.Empty, CType(Me.BarraBotones, Control), My.Resources.Impresion_001.ip_01, 5, My.Resources.Impresion_001.ip_01, String.Empty, 1, AddressOf Me.BarraBotonClick, Nothing, 1, Nothing) 'Cerrar
        AppUtilities.AddToolStripSeparator(Me.BarraBotones, My.Resources.Impresion_001.ip_02, String.Empty)
    End Sub

    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NombreBoton As String
        Dim NumeroPagina As Integer
        NombreBoton = CType(sender, ToolStripItem).Name
        If NombreBoton = ResourceStringDecoder.GetString(1884988151) Then
        ElseIf NombreBoton = My.Resources.Impresion_001.ip_05 Then
            ' The preview is detached before printing, and the form closes whether printing
            ' succeeds or fails.
            Me.Vista.Document = Nothing
            Try
                Me._documento.Print()
            Catch x As Exception
                MsgBox(x.Message, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            End Try
            Close()
        ElseIf NombreBoton = My.Resources.Impresion_001.ip_01 Then
            Close()
        Else
            ' A page button's Name holds its page after the prefix. For example, the prefix
            ' followed by "3" gives Val("3") = 3 and StartPage 2, since StartPage counts from
            ' zero.
            NumeroPagina = Val(CType(sender, ToolStripItem).Name.Replace(ResourceStringDecoder.GetString(1884988151), String.Empty))
            Me.Vista.StartPage = NumeroPagina - 1
        End If
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return My.Resources.Impresion_001.ip_06
        End Get
    End Property

    Private Sub frmVistaPrevia_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not Me._activado Then
            Me._activado = True
        End If
    End Sub

    Private Sub frmVistaPrevia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me._formOpen = False
    End Sub
End Class
