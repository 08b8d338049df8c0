' Shows the XRELDWC rows for one document and signature type in a two-column grid, with toolbar
' buttons to create, edit and delete them. LoadFor stores the document number and signature type,
' builds the columns and toolbar on its first call only, and then queries and fills the grid. The
' create and edit buttons, a double-click and Enter all go through AbrirFicha, which opens the
' "gqDatos" form with two callbacks. FichraActualizar lets that form reload this list, and
' FichraSiguiente lets it step to the row above or below. Each grid row's Tag holds the record ID.
Imports DrataLor.Estructuras


Partial Public Class SignatureListControl

    ''' <summary>
    ''' NameOf turns these field names into SQL column names ("intFirm", "lngDoc") in
    ''' ListadoElementos, so renaming a field changes the query.
    ''' </summary>
    Private intFirm As crTipoFirma
    Private lngDoc As Long
    ''' <summary>
    ''' Guards the one-time column and toolbar setup in LoadFor; Clear resets it so the next LoadFor
    ''' rebuilds both.
    ''' </summary>
    Private bolCargado As Boolean = False
    Public Sub New()
        MyBase.New()

        ' Owner-drawn, double-buffered painting is set before InitializeComponent to reduce
        ' flicker.
        Me.SetStyle(ControlStyles.UserPaint Or _
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Can be called repeatedly for different documents; every call reloads the rows, but only the
    ''' first call (or the first after Clear) rebuilds the grid and toolbar.
    ''' </summary>
    Public Sub LoadFor(ByVal lngDocumento As Long, ByVal intTipoFirma As crTipoFirma)
        intFirm = intTipoFirma
        lngDoc = lngDocumento
        If Not bolCargado Then
            CrearTabla()
            bolCargado = True
            AppGlobals.RegisterControlTracker(Me, NameOf(AppGlobals.RegisterControlTracker))

        End If
        ListadoElementos()
    End Sub
#Region "Definición de campos para la vista"
    Private Sub CrearTabla()

        ItemsGrid.Columns.Clear()
        ItemsGrid.SuspendLayout()
        ' ListadoElementos fills cells by these column names ("Clave_40", "lngPuntos"), so a name
        ' changed here must also change there.
        AppGlobals.AddGridColumn(Nombre, ItemsGrid, "Clave_40", 1, 350, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.asCadena, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, ItemsGrid, "lngPuntos", 2, 150, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.asDouble, 0, String.Empty)
        ItemsGrid.ResumeLayout()
        ItemsGrid.Refresh()

        ActionToolStrip.Items.Clear()
        AppGlobals.AddToolStripSeparator(ActionToolStrip, "tlbSep1", String.Empty)
        ' All three buttons share HerramientasListado, which dispatches on the item Name, so these
        ' names must match its Case strings.
        AppGlobals.AddToolStripButton(String.Empty, ActionToolStrip, "tlbCrear", 1, "tlbCrear", String.Empty, 0, AddressOf HerramientasListado, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, ActionToolStrip, "tlbEditar", 2, "tlbEditar", String.Empty, 0, AddressOf HerramientasListado, String.Empty, 1)
        AppGlobals.AddToolStripSeparator(ActionToolStrip, "tlbSep2", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, ActionToolStrip, "tlbEliminar", 3, "tlbEliminar", String.Empty, 0, AddressOf HerramientasListado, String.Empty, 1)

        StatusPanel.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    Private Sub HerramientasListado(ByVal herramienta As System.Object, ByVal e As System.EventArgs)
        Dim cbnHerr As ToolStripItem = herramienta

        Select Case cbnHerr.Name
            Case "tlbCrear"
                AbrirFicha(True)
            Case "tlbEditar"
                AbrirFicha(False)
            Case "tlbEliminar"
                Eliminar()
        End Select


    End Sub

#End Region

#Region "Métodos de control del listado: formulario de datos."

    Private Sub dtgTabla_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemsGrid.CellDoubleClick
        ' A RowIndex of -1 is the header row, which has no record to open.
        If e.RowIndex < 0 Then Exit Sub
        AbrirFicha(False)

    End Sub

    Private Sub dtgTabla_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ItemsGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                AbrirFicha(False)
                ' Suppressing the key stops the grid moving to the next row on Enter, so the
                ' opened record stays selected.
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' bolCrear passes element 0 to the form for a new record; otherwise the ID comes from the
    ''' selected row, and an ID of 0 opens nothing.
    ''' </summary>
    Private Sub AbrirFicha(ByVal bolCrear As Boolean, _
                                      Optional ByVal intNum As Byte = 0, Optional ByVal lngID As Long = 0)
        Dim lngElemento As Long
        If bolCrear Then
            lngElemento = 0
        Else
            lngElemento = AppGlobals.Functions.ItemID(ItemsGrid)
            If lngElemento = 0 Then Exit Sub
        End If
        AppGlobals.OpenFormByName("gqDatos", lngDoc, lngElemento, intFirm, 0, 0, 0, dcTipoObjeto.Ninguno, _
            Nothing, Nothing, AddressOf FichraActualizar, AddressOf FichraSiguiente, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' bolCancela starts True and becomes False only after a move succeeds. For example, with row 0
    ''' selected and intDir 1, 0-1&lt;0 exits with cancel set. Any intDir other than 1 or 2 reopens
    ''' the current row.
    ''' </summary>
    Private Sub FichraSiguiente(ByVal intDir As Byte, ByRef bolCancela As Boolean)

        bolCancela = True
        If ItemsGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim intLin As Integer
        intLin = ItemsGrid.SelectedRows(0).Index

        Select Case intDir
            Case 1
                ' Anterior.
                If intLin - 1 < 0 Then Exit Sub
                intLin = intLin - 1
            Case 2
                ' Siguiente.
                If intLin + 1 > ItemsGrid.RowCount - 1 Then Exit Sub
                intLin = intLin + 1
        End Select
        ' Deselecting first leaves only the new row selected when AbrirFicha reads the ID.
        ItemsGrid.SelectedRows(0).Selected = False
        ItemsGrid.Rows(intLin).Selected = True
        AbrirFicha(False)
        bolCancela = False
    End Sub

    Private Sub FichraActualizar(ByVal lngID As Long, ByVal bolRefrescar As Boolean)
        If bolRefrescar Then ListadoElementos()
    End Sub

    Public Sub Clear()

        ' Does nothing before the first load; resetting the flag forces the next LoadFor to
        ' rebuild the columns and toolbar.
        If bolCargado = False Then Exit Sub
        bolCargado = False
        ItemsGrid.Rows.Clear()
    End Sub


    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(ItemsGrid)
        End Get
    End Property

#End Region

#Region "Operaciones con la tabla"

    Private Sub ListadoElementos()

        Dim adoRegistroTmp As DataTable
        Dim intContador As Integer
        Dim strDocLink As String = String.Empty

        ItemsGrid.Rows.Clear()


        ' Builds a condition on the strDocLink column. Document-sheet types match the current
        ' user's ID, and c40Firm_Fichero matches null. For lngDoc 15 and c40Firm_Fichero, the
        ' query reads "WHERE lngDoc=15 AND strDocLink is Null AND intFirm=…".
        Select Case intFirm
            Case crTipoFirma.c40Firm_FichaDocumento, crTipoFirma.c40Firm_FichaDocumentoArchivo
                strDocLink = NameOf(strDocLink) & "=" & CStr(LicenseManager.CurrentUser.ID)
            Case crTipoFirma.c40Firm_Fichero
                strDocLink = NameOf(strDocLink) & " is Null"
        End Select

        AppGlobals.SetFormCursor(Me.FindForm, True)

        adoRegistroTmp = AppGlobals.Connection.Consultar("SELECT *" & _
                                        " FROM XRELDWC" & _
                                        " WHERE " & NameOf(lngDoc) & "=" & CStr(lngDoc) & _
                                        " AND " & strDocLink & _
                                        " AND " & NameOf(intFirm) & "=" & CStr(intFirm), True)


        Try
            ' Setting RowCount creates every row up front. The loop then fills them by index, so
            ' intContador is needed because For Each supplies none.
            ItemsGrid.RowCount = adoRegistroTmp.Rows.Count
            RowCountLabel.Text = AppGlobals.Functions.Formato(adoRegistroTmp.Rows.Count, tvTipoCampo.asLongInt, 0, True, False)
            ' Recorrido del recordset para recuperar sus datos:

            intContador = 0
            For Each regRow As DataRow In adoRegistroTmp.Rows
                With ItemsGrid.Rows(intContador).Cells
                    .Item("Clave_40").Value = regRow("Clave_40")
                    .Item("lngPuntos").Value = regRow("lngPuntos")
                End With
                ' The record's ID is kept on the row for editing, deletion and navigation.
                ItemsGrid.Rows(intContador).Tag = CLng(regRow("ID"))
                intContador += 1
            Next

        Finally
            ' The Finally block restores the cursor even when filling the grid throws.
            If Not adoRegistroTmp Is Nothing Then adoRegistroTmp.Dispose()
            AppGlobals.SetFormCursor(Me.FindForm, False)
        End Try
        timEjecutar.Start()
        ItemsGrid.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()


    End Sub

    ''' <summary>
    ''' Returns the literal "Nombre", which is passed as the identifier to AddGridColumn and to the
    ''' message lookup in Eliminar.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return NameOf(Nombre)
        End Get
    End Property

    Private Sub Eliminar()

        Dim lngElem As Long
        Dim strMsg As String = String.Empty
        Dim strTrn As String = String.Empty

        lngElem = AppGlobals.Functions.ItemID(ItemsGrid)

        If lngElem = 0 Then Exit Sub

        ' The No button is the default (DefaultButton2), so pressing Enter cancels the delete.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, strMsg, 1, strTrn), _
                             MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, _
                             "Fenleza")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' The entry and its XRELDWD and XRELDWF detail rows are deleted between START TRANSACTION
        ' and COMMIT so they apply together. The grid row is removed only after the commit.
        AppGlobals.Connection.Ejecutar("START TRANSACTION", False)
        AppGlobals.Connection.Ejecutar("DELETE FROM XRELDWC" & _
                                " WHERE ID =" & CStr(lngElem) & " ", False)

        AppGlobals.Connection.Ejecutar("DELETE FROM XRELDWD WHERE ID_RELDWC=" & CStr(lngElem), False)

        AppGlobals.Connection.Ejecutar("DELETE FROM XRELDWF WHERE ID_RELDWC=" & CStr(lngElem), False)
        AppGlobals.Connection.Ejecutar("COMMIT", False)
        ' Quita la línea del datagrid:
        ItemsGrid.Rows.Remove(ItemsGrid.SelectedRows(0))
    End Sub

    ' Método usado para determinar el foco en este módulo cuando se vienen
    ' Seleccionando registros desde el catálogo.
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(ItemsGrid, False)
    End Sub

    ''' <summary>
    ''' Public entry point for reloading the rows with the document and type from the last LoadFor.
    ''' </summary>
    Public Sub ReloadRows()
        ListadoElementos()
    End Sub
#End Region
End Class
