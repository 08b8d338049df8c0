' Builds one filter tab: the constructor adds a page to the given TabControl and fills it with a
' new styled DataGridView. Unless the filter name matches a particular resource string, it also
' adds a matching summary row to another grid, whose message cell carries Mensaje. Filtro, Tab and
' Linea keep those three pieces so later code can reach them. IDLinea, Revisado and Cont hold
' per-run state that Reiniciar puts back to its starting values. Dispose releases the summary row
' before the Boolean overload runs.
Imports System
Imports System.Text
Imports System.Windows.Forms

Namespace Estructuras
Partial Public Class celTotalFiltro
    Implements IDisposable

    Private bEliminado As Boolean = False
    Public Mensaje As String
    Public NombreFiltro As String
    Public Filtro As DataGridView
    Public Linea As DataGridViewRow
    Public Tab As TabPage
    Public IDLinea As Collection
    Public Revisado As Boolean = False
    Public Cont As Integer = -1 ' -1 ya que lo primero q se hace es sumar próximo registro
    Public Sub New(ByVal Fichas As TabControl, ByVal FiltroTotal As DataGridView, ByVal mNombreFiltro As String, ByVal mMensaje As String, Optional ByVal Lugar As Integer = -1)
        NombreFiltro = mNombreFiltro
        Mensaje = mMensaje
        ' A Lugar of -1 appends the tab; any other value is the position where the page is
        ' inserted.
        If Lugar = -1 Then
            If mNombreFiltro = ResourceStringDecoder.GetString(1884950321) Then
                Fichas.TabPages.Add(NombreFiltro, Mensaje)
            Else
                Fichas.TabPages.Add(NombreFiltro, Mensaje)
            End If
        Else
            Fichas.TabPages.Insert(Lugar, NombreFiltro, Mensaje)
        End If

        Dim Generado As New DataGridView
        IDLinea = New Collection
        With Generado
            UiHelpers.ApplyGridStyle(Generado)
            .MultiSelect = True
            .Dock = DockStyle.Fill
            .BorderStyle = BorderStyle.None
            .SuspendLayout()
            .Tag = 1
        End With

        ' The page is looked up by its key, NombreFiltro, so the name given to the constructor
        ' decides which page receives the grid.
        Fichas.TabPages.Item(NombreFiltro).Controls.Add(Generado)
        Filtro = Generado
        Tab = Fichas.TabPages.Item(NombreFiltro)

        Fichas.Font = AppUtilities.ButtonFont

        If Not FiltroTotal Is Nothing And Not mNombreFiltro = ResourceStringDecoder.GetString(1884950321) Then
            With FiltroTotal
                If Lugar = -1 Then
                    .RowCount += 1
                    Linea = .Rows(.RowCount - 1)
                Else
                    ' The summary row sits two positions before the tab: a Lugar of 5 inserts and
                    ' takes row 3, so an inserted tab needs a Lugar of at least 2.
                    .Rows.Insert(Lugar - 2, 1)
                    Linea = .Rows(Lugar - 2)
                End If
                ' The row's Tag stores the same key the tab page was added with.
                Linea.Tag = NombreFiltro
                With Linea.Cells
                    .Item(ResourceStringDecoder.GetString(1884950278)).Value = Mensaje
                    .Item(ResourceStringDecoder.GetString(1884950278)).Tag = 1
                End With
            End With
        End If
    End Sub
    Public Sub Reiniciar()
        If Not Linea Is Nothing Then
            ' Every cell is blanked first, and then the message cell gets Mensaje and Tag 1 again,
            ' so the row returns to the state the constructor left it in.
            For Each c As DataGridViewCell In Linea.Cells
                c.Value = Nothing
                c.Tag = Nothing
            Next
            With Linea.Cells
                .Item(ResourceStringDecoder.GetString(1884950278)).Value = Mensaje
                .Item(ResourceStringDecoder.GetString(1884950278)).Tag = 1
            End With
        End If

        IDLinea.Clear()
        IDLinea = New Collection
        Revisado = False

        Filtro.Rows.Clear()
        Cont = -1
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Linea Is Nothing Then
            Linea.Dispose()
        End If
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
End Namespace
