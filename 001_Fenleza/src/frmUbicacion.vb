' Shows a map location in an embedded WebBrowser. ShowLocation builds a Google Maps URL from
' latitude and longitude, writes a small HTML page into the browser whose onload script navigates
' to that URL, and records that a location was shown. The close button closes the form.
Imports System.Globalization
Imports System.Text

Partial Public Class frmUbicacion

    Dim locationShown As Boolean = Nothing
    Dim mapUrl As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' Wired by hand because CloseButton_Click has no Handles clause; adding one as well would
        ' run the handler twice.
        AddHandler CloseButton.Click, AddressOf CloseButton_Click
    End Sub

    Friend Sub ShowLocation(ByVal latitude As Double, ByVal longitude As Double)
        locationShown = True

        Dim browser As WebBrowser
        browser = Me.MapBrowser
        browser.ScrollBarsEnabled = False

        ' "R" with the invariant culture keeps a period as the decimal separator whatever the
        ' user's locale, so 19.4326 and -99.1332 give "@19.4326,-99.1332".
        mapUrl = "https://www.google.com/maps/@" & latitude.ToString("R", CultureInfo.InvariantCulture) & "," & longitude.ToString("R", CultureInfo.InvariantCulture)

        Dim html As StringBuilder = New StringBuilder("<html>")
        html.Append("<head>")
        html.Append("<meta charset=""utf-8"">")
        html.Append("<meta http-equiv=""X-UA-Compatible"" content=""IE=Edge"">")
        html.Append("<style type=""text/css""> html, body { background-color:White; margin: 0; padding: 0; } html { height: " & browser.Height & "px; } body { margin: 0; padding: 0; }</style> ")
        html.Append("<script type=""text/javascript"">function OcultarTodo() {document.getElementsByTagName(""body"")[0].contentEditable = ""false"";window.location.href = """ & mapUrl & """;}</script>")
        html.Append("<title>CLAVE</title>")
        html.Append("</head>")
        html.Append("<body onload=""javascript:OcultarTodo()""><a href=""#""></a></body></html>")

        browser.DocumentText = html.ToString
        browser = Nothing

    End Sub

    Private Sub MapBrowser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles MapBrowser.Navigating

    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

End Class
