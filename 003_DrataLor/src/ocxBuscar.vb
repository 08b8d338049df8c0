' A search box user control that highlights or filters the rows of a DataGridView that its host
' supplies on demand. Each edit restarts a timer, and when the timer fires the control raises
' Buscar so the host can hand back the grid and a ToolStrip. It then compares the cleaned search
' text with every visible, non-image cell. In local mode, set by Cargar, matching rows are painted
' yellow and the Anterior/Siguiente buttons jump between them through the grid kept in
' mDataGridViewBusqueda; otherwise non-matching rows are hidden. During the scan a "Progreso" bar
' is added to or reused on the host's ToolStrip, and mCargando stops text set in code from
' starting a search.
Option Explicit On

Partial Public Class ocxBuscar
    Inherits System.Windows.Forms.UserControl
    Public Sub New()

        ' Double-buffered user painting is switched on and applied through UpdateStyles before the
        ' designer creates the child controls.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.DoubleBuffer Or _
                    ControlStyles.UserPaint, True)

        Me.UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' True while the text box or icon is being set from code, so TextChanged returns before
    ''' starting the timer.
    ''' </summary>
    Private mCargando As Boolean = False
    ''' <summary>
    ''' Chooses highlight mode (True) or hide mode (False), and decides whether the previous/next
    ''' buttons are shown.
    ''' </summary>
    Private mBuscarLocal As Boolean = False

    ''' <summary>
    ''' Grid from the last search that returned one; the navigation buttons work only while this is
    ''' set, and MostrarTodo or an empty Buscar reply clears it.
    ''' </summary>
    Private mDataGridViewBusqueda As DataGridView = Nothing

    ''' <summary>
    ''' Handlers fill both ByRef arguments; if the grid is left Nothing, no search runs.
    ''' </summary>
    Public Event Buscar(ByRef Objeto As DataGridView, ByRef mBarra As ToolStrip)
    ''' <summary>
    ''' Abrir is False for the Up/Down arrows and True for Enter.
    ''' </summary>
    Public Event QuitarFoco(ByVal Abrir As Boolean)
    Public Event Siguiente()
    Public Event Anterior()

    ''' <summary>
    ''' Call this before use: it fixes the search mode for later ticks and the button visibility.
    ''' </summary>
    Public Sub Cargar(ByVal mBuscarLocal As Boolean)
        Me.mBuscarLocal = mBuscarLocal
        Me.btnAnterior.Visible = Me.mBuscarLocal
        Me.btnSiguiente.Visible = Me.mBuscarLocal

        Me.mCargando = True

        Me.lblTitulo.Image = AppUtilities.GetGeneralIcons().Images("Buscar")

        Me.mCargando = False
    End Sub

    Public ReadOnly Property Nombre As String
        Get
            Return "Buscar"
        End Get
    End Property

    ''' <summary>
    ''' Selecting all on focus lets new typing replace the previous search.
    ''' </summary>
    Private Sub txtBuscar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.GotFocus
        Me.txtBuscar.SelectAll()
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        ' Starts out False, so the arrow keys report False.
        Dim mCabecera As Boolean

        Select Case e.KeyData
            Case Keys.Down, Keys.Up
                RaiseEvent QuitarFoco(mCabecera)
                ' Handled keeps the text box from also acting on the arrow, and SuppressKeyPress
                ' stops Enter from reaching it as a character.
                e.Handled = True
            Case Keys.Enter
                mCabecera = True
                RaiseEvent QuitarFoco(mCabecera)
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        If Me.mCargando = True Then Exit Sub

        ' Stopping and restarting on every keystroke debounces input, so one search runs only
        ' after typing pauses for a full interval.
        Me.timEsperar.Stop()
        Me.timEsperar.Start()

        AppUtilities.FormatTextBoxInput(Me.txtBuscar, DrataLor.Estructuras.tvTipoCampo.Texto, 255, False)
    End Sub

    Private Sub timEsperar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timEsperar.Tick
        ' Returning before Stop leaves the timer running, so the search is retried on the next
        ' tick once the flag clears.
        If AppUtilities.Connection.GeneralAplicacionDetenida = True Then Exit Sub

        Me.timEsperar.Stop()

        Dim mObjeto As DataGridView = Nothing
        Dim mBarra As ToolStrip = Nothing

        RaiseEvent Buscar(mObjeto, mBarra)

        If mObjeto IsNot Nothing Then
            Me.mDataGridViewBusqueda = mObjeto

            mObjeto.SuspendLayout()

            ' An empty cleaned string restores every row instead of searching.
            Dim mBuscar As String = Me.CadenaOriginal

            If mBuscar.Length > 0 Then
                ' The maximum is a tenth of the row count because the bar steps once per ten rows;
                ' 95 rows give CInt(9.5) = 10, matched by steps at indexes 0, 10, …, 90.
                ShowProgress(mBarra, CInt(mObjeto.RowCount / 10))

                If Me.mBuscarLocal = True Then
                    ' Stays True until the first matching row has been selected, so only that row
                    ' is selected and scrolled to.
                    Dim chkLinea As Boolean = True
                    Dim drigs As DataGridViewRow

                    ' Set to 1 when any visible cell in the row matches; rows left at 0 lose their
                    ' highlight.
                    Dim cExiste As Byte
                    Dim cCelda As DataGridViewCell
                    ' Never assigned, so it holds the default Color, which resets the row's
                    ' selection colour to the inherited one.
                    Dim rCancelBackStyleSelectionBackColor As Color

                    For Each drg As DataGridViewRow In mObjeto.Rows
                        drigs = drg

                        If drigs.Index Mod 10 = 0 Then StepProgress(mBarra)

                        cExiste = 0
                        For Each cCol As DataGridViewColumn In mObjeto.Columns
                            If cCol.Visible = True Then
                                cCelda = drigs.Cells(cCol.Index)

                                If cCelda.Value IsNot System.DBNull.Value AndAlso (TypeOf cCelda.Value Is Bitmap) = False Then
                                    ' InStr with CompareMethod.Text matches without regard to
                                    ' case, and the cell value is converted to a string for the
                                    ' comparison.
                                    If InStr(cCelda.Value, mBuscar, CompareMethod.Text) > 0 Then
                                        cExiste = 1

                                        drigs.DefaultCellStyle.BackColor = Color.Yellow
                                        drigs.DefaultCellStyle.SelectionBackColor = Color.Goldenrod

                                        If chkLinea = True Then
                                            ' Any existing selection is cleared and the first
                                            ' match is scrolled into view only when a row was
                                            ' already selected.
                                            If mObjeto.SelectedRows.Count > 0 Then
                                                mObjeto.SelectedRows(0).Selected = False

                                                mObjeto.FirstDisplayedCell = cCelda
                                            End If

                                            drigs.Selected = True
                                            chkLinea = False
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        If cExiste = 0 Then
                            drigs.DefaultCellStyle.BackColor = Color.White
                            drigs.DefaultCellStyle.SelectionBackColor = rCancelBackStyleSelectionBackColor
                        End If
                    Next
                Else
                    ' Hide mode: a row stays visible if any visible cell contains the text, and
                    ' Exit For stops at the first matching cell.
                    For Each drg As DataGridViewRow In mObjeto.Rows
                        If drg.Index Mod 10 = 0 Then StepProgress(mBarra)

                        Dim cPasa As Byte = 0
                        For Each cCol As DataGridViewColumn In mObjeto.Columns
                            If cCol.Visible = True Then
                                Dim cCelda As DataGridViewCell = drg.Cells(cCol.Index)
                                If cCelda.Value IsNot System.DBNull.Value AndAlso (TypeOf cCelda.Value Is Bitmap) = False AndAlso InStr(cCelda.Value, mBuscar, CompareMethod.Text) > 0 Then
                                    cPasa = 1

                                    drg.Visible = True
                                    Exit For
                                End If
                            End If
                        Next
                        If cPasa = 0 Then drg.Visible = False
                    Next
                End If

                HideProgress(mBarra)
            Else
                MostrarTodo(mObjeto)
            End If

            mObjeto.ResumeLayout()
        Else
            mDataGridViewBusqueda = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Undoes either mode, removing the yellow back colour or unhiding every row, and forgets the
    ''' grid so the navigation buttons do nothing.
    ''' </summary>
    Public Sub MostrarTodo(ByVal Objeto As DataGridView)
        If mBuscarLocal = True Then

            Objeto.SuspendLayout()
            For Each drg As DataGridViewRow In Objeto.Rows
                drg.DefaultCellStyle.BackColor = Color.White
            Next
            Objeto.ResumeLayout()
        Else
            Objeto.SuspendLayout()
            For Each drg As DataGridViewRow In Objeto.Rows
                drg.Visible = True
            Next
            Objeto.ResumeLayout()
        End If
        Me.mDataGridViewBusqueda = Nothing
    End Sub

    ''' <summary>
    ''' The bar is created once under the key "Progreso" and reused afterwards, with Value reset to
    ''' 0 on each search.
    ''' </summary>
    Friend Sub ShowProgress(ByVal Objeto As ToolStrip, ByVal mMaximo As Integer)
        Dim BarraEstado As ToolStripProgressBar = Nothing

        If Objeto.Items.ContainsKey("Progreso") = False Then
            BarraEstado = New ToolStripProgressBar("Progreso")

            With BarraEstado
                .Width = 150
                .Step = 1
                .Maximum = mMaximo
            End With

            Objeto.Items.Add(BarraEstado)
            Objeto.Items("Progreso").Visible = True
        Else
            BarraEstado = Objeto.Items("Progreso")
            BarraEstado.Value = 0
            BarraEstado.Maximum = mMaximo
            BarraEstado.Visible = True
            BarraEstado.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Requires ShowProgress to have added the bar first; PerformStep adds Step (1) and stops at
    ''' Maximum.
    ''' </summary>
    Friend Sub StepProgress(ByVal Objeto As ToolStrip)
        With Objeto
            CType(.Items("Progreso"), ToolStripProgressBar).PerformStep()
        End With
    End Sub

    Friend Sub HideProgress(ByVal Objeto As ToolStrip)
        With Objeto
            CType(.Items("Progreso"), ToolStripProgressBar).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Trims the text, removes '*', '|' and '+', turns '\' into '/', and removes accents; e.g.
    ''' "a+b|c" becomes "abc".
    ''' </summary>
    Public ReadOnly Property CadenaOriginal As String
        Get
            Dim mBuscar$ = AppUtilities.RemoveAccents(Me.txtBuscar.Text.Trim.Replace("*", String.Empty).Replace("|", String.Empty).Replace("\", "/").Replace("+", String.Empty))
            ' The ASCII round trip turns any remaining non-ASCII character into '?', and every '?'
            ' is then removed, including any the user typed.
            mBuscar = System.Text.Encoding.ASCII.GetString(System.Text.Encoding.ASCII.GetBytes(mBuscar)).Replace("?", String.Empty)

            Return mBuscar
        End Get
    End Property

    Public Sub DarFoco(Optional ByVal Valor As String = "", Optional ByVal Final As Boolean = False)
        ' Any exception from Select is ignored, so the value or caret is still set.
        Try
            Me.txtBuscar.Select()
        Catch
        End Try
        ' A given value replaces the text without starting a search; otherwise Final only moves
        ' the caret to the end.
        If Valor.Length > 0 Then
            Me.Borrar(Valor)
        ElseIf Final = True Then
            Me.txtBuscar.SelectionStart = Me.txtBuscar.Text.Length
        End If
    End Sub
    ''' <summary>
    ''' The text is replaced only when Valor is non-empty; mCargando makes TextChanged return before
    ''' restarting the timer, and the caret always moves to the end.
    ''' </summary>
    Public Sub Borrar(Optional ByVal Valor As String = "")
        Me.mCargando = True

        If Valor.Length > 0 Then Me.txtBuscar.Text = Valor

        Me.mCargando = False

        Me.txtBuscar.SelectionStart = Me.txtBuscar.Text.Length
    End Sub

    ''' <summary>
    ''' Walks up from the selected row to the nearest yellow row and selects it; the column loop
    ''' only picks the first visible column as the scroll target.
    ''' </summary>
    Private Sub btnAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnterior.Click
        RaiseEvent Anterior()

        If Me.mDataGridViewBusqueda Is Nothing Then Exit Sub

        If Me.mDataGridViewBusqueda.SelectedRows.Count = 0 Then Exit Sub

        Dim drg As DataGridViewRow
        For i As Integer = Me.mDataGridViewBusqueda.SelectedRows(0).Index - 1 To 0 Step -1
            drg = Me.mDataGridViewBusqueda.Rows(i)

            If drg.DefaultCellStyle.BackColor = Color.Yellow Then
                For Each cCol As DataGridViewColumn In Me.mDataGridViewBusqueda.Columns
                    If cCol.Visible = True Then
                        Me.mDataGridViewBusqueda.SelectedRows(0).Selected = False
                        drg.Selected = True

                        ' Scrolls only when the target row is above the first displayed row.
                        If mDataGridViewBusqueda.FirstDisplayedScrollingRowIndex > drg.Index Then
                            mDataGridViewBusqueda.FirstDisplayedCell = drg.Cells(cCol.Index)
                        End If

                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared by both navigation buttons to show the hover colours.
    ''' </summary>
    Private Sub btnMas_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSiguiente.MouseEnter, btnAnterior.MouseEnter
        AppUtilities.SetControlColors(sender, True)
    End Sub

    Private Sub btnMas_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSiguiente.MouseLeave, btnAnterior.MouseLeave
        AppUtilities.SetControlColors(sender, False)
    End Sub

    ''' <summary>
    ''' Walks down from the selected row to the next yellow row, mirroring btnAnterior_Click.
    ''' </summary>
    Private Sub btnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        RaiseEvent Siguiente()

        If Me.mDataGridViewBusqueda Is Nothing Then Exit Sub

        If Me.mDataGridViewBusqueda.SelectedRows.Count = 0 Then Exit Sub
        Dim drg As DataGridViewRow
        For i As Integer = Me.mDataGridViewBusqueda.SelectedRows(0).Index + 1 To Me.mDataGridViewBusqueda.RowCount - 1
            drg = Me.mDataGridViewBusqueda.Rows(i)

            If drg.DefaultCellStyle.BackColor = Color.Yellow Then
                For Each cCol As DataGridViewColumn In Me.mDataGridViewBusqueda.Columns
                    If cCol.Visible = True Then
                        Me.mDataGridViewBusqueda.SelectedRows(0).Selected = False
                        drg.Selected = True

                        ' DisplayedRowCount(True) counts partly visible rows, so with row 20 first
                        ' and 10 rows shown, the last shown row is 29, and row 30 scrolls.
                        If (mDataGridViewBusqueda.FirstDisplayedScrollingRowIndex + mDataGridViewBusqueda.DisplayedRowCount(True)) - 1 < drg.Index Then
                            mDataGridViewBusqueda.FirstDisplayedCell = drg.Cells(cCol.Index)
                        End If

                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

End Class
